''' <summary>
''' 商品予定表の SQL と結果判定が使う定数（伝票区分、フラグ、修理状態、商品種別分類、戻り値）。
''' The values are the codes that the other rental lists (LG03, LG04) write out in their SQL.
''' </summary>
Module AxCom01Const

    '戻り値
    Public Const C_OK As Integer = 0                        '正常
    Public Const C_NONE As Integer = 15                     '該当なし（Com01Err.Inv）

    'フラグ
    Public Const C_FLAG_OFF As Integer = 0
    Public Const C_FLAG_ON As Integer = 1
    Public Const C_ALLZERO As Integer = 0

    '商品種別分類
    Public Const C_HIN_SYU_RENTAL As Integer = 101          'レンタル商品

    'セット親子フラグ
    Public Const C_SET_OYA_FLAG_NONE As Integer = 0         'セットなし
    Public Const C_SET_OYA_FLAG_OYA As Integer = 1          'セット親

    '修理状態
    Public Const C_SYURI_STATE_YOTEI As Integer = 0         '予定
    Public Const C_SYURI_STATE_TYU As Integer = 1           '修理中
    Public Const C_SYURI_STATE_KEISYO As Integer = 2        '継承
    Public Const C_SYURI_STATE_END As Integer = 10          '修理済

    '伝票区分（発注）
    Public Const C_DENKU_HTUYOU As String = "010"
    Public Const C_DENKU_HUZAN As String = "020"
    Public Const C_DENKU_HTUJN As String = "030"

    '伝票区分（仕入）と返品
    Public Const C_DENKU_SIRYOU As String = "110"
    Public Const C_DENKU_SIRYOU_HEN As String = "111"
    Public Const C_DENKU_SIRSIK As String = "120"
    Public Const C_DENKU_SIRSIK_HEN As String = "121"
    Public Const C_DENKU_SIROTHER As String = "130"
    Public Const C_DENKU_SIROTHER_HEN As String = "131"

    '伝票区分（受注）
    Public Const C_DENKU_JUTYU As String = "410"
    Public Const C_DENKU_SYUY As String = "420"
    Public Const C_DENKU_JNYUSYU As String = "491"

    '伝票区分（売上）と返品
    Public Const C_DENKU_URIAGE As String = "510"
    Public Const C_DENKU_URIAGE_HEN As String = "511"
    Public Const C_DENKU_URIAGE_HANBAI As String = "520"
    Public Const C_DENKU_URIAGE_HANBAI_HEN As String = "521"
    Public Const C_DENKU_URIAGE_NYUSYU As String = "591"

    '伝票区分（入出庫）
    Public Const C_DENKU_NYUKO As String = "711"            '入庫
    Public Const C_DENKU_ZENKEN_TRK As String = "712"       '出庫
    Public Const C_DENKU_TANASA As String = "713"           '棚卸差異
    Public Const C_DENKU_TANAOROSI As String = "790"        '棚卸

End Module
