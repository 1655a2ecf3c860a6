<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class OrderReferenceForm
    Inherits CommonBaseForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the designer has not added any components, so the check
        ' avoids a null reference. Disposing only on the disposing path means the finalizer path
        ' never touches other managed objects.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base class is always disposed, on both the explicit and the finalizer path, and only
        ' after this form's own components are released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents _phoneNoLabel As System.Windows.Forms.Label
    Friend WithEvents _address2Label As System.Windows.Forms.Label
    Friend WithEvents _address1Label As System.Windows.Forms.Label
    Friend WithEvents lblPostNo As System.Windows.Forms.Label
    Friend WithEvents lblKenmei As System.Windows.Forms.Label
    Friend WithEvents _areaCodeLabel As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm2 As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm1 As System.Windows.Forms.Label
    Friend WithEvents lblTekiCd As System.Windows.Forms.Label
    Friend WithEvents _orderNoLabel As System.Windows.Forms.Label
    Friend WithEvents lblJyuNo_Title As System.Windows.Forms.Label
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblGenkakeFl_Title As System.Windows.Forms.Label
    Friend WithEvents pnlGenkakeFl As System.Windows.Forms.Panel
    Friend WithEvents radGenkakeFl_Cash As MainLib.Ctl_ColorRadio
    Friend WithEvents radGenkakeFl_Kake As MainLib.Ctl_ColorRadio
    Friend WithEvents pnlHtuState As System.Windows.Forms.Panel
    Friend WithEvents radHtuState_Yyk As MainLib.Ctl_ColorRadio
    Friend WithEvents radHtuState_Htu As MainLib.Ctl_ColorRadio
    Friend WithEvents lblHtuState_Title As System.Windows.Forms.Label
    Friend WithEvents lblOtherSum As System.Windows.Forms.Label
    Friend WithEvents lblOtherSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblHanbaiSum As System.Windows.Forms.Label
    Friend WithEvents lblHanbaiSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblRentalSum As System.Windows.Forms.Label
    Friend WithEvents lblRentalSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblKikan As System.Windows.Forms.Label
    Friend WithEvents lblHenkKbn As System.Windows.Forms.Label
    Friend WithEvents lblHenkTime As System.Windows.Forms.Label
    Friend WithEvents lblEndYmd As System.Windows.Forms.Label
    Friend WithEvents lblHaitKbn As System.Windows.Forms.Label
    Friend WithEvents lblHaitTime As System.Windows.Forms.Label
    Friend WithEvents lblHaitYmd As System.Windows.Forms.Label
    Friend WithEvents lblKikan_Title As System.Windows.Forms.Label
    Friend WithEvents lblEndYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblHaitYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblStartYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblStartYmd As System.Windows.Forms.Label
    Friend WithEvents lblNotice As System.Windows.Forms.Label
    Friend WithEvents lblJurSum_Kg As System.Windows.Forms.Label
    Friend WithEvents lblJurSum As System.Windows.Forms.Label
    Friend WithEvents lblJurSum_Title As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblSiyoNittei As System.Windows.Forms.Label
    Friend WithEvents lblHaitJoken As System.Windows.Forms.Label
    Friend WithEvents lblHenkJoken As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_7 As Panel
    Friend WithEvents lblTorihikiHou As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents _maintenanceProgramIdLabel As Label
    Friend WithEvents _maintenancePcNameLabel As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblMemo As Label
    Friend WithEvents lblImport As Label
    Friend WithEvents pnlHdLine_9 As Panel
    Friend WithEvents lblFilePath As LinkLabel
    Friend WithEvents Label6 As Label

    '=========================================================================================
    '　共通
    '=========================================================================================
    '★定数
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2               'Spreadの1行=2段

    '列スタイル Name
    Private Const C_STYLENAME_CHK As String = "styChk"                          'チェックボックス
    ''' <summary>
    ''' Only these names are stored here. Alignment, decimal places and zero display are described
    ''' only in the trailing comments. Changing a name changes the key the style is known by, not
    ''' its format.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"                        '文字列(左詰)
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"                 '文字列(中詰)
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"             '文字列(右詰)
    Private Const C_STYLENAME_YMD As String = "styYmd"                          '年月日
    Private Const C_STYLENAME_KIN As String = "styKin"                          '金額(単価)
    ''' <summary>
    ''' The two integer styles differ only in whether a zero is shown, according to their comments.
    ''' Pick the style that matches whether a blank cell is wanted for zero.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"                      '整数(右詰)(0表示)
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"  '整数(右詰)(0非表示)
    ''' <summary>
    ''' Per the comments, quantity and unit price use 2 decimal places and weight uses 3. A weight
    ''' such as 1.2345 therefore shows more digits than a quantity with the same value.
    ''' </summary>
    Private Const C_STYLENAME_SUR As String = "stySur"                          '小数(数量)(少数2桁)
    Private Const C_STYLENAME_JUR As String = "styJur"                          '小数(重量)(少数3桁)
    Private Const C_STYLENAME_TANKA As String = "styTanka"                      '小数(単価)(少数2桁)

    '=========================================================================================
    '　モジュール変数
    '=========================================================================================
    ''' <summary>Spread作成情報</summary>
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    '画面の状態
    Private m_Mode As MyMode
    '伝票検索パネルの文字入力を可能にする

    'Keyに対応するDB上のキー

    '呼び出しもと画面のハンドル(編集を行った画面)

    '更新用クラス
    Private m_clsSirsk As CLS_M42_Sirsk
    Private m_Sirsk As CLS_M42_Sirsk.gtypSirsk

    '履歴
    ''' <summary>
    ''' This is the position of the current slip within m_Rireki. It starts at 0, and m_Rireki
    ''' starts as Nothing, so indexing the history before a list is assigned raises an exception. An
    ''' empty list also has no valid position.
    ''' </summary>
    Private m_nRirekiPos As Integer

    '単価Bold/Italy用
    Private m_fntBold As Font
    ''' <summary>
    ''' These two fonts switch unit-price cells between bold and normal. Both are created outside
    ''' this declaration and are held for the life of the form.
    ''' </summary>
    Private m_fntUnBold As Font
    ''' <summary>
    ''' RaiseEvent on this event does nothing when no handler is attached, so the form can raise it
    ''' without checking for subscribers.
    ''' </summary>
    Public Event AfterBgwKick As AfterBgwKickEventHandler

End Class
