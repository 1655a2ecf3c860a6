Imports System.Text.RegularExpressions

''' <summary>
''' テストデータ削除: deletes the slip data (伝票) of the company logged in, with the records
''' made from them, keeping the masters and settings: every row of that company in each table
''' whose name starts with D or R and two digits (D11_URI_HD, R31_SOUKO_HIN ...) and that has a
''' KAISYA_CD column, in one transaction. Refused while another terminal works on the company
''' or a screen is shown on this one; asks for the password and twice for confirmation.
''' </summary>
Public Class frmDelDenData

    Private Const C_MSGBOX_TITLE As String = "メインメニュー"

    ''' <summary>伝票・伝票から作る記録のテーブル名（D または R と 2 桁の数字で始まる）</summary>
    Private Shared ReadOnly m_rgxDenTable As New Regex("^[DR][0-9]{2}_", RegexOptions.IgnoreCase)

    ''' <summary>GetDelDen_TableNm で作り DelDenData が使う</summary>
    Private m_sTableNmLst As New List(Of String)()

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        lblKaisya.Text = gstrFormCaption
        txtPassword.Text = ""

    End Sub

    ''' <summary>削除対象のテーブル名（GetDelDen_TableNm の後）</summary>
    Public ReadOnly Property TableNmList As List(Of String)
        Get
            Return m_sTableNmLst
        End Get
    End Property

    ''' <summary>
    ''' 削除前のチェック: returns "" when the deletion may go ahead, else the reason (another
    ''' terminal works on the company, a screen is shown here, the password is empty or wrong).
    ''' PO_Focus is the control to go back to.
    ''' </summary>
    Public Function CheckDelete(ByRef PO_Focus As Control) As String
        PO_Focus = Nothing

        Dim strErrMsg As String = ""
        Dim ds As DataSet = Nothing
        If FncRead_C01_TANMATU(ds, strErrMsg) < 0 Then Return strErrMsg
        For Each dr As DataRow In ds.Tables(0).Rows
            If CInt(dr("ACTKBN")) = C_ACTKBN_ACTIVE AndAlso CStr(dr("KAISYA_CD")) = gstrKaiCd AndAlso CStr(dr("TANMATU")) <> gstrTanmatu Then
                Return "他の端末（" & CStr(dr("TANMATU")) & "）でこの会社のデータを使用している為、削除できません。" & vbCrLf &
                       "メニューのその他→端末稼働状況から該当のユーザーを確認してください。"
            End If
        Next

        Dim hWnd As IntPtr
        Select Case FK01_FncCheckHyojiPG("", hWnd, strErrMsg)
            Case 15
                Return "表示中の画面があります。" & vbCrLf & "先に全ての画面を閉じてください。"
            Case Is < 0
                Return strErrMsg
        End Select

        If txtPassword.Text = "" Then
            PO_Focus = txtPassword
            Return "パスワードを入力してください"
        End If
        If txtPassword.Text <> GetDelPassword() Then '会社データ削除と同じパスワード
            PO_Focus = txtPassword
            Return "パスワードが違います。"
        End If
        Return ""
    End Function

    ''' <summary>
    ''' 削除の実行: lists the slip tables and deletes this company's rows in one transaction
    ''' (rolled back on any failure). Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function ExecDelete(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Dim blnTrans As Boolean = False
        Try
            FK01_WriteOpeLog("削除", "テストデータ削除, 対象: " & gstrFormCaption)

            If GetDelDen_TableNm(PO_ErrMsg) < 0 Then Return -255

            If gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Return -255
            End If
            blnTrans = True

            If DelDenData(gstrKaiCd, PO_ErrMsg) <> 0 Then Return -255

            If gcnnMain.Commit() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除の確定に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                blnTrans = False
                Return -255
            End If
            blnTrans = False
            Return 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Return -255
        Finally
            If blnTrans Then gcnnMain.RollBack()
        End Try
    End Function

    ''' <summary>
    ''' 削除対象のテーブル名称をリストに格納する: the tables with a KAISYA_CD column whose name is a
    ''' slip table's. Returns 0 (also when there is none), or -255 with PO_ErrMsg.
    ''' </summary>
    Private Function GetDelDen_TableNm(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        m_sTableNmLst.Clear()
        Dim ds As New DataSet
        Dim strSql As String =
            "SELECT DISTINCT TBL.name AS TABLE_NAME FROM sys.tables AS TBL" &
            " INNER JOIN sys.columns AS COL ON COL.object_id = TBL.object_id" &
            " WHERE COL.name = @p0 ORDER BY TBL.name"
        Select Case gcnnMain.ExecuteAdapter(strSql, ds, "", "KAISYA_CD")
            Case Com01Def.Com01Err.Ok
            Case Com01Def.Com01Err.Inv
                Return 0
            Case Else
                PO_ErrMsg = "削除するテーブル情報の取得に失敗しました" & vbCrLf & gcnnMain.ErrorMessage
                Return -255
        End Select
        For Each dr As DataRow In ds.Tables(0).Rows
            Dim strTable As String = CStr(dr("TABLE_NAME"))
            If m_rgxDenTable.IsMatch(strTable) Then m_sTableNmLst.Add(strTable)
        Next
        Return 0
    End Function

    ''' <summary>
    ''' データの削除処理を行う: deletes PI_KAISYA_CD's rows from each listed table, with a
    ''' progress window. Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Private Function DelDenData(ByVal PI_KAISYA_CD As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            m_frmSyori = New FRM_COM09_001(Me, False, New String() {"テストデータ削除中"})
            For i As Integer = 0 To m_sTableNmLst.Count - 1
                If gcnnMain.RunSql("DELETE FROM [" & m_sTableNmLst(i).Replace("]", "]]") & "] WHERE KAISYA_CD = @p0", 0, PI_KAISYA_CD) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "テーブル（" & m_sTableNmLst(i) & "）の削除に失敗しました" & vbCrLf & gcnnMain.ErrorMessage
                    Return -255
                End If
                m_frmSyori.ShowProgress(0, i + 1, m_sTableNmLst.Count)
            Next
            Return 0
        Finally
            If m_frmSyori IsNot Nothing Then
                m_frmSyori.Dispose()
                m_frmSyori = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' 実行ボタン押下処理
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing

        strErrMsg = CheckDelete(ctlFocus)
        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
            If ctlFocus IsNot Nothing Then Me.ActiveControl = ctlFocus
            Exit Sub
        End If

        If MessageBox.Show("【" & gstrFormCaption & "】の伝票データを削除します。" & vbCrLf & "よろしいですか？", C_MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Exit Sub
        End If
        If MessageBox.Show("削除した伝票データは元に戻せません。" & vbCrLf & "処理を続行しますか？", C_MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Exit Sub
        End If

        If ExecDelete(strErrMsg) <> 0 Then
            MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            MessageBox.Show("【" & gstrFormCaption & "】の伝票データを削除しました。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmDelDenData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                btnOK_Click(Nothing, Nothing)
        End Select
    End Sub

End Class
