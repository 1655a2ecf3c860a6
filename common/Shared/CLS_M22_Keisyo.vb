Option Strict On
Option Explicit On

''' <summary>
''' 敬称マスタ（M22_KEISYO）操作クラス
''' </summary>
''' <remarks>
''' No other master refers to a title code: the name is copied into the records that use it, so a
''' title can always be deleted.
''' Reading is GetKeisyo / GetOneKeisyo; adding, updating, deleting and the record lock
''' (FncInsert, FncUpdate, FncDelete, FncLockMyRec, FncDeleteCheck) are CLS_MstBnrBase's.
''' </remarks>
Public Class CLS_M22_Keisyo
    Inherits CLS_MstBnrBase

#Region "敬称マスタ操作クラスの初期設定を行う"
    '   M 0.3 : 初期設定
    '       1 : PI_Com01      I/ /     : FKCom01クラス
    Public Sub New(ByRef PI_Com01 As Com01)
        MyBase.New(PI_Com01,
                   New typBnrDef With {.TableNm = "M22_KEISYO", .TableAlias = "M22",
                   .CdCol = "KEISYO_CD", .NmCol = "KEISYO_NM", .Label = "敬称"})
    End Sub
#End Region

#Region "敬称マスタを読み込む関数"
    '   M 1.1 : 全データ読み込み    1
    '       1 : PO_DataList   I/ /   : 敬称データを設定するリスト
    ''' <summary>
    ''' 会社の敬称マスタの全データをコード順にリストへ読む
    ''' </summary>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Public Function GetKeisyo(ByRef PO_DataList As List(Of MstDef.gtypBnr),
                             ByRef PO_ErrMsg As String) As Integer
        Return FncGetList(PO_DataList, PO_ErrMsg, NameOf(GetKeisyo))
    End Function

    '   M 1.2 : 全データ読み込み    2
    '       1 : PO_ds          I/0/   : 敬称データを設定するデータセット
    '       2 : PI_TableNm     I/ /   : 読込設定先テーブル名
    ''' <summary>
    ''' 会社の敬称マスタの全データをコード順に呼出し元のデータセットへ読む
    ''' </summary>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Public Function GetKeisyo(ByRef PO_Ds As DataSet,
                             ByRef PI_TableNm As String,
                             ByRef PO_ErrMsg As String) As Integer
        Return FncGetDs(PO_Ds, PI_TableNm, PO_ErrMsg, NameOf(GetKeisyo))
    End Function

    '   M 1.4 : 1件読み込み
    '       1 : PI_Cd      I/ /        : 敬称コード（"" なら先頭の1件）
    '       2 : PO_Data    I/ /(構造体): 読み込んだ敬称データを返す構造体
    ''' <summary>
    ''' 敬称コードの1件を読む
    ''' </summary>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Public Function GetOneKeisyo(ByVal PI_Cd As String,
                                ByRef PO_Data As MstDef.gtypBnr,
                                ByRef PO_ErrMsg As String) As Integer
        Return FncGetOne(PI_Cd, PO_Data, PO_ErrMsg, NameOf(GetOneKeisyo))
    End Function
#End Region

End Class
