Option Strict On
Option Explicit On

''' <summary>
''' 1件を構造体で読み書きするマスタ（得意先・仕入先・品種）操作クラスの共通基底：
''' 自レコードのロック・追加・更新・削除と、コードの確認
''' </summary>
''' <remarks>
''' A derived class lists the columns it writes once (typRecDef.Cols, MstDataUtil.typCol) with
''' its table, key column and names; T must have the key's field (CD) and TRK_YMD, MNT_YMD,
''' INPMAN and CNTER. Writing goes through MstDataUtil.MakeInsert / MakeUpdate (every value a
''' parameter; an empty date is the server time, an empty INPMAN the login user); an update or a
''' delete first locks the record (SELECT ... WITH (UPDLOCK)) and an update checks its counter.
''' Messages name the master and the code, for example "(得意先マスタ　得意先コード[C001])".
''' Results: 0 正常, -100 他で更新済み/キー重複, -115 排他, -150 削除済み, -255 その他のエラー
''' (PO_ErrMsg).
''' </remarks>
Public MustInherit Class CLS_MstRecBase(Of T As Structure)
    Inherits CLS_MstBase

#Region "派生クラスが決める内容"
    ''' <summary>削除の前に、同じコードの行を消すテーブル（得意先の請求先残高 等）</summary>
    Friend Structure typChildTable
        Public TableNm As String        'テーブル名
        Public CdCol As String          'コードを持つ列
        Public Sub New(ByVal PI_TableNm As String, ByVal PI_CdCol As String)
            TableNm = PI_TableNm
            CdCol = PI_CdCol
        End Sub
    End Structure

    ''' <summary>マスタの定義</summary>
    Friend Structure typRecDef
        Public TableNm As String                    'テーブル名（"M32_TOKSK"）
        Public KeyCol As MstDataUtil.typCol          'コードの列と構造体の項目（"TOKSK_CD" と "CD"）
        Public MstNm As String                      'メッセージのマスタ名（"得意先マスタ"）
        Public CdNm As String                       'メッセージのコード名（"得意先コード"）
        Public Cols() As MstDataUtil.typCol         '書き込む列（KAISYA_CD・TRK_YMD・MNT_YMD・INPMAN・CNTER 以外）
        Public LockFailMsg As String                'ロックの読み込みが失敗した時（処理中・削除済み以外）のメッセージ
        Public DelChildTables() As typChildTable    '削除の前に同じコードの行を消すテーブル（Nothing=なし）
        Public LogTableNm As String                 '変更履歴のテーブル（"MR32_TOKSK_LOG"、Nothing=残さない）
    End Structure

    Private ReadOnly m_Def As typRecDef
#End Region

#Region "初期設定"
    ''' <summary>
    ''' 初期設定
    ''' </summary>
    ''' <param name="PI_Com01">FKCom01クラス</param>
    ''' <param name="PI_Def">マスタの定義</param>
    Friend Sub New(ByRef PI_Com01 As Com01, ByVal PI_Def As typRecDef)
        MyBase.New(PI_Com01)
        m_Def = PI_Def
    End Sub
#End Region

#Region "チェック"
    ''' <summary>
    ''' コードに英小文字がないこと（コードは大文字で登録する）
    ''' </summary>
    ''' <returns>0:正常 -1:小文字あり</returns>
    Protected Function FncCheckLower(ByVal PI_Cd As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        If PI_Cd <> PI_Cd.ToUpperInvariant Then
            PO_ErrMsg = m_Def.CdNm & "に英小文字は使用できません。(" & m_Def.CdNm & "[" & PI_Cd & "])"
            Return -1
        End If
        Return 0
    End Function

    ''' <summary>
    ''' 会計ソフトの補助・取引先コード（列 PI_Col）が、他のレコードで使われていないか
    ''' </summary>
    ''' <param name="PI_Col">確かめる列</param>
    ''' <param name="PI_RmCol">使っているレコードの略称の列</param>
    ''' <param name="PI_Cd">自レコードのコード（これは除く）</param>
    ''' <param name="PI_Value">確かめる値（"" は確かめない）</param>
    ''' <param name="PO_UserName">使っているレコード（"コード 略称"）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:未使用 1:使用中 -255:エラー</returns>
    Protected Function FncCheckKaikeiCd(ByVal PI_Col As String, ByVal PI_RmCol As String, ByVal PI_Cd As String, ByVal PI_Value As String,
                                        ByRef PO_UserName As String, ByRef PO_ErrMsg As String) As Integer
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            PO_UserName = ""
            If Trim(PI_Value) = "" Then Return 0
            Dim strKey As String = m_Def.KeyCol.ColNm
            ds = New DataSet
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(
                "SELECT " & strKey & ", " & PI_RmCol & " FROM " & m_Def.TableNm & " WHERE KAISYA_CD = @p0 AND " & PI_Col & " = @p1 AND " & strKey & " <> @p2 ORDER BY " & strKey,
                ds, "", FK01.gstrKaiCd, Trim(PI_Value), Trim(PI_Cd))
            If ret = Com01Def.Com01Err.Inv Then
                Return 0
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = m_Def.MstNm & "の読み込みに失敗しました。"
                Return -255
            End If
            With ds.Tables(0).Rows(0)
                PO_UserName = Trim(CStr(.Item(strKey))) & " " & Trim(CStr(.Item(PI_RmCol)))
            End With
            Return 1

        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex, NameOf(FncCheckKaikeiCd))
            Return -255
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' レコードが他のレコードの親（列 PI_OyaCol、請求先・支払先）として使われていないか
    ''' </summary>
    ''' <param name="PI_MethodNm">呼出し元の公開メソッド名（例外メッセージ用）</param>
    ''' <param name="PI_OyaCol">親のコードを持つ列</param>
    ''' <param name="PI_Cd">確かめるコード</param>
    ''' <param name="PO_KoCd">使っている子のコード（コード順で最初の1件）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:使われていない 1:使われている -255:エラー</returns>
    Protected Function FncCheckKo(ByVal PI_MethodNm As String, ByVal PI_OyaCol As String, ByVal PI_Cd As String,
                                  ByRef PO_KoCd As String, ByRef PO_ErrMsg As String) As Integer
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            PO_KoCd = ""
            Dim strKey As String = m_Def.KeyCol.ColNm
            ds = New DataSet
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(
                "SELECT " & strKey & " FROM " & m_Def.TableNm & " WHERE KAISYA_CD = @p0 AND " & PI_OyaCol & " = @p1 AND " & strKey & " <> @p1 ORDER BY " & strKey,
                ds, "", FK01.gstrKaiCd, Trim(PI_Cd))
            If ret = Com01Def.Com01Err.Inv Then
                Return 0
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = m_Def.MstNm & "の読み込みに失敗しました。"
                Return -255
            End If
            PO_KoCd = Trim(CStr(ds.Tables(0).Rows(0).Item(strKey)))
            Return 1

        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex, PI_MethodNm)
            Return -255
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try
    End Function
#End Region

#Region "更新"
    ''' <summary>
    ''' 自レコードをロックし、カウンタを確かめる（PI_OldCnter=-1 は確かめない）
    ''' </summary>
    ''' <returns>0:正常 -100:他で更新済み -150:削除済み -255:エラー</returns>
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            ds = New DataSet
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(
                "SELECT CNTER FROM " & m_Def.TableNm & " WITH (UPDLOCK) WHERE KAISYA_CD = @p0 AND " & m_Def.KeyCol.ColNm & " = @p1",
                ds, "", FK01.gstrKaiCd, Trim(PI_Cd))
            If ret = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。" & FncTarget(PI_Cd)
                Return -255
            ElseIf ret = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "他の端末または他の処理により削除されています。" & FncTarget(PI_Cd)
                Return -150
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = m_Def.LockFailMsg & FncTarget(PI_Cd)
                Return -255
            ElseIf PI_OldCnter <> -1 AndAlso CInt(ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。" & FncTarget(PI_Cd)
                Return -100
            End If
            Return 0

        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex, NameOf(FncLockMyRec))
            Return -255
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' 追加（PI_CanCommit=True なら自分でトランザクションを開始・確定する）
    ''' </summary>
    ''' <returns>0:正常 -100:キー重複 -115:排他 -255:エラー</returns>
    Public Function FncInsert(ByRef PI_AddStruct As T, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim lstValues As New List(Of Object)
        ' The SQL is made before the transaction; a date that is no date throws from here to the
        ' caller.
        Dim strSql As String = MstDataUtil.MakeInsert(m_Def.TableNm, PI_AddStruct, m_Def.Cols,
                                                      FncStrField(PI_AddStruct, "TRK_YMD"), FncStrField(PI_AddStruct, "MNT_YMD"),
                                                      FncStrField(PI_AddStruct, "INPMAN"), lstValues)
        Dim strLog As String = FncLogSql(MstDef.defLogFl.Add, FncStrField(PI_AddStruct, m_Def.KeyCol.FieldNm), lstValues)
        Return FncRunWrite(NameOf(FncInsert), {strSql, strLog}, lstValues.ToArray(), FncStrField(PI_AddStruct, m_Def.KeyCol.FieldNm),
                           PI_CanCommit, "追加", False, -1, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' 更新（カウンタ CNTER を確かめてから）
    ''' </summary>
    ''' <returns>0:正常 -100:他で更新済み -115:排他 -150:削除済み -255:エラー</returns>
    Public Function FncUpdate(ByRef PI_UpdStruct As T, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim lstValues As New List(Of Object)
        Dim strSql As String = MstDataUtil.MakeUpdate(m_Def.TableNm, PI_UpdStruct, m_Def.Cols, {m_Def.KeyCol},
                                                      FncStrField(PI_UpdStruct, "MNT_YMD"), FncStrField(PI_UpdStruct, "INPMAN"), lstValues)
        ' The row as it was (NEW_CNTER: the counter the update gives it) and as the update left it.
        Dim strBefore As String = FncLogSql(MstDef.defLogFl.UpdBefore, FncStrField(PI_UpdStruct, m_Def.KeyCol.FieldNm), lstValues)
        Dim strAfter As String = FncLogSql(MstDef.defLogFl.UpdAfter, FncStrField(PI_UpdStruct, m_Def.KeyCol.FieldNm), lstValues)
        Return FncRunWrite(NameOf(FncUpdate), {strBefore, strSql, strAfter}, lstValues.ToArray(), FncStrField(PI_UpdStruct, m_Def.KeyCol.FieldNm),
                           PI_CanCommit, "更新", True, CInt(MstDataUtil.FieldValue(PI_UpdStruct, "CNTER")), PO_ErrMsg)
    End Function

    ''' <summary>
    ''' 削除（先に typRecDef.DelChildTables の同じコードの行を消す）
    ''' </summary>
    ''' <returns>0:正常 -115:排他 -150:削除済み -255:エラー</returns>
    Public Function FncDelete(ByVal PI_Cd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim lstSql As New List(Of String)
        If m_Def.DelChildTables IsNot Nothing Then
            For Each typChild As typChildTable In m_Def.DelChildTables
                lstSql.Add("DELETE FROM " & typChild.TableNm & " WHERE KAISYA_CD = @p0 AND " & typChild.CdCol & " = @p1")
            Next
        End If
        Dim lstValues As New List(Of Object)
        lstSql.Add(FncLogSql(MstDef.defLogFl.Del, PI_Cd, lstValues))
        lstSql.Add("DELETE FROM " & m_Def.TableNm & " WHERE KAISYA_CD = @p0 AND " & m_Def.KeyCol.ColNm & " = @p1")
        Return FncRunWrite(NameOf(FncDelete), lstSql.ToArray(), lstValues.ToArray(), PI_Cd,
                           PI_CanCommit, "削除", True, -1, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' 追加・更新・削除の実行（PI_Lock=True なら先にロックとカウンタ確認）。文は順に実行し、失敗で止める。
    ''' </summary>
    ''' <param name="PI_MethodNm">呼出し元の公開メソッド名（例外メッセージ用）</param>
    ''' <param name="PI_Sqls">実行する文（値はどれも PI_Values の @p0 から）</param>
    ''' <param name="PI_Values">@p0 からの値</param>
    ''' <param name="PI_Cd">対象のコード（ロックとメッセージ）</param>
    ''' <param name="PI_CanCommit">Commit Rollbackを行うかのフラグ</param>
    ''' <param name="PI_SyoriNm">メッセージの処理名（"追加"・"更新"・"削除"）</param>
    ''' <param name="PI_Lock">先に自レコードをロックする</param>
    ''' <param name="PI_OldCnter">ロックで確かめるカウンタ（-1 は確かめない）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function FncRunWrite(ByVal PI_MethodNm As String, ByVal PI_Sqls() As String, ByVal PI_Values() As Object, ByVal PI_Cd As String,
                                 ByVal PI_CanCommit As Boolean, ByVal PI_SyoriNm As String, ByVal PI_Lock As Boolean,
                                 ByVal PI_OldCnter As Integer, ByRef PO_ErrMsg As String) As Integer
        Try
            Return FncRunInTrans(PI_CanCommit,
                Function(ByRef PO_Msg As String) As Integer
                    If PI_Lock Then
                        Dim intLock As Integer = FncLockMyRec(PI_Cd, PO_Msg, PI_OldCnter)
                        If intLock <> 0 Then Return intLock
                    End If

                    Dim ret As Com01Def.Com01Err = Com01Def.Com01Err.Ok
                    For Each strSql As String In PI_Sqls
                        If strSql Is Nothing Then Continue For
                        ret = m_Com01.RunSql(strSql, 0, PI_Values)
                        If ret <> Com01Def.Com01Err.Ok Then Exit For
                    Next
                    If ret = Com01Def.Com01Err.PrKeyErr Then
                        PO_Msg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。" & FncTarget(PI_Cd)
                        Return -100
                    ElseIf ret = Com01Def.Com01Err.LockErr Then
                        PO_Msg = "他の端末または他の処理で処理中のため、" & PI_SyoriNm & "できませんでした。" & FncTarget(PI_Cd)
                        Return -115
                    ElseIf ret <> Com01Def.Com01Err.Ok Then
                        PO_Msg = m_Def.MstNm & "の" & PI_SyoriNm & "に失敗しました。(" & m_Def.CdNm & "[" & PI_Cd & "])"
                        Return -255
                    End If
                    Return 0
                End Function,
                PO_ErrMsg)

        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex, PI_MethodNm)
            Return -255
        End Try
    End Function
#End Region

    ''' <summary>
    ''' 変更履歴に今の行を写す文（typRecDef.LogTableNm が無ければ Nothing、実行しない）。会社とコードの値は
    ''' PO_Values の最後に足す（どの文も同じ値の並びで実行するので、その位置の @p を使う）。
    ''' </summary>
    ''' <param name="PI_LogFl">履歴の区分（新規・変更前・変更後・削除）</param>
    ''' <param name="PI_Cd">コード</param>
    ''' <param name="PO_Values">文の値（会社・コードを足す）</param>
    Private Function FncLogSql(ByVal PI_LogFl As MstDef.defLogFl, ByVal PI_Cd As String, ByVal PO_Values As List(Of Object)) As String
        Dim intKai As Integer = PO_Values.Count
        PO_Values.Add(FK01.gstrKaiCd)
        PO_Values.Add(Trim(PI_Cd))
        If m_Def.LogTableNm Is Nothing Then Return Nothing
        Dim strCols As String = String.Join(", ", m_Def.Cols.Select(Function(c) c.ColNm)) & ", TRK_YMD, MNT_YMD, INPMAN, CNTER"
        ' NEW_CNTER is the counter that the change gives the row: 0 for a new row, the next one
        ' before an update, the row's own after an update and at a delete.
        Dim strNewCnter As String = If(PI_LogFl = MstDef.defLogFl.Add, "0", If(PI_LogFl = MstDef.defLogFl.UpdBefore, "CNTER + 1", "CNTER"))
        Return "INSERT INTO " & m_Def.LogTableNm & " (KAISYA_CD, LOG_FL, NEW_CNTER, " & strCols & ")" &
               " SELECT KAISYA_CD, " & CInt(PI_LogFl) & ", " & strNewCnter & ", " & strCols & " FROM " & m_Def.TableNm &
               " WHERE KAISYA_CD = @p" & intKai & " AND " & m_Def.KeyCol.ColNm & " = @p" & (intKai + 1)
    End Function

#Region "項目・メッセージ"
    ''' <summary>構造体の文字列項目の値（Nothing は ""）</summary>
    Private Shared Function FncStrField(ByVal PI_Struct As T, ByVal PI_FieldNm As String) As String
        Return CStr(MstDataUtil.FieldValue(PI_Struct, PI_FieldNm))
    End Function

    ''' <summary>メッセージの対象 "(得意先マスタ　得意先コード[C001])"</summary>
    Private Function FncTarget(ByVal PI_Cd As String) As String
        Return "(" & m_Def.MstNm & "　" & m_Def.CdNm & "[" & PI_Cd & "])"
    End Function
#End Region

End Class
