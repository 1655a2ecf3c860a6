''' <summary>
''' 初期値設定（タイトルメニュー「データ」）: 新規の仕入先に入る初期値（CLS_M42_Sirsk.gtypSirsk の
''' Initialize(True) の値と、画面が新規に置く単価種類 標準仕入単価（KobetuInitContorl、一覧の新規行））を
''' 見せる。このプログラムには初期値を保存・変更する所がないため、見るだけ。
''' </summary>
Public Class FRM_M42_005
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstSyokiti As ListView
    Friend WithEvents btnClose As Button

    ''' <summary>
    ''' The layout is built here in code. btnClose is both Cancel and the CancelButton, so Esc also
    ''' closes the form.
    ''' </summary>
    Public Sub New()
        Me.lstSyokiti = New ListView()
        Me.btnClose = New Button()
        Me.SuspendLayout()
        ' Details view shows each entry as one row with an item column and a value column.
        Me.lstSyokiti.View = View.Details
        Me.lstSyokiti.FullRowSelect = True
        Me.lstSyokiti.Location = New System.Drawing.Point(12, 12)
        Me.lstSyokiti.Name = "lstSyokiti"
        Me.lstSyokiti.Size = New System.Drawing.Size(340, 220)
        Me.lstSyokiti.Columns.Add("項目", 160)
        Me.lstSyokiti.Columns.Add("初期値", 160)
        Me.btnClose.DialogResult = DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(274, 240)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(78, 30)
        Me.btnClose.Text = "閉じる"
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(364, 276)
        Me.Controls.Add(Me.lstSyokiti)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M42_005"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "初期値設定"
        Me.ResumeLayout(False)
    End Sub

    Private Sub FRM_M42_005_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Initialize(True) gives the values a new record starts with. Both 単価種類 fields are then
        ' set to 標準仕入単価, because the screen sets that value rather than Initialize.
        Dim rtyp As New CLS_M42_Sirsk.gtypSirsk
        rtyp.Initialize(True)
        rtyp.TKA_SYURUI = FKDef.genmSirskTkaSyurui.HyojunSir
        rtyp.TKA_SYURUI_RENT = FKDef.genmSirskTkaSyurui.HyojunSir
        With rtyp
            ' Each stored code is turned into its display name through the matching list in
            ' MDL_M42_Main.
            AddItem("使用区分", MstDef.GetValListNm(MDL_M42_Main.m_listSiyoKbn, CInt(.SIYO_KBN)))
            AddItem("仕入先種別", MstDef.GetValListNm(MDL_M42_Main.m_listSirskSyubetu, CInt(.SIRSK_SYUBETU)))
            ' Only Tuki shows 月締. Any other SIME_TYPE value shows 都度支払.
            AddItem("締切", If(.SIME_TYPE = FKDef.genmSimeType.Tuki, "月締", "都度支払"))
            AddItem("消費税処理区分", MstDef.GetValListNm(MDL_M42_Main.m_listTaxProcFl, CInt(.TAX_PROC_FL)))
            AddItem("現掛区分", MstDef.GetValListNm(MDL_M42_Main.m_listGenkakeFl, CInt(.GENKAKE_FL)))
            AddItem("税端数区分", MstDef.GetValListNm(MDL_M42_Main.m_listTaxHsuFl, CInt(.TAX_HSU_FL)))
            AddItem("金額端数区分", MstDef.GetValListNm(MDL_M42_Main.m_listKngHsuFL, CInt(.KNG_HSU_FL)))
            AddItem("単価種類", MstDef.GetValListNm(MDL_M42_Main.m_listTkaSyurui, CInt(.TKA_SYURUI)))
            ' The rates are shown as plain numbers converted with CStr.
            AddItem("掛率", CStr(.TKA_KAKE_RATE))
            AddItem("単価種類（レンタル）", MstDef.GetValListNm(MDL_M42_Main.m_listTkaSyuruiRent, CInt(.TKA_SYURUI_RENT)))
            AddItem("掛率（レンタル）", CStr(.TKA_KAKE_RATE_RENT))
        End With
    End Sub

    Private Sub AddItem(ByVal PI_Nm As String, ByVal PI_Val As String)
        ' Each call adds one row, with the item name in the first column and its value as the
        ' subitem.
        lstSyokiti.Items.Add(New ListViewItem(New String() {PI_Nm, PI_Val}))
    End Sub

End Class
