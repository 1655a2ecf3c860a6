Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.Model

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BarcodePrintForm
    Inherits MiteRio.BaseForm

    ''' <summary>
    ''' Holds the form's non-visual components. It stays Nothing until they are created, so anything
    ''' that walks it must allow for Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents pnlNini_Houhou As System.Windows.Forms.Panel
    Friend WithEvents radNini_Houhou_Sitei As MiteRio.Ctl_ColorRadio
    Friend WithEvents radNini_Houhou_File As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtNini_RenbanCdTo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNini_RenbanCdFr As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNini_FilePath As MiteRio.Ctl_GcColorText
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents btnNini_Sansyo As System.Windows.Forms.Button
    Friend WithEvents radTaisyo_Nini As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents pnlNini_Sitei As System.Windows.Forms.Panel
    ''' <summary>
    ''' The order of these declarations does not decide tab order or on-screen placement. Those come
    ''' from TabIndex and the order in which the controls are added to their container.
    ''' </summary>
    Friend WithEvents txtNini_Cd6 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNini_Cd3 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNini_Cd5 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNini_Cd2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNini_Cd4 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNini_Cd1 As MiteRio.Ctl_GcColorText
    Friend WithEvents radNini_Renban As MiteRio.Ctl_ColorRadio
    Friend WithEvents radNini_NotRenban As MiteRio.Ctl_ColorRadio

#Region "Declare"
    'テキスト設定用
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Style names are lookup keys. The stored string must match exactly wherever the style is
    ''' registered and fetched, so the constant's name may be renamed but its value may not.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    ''' <summary>
    ''' The value differs from the constant name. Code that looks the style up by this string
    ''' depends on the exact spelling, so leave the value as it is.
    ''' </summary>
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    ''' <summary>
    ''' Each layout file name starts with a backslash. The folder path placed in front of it needs
    ''' no trailing separator of its own.
    ''' </summary>
    Private Const C_REP_FMT_FILENM As String = "\LG81_Barcode.prepd"
    ''' <summary>
    ''' This is a second layout beside the one above. Keep the same leading backslash so both names
    ''' join onto a folder path in the same way.
    ''' </summary>
    Private Const C_REP_FMT_FILENM2 As String = "\LG81_Barcode2.prepd"

    Private m_mode As MyMode            'パネルのモード
    ''' <summary>
    ''' This stays Nothing until a DataSet is assigned, so reading it before that throws
    ''' NullReferenceException.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' This is typed as the Pao Reports interface and stays Nothing until an instance is assigned.
    ''' </summary>
    Private _reportWriter As Pao.Reports.IReport


    Private m_LeyoutFileNm As String

    ''' <summary>
    ''' Shrinking a panel overwrites its Height. The expanded height must be captured here before
    ''' the first collapse, or it cannot be restored.
    ''' </summary>
    Private m_pnlHin_Height As Integer          '検索パネル.画面展開時の高さ保持用
    ''' <summary>
    ''' This follows the same rule as above: store the height while the panel is still expanded.
    ''' </summary>
    Private m_pnlToksk_Height As Integer       '検索パネル.画面展開時の高さ保持用
    ''' <summary>
    ''' This follows the same rule as above: store the height while the panel is still expanded.
    ''' </summary>
    Private m_pnlSirsk_Height As Integer           '検索パネル.画面展開時の高さ保持用
    ''' <summary>
    ''' This follows the same rule as above: store the height while the panel is still expanded.
    ''' </summary>
    Private m_pnlNini_Height As Integer          '検索パネル.画面展開時の高さ保持用


#End Region

End Class
