Imports System.IO

''' <summary>
''' 印刷、出力（F10）: 仕入先コードの範囲を指定し、仕入先一覧をエクセルまたはテキストに出力する。
''' 出力する項目・ファイル・区切りは FRM_FK09_001（マスタ一覧出力の項目選択）で選ぶ。
''' </summary>
Public Class FRM_M42_002
    Inherits System.Windows.Forms.Form

    ''' <summary>出力できる項目（日本語名, M42_SIRSK の列, 既定で選ぶ）</summary>
    Private Shared ReadOnly m_Koumoku As String(,) = {
        {"仕入先コード", "SIRSK_CD", "1"}, {"名称１", "SIRSK_NM1", "1"}, {"名称２", "SIRSK_NM2", "1"}, {"略称", "SIRSK_RM", "1"},
        {"カナ", "SIRSK_KM", "1"}, {"敬称", "KEISYO_NM", "0"}, {"郵便番号", "POST_NO", "1"}, {"住所１", "ADR1", "1"}, {"住所２", "ADR2", "1"},
        {"TEL", "TELNO", "1"}, {"FAX", "FAXNO", "1"}, {"E-MAIL", "MAIL", "0"}, {"URL", "URL", "0"},
        {"備考１", "BIKOU", "0"}, {"備考２", "BIKOU2", "0"}, {"備考３", "BIKOU3", "0"},
        {"事業所", "JIGYOU_CD", "0"}, {"営業担当者", "EIG_TNT_CD", "0"}, {"地区", "TIKU_CD", "0"}, {"仕入先分類", "SIRSK_BNR_CD", "0"},
        {"支払先", "SIHSK_CD", "1"}, {"締日", "SIME_YMD1", "1"}, {"支払方法", "KAISYU_CD1", "0"}, {"都度支払方法", "KAISYU_CD_TUDO", "0"},
        {"掛率", "TKA_KAKE_RATE", "0"}, {"振込銀行", "FB_BANK_CD", "0"}, {"振込支店", "FB_SITEN_CD", "0"}, {"口座番号", "FB_KOZA_NO", "0"},
        {"使用区分", "SIYO_KBN", "0"}}

    Friend WithEvents lblCd As Label
    Friend WithEvents txtCd1 As Ctl_GcCdBox
    Friend WithEvents lblKara As Label
    Friend WithEvents txtCd2 As Ctl_GcCdBox
    Friend WithEvents btnExcel As Button
    Friend WithEvents btnText As Button
    Friend WithEvents btnClose As Button
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblCd = New Label()
        Me.txtCd1 = New Ctl_GcCdBox(Me.components)
        Me.lblKara = New Label()
        Me.txtCd2 = New Ctl_GcCdBox(Me.components)
        Me.btnExcel = New Button()
        Me.btnText = New Button()
        Me.btnClose = New Button()
        CType(Me.txtCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.lblCd.AutoSize = True
        Me.lblCd.Location = New System.Drawing.Point(12, 18)
        Me.lblCd.Text = "仕入先コード"
        Me.txtCd1.Location = New System.Drawing.Point(100, 14)
        Me.txtCd1.Name = "txtCd1"
        Me.txtCd1.Size = New System.Drawing.Size(110, 20)
        Me.txtCd1.TabIndex = 0
        Me.txtCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.lblKara.AutoSize = True
        Me.lblKara.Location = New System.Drawing.Point(216, 18)
        Me.lblKara.Text = "～"
        Me.txtCd2.Location = New System.Drawing.Point(240, 14)
        Me.txtCd2.Name = "txtCd2"
        Me.txtCd2.Size = New System.Drawing.Size(110, 20)
        Me.txtCd2.TabIndex = 1
        Me.txtCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.btnExcel.Location = New System.Drawing.Point(12, 52)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(110, 30)
        Me.btnExcel.TabIndex = 2
        Me.btnExcel.Text = "エクセル出力"
        Me.btnText.Location = New System.Drawing.Point(128, 52)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(110, 30)
        Me.btnText.TabIndex = 3
        Me.btnText.Text = "テキスト出力"
        Me.btnClose.DialogResult = DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(272, 52)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(78, 30)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "閉じる"
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(366, 94)
        Me.Controls.AddRange(New Control() {Me.lblCd, Me.txtCd1, Me.lblKara, Me.txtCd2, Me.btnExcel, Me.btnText, Me.btnClose})
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M42_002"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "印刷、出力"
        CType(Me.txtCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCd2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' One handler serves both buttons, and blnExcel is True only when the sender is btnExcel.
    ''' Every Exit Try jumps to Finally, which disposes the selection dialog and shows strMsg if it
    ''' is set. Cancelling the dialog leaves strMsg empty, so nothing is shown.
    ''' </summary>
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click, btnText.Click
        Dim strMsg As String = ""
        Dim blnExcel As Boolean = (sender Is btnExcel)
        Dim frm As FRM_FK09_001 = Nothing
        Try
            frm = New FRM_FK09_001(If(blnExcel, MstDef.defMstOutListType.Excel, MstDef.defMstOutListType.Text), "仕入先")
            ' The item list is rebuilt from m_Koumoku on each click. Only rows whose third column
            ' is "1" start ticked, for example 仕入先コード and 名称１, but not 敬称.
            For i As Integer = 0 To m_Koumoku.GetLength(0) - 1
                Dim k As New MstDef.gtypMstListKoumoku
                k.Initialize()
                k.JpnColNm = m_Koumoku(i, 0)
                k.SqlColNm = m_Koumoku(i, 1)
                k.checked = (m_Koumoku(i, 2) = "1")
                frm.m_List.Add(k)
            Next
            If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Try

            Dim dt As DataTable = Nothing
            ' GetData reads only the columns returned in frm.m_SelCol. Those same columns later
            ' set the file's column order, so the header and the values line up.
            If GetData(frm.m_SelCol, dt, strMsg) < 0 Then Exit Try
            If dt.Rows.Count = 0 Then
                strMsg = "出力するデータがありません"
                Exit Try
            End If

            If blnExcel Then
                ' The log entry is written before the file, so it is still recorded when
                ' WriteExcel fails.
                FK01_WriteOpeLog("エクセル", "仕入先コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
                If WriteExcel(frm.m_SelCol, dt, frm.m_FileName, strMsg) < 0 Then Exit Try
            Else
                FK01_WriteOpeLog("テキスト", "仕入先コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
                If WriteText(frm.m_SelCol, dt, frm.m_FileName, frm.m_ColTitle, frm.m_Kugiri, frm.m_Kakomi, strMsg) < 0 Then Exit Try
            End If
            ' This is reached only when no Exit Try or exception has occurred.
            MessageBox.Show("出力しました", MDL_M42_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK)

        Catch ex As Exception
            ' The form and method names are added so the message shows where the error came from.
            strMsg = ex.Message & vbCrLf & vbCrLf & "FRM_M42_002" & vbCrLf & "btnExcel_Click"
        Finally
            If frm IsNot Nothing Then frm.Dispose()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, MDL_M42_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>仕入先を選んだ列だけ、コード順に読む（0:正常 -255:エラー）</summary>
    Public Function GetData(ByVal PI_Cols As List(Of MstDef.gtypMstListKoumoku), ByRef PO_Dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        ' The SELECT list follows the order of PI_Cols. Only the range bounds that were entered
        ' are added to the WHERE clause. For example, if only 100 is entered in the first box, the
        ' query becomes "… WHERE KAISYA_CD = @p0 AND SIRSK_CD >= @p1 ORDER BY SIRSK_CD".
        Dim ds As New DataSet
        Dim cols As New List(Of String)
        For Each k As MstDef.gtypMstListKoumoku In PI_Cols
            cols.Add(k.SqlColNm)
        Next
        Dim strSql As String = "SELECT " & String.Join(", ", cols) & " FROM M42_SIRSK WHERE KAISYA_CD = @p0"
        If Trim(txtCd1.Text) <> "" Then strSql &= " AND SIRSK_CD >= @p1"
        If Trim(txtCd2.Text) <> "" Then strSql &= " AND SIRSK_CD <= @p2"
        strSql &= " ORDER BY SIRSK_CD"
        ' All three values are always passed, even when a bound's condition is not in the SQL.
        Dim udtErr As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(strSql, ds, "SIRSK", gstrKaiCd, Trim(txtCd1.Text), Trim(txtCd2.Text))
        ' Inv is let through like Ok, so only the other results are reported as errors, with -255.
        If udtErr <> Com01Def.Com01Err.Ok AndAlso udtErr <> Com01Def.Com01Err.Inv Then
            PO_ErrMsg = gcnnMain.ErrorMessage
            Return -255
        End If
        PO_Dt = ds.Tables(0)
        Return 0
    End Function

    Private Function WriteText(ByVal PI_Cols As List(Of MstDef.gtypMstListKoumoku), ByVal PI_Dt As DataTable, ByVal PI_File As String,
                               ByVal PI_ColTitle As Boolean, ByVal PI_Kugiri As String, ByVal PI_Kakomi As String, ByRef PO_ErrMsg As String) As Integer
        Try
            ' The second argument, False, overwrites an existing file, and the text is written in
            ' Shift_JIS.
            Using w As New StreamWriter(PI_File, False, System.Text.Encoding.GetEncoding("shift_jis"))
                If PI_ColTitle Then
                    ' The title row uses the Japanese item names. With separator "," and enclosing
                    ' character a double quote, the row reads "仕入先コード","名称１".
                    w.WriteLine(String.Join(PI_Kugiri, PI_Cols.Select(Function(k) PI_Kakomi & k.JpnColNm & PI_Kakomi)))
                End If
                For Each row As DataRow In PI_Dt.Rows
                    ' Each value is trimmed and enclosed in the same way as the title row, for
                    ' example "0001","ABC商事".
                    w.WriteLine(String.Join(PI_Kugiri, PI_Cols.Select(Function(k) PI_Kakomi & Trim(CStr(row(k.SqlColNm))) & PI_Kakomi)))
                Next
            End Using
            Return 0
        Catch ex As Exception
            PO_ErrMsg = "ファイルの出力に失敗しました" & vbCrLf & ex.Message
            Return -255
        End Try
    End Function

    Private Function WriteExcel(ByVal PI_Cols As List(Of MstDef.gtypMstListKoumoku), ByVal PI_Dt As DataTable, ByVal PI_File As String, ByRef PO_ErrMsg As String) As Integer
        Try
            ' ExcelPackage opens an existing file named by a FileInfo. Deleting the file first
            ' gives a new workbook, so adding the 仕入先 sheet does not clash with an old one.
            If File.Exists(PI_File) Then File.Delete(PI_File)
            Using pkg As New OfficeOpenXml.ExcelPackage(New FileInfo(PI_File))
                Dim ws As OfficeOpenXml.ExcelWorksheet = pkg.Workbook.Worksheets.Add("仕入先")
                For c As Integer = 0 To PI_Cols.Count - 1
                    ' Row 1 holds the headers, and data starts at row 2. Both indexes are 1-based,
                    ' so the first value, r=0 and c=0, goes to Cells(2,1).
                    ws.Cells(1, c + 1).Value = PI_Cols(c).JpnColNm
                Next
                For r As Integer = 0 To PI_Dt.Rows.Count - 1
                    For c As Integer = 0 To PI_Cols.Count - 1
                        Dim v As Object = PI_Dt.Rows(r)(PI_Cols(c).SqlColNm)
                        ' Strings are trimmed. Other types are stored as they are, so numbers stay
                        ' numeric in the sheet.
                        ws.Cells(r + 2, c + 1).Value = If(TypeOf v Is String, Trim(CStr(v)), v)
                    Next
                Next
                ' Nothing is written to disk until Save is called.
                pkg.Save()
            End Using
            Return 0
        Catch ex As Exception
            PO_ErrMsg = "ファイルの出力に失敗しました" & vbCrLf & ex.Message
            Return -255
        End Try
    End Function

End Class
