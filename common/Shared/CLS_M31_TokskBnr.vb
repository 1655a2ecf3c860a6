Option Strict On
Option Explicit On

''' <summary>
''' 得意先分類マスタ（M31_TOKSK_BNR）操作クラス
''' </summary>
''' <remarks>
''' Customers refer to the category code (TOKSK_BNR_CD), so a category in use is not deleted.
''' Reading is GetTokskBnr / GetOneTokskBnr; adding, updating, deleting and the record lock
''' (FncInsert, FncUpdate, FncDelete, FncLockMyRec, FncDeleteCheck) are CLS_MstBnrBase's.
''' </remarks>
Public Class CLS_M31_TokskBnr
    Inherits CLS_MstBnrBase

#Region "得意先分類マスタ操作クラスの初期設定を行う"
    '   M 0.3 : 初期設定
    '       1 : PI_Com01      I/ /     : FKCom01クラス
    Public Sub New(ByRef PI_Com01 As Com01)
        MyBase.New(PI_Com01,
                   New typBnrDef With {.TableNm = "M31_TOKSK_BNR", .TableAlias = "M31",
                   .CdCol = "TOKSK_BNR_CD", .NmCol = "TOKSK_BNR_NM", .Label = "得意先分類",
                   .UseTables = {New typUseTable("M32_TOKSK", "得意先マスタ")}})
    End Sub
#End Region

#Region "得意先分類マスタを読み込む関数"
    '   M 1.1 : 全データ読み込み    1
    '       1 : PO_DataList   I/ /   : 得意先分類データを設定するリスト
    ''' <summary>
    ''' 会社の得意先分類マスタの全データをコード順にリストへ読む
    ''' </summary>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Public Function GetTokskBnr(ByRef PO_DataList As List(Of MstDef.gtypBnr),
                             ByRef PO_ErrMsg As String) As Integer
        Return FncGetList(PO_DataList, PO_ErrMsg, NameOf(GetTokskBnr))
    End Function

    '   M 1.2 : 全データ読み込み    2
    '       1 : PO_ds          I/0/   : 得意先分類データを設定するデータセット
    '       2 : PI_TableNm     I/ /   : 読込設定先テーブル名
    ''' <summary>
    ''' 会社の得意先分類マスタの全データをコード順に呼出し元のデータセットへ読む
    ''' </summary>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Public Function GetTokskBnr(ByRef PO_Ds As DataSet,
                             ByRef PI_TableNm As String,
                             ByRef PO_ErrMsg As String) As Integer
        Return FncGetDs(PO_Ds, PI_TableNm, PO_ErrMsg, NameOf(GetTokskBnr))
    End Function

    '   M 1.4 : 1件読み込み
    '       1 : PI_Cd      I/ /        : 得意先分類コード（"" なら先頭の1件）
    '       2 : PO_Data    I/ /(構造体): 読み込んだ得意先分類データを返す構造体
    ''' <summary>
    ''' 得意先分類コードの1件を読む
    ''' </summary>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Public Function GetOneTokskBnr(ByVal PI_Cd As String,
                                ByRef PO_Data As MstDef.gtypBnr,
                                ByRef PO_ErrMsg As String) As Integer
        Return FncGetOne(PI_Cd, PO_Data, PO_ErrMsg, NameOf(GetOneTokskBnr))
    End Function
#End Region

End Class
