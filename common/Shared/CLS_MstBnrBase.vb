Option Strict On
Option Explicit On

''' <summary>
''' コードと名称だけのマスタ（単位・敬称・地区・得意先分類・仕入先分類・倉庫分類）操作クラスの共通基底
''' </summary>
''' <remarks>
''' Each of these masters holds a code and a name per company (KAISYA_CD), read into
''' MstDef.gtypBnr together with the input person's short name (M29_TANTO.TAN_RM, INPMAN_RM);
''' the area master also holds a staff code TAN_CD, read with that staff's names. A derived class
''' gives its table, columns, label and the masters that refer to its codes in typBnrDef, and
''' keeps its own names for reading (GetTani, GetOneTani, ...); adding, updating, deleting and
''' the record lock are the same for all of them and are here.
''' Messages name the master by its label, for example 単位 in "単位マスタの読み込みに失敗しました。"
''' and "(単位マスタ　単位コード[001])".
''' Results: 0 正常, 15 該当データなし, -100 キー重複/他で更新済み, -115 排他, -150 削除済み,
''' -255 その他のエラー (PO_ErrMsg).
''' </remarks>
Public MustInherit Class CLS_MstBnrBase
    Inherits CLS_MstBase

#Region "派生クラスが決める内容"
    ''' <summary>削除前に、コードが使われていないか確かめるマスタ</summary>
    Friend Structure typUseTable
        Public TableNm As String        'テーブル名（コードは同じ列名で持つ）
        Public MstNm As String          'メッセージのマスタ名（"得意先マスタ" 等）
        Public Sub New(ByVal PI_TableNm As String, ByVal PI_MstNm As String)
            TableNm = PI_TableNm
            MstNm = PI_MstNm
        End Sub
    End Structure

    ''' <summary>マスタの定義</summary>
    Friend Structure typBnrDef
        Public TableNm As String            'テーブル名（"M21_TANI"）
        Public TableAlias As String         '読み込みの SQL での別名（"M21"）
        Public CdCol As String              'コードの列（"TANI_CD"）
        Public NmCol As String              '名称の列（"TANI_NM"）
        Public Label As String              'メッセージでの名称（"単位"）
        Public WithTanto As Boolean         '担当者コード TAN_CD を持つ（読み込みでは担当者の名称・略称も）
        Public UseTables() As typUseTable   'コードを参照するマスタ（Nothing=なし）
    End Structure

    ''' <summary>追加・更新・削除の別（メッセージと確認の違い）</summary>
    Private Enum enmSyori
        ''' <summary>追加（キー重複は -100）</summary>
        Add
        ''' <summary>更新（更新件数が1件であること）</summary>
        Upd
        ''' <summary>削除</summary>
        Del
    End Enum

    Private ReadOnly m_Def As typBnrDef
#End Region

#Region "初期設定"
    ''' <summary>
    ''' 初期設定
    ''' </summary>
    ''' <param name="PI_Com01">FKCom01クラス</param>
    ''' <param name="PI_Def">マスタの定義</param>
    Friend Sub New(ByRef PI_Com01 As Com01, ByVal PI_Def As typBnrDef)
        MyBase.New(PI_Com01)
        m_Def = PI_Def
    End Sub
#End Region

#Region "読み込み"
    '   M 1.1 : 全データ読み込み（構造体のリスト）
    ''' <summary>
    ''' 会社の全データをコード順にリストへ読む（派生クラスの Get～ から）
    ''' </summary>
    ''' <param name="PO_DataList">データを設定するリスト（先に空にする）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_MethodNm">呼出し元の公開メソッド名（例外メッセージ用）</param>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Protected Function FncGetList(ByRef PO_DataList As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String, ByVal PI_MethodNm As String) As Integer
        Dim lstValues As New List(Of Object)
        Dim strSql As String = FncMakeSqlRead("", lstValues)
        Return FncReadList(PI_MethodNm, m_Def.Label, strSql, lstValues.ToArray(), PO_DataList,
                           Function(dr As DataRow) As MstDef.gtypBnr
                               Dim typData As New MstDef.gtypBnr
                               SetToStruct(dr, typData)
                               Return typData
                           End Function, PO_ErrMsg)
    End Function

    '   M 1.2 : 全データ読み込み（データセット）
    ''' <summary>
    ''' 会社の全データをコード順に呼出し元のデータセットへ読む（派生クラスの Get～ から）
    ''' </summary>
    ''' <param name="PO_Ds">データを設定するデータセット（呼出し元のもの）</param>
    ''' <param name="PI_TableNm">読込設定先テーブル名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_MethodNm">呼出し元の公開メソッド名（例外メッセージ用）</param>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Protected Function FncGetDs(ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String, ByVal PI_MethodNm As String) As Integer
        Dim lstValues As New List(Of Object)
        Dim strSql As String = FncMakeSqlRead("", lstValues)
        Return FncReadDs(PI_MethodNm, m_Def.Label, strSql, lstValues.ToArray(), PO_Ds, PI_TableNm, PO_ErrMsg)
    End Function

    '   M 1.4 : 1件読み込み
    ''' <summary>
    ''' コードの1件を構造体に読む（派生クラスの GetOne～ から）。コードが "" なら先頭の1件。
    ''' </summary>
    ''' <param name="PI_Cd">コード</param>
    ''' <param name="PO_Data">読み込んだデータ（先に初期化する）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_MethodNm">呼出し元の公開メソッド名（例外メッセージ用）</param>
    ''' <returns>0:成功 15:該当データなし -255:失敗</returns>
    Protected Function FncGetOne(ByVal PI_Cd As String, ByRef PO_Data As MstDef.gtypBnr, ByRef PO_ErrMsg As String, ByVal PI_MethodNm As String) As Integer
        Dim L_Ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            ' The structure is reset before reading, so on failure or no data the caller gets
            ' initialized fields.
            PO_Data.Initialize()

            Dim lstValues As New List(Of Object)
            Dim strSql As String = FncMakeSqlRead(PI_Cd, lstValues)
            L_Ds = New DataSet
            Dim L_Com_Err As Com01Def.Com01Err = m_Com01.ExecuteAdapter(strSql, L_Ds, "", lstValues.ToArray())
            If L_Com_Err = Com01Def.Com01Err.Inv Then
                Return 15 'データなし
            ElseIf L_Com_Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = m_Def.Label & "マスタの読み込みに失敗しました。"
                Return -255
            End If

            ' Only Rows(0) is used: one row for a code, the first by code for "".
            SetToStruct(L_Ds.Tables(0).Rows(0), PO_Data)
            Return 0

        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex, PI_MethodNm)
            Return -255
        Finally
            If L_Ds IsNot Nothing Then L_Ds.Dispose()
        End Try
    End Function

    '   M 1.3 : SQL文作成
    ''' <summary>
    ''' 読み込みの SELECT 文（会社コード @p0、コード @p1）。列はコード・名称・（担当者コード・名称・略称）・
    ''' 登録日・更新日・入力者・カウンタ・入力者略称の順。
    ''' </summary>
    ''' <param name="PI_Cd">コード（"" なら会社の全データ）</param>
    ''' <param name="PO_Values">SQL の値（ここで足す）</param>
    Private Function FncMakeSqlRead(ByVal PI_Cd As String, ByVal PO_Values As List(Of Object)) As String
        Dim a As String = m_Def.TableAlias
        Dim L_Sql As String

        PO_Values.Add(FK01.gstrKaiCd)
        L_Sql = "SELECT "
        L_Sql &= " " & a & "." & m_Def.CdCol & ", "
        L_Sql &= " " & a & "." & m_Def.NmCol & ", "
        If m_Def.WithTanto Then
            L_Sql &= " " & a & ".TAN_CD, "
            L_Sql &= " IsNull(TAN.TAN_NM, '') AS TAN_NM, "
            L_Sql &= " IsNull(TAN.TAN_RM, '') AS TAN_RM, "
        End If
        L_Sql &= " " & a & ".TRK_YMD, "
        L_Sql &= " " & a & ".MNT_YMD, "
        L_Sql &= " " & a & ".INPMAN, "
        L_Sql &= " " & a & ".CNTER, "
        ' IsNull turns a missing staff name into an empty string, so CStr in SetToStruct never meets
        ' DBNull.
        L_Sql &= " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "
        L_Sql &= "FROM "
        L_Sql &= " " & m_Def.TableNm & " AS " & a & " "
        If m_Def.WithTanto Then
            L_Sql &= "LEFT JOIN M29_TANTO AS TAN ON "
            L_Sql &= " TAN.TAN_CD = " & a & ".TAN_CD AND "
            L_Sql &= " TAN.KAISYA_CD = @p0 "
        End If
        ' The company condition sits in the JOIN's ON clause, not in WHERE, so records without a
        ' matching staff row are still returned, with an empty name.
        L_Sql &= "LEFT JOIN M29_TANTO AS TNT ON "
        L_Sql &= " TNT.TAN_CD = " & a & ".INPMAN AND "
        L_Sql &= " TNT.KAISYA_CD = @p0 "
        L_Sql &= "WHERE "
        ' An empty code reads every record of the current company. A code narrows the result to
        ' that one record.
        If Not PI_Cd = "" Then
            L_Sql &= " " & a & "." & m_Def.CdCol & " = @p" & PO_Values.Count & " AND "
            PO_Values.Add(PI_Cd)
        End If
        L_Sql &= " " & a & ".KAISYA_CD = @p0 "
        L_Sql &= "ORDER BY " & a & "." & m_Def.CdCol & " ASC "

        Return L_Sql
    End Function

    '   M 1.1.1 : レコード＞構造体に格納
    ''' <summary>
    ''' 読み込んだ1行を構造体に入れる（構造体は先に初期化する）
    ''' </summary>
    Private Sub SetToStruct(ByVal PI_DataRow As DataRow, ByRef PO_Struct As MstDef.gtypBnr)

        ' The structure is reset first, so no field from a previous row remains.
        PO_Struct.Initialize()

        With PI_DataRow
            PO_Struct.CD = CStr(.Item(m_Def.CdCol))
            PO_Struct.NM = CStr(.Item(m_Def.NmCol))
            If m_Def.WithTanto Then
                PO_Struct.TAN_CD = CStr(.Item("TAN_CD")).Trim
                PO_Struct.TAN_NM = CStr(.Item("TAN_NM")).Trim
                PO_Struct.TAN_RM = CStr(.Item("TAN_RM")).Trim
            End If

            ' InvariantInfo keeps the / and : separators literal, whatever the current culture is.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            PO_Struct.INPMAN = CStr(.Item("INPMAN"))
            PO_Struct.INPMAN_RM = CStr(.Item("INPMAN_RM"))

            ' CNTER is kept so it can be passed back to FncUpdate for the counter check.
            PO_Struct.CNTER = CInt(.Item("CNTER"))
        End With

    End Sub
#End Region

#Region "追加・更新・削除"
    '   M 1.5 : 1件追加
    ''' <summary>
    ''' 1件追加する。登録日・更新日が "" ならサーバーの日時、カウンタは 0。
    ''' </summary>
    ''' <param name="PI_AddStruct">追加内容の構造体（会社コードは FK01.gstrKaiCd）</param>
    ''' <param name="PI_CanCommit">Commit Rollbackを行うかのフラグ（Commit Rollbackを行う:True  呼び出し元で行う:False）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了 -100:キー重複 -115:排他 -255:エラー</returns>
    Public Function FncInsert(ByRef PI_AddStruct As MstDef.gtypBnr,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer
        Dim typAdd As MstDef.gtypBnr = PI_AddStruct
        Try
            Return FncRunInTrans(PI_CanCommit,
                                 Function(ByRef PO_Msg As String) As Integer
                                     Dim lstValues As New List(Of Object)
                                     Dim L_Sql As String = FncMakeSqlInsert(typAdd, lstValues)
                                     Return FncRunSql(L_Sql, lstValues, typAdd.CD, enmSyori.Add, PO_Msg)
                                 End Function,
                                 PO_ErrMsg)

        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex, NameOf(FncInsert))
            Return -255
        End Try
    End Function

    '   M 1.6 : 1件更新
    ''' <summary>
    ''' 1件更新する（名称・担当者・更新日・入力者、カウンタ+1）。先にロックし、カウンタを確かめる。
    ''' </summary>
    ''' <param name="PI_UpdStruct">更新内容の構造体（CNTER は読み込んだ時の値、-1 なら確かめない）</param>
    ''' <param name="PI_CanCommit">Commit Rollbackを行うかのフラグ（TRUE:Commit Rollbackを行う FALSE:呼び出し元で行う）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了 -100:他で更新済み -115:排他 -150:削除済み -255:エラー</returns>
    Public Function FncUpdate(ByRef PI_UpdStruct As MstDef.gtypBnr,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer
        Dim typUpd As MstDef.gtypBnr = PI_UpdStruct
        Try
            ' The lock is taken after BeginTrans, so it holds until the Commit. When PI_CanCommit
            ' is False, the lock only lasts as long as the caller's transaction.
            Return FncRunInTrans(PI_CanCommit,
                                 Function(ByRef PO_Msg As String) As Integer
                                     Dim L_Lock As Integer = FncLockMyRec(typUpd.CD, PO_Msg, typUpd.CNTER)
                                     If L_Lock <> 0 Then Return L_Lock
                                     Dim lstValues As New List(Of Object)
                                     Dim L_Sql As String = FncMakeSqlUpdate(typUpd, lstValues)
                                     Return FncRunSql(L_Sql, lstValues, typUpd.CD, enmSyori.Upd, PO_Msg)
                                 End Function,
                                 PO_ErrMsg)

        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex, NameOf(FncUpdate))
            Return -255
        End Try
    End Function

    '   M 1.7 : 1件削除
    ''' <summary>
    ''' 1件削除する。先に他のマスタでの使用を確かめ（トランザクションの外）、ロックしてから削除する。
    ''' </summary>
    ''' <param name="PI_Cd">削除対象のコード</param>
    ''' <param name="PI_CanCommit">Commit Rollbackを行うかのフラグ（TRUE:Commit Rollbackを行う FALSE:呼び出し元で行う）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了 -115:排他 -150:削除済み -255:使用されている・エラー</returns>
    Public Function FncDelete(ByVal PI_Cd As String,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer
        Try
            PO_ErrMsg = ""

            ' The usage check runs before BeginTrans, so failing it leaves nothing to roll back. It
            ' answers -255 with the message when another master uses the code.
            If FncDeleteCheck(PI_Cd, PO_ErrMsg) <> 0 Then Return -255

            Dim lstValues As New List(Of Object)
            Dim L_Sql As String
            L_Sql = "DELETE FROM " & m_Def.TableNm & " "
            L_Sql &= "WHERE "
            L_Sql &= " " & m_Def.CdCol & " = " & FncParam(lstValues, PI_Cd) & " AND "
            L_Sql &= " KAISYA_CD = " & FncParam(lstValues, FK01.gstrKaiCd) & " "

            Return FncRunInTrans(PI_CanCommit,
                                 Function(ByRef PO_Msg As String) As Integer
                                     '更新前に排他制御を行う
                                     Dim L_Lock As Integer = FncLockMyRec(PI_Cd, PO_Msg)
                                     If L_Lock <> 0 Then Return L_Lock
                                     Return FncRunSql(L_Sql, lstValues, PI_Cd, enmSyori.Del, PO_Msg)
                                 End Function,
                                 PO_ErrMsg)

        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex, NameOf(FncDelete))
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' INSERT 文（会社コード・コード・名称・（担当者コード）・登録日・更新日・入力者・カウンタ 0）
    ''' </summary>
    Private Function FncMakeSqlInsert(ByVal PI_AddStruct As MstDef.gtypBnr, ByVal PO_Values As List(Of Object)) As String
        Dim L_Sql As String
        L_Sql = "INSERT INTO " & m_Def.TableNm & " ("
        L_Sql &= " KAISYA_CD, "
        L_Sql &= " " & m_Def.CdCol & ", "
        L_Sql &= " " & m_Def.NmCol & ", "
        If m_Def.WithTanto Then L_Sql &= " TAN_CD, "
        L_Sql &= " TRK_YMD, "
        L_Sql &= " MNT_YMD, "
        L_Sql &= " INPMAN, "
        L_Sql &= " CNTER "
        L_Sql &= ") VALUES ("
        ' The company code always comes from FK01.gstrKaiCd, never from the structure.
        L_Sql &= FncParam(PO_Values, FK01.gstrKaiCd) & ", "
        L_Sql &= FncParam(PO_Values, PI_AddStruct.CD) & ", "
        L_Sql &= FncParam(PO_Values, PI_AddStruct.NM) & ", "
        If m_Def.WithTanto Then L_Sql &= FncParam(PO_Values, PI_AddStruct.TAN_CD) & ", "
        L_Sql &= FncParam(PO_Values, FncYmd(PI_AddStruct.TRK_YMD)) & ", "
        L_Sql &= FncParam(PO_Values, FncYmd(PI_AddStruct.MNT_YMD)) & ", "
        L_Sql &= FncParam(PO_Values, PI_AddStruct.INPMAN) & ", "
        ' New records always start with CNTER 0, which is the value later passed to FncUpdate.
        L_Sql &= "0 "
        L_Sql &= ") "
        Return L_Sql
    End Function

    ''' <summary>
    ''' UPDATE 文（名称・（担当者コード）・更新日・入力者、カウンタ+1）。WHERE はコードと会社コード。
    ''' </summary>
    Private Function FncMakeSqlUpdate(ByVal PI_UpdStruct As MstDef.gtypBnr, ByVal PO_Values As List(Of Object)) As String
        Dim L_Sql As String
        L_Sql = "UPDATE " & m_Def.TableNm & " SET "
        L_Sql &= " " & m_Def.NmCol & " = " & FncParam(PO_Values, PI_UpdStruct.NM) & ", "
        If m_Def.WithTanto Then L_Sql &= " TAN_CD = " & FncParam(PO_Values, PI_UpdStruct.TAN_CD) & ", "
        L_Sql &= " MNT_YMD = " & FncParam(PO_Values, FncYmd(PI_UpdStruct.MNT_YMD)) & ", "
        L_Sql &= " INPMAN = " & FncParam(PO_Values, PI_UpdStruct.INPMAN) & ", "
        ' Every update raises the counter by one, for example from 3 to 4. Anyone still holding 3
        ' then fails the check in FncLockMyRec.
        L_Sql &= " CNTER = (CNTER + 1) "
        L_Sql &= "WHERE "
        L_Sql &= " " & m_Def.CdCol & " = " & FncParam(PO_Values, PI_UpdStruct.CD) & " AND "
        L_Sql &= " KAISYA_CD = " & FncParam(PO_Values, FK01.gstrKaiCd) & " "
        Return L_Sql
    End Function

    ''' <summary>
    ''' 追加・更新・削除の SQL を実行し、結果を戻り値とメッセージにする
    ''' </summary>
    ''' <returns>0:正常 -100:キー重複（追加） -115:排他 -255:エラー・更新件数が1件でない（更新）</returns>
    Private Function FncRunSql(ByVal PI_Sql As String, ByVal PI_Values As List(Of Object), ByVal PI_Cd As String,
                               ByVal PI_Syori As enmSyori, ByRef PO_ErrMsg As String) As Integer
        Dim L_IntRec As Integer                                     '更新件数
        Dim strSyoriNm As String = If(PI_Syori = enmSyori.Add, "追加", "更新")
        Dim L_Com_Err As Com01Def.Com01Err = m_Com01.RunSql(PI_Sql, L_IntRec, PI_Values.ToArray())

        ' A duplicate key (only an insert can cause one) returns -100, a lock error -115, and any
        ' other failure -255.
        If L_Com_Err = Com01Def.Com01Err.PrKeyErr AndAlso PI_Syori = enmSyori.Add Then
            PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。" & FncTarget(PI_Cd)
            Return -100
        ElseIf L_Com_Err = Com01Def.Com01Err.LockErr Then
            PO_ErrMsg = "他の端末または他の処理で処理中のため、" & strSyoriNm & "処理ができませんでした。" & FncTarget(PI_Cd)
            Return -115
        ElseIf L_Com_Err <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = m_Def.Label & "マスタの" & strSyoriNm & "に失敗しました。" & FncTarget(PI_Cd)
            Return -255
        End If

        ' The lock already confirmed the row, so an update changes exactly one row. Any other count
        ' is an error, and the transaction is rolled back.
        If PI_Syori = enmSyori.Upd AndAlso L_IntRec <> 1 Then
            PO_ErrMsg = "更新データがありませんでした。" & FncTarget(PI_Cd)
            Return -255
        End If
        Return 0
    End Function
#End Region

#Region "排他制御"
    '   M 1.8 : 排他制御
    ''' <summary>
    ''' 自レコードを UPDLOCK で読み、カウンタを確かめる
    ''' </summary>
    ''' <param name="PI_Cd">コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_OldCnter">排他制御をかけるレコードのCNTER（-1 は確かめない）</param>
    ''' <returns>0:正常終了 -100:他で更新済み -150:削除済み -255:ロックできない・エラー</returns>
    Public Function FncLockMyRec(ByVal PI_Cd As String,
                                 ByRef PO_ErrMsg As String,
                                 Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Dim L_Ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""

            Dim lstValues As New List(Of Object)
            Dim L_Sql As String
            L_Sql = "SELECT CNTER FROM " & m_Def.TableNm & " WITH (UPDLOCK) "
            L_Sql &= "WHERE "
            L_Sql &= " " & m_Def.CdCol & " = " & FncParam(lstValues, PI_Cd) & " AND "
            L_Sql &= " KAISYA_CD = " & FncParam(lstValues, FK01.gstrKaiCd) & " "

            L_Ds = New DataSet
            Dim L_Com_Err As Com01Def.Com01Err = m_Com01.ExecuteAdapter(L_Sql, L_Ds, "", lstValues.ToArray())
            Select Case L_Com_Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。" & FncTarget(PI_Cd)
                    Return -255

                Case Com01Def.Com01Err.Ok
                    'カウンタが一致していない場合はエラー番号に他から更新されていることを設定
                    If PI_OldCnter <> -1 AndAlso PI_OldCnter <> CInt(L_Ds.Tables(0).Rows(0).Item("CNTER")) Then
                        PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。" & FncTarget(PI_Cd)
                        Return -100
                    End If
                    ' Zero is returned only when the row exists and, if a counter was passed, that
                    ' counter matches.
                    Return 0

                ' Inv here means the row is gone. It was deleted after the caller read it.
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています。" & FncTarget(PI_Cd)
                    Return -150

                Case Else
                    PO_ErrMsg = m_Def.Label & "マスタのロックに失敗しました。" & FncTarget(PI_Cd)
                    Return -255
            End Select

        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex, NameOf(FncLockMyRec))
            Return -255
        Finally
            If L_Ds IsNot Nothing Then L_Ds.Dispose()
        End Try
    End Function
#End Region

#Region "削除データの使用チェック"
    '   M 1.9 : 削除データ使用チェック
    ''' <summary>
    ''' 削除するコードが、それを参照するマスタ（typBnrDef.UseTables）で使われていないか
    ''' </summary>
    ''' <param name="PI_DelCd">削除するコード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ（使われている時はそのマスタ名）</param>
    ''' <returns>0:使用されていない -255:他で使用されている / チェックエラー</returns>
    Public Function FncDeleteCheck(ByVal PI_DelCd As String,
                                   ByRef PO_ErrMsg As String) As Integer
        Dim L_Ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            ' A master that nothing refers to (for example units, whose name is copied into the
            ' records that use it) has no tables to check.
            If m_Def.UseTables Is Nothing Then Return 0

            For Each typUse As typUseTable In m_Def.UseTables
                Dim L_Sql As String = "SELECT " & m_Def.CdCol & " FROM " & typUse.TableNm &
                                      " WHERE " & m_Def.CdCol & " = @p0 AND KAISYA_CD = @p1 "
                L_Ds = New DataSet
                Dim L_Com_Err As Com01Def.Com01Err = m_Com01.ExecuteAdapter(L_Sql, L_Ds, "", If(PI_DelCd, ""), FK01.gstrKaiCd)
                L_Ds.Dispose()
                L_Ds = Nothing

                ' Ok means at least one row refers to the code, so it is in use.
                If L_Com_Err = Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "この" & m_Def.Label & "は" & typUse.MstNm & "で使用されているため削除できません(" & m_Def.Label & "コード[" & PI_DelCd & "])"
                    Return -255
                ElseIf L_Com_Err <> Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = typUse.MstNm & "での使用チェックに失敗しました(" & m_Def.Label & "コード[" & PI_DelCd & "])"
                    Return -255
                End If
            Next
            Return 0

        Catch ex As Exception
            PO_ErrMsg = ExMsg(ex, NameOf(FncDeleteCheck))
            Return -255
        Finally
            If L_Ds IsNot Nothing Then L_Ds.Dispose()
        End Try
    End Function
#End Region

#Region "SQL の値・メッセージ"
    ''' <summary>
    ''' SQL の値を足し、そのパラメータ名（@p0 …）を返す。文字列の Nothing は ""。
    ''' </summary>
    Private Shared Function FncParam(ByVal PO_Values As List(Of Object), ByVal PI_Value As String) As String
        PO_Values.Add(If(PI_Value, ""))
        Return "@p" & (PO_Values.Count - 1)
    End Function

    ''' <summary>
    ''' 登録日・更新日の値：指定がなければ（""）サーバーの日時
    ''' </summary>
    Private Shared Function FncYmd(ByVal PI_Ymd As String) As String
        ' The server time comes from GetSvrTime, not the client clock.
        If Not PI_Ymd = "" Then Return PI_Ymd
        Return FK01.gcnnMain.GetSvrTime(False)
    End Function

    ''' <summary>メッセージの対象 "(単位マスタ　単位コード[001])"</summary>
    Private Function FncTarget(ByVal PI_Cd As String) As String
        Return "(" & m_Def.Label & "マスタ　" & m_Def.Label & "コード[" & PI_Cd & "])"
    End Function
#End Region

End Class
