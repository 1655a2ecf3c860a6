''' <summary>
''' Starts the 商品追跡表 program. A named mutex keeps a second copy of the same executable from running;
''' then common initialization, a startup entry in the operation log, FRM_LG84_001 as the main form
''' and FK01_Finalize follow in that order. Any exception becomes one message shown in Finally, and
''' the mutex is released there only when this process acquired it. The module also holds values
''' shared with the forms, including the ini key under which the last printer is kept.
''' </summary>
Module MDL_LG84_Main

    Public Const C_MSGBOX_TITLE As String = "商品追跡表"
    Public Const C_PG_ID As String = "LG84"
    Private m_mutex As System.Threading.Mutex    '二重起動防止用
    '条件
    Public m_Joken As MDL_LG84_001.Joken
    Public m_frmSyori As FRM_COM09_001 = Nothing
    '前回プリンタ名のiniキー
    Public m_iniKeyPrinterNm As String = "ZenkaiPrinterName"

    Public Sub Main()

        Dim strErrMsg As String = ""
        Dim strMutexNm As String
        Dim blnRlsMutex As Boolean = False

        Try
            blnRlsMutex = False
            ' The exe's folder and name are joined and every backslash is removed: folder C:\Apps
            ' and assembly LG84 give C:AppsLG84.exe. Windows treats a backslash in a kernel object
            ' name as a namespace separator.
            strMutexNm = Replace(My.Application.Info.DirectoryPath & _
                            My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexNm)
            If m_mutex.WaitOne(0, False) = False Then
                blnRlsMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
            Else
                blnRlsMutex = True

                'Application.EnableVisualStyles()は、Application.Runの前であればどの位置で呼ばれても有効になります。
                'Application.Run()の後ろに書かれていても有効なので注意してください。
                'フォームのVisualStylesプロパティの値がUseDefaultVisualStyles(既定値)の場合、
                '「Application.EnableVisualStyles()を呼び出している場合は、Visual Style有効」「Application.EnableVisualStyles()を呼び出していない場合は、Visual Style無効」となります。
                'なので、例えばButtonを個別にVisual Styleを無効にしたい場合、
                '「Application.EnableVisualStyles()を呼び出した後、当該ButtonのVisualStyleプロパティをDisabledにする」というように設定すれば、
                'Visual Styleが無効のButtonと有効のButtonが混在できるようになります。
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                '開始処理
                FK01.gstrPgID = C_PG_ID
                ' A result that converts to True (nonzero) ends Main here. Finally still shows
                ' strErrMsg and releases the mutex, but FK01_Finalize is skipped.
                If FK01.FK01_Initialize(True, strErrMsg) Then Exit Sub
                FK01_WriteOpeLog("起動", "")  '操作ログ書込

                Using frmMain As New FRM_LG84_001
                    If frmMain.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                        'メニューフォーム表示
                        Application.Run(frmMain)
                    End If
                End Using

                '終了処理
                FK01.FK01_Finalize()
            End If

            Return
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ToString
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If blnRlsMutex Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
