Imports System.Threading
''' <summary>
''' The start of ML61 (ラベル発行), as the menu starts it: FkHb_ML61.exe "KaiCd InpMan Tanmatu TanmatuName";
''' with what FRM_ML61_001 reads: the program ID, the arguments after the four start arguments,
''' the database, the program's INI file (its FIXED settings read into ML61_Const.MyIniData) and
''' the temporary folder of the print files.
''' </summary>
Module MDL_ML61_Main

    Public Const ProgramId As String = "ML61"

    ''' <summary>メニューの4引数の後の引数（呼び出し元から）</summary>
    Public PgParam() As String = New String() {}

    Public ReadOnly Property MyDbManager As Com01
        Get
            Return gcnnMain
        End Get
    End Property

    Public ReadOnly Property IniFilePath As String
        Get
            Return gstrMyPgIniFullPath
        End Get
    End Property

    Public ReadOnly Property TempFilePath As String
        Get
            Return gstrMyTmpDirNm & "\"
        End Get
    End Property

    Private m_mutex As Mutex

    Public Sub Main()
        Dim strMsg As String = ""
        Dim blnMutex As Boolean = False
        Try
            '二重起動チェック
            m_mutex = New Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            blnMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = ProgramId
            If FK01_Initialize(True, strMsg) <> 0 Then Exit Sub
            PgParam = gstrAddParam.Skip(1).ToArray()
            ReadIniData()
            FK01_WriteOpeLog("起動", "")

            Using objForm As New FRM_ML61_001
                If objForm.DialogResult <> DialogResult.Abort Then Application.Run(objForm)
            End Using

            FK01_Finalize()
        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ToString
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If blnMutex Then m_mutex.ReleaseMutex()
        End Try
    End Sub

    ''' <summary>The FIXED settings that the screen reads at its start (a missing key reads as "").</summary>
    Public Sub ReadIniData()
        ML61_Const.MyIniData = New Hashtable
        For Each strKey As String In New String() {CSTR_INI_KEY_PREVIEW, CSTR_INI_PRINTER_LABEL}
            Dim strVal As String = ""
            Com05_IniGet(IniFilePath, CSTR_INI_KEY_SECTION_FIXED, strKey, strVal)
            ML61_Const.MyIniData(strKey) = strVal
        Next
    End Sub

End Module
