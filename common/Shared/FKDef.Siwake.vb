Option Explicit On

''' <summary>
''' 会計ソフト連携（弥生会計 F21・奉行i F23・大臣 F24）の仕訳データで共通に使う区分と構造体。
''' 仕訳一行（gtypSiwakeRec）と集計キー（typGrpKey）は会計ソフトごとに項目が違うので、各モジュールが持つ。
''' </summary>
Partial Public Module FKDef

    ''' <summary>
    ''' 転記方法（仕訳マスタ C81/C83/C84 の TENKI_KBN）：伝票単位、日単位、取引先単位、合計。
    ''' </summary>
    Enum genmTenkiKbn
        Denpyo = 1
        DayGrp = 2
        ToriskGrp = 3
        Gokei = 4
    End Enum

    ''' <summary>
    ''' 仕訳ワークの DATA_KBN：転記（現在の伝票）、履歴（変更前）、履歴（削除）。
    ''' </summary>
    Enum enmDataKbn
        Tenki = 0
        Rireki_NotDel = 1
        Rireki_Del = 2
    End Enum

    ''' <summary>
    ''' 出力基準：伝票日付の範囲、締日。
    ''' </summary>
    Enum genmSyutuKjn
        DenYmd = 0
        SimeYmd = 1
    End Enum

    ''' <summary>
    ''' 出力区分：未転送の伝票、転送済みの伝票（再出力）。
    ''' </summary>
    Enum genmOutKbn
        Mi = 0
        Sumi = 1
    End Enum

    ''' <summary>
    ''' 摘要に出す内容。
    ''' </summary>
    Enum genmTekiyou
        TekiNm = 0
        DataNo = 1
        ToriskCd = 2
        ToriskRm = 3
    End Enum

    ''' <summary>
    ''' 進捗画面（FRM_COM09_001）の一つのステップ：ステップ番号、バーの現在値と最大値。
    ''' </summary>
    Structure typStepInfo
        Dim StepNo As Integer
        Dim PbrVal As Integer
        Dim PbrMax As Integer
    End Structure

End Module
