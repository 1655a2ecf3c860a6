''' <summary>
''' 売上入力（FRM_D11_001）の明細スプレッド項目番号: the indexes into m_SpdInfo.Fld() of the
''' fields that the whole-slip recalculations (税率・期間単価・原単価の再設定) read and write.
''' They follow the form's fldId order (DelChk = 0, JYU_NO = 1, ...); moving a member of fldId
''' means changing the number here.
''' </summary>
Public Module FK09

    ''' <summary>削除チェック（チェックした行は件数に数えない）: fldId.DelChk</summary>
    Public Const gsFLD_SIRECODECHK As Integer = 0
    ''' <summary>受注No: fldId.JYU_NO</summary>
    Public Const gsFLD_JYUNO As Integer = 1
    ''' <summary>受注行No: fldId.JLINE_NO</summary>
    Public Const gsFLD_JYUGYO As Integer = 2
    ''' <summary>商品コード: fldId.HIN_CD</summary>
    Public Const gsFLD_HINCODE As Integer = 4
    ''' <summary>数量: fldId.SUR</summary>
    Public Const gsFLD_SURYO As Integer = 9
    ''' <summary>明細の終了日: fldId.MEI_END_YMD</summary>
    Public Const gsFLD_ENDYMD As Integer = 11
    ''' <summary>原単価: fldId.GENTANKA</summary>
    Public Const gsFLD_GENTANKA As Integer = 12
    ''' <summary>単価: fldId.TANKA</summary>
    Public Const gsFLD_TANKA As Integer = 14
    ''' <summary>期間（期間単価のレベル）: fldId.KIKAN</summary>
    Public Const gsFLD_KIKANTNKLVL As Integer = 21
    ''' <summary>伝区コード: fldId.DENKU_CD</summary>
    Public Const gsFLD_DENKUCODE As Integer = 31
    ''' <summary>倉庫コード: fldId.SOUKO_CD</summary>
    Public Const gsFLD_SOUKOC As Integer = 32
    ''' <summary>課税区分コード: fldId.KAZEI_CD</summary>
    Public Const gsFLD_SOUKO_TAX_PROC_NO As Integer = 34
    ''' <summary>税率: fldId.ZEIRIT</summary>
    Public Const gsFLD_ZEIRIT As Integer = 35
    ''' <summary>品種コード: fldId.HIN_SYU_CD</summary>
    Public Const gsFLD_TAX_PROC_NO As Integer = 40
    ''' <summary>品種分類（販売・滅損・レンタル）: fldId.HIN_SYU_BNR</summary>
    Public Const gsFLD_TAX_PROC_NO_SYU As Integer = 41
    ''' <summary>商品の原価法: fldId.Hin_GENKA_HOU</summary>
    Public Const gsFLD_GENKAMETHOD As Integer = 57
    ''' <summary>標準原単価: fldId.GenTnk_Standard</summary>
    Public Const gsFLD_GENTANKA_ORG As Integer = 65
    ''' <summary>最終仕入単価: fldId.GenTnk_LastSir</summary>
    Public Const gsFLD_LASTSIRTNK As Integer = 66

End Module
