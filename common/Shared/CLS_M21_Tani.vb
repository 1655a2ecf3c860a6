Option Strict On
Option Explicit On

''' <summary>
''' 単位マスタ（M21_TANI）操作クラス
''' </summary>
''' <remarks>
''' No other master refers to a unit code: the name is copied into the records that use it, so a
''' unit can always be deleted.
''' Reading is GetTani / GetOneTani; adding, updating, deleting and the record lock
''' (FncInsert, FncUpdate, FncDelete, FncLockMyRec, FncDeleteCheck) are CLS_MstBnrBase's.
''' </remarks>
Public Class CLS_M21_Tani
    Inherits CLS_MstBnrBase

#Region "単位マスタ操作クラスの初期設定を行う"
    '   M 0.3 : 初期設定
    '       1 : PI_Com01      I/ /     : FKCom01クラス
    Public Sub New(ByRef PI_Com01 As Com01)
        MyBase.New(PI_Com01,
                   New typBnrDef With {.TableNm = "M21_TANI", .TableAlias = "M21",
                   .CdCol = "TANI_CD", .NmCol = "TANI_NM", .Label = "単位"})
    End Sub
#End Region

#Region "単位マスタを読み込む関数"
    '   M 1.1 : 全データ読み込み    1
    '       1 : PO_DataList   I/ /   : 単位データを設定するリスト
    ''' <summary>
    ''' 会社の単位マスタの全データをコード順にリストへ読む
    ''' </summary>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Public Function GetTani(ByRef PO_DataList As List(Of MstDef.gtypBnr),
                             ByRef PO_ErrMsg As String) As Integer
        Return FncGetList(PO_DataList, PO_ErrMsg, NameOf(GetTani))
    End Function

    '   M 1.2 : 全データ読み込み    2
    '       1 : PO_ds          I/0/   : 単位データを設定するデータセット
    '       2 : PI_TableNm     I/ /   : 読込設定先テーブル名
    ''' <summary>
    ''' 会社の単位マスタの全データをコード順に呼出し元のデータセットへ読む
    ''' </summary>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Public Function GetTani(ByRef PO_Ds As DataSet,
                             ByRef PI_TableNm As String,
                             ByRef PO_ErrMsg As String) As Integer
        Return FncGetDs(PO_Ds, PI_TableNm, PO_ErrMsg, NameOf(GetTani))
    End Function

    '   M 1.4 : 1件読み込み
    '       1 : PI_Cd      I/ /        : 単位コード（"" なら先頭の1件）
    '       2 : PO_Data    I/ /(構造体): 読み込んだ単位データを返す構造体
    ''' <summary>
    ''' 単位コードの1件を読む
    ''' </summary>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Public Function GetOneTani(ByVal PI_Cd As String,
                                ByRef PO_Data As MstDef.gtypBnr,
                                ByRef PO_ErrMsg As String) As Integer
        Return FncGetOne(PI_Cd, PO_Data, PO_ErrMsg, NameOf(GetOneTani))
    End Function
#End Region

End Class
