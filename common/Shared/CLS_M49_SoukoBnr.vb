Option Strict On
Option Explicit On

''' <summary>
''' 倉庫分類マスタ（M49_SOUKO_BNR）操作クラス
''' </summary>
''' <remarks>
''' Warehouses refer to the category code (SOUKO_BNR_CD), so a category in use is not deleted.
''' Reading is GetSoukoBnr / GetOneSoukoBnr; adding, updating, deleting and the record lock
''' (FncInsert, FncUpdate, FncDelete, FncLockMyRec, FncDeleteCheck) are CLS_MstBnrBase's.
''' </remarks>
Public Class CLS_M49_SoukoBnr
    Inherits CLS_MstBnrBase

#Region "倉庫分類マスタ操作クラスの初期設定を行う"
    '   M 0.3 : 初期設定
    '       1 : PI_Com01      I/ /     : FKCom01クラス
    Public Sub New(ByRef PI_Com01 As Com01)
        MyBase.New(PI_Com01,
                   New typBnrDef With {.TableNm = "M49_SOUKO_BNR", .TableAlias = "M49",
                   .CdCol = "SOUKO_BNR_CD", .NmCol = "SOUKO_BNR_NM", .Label = "倉庫分類",
                   .UseTables = {New typUseTable("M50_SOUKO", "倉庫マスタ")}})
    End Sub
#End Region

#Region "倉庫分類マスタを読み込む関数"
    '   M 1.1 : 全データ読み込み    1
    '       1 : PO_DataList   I/ /   : 倉庫分類データを設定するリスト
    ''' <summary>
    ''' 会社の倉庫分類マスタの全データをコード順にリストへ読む
    ''' </summary>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Public Function GetSoukoBnr(ByRef PO_DataList As List(Of MstDef.gtypBnr),
                             ByRef PO_ErrMsg As String) As Integer
        Return FncGetList(PO_DataList, PO_ErrMsg, NameOf(GetSoukoBnr))
    End Function

    '   M 1.2 : 全データ読み込み    2
    '       1 : PO_ds          I/0/   : 倉庫分類データを設定するデータセット
    '       2 : PI_TableNm     I/ /   : 読込設定先テーブル名
    ''' <summary>
    ''' 会社の倉庫分類マスタの全データをコード順に呼出し元のデータセットへ読む
    ''' </summary>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Public Function GetSoukoBnr(ByRef PO_Ds As DataSet,
                             ByRef PI_TableNm As String,
                             ByRef PO_ErrMsg As String) As Integer
        Return FncGetDs(PO_Ds, PI_TableNm, PO_ErrMsg, NameOf(GetSoukoBnr))
    End Function

    '   M 1.4 : 1件読み込み
    '       1 : PI_Cd      I/ /        : 倉庫分類コード（"" なら先頭の1件）
    '       2 : PO_Data    I/ /(構造体): 読み込んだ倉庫分類データを返す構造体
    ''' <summary>
    ''' 倉庫分類コードの1件を読む
    ''' </summary>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Public Function GetOneSoukoBnr(ByVal PI_Cd As String,
                                ByRef PO_Data As MstDef.gtypBnr,
                                ByRef PO_ErrMsg As String) As Integer
        Return FncGetOne(PI_Cd, PO_Data, PO_ErrMsg, NameOf(GetOneSoukoBnr))
    End Function
#End Region

End Class
