' Runs the program as a single instance: a named mutex is taken without waiting, and a second copy
' only shows a warning and ends. The first copy sets the program ID, initializes the database
' connection and shared information through FK01_Initialize, logs the start, and shows the sales
' daily report form modally until it closes. It then disconnects. Any message from initialization
' or an exception is shown at the end, and the mutex is released only when this run owns it.
Option Strict On
Option Explicit On

Imports System.Threading

Module MDL_LU82_Main

    Public Const C_MSGBOX_TITLE As String = "売上日計表"             ' MsgBoxタイトル
    Public Const C_PG_ID As String = "LU82"           ' PG ID

    ' テーブル名
    Public Const C_TBL_HAIT_KENSU As String = "HaitKensu" 'テーブル(件数)
    Public Const C_TBL_HAIT_KIN As String = "HaitKin" ' テーブル(金額)
    Public Const C_TBL_YOSAN As String = "Yosan"   ' 売上予算
    Public Const C_TBL_RENTAL As String = "Rental" ' レンタル
    Public Const C_TBL_NOT_RENTAL As String = "NotRental"

    Public Const C_TBL_ZEI As String = "Zei" ' 税率

    '-------------------------------------------------------------------------------
    '   変数宣言
    '-------------------------------------------------------------------------------
    Public m_Joken As SalesDataLoader.Joken ' 画面条件クラス

    '-------------------------------------------------------------------------------
    '   Namedミューテックス宣言
    '-------------------------------------------------------------------------------
    Private m_mutex As Mutex

    Public m_frmSyori As FRM_COM09_001

    '-------------------------------------------------------------------------------
    '   Main処理
    '-------------------------------------------------------------------------------
    Public Sub Main()

        Dim strMsg As String = "" ' ユーザーメッセージ
        Dim mutexName As String
        Dim mtx_flg As Boolean = False

        Try
            mtx_flg = False
            ' Backslashes are stripped because a mutex name may contain them only after a Global\
            ' or Local\ prefix; the full exe path keeps copies in different folders apart.
            mutexName = Replace(My.Application.Info.DirectoryPath +
                     My.Application.Info.AssemblyName + ".exe", "\", "")
            m_mutex = New Mutex(False, mutexName)

            ' A zero timeout tests ownership at once instead of blocking until the other instance
            ' exits.
            If m_mutex.WaitOne(0, False) = False Then
                mtx_flg = False
                System.Windows.Forms.MessageBox.Show("このアプリケーションを複数起動することはできません",
                    C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                System.Windows.Forms.Application.Exit()
            Else
                mtx_flg = True

                System.Windows.Forms.Application.EnableVisualStyles()
                System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

                '
                ' 初期処理
                '
                gstrPgID = C_PG_ID
                ' ＤＢ接続、共通情報取得
                If FK01_Initialize(True, strMsg) <> 0 Then
                    Exit Sub
                End If
                FK01_WriteOpeLog("起動", "")

                Using frmM As New SalesDailyReportForm()

                    ' An Abort result at this point skips the message loop entirely.
                    If frmM.DialogResult = Windows.Forms.DialogResult.Abort Then
                    Else
                        System.Windows.Forms.Application.Run(frmM)
                    End If
                End Using

                '  DB切断
                FK01_Finalize()
            End If

        Catch ex As Exception

            ' Frame 0 of a fresh StackTrace is Main itself, not the method that threw.
            Dim stacktrace As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + stacktrace.GetMethod().ToString()

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Release happens only when owned, since ReleaseMutex on an unowned mutex throws.
            If mtx_flg = True Then
                '----------------------------------------------------
                m_mutex.ReleaseMutex()           'Namedミューテックスを解放する
                '----------------------------------------------------
            End If

        End Try

    End Sub

End Module
