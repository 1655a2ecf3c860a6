''' <summary>
''' Starts the barcode printing application as a single instance. A named mutex built from the
''' executable's location stops a second launch. The first instance initialises FK01, logs the
''' start, runs BarcodePrintForm as its main window and then finalises FK01. Module fields hold the
''' search conditions and the master table shared with MasterDataQueries.
''' </summary>
Module MDL_LG81_Main
    ' メッセージボックスに表示するタイトル
    Public Const C_MSGBOX_TITLE As String = "バーコード印刷"
    ' ログパス
    Public Const C_PG_ID As String = "LG81"

    '帳票タイトル
    Public Const C_DOCUMENT_TITLE_SEI As String = "バーコード印刷"
    Public Const C_DOCUMENT_TITLE_HIKAE As String = "バーコード印刷_控"
    Public Const C_DOCUMENT_TITLE_JURYO As String = "受領書"
    Public Const C_DOCUMENT_TITLE_SEIQ As String = "請求書"
    Public Const C_DOCUMENT_TITLE_NOUHIN_KARI As String = "仮バーコード印刷"
    Public Const C_DOCUMENT_TITLE_JURYO_KARI As String = "仮受領書"

    ' ミューテックス
    Private m_mutex As System.Threading.Mutex
    ' マスタデータ
    Public m_dtMastar As DataTable
    Public m_dtPrintOn As DataTable

    ' 商品検索条件
    Public m_JokenHin As Joken_Hin = Nothing
    Public m_JokenToksk As Joken_Toksk = Nothing
    Public m_JokenSirsk As Joken_Sirsk = Nothing

    ' メインフォーム
    Public m_frmSyori As FRM_COM09_001 = Nothing

#Region "メイン処理"
    '===================================================================================
    '   機能：　メイン処理
    '===================================================================================
    <STAThread>
    Public Sub Main()
        Dim strErrMsg As String = ""

        'mutexハンドル追加
        Dim strMutexNm As String
        Dim blnMutex As Boolean = False

        Try
            blnMutex = False
            ' Backslashes are removed because mutex names reserve them for a namespace prefix. A
            ' folder C:\Tools and assembly LG81 give C:ToolsLG81.exe, so copies in different
            ' folders get different names and do not block each other.
            strMutexNm = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexNm)
            ' A zero timeout returns at once, and the result is False when another process already
            ' owns the mutex.
            If Not m_mutex.WaitOne(0, False) Then
                blnMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", "バーコード印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
            Else
                blnMutex = True
                '起動していない場合の処理
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                '初期処理
                FK01.gstrPgID = C_PG_ID
                ' Exit Sub still runs Finally, which shows any text left in strErrMsg and releases
                ' the mutex.
                If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                    Exit Sub
                End If

                '操作ログ
                FK01.FK01_WriteOpeLog("起動", "")

                'オープニング
                Using dlg As New BarcodePrintForm()
                    ' If DialogResult is already Abort when the form has been constructed, the
                    ' message loop is skipped.
                    If dlg.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                        Application.Run(dlg)
                    End If
                End Using

                'アプリケーション終了処理
                FK01.FK01_Finalize()
            End If


        Catch ex As Exception
            ' Frame 0 is Main itself, so the message names Main rather than the method that threw.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Only the owner may release the mutex, so the flag is set only after a successful
            ' WaitOne.
            If blnMutex Then
                m_mutex.ReleaseMutex()
            End If

        End Try
    End Sub
#End Region

End Module
