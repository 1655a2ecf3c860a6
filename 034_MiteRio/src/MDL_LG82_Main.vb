' Starts the shipping inspection list program as a single instance. A named mutex built from the
' executable's full path blocks a second copy; after that come shared initialization, an operation
' log entry and the main form, and shared finalization runs once the form closes. Module-level
' fields hold the query conditions read by InspectionListQuery.GetData and the mutex, which
' Finally releases only when this process acquired it.
Option Explicit On
Option Strict On

Imports VBReport8.Document
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Module MDL_LG82_Main

#Region "定数定義"

    Public Const C_MSGBOX_TITLE As String = "出荷検品リスト"
    Public Const C_PG_ID As String = "LG82"

#End Region

#Region "変数定義"

    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' InspectionListQuery.GetData reads these fields directly. As Nothing, the structure's string
    ''' fields stay unset until Initialize or the form assigns them.
    ''' </summary>
    Public m_Joken As InspectionListQuery.Joken = Nothing  '抽出条件

    Public m_frmSyori As FRM_COM09_001 = Nothing '集計処理中画面

#End Region

    Sub Main()

        '// ----------------------------------------------
        '// 内部変数定義
        '// ----------------------------------------------
        Dim strErrMsg As String = ""        'エラーメッセージ
        Dim strAppName As String            'アプリケーション名
        Dim blnMutex As Boolean = False     'ミューテックス判定

        Try
            blnMutex = False

            '// ----------------------------------------------
            '// アプリケーション名の取得および
            '// ミューテックスの宣言
            '// ----------------------------------------------
            strAppName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            'mutexオブジェクトを作成する
            m_mutex = New System.Threading.Mutex(False, strAppName)

            'ミューテックスの所有権を要求する
            If m_mutex.WaitOne(0, False) = False Then
                'すでに起動していると判断する
                blnMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' No message loop is running yet, so control falls through to Finally, where
                ' blnMutex is still False and nothing is released.
                Application.Exit()

            Else
                '最初の起動と判断する
                blnMutex = True

                Call Application.EnableVisualStyles()
                Call Application.SetCompatibleTextRenderingDefault(False)

                'プログラムID
                gstrPgID = C_PG_ID

                '// ------------------------------------------------------------------------
                '// 初期処理
                '// ------------------------------------------------------------------------
                If FK01_Initialize(True, strErrMsg) <> 0 Then
                    '初期処理エラー
                    Exit Sub
                End If

                '// ------------------------------------------------------------------------
                '// 操作ログ書き込み
                '// ------------------------------------------------------------------------
                Call FK01_WriteOpeLog("起動", "")

                Using frm As New ShipInspectionListForm

                    '// ------------------------------------------------------------------------
                    '// フォーム表示
                    '// ------------------------------------------------------------------------
                    If frm.DialogResult <> DialogResult.Abort Then
                        Application.Run(frm)
                    End If

                End Using

                '// ------------------------------------------------------------------------
                '// 終了処理
                '// ------------------------------------------------------------------------
                Call FK01_Finalize()

            End If

        Catch ex As Exception
            '想定外エラー
            Dim st As New StackTrace(ex, False)
            ' Frame 0 of the exception's StackTrace is the method that threw.
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ToString()

        Finally
            ' strErrMsg carries either an initialization error or an unexpected exception, and is
            ' shown only here.
            If strErrMsg <> "" Then
                Call MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnMutex = True Then
                'mutexを解放する
                m_mutex.ReleaseMutex()
            End If

        End Try
    End Sub

End Module
