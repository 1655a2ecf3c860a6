' Starts the lending inquiry program as a single instance and holds its shared constants, status
' labels and display colours. Main takes a named mutex, sets up the shared environment through
' FK01_Initialize, logs start-up, runs LendingInquiryForm, and then calls FK01_Finalize. Any error
' message is collected in strErrMsg and shown once in Finally, and the mutex is released there
' only if it was acquired.
#Region "Imports"

#End Region

Module MDL_LG03_Main

    Public Const C_MSGBOX_TITLE = "貸出照会"                                   'ＭＳｇボックスのタイトル

    Public Const C_PG_ID As String = "LG03"

    Public Const C_STATUS_MITUMORI As String = "見"
    Public Const C_STATUS_YOYAKU As String = "予"
    Public Const C_STATUS_JYUZAN As String = "受残"
    Public Const C_STATUS_KASI As String = "貸中"
    Public Const C_STATUS_SUMI As String = "返済"

    Public Const C_STATUS_SYU_YOYAKU As String = "修予"
    Public Const C_STATUS_SYU As String = "修中"
    Public Const C_STATUS_SYU_SUMI As String = "修済"

    Public m_Joken As RentalDataLoader.Joken

    Public m_frmSyori As FRM_COM09_001 = Nothing

    Public m_colorMitumori As System.Drawing.Color = Drawing.Color.Green

    Public m_colorYoyaku As System.Drawing.Color = Drawing.Color.Purple

    Public m_colorJyuZan As System.Drawing.Color = Drawing.Color.Black

    Public m_colorKasi As System.Drawing.Color = System.Drawing.Color.Blue

    Public m_colorSumi As System.Drawing.Color = System.Drawing.Color.Red

    Public m_colorSyuYoyaku As System.Drawing.Color = System.Drawing.Color.Brown

    ''' <summary>
    ''' The three repair-status colours share Brown, so those statuses look the same when coloured.
    ''' </summary>
    Public m_colorSyu As System.Drawing.Color = System.Drawing.Color.Brown
    Public m_colorSyuSumi As System.Drawing.Color = System.Drawing.Color.Brown

    Private m_mutex As System.Threading.Mutex



    <STAThread()>
    Sub Main()
        Dim strErrMsg As String = ""
        Dim strMutextName As String
        Dim bolMutexlock As Boolean = False

        Try
            bolMutexlock = False
            ' The name is built from the install folder, so copies in different folders can run
            ' together. Backslashes are stripped because they are reserved in mutex names. For
            ' example, C:\App plus LG03.exe becomes C:AppLG03.exe.
            strMutextName = Replace(My.Application.Info.DirectoryPath + My.Application.Info.AssemblyName + ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutextName)

            ' A zero timeout tests ownership without blocking. Exit Try leaves the flag False, so
            ' Finally does not release a mutex it never owned.
            If m_mutex.WaitOne(0, False) = False Then
                bolMutexlock = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
                Exit Try
            End If
            bolMutexlock = True

            Call Application.EnableVisualStyles()
            Call Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            ' A nonzero result ends start-up early. Finally still shows any message in strErrMsg
            ' and releases the mutex.
            If Not FK01_Initialize(True, strErrMsg) = 0 Then
                Exit Sub
            End If

            Call FK01_WriteOpeLog("起動", "")

            Using frmMenu As New LendingInquiryForm
                ' The form is not run if it has set Abort by the end of its construction.
                If Not frmMenu.DialogResult = DialogResult.Abort Then
                    System.Windows.Forms.Application.Run(frmMenu)
                End If
            End Using

            Call FK01_Finalize()

        Catch ex As Exception
            Dim stacktrace As New System.Diagnostics.StackTrace()
            ' Frame 0 is Main itself, so the message names Main rather than the method that threw.
            Dim methodbase As System.Diagnostics.StackFrame = stacktrace.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & methodbase.GetMethod.ToString

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If bolMutexlock Then
                m_mutex.ReleaseMutex()
            End If

        End Try


    End Sub

End Module
