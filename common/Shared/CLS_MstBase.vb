Option Strict On
Option Explicit On

''' <summary>
''' マスタ操作クラスの共通基底：接続（m_Com01）、初期設定の確認、読み込み、トランザクション、例外メッセージ
''' </summary>
''' <remarks>
''' What every master class does the same way is here once: the constructor rejects a missing
''' Com01 with "(class name)初期化エラー  PI_Com01がNothingです"; a read fills a list or the
''' caller's DataSet and answers 0, 15 (no rows) or -255 with "(label)データを設定するリスト
''' がNothingです" or "(label)マスタの読み込みに失敗しました。"; a write with PI_CanCommit=True
''' runs in its own transaction, committed on 0 and rolled back otherwise (also on an exception);
''' an exception is reported as its text, the class and the public method that caught it.
''' </remarks>
Public MustInherit Class CLS_MstBase

#Region "メンバー変数の宣言"
    ''' <summary>FKCom01クラス（呼出し元のトランザクションもこの接続）</summary>
    Public m_Com01 As Com01
#End Region

#Region "初期設定"
    ''' <summary>
    ''' マスタ操作クラスの初期設定
    ''' </summary>
    ''' <param name="PI_Com01">FKCom01クラス（Nothing は例外）</param>
    Protected Sub New(ByRef PI_Com01 As Com01)
        ' Every method uses m_Com01, so a missing instance is rejected at construction.
        If PI_Com01 Is Nothing Then
            Throw New Exception(Me.GetType.Name & "初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub
#End Region

#Region "読み込み"
    ''' <summary>
    ''' SELECT の結果を1行1件でリストに読む
    ''' </summary>
    ''' <param name="PI_MethodNm">呼出し元の公開メソッド名（例外メッセージ用）</param>
    ''' <param name="PI_Label">データの名称（"単位" 等。メッセージは "単位データ…"・"単位マスタ…"）</param>
    ''' <param name="PI_Sql">SELECT 文（値は @p0 から）</param>
    ''' <param name="PI_Values">@p0 からの値</param>
    ''' <param name="PO_List">読み込み先（先に空にする。該当なし・エラーでは空のまま）</param>
    ''' <param name="PI_ToData">1行を1件にする関数</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 15:該当なし -255:エラー</returns>
    Protected Function FncReadList(Of T)(ByVal PI_MethodNm As String, ByVal PI_Label As String,
                                         ByVal PI_Sql As String, ByVal PI_Values() As Object,
                                         ByVal PO_List As List(Of T), ByVal PI_ToData As Func(Of DataRow, T),
                                         ByRef PO_ErrMsg As String) As Integer
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            If PO_List Is Nothing Then
                PO_ErrMsg = PI_Label & "データを設定するリストがNothingです"
                Return -255
            End If
            PO_List.Clear()

            ds = New DataSet
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(PI_Sql, ds, "", PI_Values)
            If ret = Com01Def.Com01Err.Inv Then
                Return 15
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = PI_Label & "マスタの読み込みに失敗しました。"
                Return -255
            End If
            For Each dr As DataRow In ds.Tables(0).Rows
                PO_List.Add(PI_ToData(dr))
            Next
            Return 0

        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex, PI_MethodNm)
            Return -255
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' SELECT の結果を呼出し元のデータセットに読む（データセットは呼出し元のもの、ここでは破棄しない）
    ''' </summary>
    ''' <param name="PI_MethodNm">呼出し元の公開メソッド名（例外メッセージ用）</param>
    ''' <param name="PI_Label">データの名称（"単位" 等）</param>
    ''' <param name="PI_Sql">SELECT 文（値は @p0 から）</param>
    ''' <param name="PI_Values">@p0 からの値</param>
    ''' <param name="PO_Ds">読み込み先のデータセット</param>
    ''' <param name="PI_TableNm">読み込み先のテーブル名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 15:該当なし -255:エラー</returns>
    Protected Function FncReadDs(ByVal PI_MethodNm As String, ByVal PI_Label As String,
                                 ByVal PI_Sql As String, ByVal PI_Values() As Object,
                                 ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Try
            PO_ErrMsg = ""
            If PO_Ds Is Nothing Then
                PO_ErrMsg = PI_Label & "データを設定するDataSetがNothingです"
                Return -255
            End If
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(PI_Sql, PO_Ds, PI_TableNm, PI_Values)
            If ret = Com01Def.Com01Err.Inv Then
                Return 15
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = PI_Label & "マスタの読み込みに失敗しました。"
                Return -255
            End If
            Return 0

        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex, PI_MethodNm)
            Return -255
        End Try
    End Function
#End Region

#Region "トランザクション"
    ''' <summary>トランザクションの中で行う処理（0=正常、それ以外はエラー番号。PO_ErrMsg にメッセージ）</summary>
    Protected Delegate Function dlgTransBody(ByRef PO_ErrMsg As String) As Integer

    ''' <summary>
    ''' PI_Body を実行する。PI_CanCommit=True ならトランザクションを開始し、0 なら確定、
    ''' それ以外の結果や例外なら取り消す（False なら呼出し元のトランザクションのまま）。
    ''' </summary>
    ''' <param name="PI_CanCommit">Commit Rollbackを行うかのフラグ（TRUE:Commit Rollbackを行う FALSE:呼び出し元で行う）</param>
    ''' <param name="PI_Body">トランザクションの中で行う処理</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>PI_Body の結果、開始に失敗したら -255。例外はそのまま呼出し元へ（取り消しの後）</returns>
    Protected Function FncRunInTrans(ByVal PI_CanCommit As Boolean, ByVal PI_Body As dlgTransBody, ByRef PO_ErrMsg As String) As Integer
        ' bTran stays True until Commit, so Finally rolls back on any nonzero result and on an
        ' exception, which then goes on to the caller's Catch.
        Dim bTran As Boolean = False
        Try
            PO_ErrMsg = ""
            If PI_CanCommit Then
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Return -255
                End If
                bTran = True
            End If

            Dim intRtn As Integer = PI_Body(PO_ErrMsg)

            If intRtn = 0 AndAlso PI_CanCommit Then
                m_Com01.Commit()
                bTran = False
            End If
            Return intRtn

        Finally
            If bTran Then m_Com01.RollBack()
        End Try
    End Function
#End Region

#Region "例外"
    ''' <summary>
    ''' 例外のメッセージ（内容・このクラス・メソッド）
    ''' </summary>
    ''' <param name="ex">例外</param>
    ''' <param name="PI_MethodNm">例外を受けた公開メソッドの名前</param>
    Protected Function ExMsg(ByVal ex As Exception, ByVal PI_MethodNm As String) As String
        Return MstDataUtil.ExMessage(ex, Me.GetType, PI_MethodNm)
    End Function
#End Region

End Class
