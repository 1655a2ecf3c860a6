Imports System.IO
Imports System.Text

''' <summary>
''' 帳票データ出力（CSV）: the slips or billing customers chosen on a print screen (m_FK31_dt) are
''' written to a CSV file (Shift-JIS) that the user names. Nouhin writes the lines of the chosen
''' sales slips (DATA_NO of m_FK31_dt), Seiqsyo the chosen billing customers as listed, with the
''' closing date m_FK31_SimeYmd. 出力 writes the file; 閉じる closes. DialogResult is OK after a
''' file was written.
''' </summary>
Public Class FRM_FK31_001
    Inherits System.Windows.Forms.Form

    ''' <summary>出力する帳票</summary>
    Public Enum genmFK31_target
        ''' <summary>
        ''' With Nouhin, btnOut_Click does not write the caller's rows. It replaces them with the
        ''' slip lines that ReadNouhin reads, so the CSV columns are the ones in that SELECT list.
        ''' </summary>
        Nouhin
        ''' <summary>
        ''' With Seiqsyo, the caller's rows are written unchanged, and each one is preceded by a
        ''' SIME_YMD column that holds m_FK31_SimeYmd.
        ''' </summary>
        Seiqsyo
    End Enum

    ''' <summary>出力するデータ（呼び出し元の選択行）</summary>
    Public m_FK31_dt As DataTable
    ''' <summary>請求書の締切日（Seiqsyo）</summary>
    Public m_FK31_SimeYmd As String = ""

    ''' <summary>
    ''' Set only in the constructor. It picks the title, the default file name and every branch that
    ''' btnOut_Click takes.
    ''' </summary>
    Private ReadOnly m_target As genmFK31_target
    ''' <summary>
    ''' The controls are created in code in the constructor. WithEvents lets the Handles clauses
    ''' below wire up their Click events.
    ''' </summary>
    Private WithEvents txtPath As System.Windows.Forms.TextBox
    Private WithEvents btnRef As System.Windows.Forms.Button
    Private WithEvents btnOut As System.Windows.Forms.Button
    Private WithEvents btnClose As System.Windows.Forms.Button

    Public Sub New(ByVal PI_Target As genmFK31_target)
        MyBase.New()
        m_target = PI_Target
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "FRM_FK31_001"
        ' The title also becomes the start of the default file name, for example "納品書 データ出力".
        Me.Text = If(PI_Target = genmFK31_target.Nouhin, "納品書", "請求書") & " データ出力"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.KeyPreview = True
        Me.ClientSize = New System.Drawing.Size(560, 90)
        Dim lbl As New System.Windows.Forms.Label With {.Text = "出力先", .Location = New System.Drawing.Point(10, 15), .Size = New System.Drawing.Size(60, 20)}
        txtPath = New System.Windows.Forms.TextBox With {.Name = "txtPath", .Location = New System.Drawing.Point(72, 12), .Size = New System.Drawing.Size(390, 20)}
        btnRef = New System.Windows.Forms.Button With {.Name = "btnRef", .Text = "参照", .Location = New System.Drawing.Point(470, 10), .Size = New System.Drawing.Size(80, 24)}
        btnOut = New System.Windows.Forms.Button With {.Name = "btnOut", .Text = "出力", .Location = New System.Drawing.Point(370, 52), .Size = New System.Drawing.Size(85, 28)}
        btnClose = New System.Windows.Forms.Button With {.Name = "btnClose", .Text = "閉じる", .Location = New System.Drawing.Point(465, 52), .Size = New System.Drawing.Size(85, 28)}
        For Each btn As System.Windows.Forms.Button In New System.Windows.Forms.Button() {btnRef, btnOut, btnClose}
            btn.BackColor = FRM_COM01_001.C_BTN_BACKCOLOR
            btn.ForeColor = FRM_COM01_001.C_BTN_FORECOLOR
        Next
        Me.Controls.AddRange(New System.Windows.Forms.Control() {lbl, txtPath, btnRef, btnOut, btnClose})
        ' Esc runs btnClose's click through CancelButton, so the form closes without writing and
        ' DialogResult stays unset.
        Me.CancelButton = btnClose
        ' Default path: gstrRepDirNm\<title with the space turned into _>_<yyyyMMddHHmmss>.csv,
        ' for example 請求書_データ出力_<timestamp>.csv.
        txtPath.Text = Path.Combine(gstrRepDirNm, Me.Text.Replace(" ", "_") & "_" & Now.ToString("yyyyMMddHHmmss") & ".csv")
    End Sub

    ''' <summary>
    ''' Only the file name of the current path is put into the dialog. Cancelling leaves txtPath as
    ''' it was.
    ''' </summary>
    Private Sub btnRef_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRef.Click
        Using dlg As New SaveFileDialog()
            dlg.Filter = "CSV ファイル (*.csv)|*.csv"
            dlg.FileName = Path.GetFileName(txtPath.Text)
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtPath.Text = dlg.FileName
        End Using
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Steps: check the path, load the Nouhin lines if needed, create the folder, write the header
    ''' and rows, log the output, then close with OK. Every failure only sets strMsg, which the
    ''' Finally block shows while the form stays open.
    ''' </summary>
    Private Sub btnOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOut.Click
        Dim strMsg As String = ""
        Try
            If txtPath.Text.Trim() = "" Then
                strMsg = "出力先を指定してください"
                ' Exit Try goes straight to Finally, which shows strMsg.
                Exit Try
            End If
            ' ReadNouhin takes dt ByRef and points it at the table it loaded. Seiqsyo keeps the
            ' caller's table.
            Dim dt As DataTable = m_FK31_dt
            If m_target = genmFK31_target.Nouhin Then
                If ReadNouhin(dt, strMsg) < 0 Then Exit Try
            End If
            ' Backslashes become the platform separator, so a typed Windows-style path still
            ' resolves.
            Dim strPath As String = txtPath.Text.Trim().Replace("\", Path.DirectorySeparatorChar)
            Dim strDir As String = Path.GetDirectoryName(strPath)
            ' A bare file name gives an empty directory, so no folder is created and the file is
            ' written relative to the current directory.
            If strDir <> "" Then Directory.CreateDirectory(strDir)
            ' False truncates any existing file of that name rather than appending to it.
            Using sw As New StreamWriter(strPath, False, Encoding.GetEncoding("shift_jis"))
                Dim cols As New List(Of String)
                For Each c As DataColumn In dt.Columns
                    cols.Add(Csv(c.ColumnName))
                Next
                If m_target = genmFK31_target.Seiqsyo Then cols.Insert(0, "SIME_YMD")
                sw.WriteLine(String.Join(",", cols))
                For Each r As DataRow In dt.Rows
                    Dim vals As New List(Of String)
                    For Each c As DataColumn In dt.Columns
                        ' DBNull becomes an empty field. Invariant culture keeps decimals such as
                        ' 1234.5 with a dot. Each value is trimmed, then quoted by Csv.
                        vals.Add(Csv(If(IsDBNull(r(c)), "", Convert.ToString(r(c), Globalization.CultureInfo.InvariantCulture).Trim())))
                    Next
                    If m_target = genmFK31_target.Seiqsyo Then vals.Insert(0, Csv(m_FK31_SimeYmd))
                    sw.WriteLine(String.Join(",", vals))
                Next
            End Using
            ' Reached only after the Using block has closed the file without error.
            FK01_WriteOpeLog("CSV出力", strPath)
            MessageBox.Show("出力しました" & vbCrLf & strPath, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' Any exception, whether from file IO or the database read, ends up in the message
            ' box. The form stays open so the user can retry.
            strMsg = ex.Message
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>選んだ売上伝票の明細（行順）</summary>
    Private Function ReadNouhin(ByRef PO_Dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        ' @p0 is the company code. Each selected row adds one DATA_NO parameter, so three rows
        ' give IN (@p1, @p2, @p3).
        Dim prms As New List(Of Object) From {gstrKaiCd}
        Dim names As New List(Of String)
        For Each r As DataRow In m_FK31_dt.Rows
            prms.Add(CInt(r("DATA_NO")))
            names.Add("@p" & (prms.Count - 1))
        Next
        ' With no selected rows there would be an empty IN list, so this returns before any SQL is
        ' sent.
        If names.Count = 0 Then
            PO_ErrMsg = "出力対象データが選択されていません"
            Return -255
        End If
        Dim ds As New DataSet
        ' Lines of slip kind '591' are left out. The result is sorted by slip date, slip number
        ' and line, so the CSV follows that order rather than the order the rows were selected in.
        Dim rtn As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(
            "SELECT H.DEN_NO, H.DEN_YMD, H.TOKSK_CD, H.TOKSK_NM1, H.TOKSK_NM2, B.LINE_NO, B.HIN_CD, B.HIN_NM1, B.KIKAKU, B.SUR, B.TANI_NM, B.TANKA, B.KIN, B.ZEI, B.BIKOU" &
            " FROM D11_URI_HD AS H INNER JOIN D12_URI_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO AND B.DENKU_CD <> '591'" &
            " WHERE H.KAISYA_CD = @p0 AND H.DATA_NO IN (" & String.Join(", ", names) & ")" &
            " ORDER BY H.DEN_YMD, H.DEN_NO, B.LINE_NO", ds, "Nouhin", prms.ToArray())
        If rtn < 0 Then
            PO_ErrMsg = "明細データの読み込みに失敗しました" & vbCrLf & gcnnMain.ErrorMessage
            Return -255
        End If
        ' Replaces the caller's table reference through the ByRef parameter.
        PO_Dt = ds.Tables("Nouhin")
        Return 0
    End Function

    ''' <summary>
    ''' Every field is quoted and inner quotes are doubled, so ab"c is written as "ab""c". Nothing
    ''' is written as "".
    ''' </summary>
    Private Shared Function Csv(ByVal PI_Val As String) As String
        Return """" & If(PI_Val, "").Replace("""", """""") & """"
    End Function

End Class
