' Declares the constants and module-level state of a designer-generated partial form class that
' inherits FRM_COM01_001 and carries the screen name 売上入力. The constants fall into three groups:
' the program IDs and executable names of the other programs it calls, the named spreadsheet style
' keys, and a few fixed behaviour switches. The fields keep the screen mode, the permission
' results, instances of the CLS_ business classes, old and new header records, lookup arrays, and
' information for background work. Two public events announce when background work ends, and a
' private Sleep helper blocks the calling thread through Threading.Thread.Sleep.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports System.ComponentModel
Imports System.Collections.Generic
Imports FarPoint.CalcEngine
Imports GcCommand = GrapeCity.Win.Editors.GcCommand
Imports SpdComm2
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win
Imports FK01

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

#Region "定数定義"

    'フォーム名称
    Private Const C_GAMEN_NAME As String = "売上入力"
    'スプレット設計
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2                                               'スプレッドの1行あたりの段数(2段構成なら"2"を設定)
    'Ver2.01 外税計算処理追加 2016/04
    Private Const C_URI_DENPYOUZEI_HINMEI As String = "消費税"                                    '売上伝票の消費税品名
    ''' <summary>
    ''' Because these switches are Const, changing them means recompiling; nothing in this class
    ''' sets them at run time.
    ''' </summary>
    Private Const C_IS_COPY_TEKI_ON_RELAYINPUT As Boolean = True                                'データ連続入力時に適要もコピーする/しない　Ver2.01で追加

    ''' <summary>
    ''' The name is used as it stands; its False value is fixed when the code is compiled.
    ''' </summary>
    Private Const C_AUTOSET_NOUNYUSAKI_HINDOMAX As Boolean = False

#Region "呼出プログラムID,実行形式名"


    '呼出：予定表リスト
    Private Const C_YOTEILST_PGID As String = "LG01"
    ''' <summary>
    ''' Each called program pairs an ID with an executable file name, so a rename has to keep both
    ''' constants of the pair in step.
    ''' </summary>
    Private Const C_YOTEILST_EXENAME As String = "FkHb_LG01.exe"

    '呼出:商品入力
    Private Const C_SIRINP_PGID As String = "D31"
    Private Const C_SIRINP_EXENAME As String = "FkHb_D31.exe"

    '呼出：日報リスト
    Private Const C_NHNLST_PGID As String = "DL11"
    Private Const C_NHNLST_EXENAME As String = "FkHb_DL11.exe"

    '呼出：受注明細
    Private Const C_JYUDSP_PGID As String = "D06S"

    '呼出：得意先マスタ
    Private Const C_TOKMST_PGID As String = "M32"
    Private Const C_TOKMST_EXENAME As String = "FkHb_M32.exe"

    '呼出：商品マスタ
    Private Const C_HINMST_PGID As String = "M52"
    Private Const C_HINMST_EXENAME As String = "FkHb_M52.exe"



#End Region

#Region "スプレットスタイル定義"

    '----------------------------------------------------
    '汎用 
    '----------------------------------------------------
    Private Const C_STYLENAME_CHK As String = "styChk"                                              'チェックボックス用
    ''' <summary>
    ''' These strings serve as keys for named spreadsheet styles, so each must stay distinct; two
    ''' constants with the same text would point at one style.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"                                            '汎用テキスト用
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"                                     '汎用中央揃えテキスト用
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"                                 '汎用右寄せテキスト用
    Private Const C_STYLENAME_YMD As String = "styYmd"                                              '汎用年月日用
    Private Const C_STYLENAME_KIN As String = "styKin"                                              '汎用金額用
    Private Const C_STYLENAME_INTEGER As String = "styNum"                                          '汎用数値用
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"                       '汎用数値用　ゼロ値非表示
    '----------------------------------------------------
    '売上 
    '----------------------------------------------------
    Private Const C_STYLENAME_SUR As String = "stySur"                                              '数量用
    ''' <summary>
    ''' The sales-specific style keys follow the same rule and must not reuse any text from the
    ''' general keys above.
    ''' </summary>
    Private Const C_STYLENAME_JUR As String = "styJur"                                              '重量用
    Private Const C_STYLENAME_TANKA As String = "styTanka"                                          '単価用
    Private Const C_STYLENAME_GEN_TANKA As String = "styGenTanka"                                   'Ver2.44 原単価用
    Private Const C_STYLENAME_GENKA As String = "styGenka"                                          '原価用
#End Region
#End Region

#Region "モジュールレベル変数定義"

    'スプレッド情報
    Private m_SpdInfo As gtypSpdInfo
    Private m_saveSpdWidth As Boolean

    'スプレッド内でマウスが押下されているかを保持するフラグ
    Private m_curRow As Integer
    ''' <summary>
    ''' The comment above describes only the mouse flag; the current row, column and active editor
    ''' control are tracked separately here.
    ''' </summary>
    Private m_curCol As Integer
    Private m_curEditor As Control
    Private m_SpdMouseDownFlg As Boolean

    '画面モード(入力中、確定済、新規作成中など）
    Private m_Mode As MyMode

    '追加複写モード時フラグ
    Private m_bCopyAddExMode As Boolean

    '汎用的に使う権限
    Private m_Kengen As typKengen
    ''' <summary>
    ''' m_Kengen and m_GamenKyoka store the permission results, and the typKengen and typGamenKyoka
    ''' types define their shape.
    ''' </summary>
    Private m_GamenKyoka As typGamenKyoka
    Private m_bAutoDenpyoBox As Boolean

    Private m_Target As typTarget
    Private m_Yobidasimoto_Handle As Integer

    'Ver2.01：原掛区分がないユーザーはスキップする制御を追加　2016/04
    Private m_IsSkip_GenkakeFl As Boolean

    ''' <summary>
    ''' There is one Integer per called program, six in all, matching the six program ID constants
    ''' above; each follows its own constant's naming.
    ''' </summary>
    Private m_nKyokaKbn_YoteiLst As Integer
    Private m_nKyokaKbn_SirInp As Integer
    Private m_nKyokaKbn_NhnLst As Integer
    Private m_nKyokaKbn_JyuDsp As Integer
    'Ver5.10 【得意先マスタ】子画面で変更があれば更新後開きなおす
    Private m_nKyokaKbn_TokMst As Integer
    Private m_nKyokaKbn_HinMst As Integer

    '■クラス
    Private m_clsUri As CLS_D11_Uri
    ''' <summary>
    ''' These object fields are declared without New, so each holds Nothing until it is assigned;
    ''' calling a member before then throws NullReferenceException.
    ''' </summary>
    Private m_clsJyu As CLS_D06_Jyu
    Private m_clsMit As CLS_D01_Mit
    Private m_clsToksk As CLS_M32_Toksk
    Private m_clsKaisyu As CLS_M23_Kaisyu
    Private m_clsKikanTnk As CLS_M61_KikanTnk

    '■型定義変数
    Private m_UriOld As CLS_D11_Uri.gtypUriHd
    ''' <summary>
    ''' Declaring two fields of the same header type lets the loaded state and the edited state be
    ''' kept side by side for comparison.
    ''' </summary>
    Private m_UriNew As CLS_D11_Uri.gtypUriHd
    Private m_Toksk As CLS_M32_Toksk.gtypToksk                                                      '読み込み得意先情報(元引先)
    Private m_Seqsk As CLS_M32_Toksk.gtypToksk                                                      '読込引先情報(連続入力引先コード保持用)
    ''' <summary>
    ''' An array field declared without bounds is Nothing until it is ReDim'd or assigned, so code
    ''' that reads its length must first check for Nothing.
    ''' </summary>
    Private m_KazeiAll() As MDL_FK14.gtypFK14Kazei

    '期間単価マスタから読み込んだ単価一覧　Ver2.36で追加
    Private m_KikanTnk As New List(Of typKikanTnkOneHin)

    '■採番された番号
    Private m_Saiban As typSaiban

    '■担当者
    Private m_Tanto As FK02.gtypTanto_Rec

    '■地区
    Private m_Tiku As FK02.gtypBnr_Rec

    '■伝区
    Private m_DenkuUri() As FK07.gtypFK07Denku

    '■初期化時の伝区インデックス(新規データを開いた際の設定用)
    Private m_nInitDenkuIdx As Integer

    '■品種
    Private m_Hinsyu() As FK07.gtypFK07Hinsyu

    '■単位
    Private m_Tani() As FK07.gtypFK07Tani

    '■課税区分
    Private m_KazeiUri() As FK07.gtypFK07Kazei

    'Ver3.72
    Private m_MeisaiInput_JLineNo As New List(Of typMeiJLineNoInput)    '明細単位の自動設定
    ''' <summary>
    ''' These FK02 record fields hold per-line input defaults; they keep their values across calls
    ''' until something overwrites them.
    ''' </summary>
    Private m_MeisaiInput_Hin As FK02.gtypHin_Rec                   'Ver5.49 追加入力フォームの位置とサイズ保存対応(m_MeisaiInput_Hin.HinMei削除) 
    Private m_MeisaiInput_Souko As FK02.gtypSouko_Rec
    Private m_MeisaiInput_Sirsk As FK02.gtypSirsk_Rec

    '■変更前限度値保持バッファ
    Private m_PreVal As typPreVal

    '■ヘッダ部合計情報
    Private m_BdTotal As typBdTotal

    '金額端数計算用　前データバッファ　Ver2.01で追加
    Private m_TaxLineOldData As New List(Of CLS_D11_Uri.gtypUriBd)

    'Ver4.38 同時入力元情報バッファ
    Private m_DoujiSir_New As typDoujiSir()
    ''' <summary>
    ''' Like m_DoujiSir_New above, the arrays m_DoujiSir_Edit and m_DoujiDeleteSirDataNo start as
    ''' Nothing rather than empty.
    ''' </summary>
    Private m_DoujiSir_New_HtuRelay As typDoujiHtuSir
    Private m_DoujiSir_Edit As typDoujiSir()
    Private m_DoujiDeleteSirDataNo As Integer()

    Private m_bLetSokudenNhn As Boolean

    '非同期関連
    Private m_BgKousin As typBgKousinInfo
    ''' <summary>
    ''' Two separate kick-info fields let one piece of background work be waited on while the other,
    ''' named NoWait, runs without being held.
    ''' </summary>
    Private m_BgKick As typBgKickInfo
    Private m_BgKick_NoWait As typBgKickInfo

    '■自動期日計算用基準日時情報
    Private m_KjnDate As typKjnDate

    ''' <summary>
    ''' The string fields below start as Nothing until they are assigned.
    ''' </summary>
    Private m_sHinSyuCd_Zei As String

    Private m_sKnskInitJigyouCd As String

    Private m_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs                                             'Ver1.13

    Private m_sKaisyuCd As String

    Private m_FK08UriTnkArg As FK08.gtypFK08UriTnkArg                                               'Ver2.12

    Private m_ZaikoChecked() As typZaikoChecked

    '■最新データNo
    'Ver2.46 wrn,warで取得したデータNo.が更新時表示にも使われていたので更新時にデータNo.をセットする対応と1明細追加時のクリア処理を追加
    Private m_DataNo As Integer

    ''' <summary>
    ''' Integer fields such as this one start at zero when the form is constructed.
    ''' </summary>
    Private m_SetOyaMaxSeq As Integer

    '更新モードフラグ　未保存情報破棄可能チェック　Ver2.27 2014/07
    Private m_bIsUpd As Boolean

    Private m_grpHdHeight As Integer

#End Region

    'デリゲート用の変数を宣言する
    Public Event AfterBgwKousin As AfterBgwKousinEventHandler
    ''' <summary>
    ''' Raising either event with no subscribers does nothing, so background completion can be
    ''' announced whether or not a handler has been attached.
    ''' </summary>
    Public Event AfterBgwKick As AfterBgwKickEventHandler

    'sleep導入
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        ' kernel32's Sleep is not there under Mono: the framework's own wait does the same.
        Threading.Thread.Sleep(dwMilliseconds)
    End Sub


End Class
