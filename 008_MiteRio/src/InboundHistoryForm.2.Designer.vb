Partial Public Class InboundHistoryForm
    Inherits BaseForm

    '''<summary>
    ''' 伝票ヘッダー
    '''</summary>
    Private Structure HeaderRecord
        Public KAISYA_CD As String      '会社コード
        Public DATA_NO As Integer       '売上№
        Public SETL_YMD As String       '決済日付
        Public MON_SIMYMD As String     '月次締日付
        Public JDATA_NO As Integer      '受注№
        Public JYU_NO As String         '受注NO
        Public DEN_YMD As String        '伝票日付
        Public DEN_NO As Integer        '伝票№
        Public DENKU_CD As String       '伝票区分CD
        Public DENKU_RM As String       '伝票区分NM
        Public NYUSOUKO_CD As String     '入倉庫CD
        Public NYUSOUKO_RM As String   '入倉庫NM
        Public SYUSOUKO_CD As String    '出倉庫CD
        Public SYUSOUKO_RM As String    '出倉庫NM
        Public TAN_CD As String         '担当者CD
        Public TAN_RM As String         '担当者NM
        Public BUKA_CD As String            '部課CD
        Public JIGYOU_CD As String      '事業所CD
        Public JIGYOU_RM As String      '事業所NM
        Public TEKI_CD As String        '摘要CD
        Public TEKI_NM1 As String       '摘要NM1
        Public TEKI_NM2 As String       '摘要NM2
        Public DENH_FL As Integer       '伝票発行FLG
        Public LOG_FL As FKDef.genmLogKbn    '入出庫履歴FLG
        Public MNT_PG_ID As String      'MNT_PG_ID
        Public MNT_PC_NM As String      'MNT_PC_NM
        Public MNT_YMD As String        'MNT_YMD
        Public INPMAN As String         '入力者
        Public INPMAN_RM As String         '入力者
        Public CNTER As Integer         'ペンディングスクロール用カウンター
        Public TotalQuantity As Decimal
        Public Body As List(Of BodyRecord)
    End Structure

End Class
