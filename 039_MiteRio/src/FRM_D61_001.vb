' Declares the constants, module-level state and private events of a partial form class whose
' screen-name constant is 修理入力. None of the fields has an initializer, so the object-type fields
' (the CLS_D11_Uri and CLS_D61_Syu instances, the form reference and the arrays) start as Nothing.
' The structure fields start with default member values.
Imports GrapeCity.Win
Imports GrapeCity.Win.Editors.Fields

Partial Public Class FRM_D61_001

#Region "コード定数"
    Private Const C_GAMEN_NAME As String = "修理入力"
    Private Const C_URIDSP_PGID As String = "D11S"                            '売上データ照会
    Private Const C_URIDSP_EXENAME As String = "FkHb_D11S.exe"

    'エクセル
    Private Const C_XLS_SHEET_NM_NOR As String = "修理伝票"
    ''' <summary>
    ''' The two sheet names separate the normal repair slip from the variant without loan
    ''' information.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_URI_NASI As String = "修理伝票_貸出情報無し"
    '修理
    Private Const C_DSN_NOR_START_ROW As Integer = 1
    Private Const C_DSN_NOR_PAGEROW As Integer = 60
#End Region

#Region "モジュール変数"
    Private m_SpdInfo As SpdComm2.gtypSpdInfo
    Private m_Mode As MyMode
    Private m_Kengen As typKengen
    Private m_GamenKyoka As typGamenKyoka
    Private m_Target As typTarget

    Private m_nKyokaKbn_JyuDsp As Integer
    Private m_nKyokaKbn_UriDsp As Integer

    Private m_clsUri As CLS_D11_Uri
    Private m_clsSyu As CLS_D61_Syu
    ''' <summary>
    ''' Header and repair records are declared as Old/New pairs of the same structure type.
    ''' </summary>
    Private m_NskOld As CLS_D41_Nsk.gtypNskHd
    Private m_NskNew As CLS_D41_Nsk.gtypNskHd
    Private m_UriOld As CLS_D11_Uri.gtypUriHd
    Private m_UriNew As CLS_D11_Uri.gtypUriHd
    Private m_SyuriOld As CLS_D61_Syu.gtypSyuri
    Private m_SyuriNew As CLS_D61_Syu.gtypSyuri
    Private m_Saiban As FK01.typSaiban
    Private m_Tanto As FK02.gtypTanto_Rec
    Private m_Souko As FK02.gtypSouko_Rec
    Private m_Hin As FK02.gtypHin_Rec
    Private m_Toksk As FK02.gtypToksk_Rec
    Private m_UriDen As FK03Uri.gtypFK03Uri
    ''' <summary>
    ''' Both arrays are Nothing until assigned, so indexing them earlier throws a
    ''' NullReferenceException.
    ''' </summary>
    Private m_DenkuNskAll() As FK07.gtypFK07Denku
    Private m_DenkuSyuAll() As FK07.gtypFK07Denku

    'メイン前回値保避用
    Private m_PreVal As typPreVal
    'バックグランド更新処理引数
    Private m_BgKousin As typBgKousinInfo
    'バックグランド削除処理引数
    Private m_BgKick As typBgKickInfo

    '各種日付
    Private m_KjnDate As typKjnDate
    '管轄事業所
    '在庫チェック配列
    Private m_ZaikoChecked() As typZaikoChecked

    Private m_GamenState As Integer

    '処理
    Public m_frmSyori As FRM_COM09_001
    Private m_outPageCount As Integer
    Private m_xlsOutRowCount As Integer

    Public m_ExcelTemplateNm As String

    '修理の明細表の設定
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_PageRow As Integer
#End Region

#Region "イベント定義"
    ''' <summary>
    ''' Because these events are Private, only code inside FRM_D61_001 can raise them.
    ''' </summary>
    Private Event AfterBgwKousin As AfterBgwKousinEventHandler
    Private Event AfterBgwKick As AfterBgwKickEventHandler
#End Region

End Class
