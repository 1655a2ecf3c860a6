''' <summary>
''' Lets the user pick one classification target from a set of radio buttons and carries the choice
''' in the public field m_Taisyo. The caller sets m_Taisyo before the form loads. The Load handler
''' checks the button that matches it, and the OK handler writes the checked button back into it.
''' Both handlers pair the same fourteen buttons with the same enum members and send anything else
''' to TkBnr, so a listed value or TkBnr comes back unchanged after a round trip.
''' </summary>
Public Class FRM_M21_002
    '============================================
    ' 初期処理
    '============================================
    Public m_Taisyo As AuxClassificationForm.enmTaisyo

    Private Sub FRM_M21_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' These three captions come from shared globals rather than the designer, so the globals
        ' must hold their text before this form loads.
        radHnBnr1.Text = gstrHIN_BNR1
        radHnBnr2.Text = gstrHIN_BNR2
        radHnBnr3.Text = gstrHIN_BNR3

        Select Case m_Taisyo
            Case AuxClassificationForm.enmTaisyo.SkBnr
                radSkBnr.Checked = True
            Case AuxClassificationForm.enmTaisyo.HnBnr1
                radHnBnr1.Checked = True
            Case AuxClassificationForm.enmTaisyo.HnBnr2
                radHnBnr2.Checked = True
            Case AuxClassificationForm.enmTaisyo.HnBnr3
                radHnBnr3.Checked = True
            Case AuxClassificationForm.enmTaisyo.Haitatu
                radHaitatu.Checked = True
            Case AuxClassificationForm.enmTaisyo.Henkyaku
                radHenkyaku.Checked = True
            Case AuxClassificationForm.enmTaisyo.HaitatuSir
                radHaitatuSir.Checked = True
            Case AuxClassificationForm.enmTaisyo.HenkyakuSir
                radHenkyakuSir.Checked = True
            Case AuxClassificationForm.enmTaisyo.SoBnr
                radSoBnr.Checked = True
            Case AuxClassificationForm.enmTaisyo.Tiku
                radTiku.Checked = True
            Case AuxClassificationForm.enmTaisyo.Tani
                radTani.Checked = True
            Case AuxClassificationForm.enmTaisyo.Keisyo
                radKeisyo.Checked = True
            Case AuxClassificationForm.enmTaisyo.Siharai
                radSiharai.Checked = True
            Case AuxClassificationForm.enmTaisyo.Mokuteki
                radMokuteki.Checked = True
            ' Any value not listed above, TkBnr included, falls through to here, so some button is
            ' always checked when the form opens.
            Case Else
                radTkBnr.Checked = True
        End Select

    End Sub

    '============================================
    ' 確定ボタンクリック
    '============================================
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' Select Case True compares each Case expression with True in order and takes the first
        ' match, so the first checked button in this list wins; the constant only supplies that
        ' True.
        Const mflg As Boolean = True

        Select Case mflg
            Case radSkBnr.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.SkBnr
            Case radHnBnr1.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.HnBnr1
            Case radHnBnr2.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.HnBnr2
            Case radHnBnr3.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.HnBnr3
            Case radHaitatu.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.Haitatu
            Case radHenkyaku.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.Henkyaku
            Case radHaitatuSir.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.HaitatuSir
            Case radHenkyakuSir.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.HenkyakuSir
            Case radSoBnr.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.SoBnr
            Case radTiku.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.Tiku
            Case radTani.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.Tani
            Case radKeisyo.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.Keisyo
            Case radSiharai.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.Siharai
            Case radMokuteki.Checked
                m_Taisyo = AuxClassificationForm.enmTaisyo.Mokuteki
            ' Reached only when none of the fourteen buttons above is checked, which is what
            ' happens when radTkBnr is the selection.
            Case Else
                m_Taisyo = AuxClassificationForm.enmTaisyo.TkBnr
        End Select

    End Sub

End Class
