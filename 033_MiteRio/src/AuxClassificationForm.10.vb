Option Strict On
Option Explicit On
Option Infer Off

Partial Public Class AuxClassificationForm
    Inherits BaseForm

    ''' <summary>処理画面モード</summary>
    Private Enum MyMode
        ''' <summary>初期表示</summary>
        Init = 0
        ''' <summary>初期表示エラー</summary>
        InitErr = 1
        ''' <summary>編集</summary>
        Changed = 2
    End Enum

    ''' <summary>シートのカラム位置</summary>
    Private Enum enmCol
        ''' <summary>変更フラグ</summary>
        HenkoFlg = 0
        ''' <summary>削除ボタン</summary>
        DelBtn = 1
        ''' <summary>コード</summary>
        Cd = 2
        ''' <summary>名称</summary>
        Nm = 3
        ''' <summary>登録日時</summary>
        TrkYmd = 4
        ''' <summary>更新日時</summary>
        MntYmd = 5
        ''' <summary>入力者名</summary>
        InpmanRm = 6
        ''' <summary>作成者名</summary>
        Cnter = 7
    End Enum

    ''' <summary>シートの種類</summary>
    Private Enum SheetKind
        ''' <summary>分類シート</summary>
        Bnr = 0
        ''' <summary>地区シート</summary>
        Region = 1
    End Enum

    ''' <summary>分類シートのカラム位置</summary>
    Public Enum enmTaisyo
        ''' <summary>部署区分コード</summary>
        SpecialCategory = 0
        ''' <summary>出納用部署区分コード</summary>
        SupplierCategory = 1
        ''' <summary>配達報告書用帳票上部固定印字１</summary>
        HnBnr1 = 2
        ''' <summary>配達報告書用帳票上部固定印字２</summary>
        HnBnr2 = 3
        ''' <summary>配達報告書用帳票上部固定印字３</summary>
        HnBnr3 = 4
        ''' <summary>配達報告書用帳票合計欄（部数）</summary>
        Haitatu = 5
        ''' <summary>配達報告書用帳票内訳欄見出し</summary>
        Return2 = 6
        ''' <summary>配達報告書用帳票一番下見出し（配達部数及び返却部数ともに城東・城西・城北）</summary>
        HaitatuSir = 7
        ''' <summary>配達報告書用帳票一番下見出し（配達部数・城東、配達部数・城西、配達部数・城北）</summary>
        ReturnSupplier = 8
        ''' <summary>支払計算書用帳票印刷有無フラグ</summary>
        Siharai = 9
        ''' <summary>送金計算書用帳票印刷有無</summary>
        WarehouseCategory = 10
        ''' <summary>地区グループ有無</summary>
        Region = 11
        ''' <summary>単位</summary>
        Tani = 12
        ''' <summary>敬称（担当者名称敬称）</summary>
        Keisyo = 13
        ''' <summary>目的（店所帳票目的印字）</summary>
        Mokuteki = 14
    End Enum

    ''' <summary>地区シートのカラム位置</summary>
    Private Enum enmTikuCol
        ''' <summary>変更フラグ</summary>
        HenkoFlg = 0
        ''' <summary>削除ボタン</summary>
        DelBtn = 1
        ''' <summary>地区コード</summary>
        Cd = 2
        ''' <summary>地区名</summary>
        Nm = 3
        ''' <summary>担当者コード</summary>
        TanCd = 4
        ''' <summary>担当者名</summary>
        TanRm = 5
        ''' <summary>登録日時</summary>
        TrkYmd = 6
        ''' <summary>更新日時</summary>
        MntYmd = 7
        ''' <summary>入力者名</summary>
        InpmanRm = 8
        ''' <summary>作成者名</summary>
        Cnter = 9
    End Enum

End Class
