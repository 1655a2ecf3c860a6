' Runs a Windows Forms program as a single instance, using a named mutex built from the
' executable's folder and file name. If another process already holds the mutex, Main warns and
' exits. Otherwise it sets visual styles, initializes FK01 with the program ID, logs the start,
' runs DeliveryListForm until it closes, and then finalizes FK01. Any collected error text is
' shown once in Finally, which releases the mutex only when this process acquired it.
Imports System.Threading

Module MDL_LG02_Main
    Public Const C_MSGBOX_TITLE As String = "入出荷予定表"

    ''' <summary>PG_ID</summary>
    Public Const C_PG_ID As String = "LG02"

    ''' <summary>KEY SET_TIME_FROM_DENPYO</summary>
    Public Const C_UNYO_KEY_SET_TIME_FROM_DENPYO As String = "SET_TIME_FROM_DENPYO"

    '二重起動を防止するためのMutexオブジェクト
    Private m_mutex As System.Threading.Mutex

    ''' <summary>検索条件</summary>
    Public m_Joken As New DeliveryData.Joken

    '処理中ウィンドウ
    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>アプリケーション実行時の開始位置を指定します。</summary>
    <STAThread()>
    Public Sub Main()
        ' ErrFlg records whether this process owns the mutex, not whether an error occurred;
        ' Finally uses it to decide on the release.
        Dim ErrFlg As Boolean = False
        Dim ErrMsg As String = ""
        Dim mtxNm As String

        Try
            ErrFlg = False

            'アプリの起動チェックMutexの名前を決める
            mtxNm = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            'Mutex (Mutual exclusion) オブジェクトを作成する
            '同期のためのオブジェクト (ミューテックス) を作成する
            'すでにある (起動している) Mutexオブジェクトを開く
            m_mutex = New System.Threading.Mutex(False, mtxNm)

            '即座にロックを獲得する
            If m_mutex.WaitOne(0, False) = False Then
                '起動していると判断する
                'すでに起動していると判断する場合
                ErrFlg = False
                ' ErrFlg stays False here, so Finally never releases the mutex held by the running
                ' instance.
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                'アプリケーションを終了する
                Application.Exit()
            Else
                '起動していないと判断する
                'まだ起動していないと判断する場合

                ErrFlg = True

                'フォームやコントロールが作成される前にコントロールのデフォルト値を設定し
                'アプリケーションおよびコントロールの外観を変更する
                System.Windows.Forms.Application.EnableVisualStyles()

                'テキスト コントロールが GDI+ テキスト レンダラを使用するかどうかを判断します
                '既定 False
                System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

                '初期処理
                FK01.gstrPgID = C_PG_ID
                ' Exit Try skips the form and FK01_Finalize but still runs Finally, which shows
                ' ErrMsg if the call filled it.
                If FK01.FK01_Initialize(True, ErrMsg) <> Com01Rtn.C_NORMAL Then
                    '戻る
                    Exit Try
                End If

                FK01.FK01_WriteOpeLog("起動", "")

                'FormDispose用using
                Using Frm As New DeliveryListForm()

                    ' The form's constructor can cancel startup by setting Abort; Using disposes
                    ' the form either way.
                    If Frm.DialogResult <> DialogResult.Abort Then
                        '入出荷予定表Form表示
                        Application.Run(Frm)
                    End If

                End Using

                '終了処理
                FK01.FK01_Finalize()

            End If

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is Main itself, so Main's signature is
            ' appended.
            Dim st As StackFrame = New StackTrace().GetFrame(0)      '例外の発生したソースコード行のスタックフレームを取得
            ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ToString

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If ErrFlg = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
