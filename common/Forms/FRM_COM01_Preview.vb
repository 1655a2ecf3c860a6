Imports System.IO
Imports AdvanceSoftware.VBReport

''' <summary>
''' 印刷プレビュー: shows a finished report (SetDocument, a VBReport document) and lets the user
''' print it to the chosen printer (印刷), save it as an Excel file (Excel出力, when allowed) or
''' close. PrintDirect prints without showing the window, ExcelOutDirect saves the workbook to the
''' given file without showing it. DialogResult is OK after printing or saving.
''' </summary>
Public Class FRM_COM01_Preview
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>帳票の表示</summary>
    Public WithEvents ViewerControl1 As AdvanceSoftware.VBReport.ViewerControl
    Private WithEvents pnlFoot As System.Windows.Forms.Panel
    Private WithEvents lblPrinter As System.Windows.Forms.Label
    Private WithEvents btnPrint As System.Windows.Forms.Button
    Private WithEvents btnExcel As System.Windows.Forms.Button
    Private WithEvents btnClose As System.Windows.Forms.Button

    Private m_docNm As String
    Private m_filePath As String
    Private m_printerNm As String
    Private m_canExcelOut As Boolean
    Private m_document As ReportDocument

    ''' <summary>
    ''' プレビュー画面を作る（表示は ShowDialog）。
    ''' </summary>
    ''' <param name="PI_DocNm">帳票名（Report.Start に渡した名前、画面の題名）</param>
    ''' <param name="PI_FilePath">Excel 出力先（拡張子がなければ .xlsx を付ける）</param>
    ''' <param name="PI_PrinterNm">印刷するプリンタ（空は既定のプリンタ）</param>
    ''' <param name="PI_CanExcelOut">True: プレビューで Excel 出力できる</param>
    Public Sub New(ByVal PI_DocNm As String, ByVal PI_FilePath As String, ByVal PI_PrinterNm As String, ByVal PI_CanExcelOut As Boolean)
        MyBase.New()
        InitializeComponent()
        ' If(…, "") turns a Nothing argument into an empty string, so the later tests such as
        ' m_printerNm = "" and m_filePath = "" and the caption concatenations never see Nothing.
        m_docNm = If(PI_DocNm, "")
        m_filePath = If(PI_FilePath, "")
        m_printerNm = If(PI_PrinterNm, "")
        m_canExcelOut = PI_CanExcelOut
        Me.Text = "印刷プレビュー  " & m_docNm
        lblPrinter.Text = "プリンタ: " & If(m_printerNm = "", "（既定のプリンタ）", m_printerNm)
        btnExcel.Visible = m_canExcelOut
        ' Both action buttons stay disabled until SetDocument supplies a document, so a preview
        ' shown without one can only be closed.
        btnPrint.Enabled = False
        btnExcel.Enabled = False
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ViewerControl1 = New AdvanceSoftware.VBReport.ViewerControl()
        Me.pnlFoot = New System.Windows.Forms.Panel()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.pnlFoot.SuspendLayout()
        Me.SuspendLayout()
        '
        'ViewerControl1
        '
        Me.ViewerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ViewerControl1.Name = "ViewerControl1"
        Me.ViewerControl1.OverFit = True
        Me.ViewerControl1.TabIndex = 1
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblPrinter)
        Me.pnlFoot.Controls.Add(Me.btnPrint)
        Me.pnlFoot.Controls.Add(Me.btnExcel)
        Me.pnlFoot.Controls.Add(Me.btnClose)
        Me.pnlFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFoot.Size = New System.Drawing.Size(716, 40)
        Me.pnlFoot.Name = "pnlFoot"
        Me.pnlFoot.TabIndex = 0
        '
        'lblPrinter
        '
        Me.lblPrinter.AutoEllipsis = True
        Me.lblPrinter.Location = New System.Drawing.Point(8, 12)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(300, 18)
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnPrint.BackColor = FRM_COM01_001.C_BTN_BACKCOLOR
        Me.btnPrint.ForeColor = FRM_COM01_001.C_BTN_FORECOLOR
        Me.btnPrint.Location = New System.Drawing.Point(414, 6)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(94, 28)
        Me.btnPrint.TabIndex = 0
        Me.btnPrint.Text = "印刷"
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'btnExcel
        '
        Me.btnExcel.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnExcel.BackColor = FRM_COM01_001.C_BTN_BACKCOLOR
        Me.btnExcel.ForeColor = FRM_COM01_001.C_BTN_FORECOLOR
        Me.btnExcel.Location = New System.Drawing.Point(514, 6)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(94, 28)
        Me.btnExcel.TabIndex = 1
        Me.btnExcel.Text = "Excel出力"
        Me.btnExcel.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = FRM_COM01_001.C_BTN_BACKCOLOR
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.ForeColor = FRM_COM01_001.C_BTN_FORECOLOR
        Me.btnClose.Location = New System.Drawing.Point(614, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(94, 28)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'FRM_COM01_Preview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(716, 480)
        Me.Controls.Add(Me.ViewerControl1)
        Me.Controls.Add(Me.pnlFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "FRM_COM01_Preview"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.pnlFoot.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>表示・印刷・出力する帳票（XlsxReport.GetDocument の結果）</summary>
    Public Sub SetDocument(ByVal PI_Document As ReportDocument)
        m_document = PI_Document
        ViewerControl1.Document = PI_Document
        ' Passing Nothing disables both buttons again; btnExcel stays hidden regardless when Excel
        ' output was not allowed.
        btnPrint.Enabled = PI_Document IsNot Nothing
        btnExcel.Enabled = PI_Document IsNot Nothing
    End Sub

    ''' <summary>画面を出さずにプリンタへ印刷する。0 / -255（メッセージを出す）</summary>
    Public Function PrintDirect() As Integer
        Try
            If m_document Is Nothing Then Throw New InvalidOperationException("印刷する帳票がありません。")
            m_document.Print(m_printerNm)
            ' The caller of the direct, windowless path reads success from this OK result as well
            ' as from the return value 0.
            Me.DialogResult = DialogResult.OK
            Return 0
        Catch ex As Exception
            ' Every failure, including a missing document, is reported here, so callers only check
            ' for -255 and show nothing themselves.
            MessageBox.Show("印刷できませんでした。" & vbCrLf & ex.Message, m_docNm, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -255
        End Try
    End Function

    ''' <summary>画面を出さずに帳票を Excel ファイル（PI_FilePath）に保存する。0 / -255（メッセージを出す）</summary>
    Public Function ExcelOutDirect() As Integer
        Try
            If m_document Is Nothing Then Throw New InvalidOperationException("出力する帳票がありません。")
            ' An empty output path makes XlsxPath throw, which lands in the Catch below and
            ' returns -255 with the message.
            m_document.SaveAs(XlsxPath(m_filePath))
            Me.DialogResult = DialogResult.OK
            Return 0
        Catch ex As Exception
            MessageBox.Show("Excel ファイルを保存できませんでした。" & vbCrLf & ex.Message, m_docNm, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -255
        End Try
    End Function

    ''' <summary>拡張子のないパスには .xlsx を付ける</summary>
    Private Shared Function XlsxPath(ByVal PI_Path As String) As String
        If String.IsNullOrEmpty(PI_Path) Then Throw New ArgumentException("保存先が指定されていません。")
        ' Backslashes become "/" only for the test, so a Windows-style path splits into folders
        ' where "\" is not a separator: "C:\out.dir\list" then has no extension and becomes
        ' "C:\out.dir\list.xlsx", while the returned path keeps its original backslashes.
        If Path.GetExtension(PI_Path.Replace("\", "/")) = "" Then Return PI_Path & ".xlsx"
        Return PI_Path
    End Function

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' The preview closes only after a successful print; after a failure it stays open so the
        ' user can try again.
        If PrintDirect() = 0 Then Me.Close()
    End Sub

    ''' <summary>保存先を選んで Excel ファイルに保存する</summary>
    Private Sub btnExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        If m_document Is Nothing Then Exit Sub
        Using dlg As New SaveFileDialog()
            ' Without a configured path the document name is the suggested file, e.g. "売上一覧" →
            ' "売上一覧.xlsx" with no folder; the separator swap lets GetFileName and GetDirectoryName
            ' split the path on the running platform.
            Dim p As String = XlsxPath(If(m_filePath = "", m_docNm, m_filePath)).Replace("\", Path.DirectorySeparatorChar)
            dlg.Filter = "Excel ブック (*.xlsx)|*.xlsx"
            dlg.FileName = Path.GetFileName(p)
            Dim dir As String = Path.GetDirectoryName(p)
            ' The initial folder is only set when it exists; otherwise the dialog opens in its own
            ' default folder.
            If Not String.IsNullOrEmpty(dir) AndAlso Directory.Exists(dir) Then dlg.InitialDirectory = dir
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Try
                ' The file the user picked in the dialog is written, not m_filePath.
                m_document.SaveAs(dlg.FileName)
                MessageBox.Show("Excel ファイルに保存しました。" & vbCrLf & dlg.FileName, m_docNm, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Catch ex As Exception
                ' On failure the preview stays open and DialogResult is not set to OK.
                MessageBox.Show("Excel ファイルを保存できませんでした。" & vbCrLf & ex.Message, m_docNm, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Using
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' btnClose is also the CancelButton with DialogResult Cancel, so Esc closes the form
        ' through it and the caller sees Cancel.
        Me.Close()
    End Sub

    ''' <summary>F5: 印刷、F12 / Esc: 閉じる</summary>
    Private Sub FRM_COM01_Preview_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview is on, so these keys arrive here even while the viewer has the focus.
        Select Case e.KeyCode
            Case Keys.F5
                ' In this single-line If both statements after Then are conditional, so F5 is left
                ' unhandled while printing is disabled.
                If btnPrint.Enabled Then e.Handled = True : btnPrint.PerformClick()
            Case Keys.F12
                e.Handled = True
                Me.Close()
        End Select
    End Sub

End Class
