Option Strict On
Option Explicit On

''' <summary>
''' 地区マスタ（M27_TIKU）操作クラス
''' </summary>
''' <remarks>
''' An area has a staff member in charge (TAN_CD, read with the staff's name and short name).
''' Customers and suppliers refer to the area code (TIKU_CD), so an area in use is not deleted.
''' Reading is GetTiku / GetOneTiku; adding, updating, deleting and the record lock
''' (FncInsert, FncUpdate, FncDelete, FncLockMyRec, FncDeleteCheck) are CLS_MstBnrBase's.
''' </remarks>
Public Class CLS_M27_Tiku
    Inherits CLS_MstBnrBase

#Region "地区マスタ操作クラスの初期設定を行う"
    '   M 0.3 : 初期設定
    '       1 : PI_Com01      I/ /     : FKCom01クラス
    Public Sub New(ByRef PI_Com01 As Com01)
        MyBase.New(PI_Com01,
                   New typBnrDef With {.TableNm = "M27_TIKU", .TableAlias = "M27",
                   .CdCol = "TIKU_CD", .NmCol = "TIKU_NM", .Label = "地区", .WithTanto = True,
                   .UseTables = {New typUseTable("M32_TOKSK", "得意先マスタ"), New typUseTable("M42_SIRSK", "仕入先マスタ")}})
    End Sub
#End Region

#Region "地区マスタを読み込む関数"
    '   M 1.1 : 全データ読み込み    1
    '       1 : PO_DataList   I/ /   : 地区データを設定するリスト
    ''' <summary>
    ''' 会社の地区マスタの全データをコード順にリストへ読む
    ''' </summary>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Public Function GetTiku(ByRef PO_DataList As List(Of MstDef.gtypBnr),
                             ByRef PO_ErrMsg As String) As Integer
        Return FncGetList(PO_DataList, PO_ErrMsg, NameOf(GetTiku))
    End Function

    '   M 1.2 : 全データ読み込み    2
    '       1 : PO_ds          I/0/   : 地区データを設定するデータセット
    '       2 : PI_TableNm     I/ /   : 読込設定先テーブル名
    ''' <summary>
    ''' 会社の地区マスタの全データをコード順に呼出し元のデータセットへ読む
    ''' </summary>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Public Function GetTiku(ByRef PO_Ds As DataSet,
                             ByRef PI_TableNm As String,
                             ByRef PO_ErrMsg As String) As Integer
        Return FncGetDs(PO_Ds, PI_TableNm, PO_ErrMsg, NameOf(GetTiku))
    End Function

    '   M 1.4 : 1件読み込み
    '       1 : PI_Cd      I/ /        : 地区コード（"" なら先頭の1件）
    '       2 : PO_Data    I/ /(構造体): 読み込んだ地区データを返す構造体
    ''' <summary>
    ''' 地区コードの1件を読む
    ''' </summary>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Public Function GetOneTiku(ByVal PI_Cd As String,
                                ByRef PO_Data As MstDef.gtypBnr,
                                ByRef PO_ErrMsg As String) As Integer
        Return FncGetOne(PI_Cd, PO_Data, PO_ErrMsg, NameOf(GetOneTiku))
    End Function
#End Region

End Class
