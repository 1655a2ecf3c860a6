Partial Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents chkFindTaxProcGyoSoto As MiteRio.Ctl_ColorCheck
    Friend WithEvents pnlFB As System.Windows.Forms.Panel
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtFbKozaNo As MiteRio.Ctl_GcColorText
    Friend WithEvents cboFbTakoFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboFbFuriHouFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblFbTesuryo As System.Windows.Forms.Label
    Friend WithEvents txtFbTesuryo As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents cboFbTesuryoFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtFbKozaKn As MiteRio.Ctl_GcColorText
    Friend WithEvents cboFbKozaSyu As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtFbSitenKn As MiteRio.Ctl_GcColorText
    Friend WithEvents txtFbSitenNm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtFbSitenCd As MiteRio.Ctl_GcColorText
    Friend WithEvents txtFbBankkn As MiteRio.Ctl_GcColorText
    Friend WithEvents txtFbBankNm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtFbBankCd As MiteRio.Ctl_GcColorText
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents lblFbFuriHouFl As System.Windows.Forms.Label
    Friend WithEvents lblFbKozaSyu As System.Windows.Forms.Label
    Friend WithEvents lblFbSitenKn As System.Windows.Forms.Label
    Friend WithEvents lblFbBankkn As System.Windows.Forms.Label
    Friend WithEvents chkFbFl As MiteRio.Ctl_ColorCheck
    Friend WithEvents lblFbTesuryoFl As System.Windows.Forms.Label
    Friend WithEvents lblFbKozaKn As System.Windows.Forms.Label
    Friend WithEvents lblFbKozaNo As System.Windows.Forms.Label
    Friend WithEvents lblFbSitenNm As System.Windows.Forms.Label
    Friend WithEvents lblFbSitenCd As System.Windows.Forms.Label
    Friend WithEvents lblFbBankNm As System.Windows.Forms.Label
    Friend WithEvents lblFbBankCd As System.Windows.Forms.Label
    Friend WithEvents lblFbfl As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtBikou3 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtBikou2 As MiteRio.Ctl_GcColorText
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
End Class
