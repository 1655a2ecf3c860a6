' Looks up customer, billing-destination, supplier and return-supplier master rows by code. It can
' either read one row straight into a module-level record or hand the built query to the
' FRM_FK02_001 dialog through gstrFK02_Sql. Each search function sets genmFK02_Mode, clears its
' target record, and builds a SQL string from the trimmed code, the usage-status filter and the
' company code gstrKaiCd, then branches on PI_ShowDisp. On the direct path, SetTokskRec or
' SetSirskRec copies the first result row, and which columns they read depends on the mode just
' set. On the dialog path, the outcome is read back from gblnFK02_Select. Any error text goes into
' one string that the Finally block shows in a single message box, after it clears the matching
' TOP code and disposes the form and DataSet.
Imports System.Data.SqlClient

Partial Public Module FK02

    Private Const C_MSGBOX_TITLE As String = "マスタデータ参照"

    ''' <summary>
    ''' Result records filled by the four searches: Toksk and Seqsk use gtypToksk_Rec, and Sirsk and
    ''' Sihsk use gtypSirsk_Rec. Each search calls Initialize on its own record before building the
    ''' query, so a failed or cancelled lookup leaves the record cleared rather than holding the
    ''' previous result. On the dialog path the search itself sets only JIGYOU_CD.
    ''' </summary>
    Public gusrFK02_Toksk As gtypToksk_Rec
    Public gusrFK02_Seqsk As gtypToksk_Rec
    Public gusrFK02_Sirsk As gtypSirsk_Rec
    Public gusrFK02_Sihsk As gtypSirsk_Rec

    Public genmFK02_002_TitleAdd As String = ""
    Public gstrFK02_Top As Integer = 0
    ''' <summary>
    ''' Each search trims its TOP field at the start and resets it to an empty string in Finally, so
    ''' a value set before a call lasts for that call only. The customer and billing searches share
    ''' gusrFK02_TokskCdTop, and the supplier and return-supplier searches share
    ''' gusrFK02_SirskCdTop.
    ''' </summary>
    Public gusrFK02_TokskCdTop As String
    Public gusrFK02_SirskCdTop As String

    Public gusrFK02Multi_Hin As New List(Of gtypHin_Rec)


    'Path            :FK02_Hanyou_Toksk
    'Name            :
    'Inputs          :
    'Outputs         :Integer
    'Functions       :得意先コードキーで得意先マスタより該当レコード取得

    'PI_TokskCd      :得意先コード
    'PI_ShowDisp     :True..ポップアップ画面起動
    '               :False..レコード取得
    'PI_SiyoKbnCond  :使用区分検索条件  0:使用のみ  1:非使用のみ  2:全件

    'Return values:Integer
    ' RC =     0 : 正常
    '         15 : Invalid

    '備考
    '  得意先マスタより該当レコードを取得する。
    '    該当レコードが存在しない場合はERR_NOTFOUND。

    Public Function FK02_Search_Toksk( _
              ByVal PI_TokskCd As String _
            , ByVal PI_ShowDisp As Boolean _
            , Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll _
            , Optional ByVal PI_JigyouCd As String = "") As Integer

        '***  Local Const Area

        '***  Local Variable Area
        Dim strSQL As String
        Dim dtSet As DataSet = Nothing
        Dim dtRow As DataRow

        Dim rtn_sub As Com01Def.Com01Err
        Dim strErr As String = ""
        Dim frmBase As FRM_FK02_001 = Nothing

        '***  
        '***  Function Body
        '***  
        Try

            '初期値設定
            FK02_Search_Toksk = -255                                '戻り値
            ' The return value starts at -255 and stays there for a database failure or an
            ' exception; only the paths below overwrite it with 0, 15 or 100. The mode is module
            ' state, and SetTokskRec reads it to decide where the billing-destination fields come
            ' from.
            genmFK02_Mode = FK02Mode.Toksk                          'マスタ

            '実行条件をセット
            PI_TokskCd = Trim(PI_TokskCd)
            ' The code and the office code are both trimmed, so "  C01 " matches a stored C01, and
            ' an all-blank office code becomes an empty string.
            PI_JigyouCd = Trim(PI_JigyouCd)
            gusrFK02_TokskCdTop = Trim(gusrFK02_TokskCdTop)

            'レコード初期化
            gusrFK02_Toksk.Initialize()

            '検索クエリー生成
            strSQL = ""
            ' Without the dialog the statement is complete and starts with SELECT TK.*. With the
            ' dialog it starts at the extra column list, so gstrFK02_Sql holds columns, FROM and
            ' WHERE rather than a statement that begins with SELECT.
            If PI_ShowDisp = False Then
                strSQL = strSQL & "SELECT TK.*, "
            End If
            ' The billing destination is read from the same customer table under the SQ alias and
            ' renamed SEQSK_*. Only this query yields SEQSK_NM1 and the related columns, which is
            ' why SetTokskRec reads them in Toksk mode only.
            strSQL = strSQL & " SQ.TOKSK_KM AS SEQSK_KM, "
            strSQL = strSQL & " SQ.TOKSK_NM1 AS SEQSK_NM1, "
            strSQL = strSQL & " SQ.TOKSK_NM2 AS SEQSK_NM2, "
            strSQL = strSQL & " SQ.TOKSK_RM AS SEQSK_RM, "
            strSQL = strSQL & " IsNull(SK.SIRSK_RM, '') AS SOUSAI_SIRSK_RM "

            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M32_TOKSK AS TK "

            ' Because this is an inner join, a customer whose SEQSK_CD has no row in the same
            ' company is not returned at all. The left join below keeps the customer and yields an
            ' empty SOUSAI_SIRSK_RM through IsNull.
            strSQL = strSQL & " INNER JOIN M32_TOKSK AS SQ ON "
            strSQL = strSQL & " SQ.TOKSK_CD = TK.SEQSK_CD AND SQ.KAISYA_CD = " & "'" & gstrKaiCd & "' "

            strSQL = strSQL & " LEFT JOIN M42_SIRSK AS SK ON "
            strSQL = strSQL & " SK.SIRSK_CD = SQ.SOUSAI_SIRSK_CD AND SK.KAISYA_CD = " & "'" & gstrKaiCd & "' "

            ' Each optional condition ends in AND and the company condition always comes last, so
            ' the clause stays valid whichever conditions are present. For example, code A'B with
            ' SiyoOn gives TK.TOKSK_CD = 'A''B' AND TK.SIYO_KBN = 1 AND TK.KAISYA_CD followed by
            ' gstrKaiCd in quotes.
            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                ' Single quotes in the code are doubled before it is placed inside the literal, so
                ' a code containing an apostrophe still forms one string value.
                strSQL = strSQL & " TK.TOKSK_CD = " & "'" & Replace(PI_TokskCd, "'", "''") & "' AND"
            End If
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strSQL = strSQL & " TK.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strSQL = strSQL & " TK.SIYO_KBN = 0 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                ' SiyoAll, the default, adds no condition. SiyoOnTeisi accepts two statuses whose
                ' numbers come from FKDef.genmSiyoKbn, rather than the literals 1 and 0 that the
                ' other two branches use.
                strSQL = strSQL & " (TK.SIYO_KBN = " & CStr(FKDef.genmSiyoKbn.SiyoOn) & " OR TK.SIYO_KBN = " & CStr(FKDef.genmSiyoKbn.SiyoTeisi) & ") AND"
            End If
            strSQL = strSQL & " TK.KAISYA_CD = " & "'" & gstrKaiCd & "' "

            ' The dialog path first resets gblnFK02_Select, so a True left by an earlier call is
            ' not read as a selection. It then passes the query and office code through module
            ' state and shows the form modally, so the outcome is known once ShowDialog returns.
            If PI_ShowDisp Then
                'ポップアップ画面を開く
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gusrFK02_Toksk.JIGYOU_CD = PI_JigyouCd
                frmBase = New FRM_FK02_001
                frmBase.ShowDialog()
                ' The form is disposed and the local is set to Nothing here, so the Finally block
                ' disposes it only when an exception interrupted ShowDialog.
                frmBase.Dispose()
                frmBase = Nothing

                ' 0 means the dialog reported a selection and 100 means it closed without one;
                ' neither case shows a message.
                If gblnFK02_Select = True Then
                    FK02_Search_Toksk = 0
                Else
                    FK02_Search_Toksk = 100
                End If
            Else

                'レコード取得実行
                dtSet = New DataSet
                ' The result code decides the path: Inv returns 15 with no message, Ok continues
                ' to the row copy, and any other code records a message and leaves the return
                ' value at -255.
                rtn_sub = gcnnMain.ExecuteAdapter(strSQL, dtSet, "")

                Select Case rtn_sub
                    Case Com01Def.Com01Err.Inv
                        '正常またはSELECT対象がない(ＳＥＱノットファウンド)
                        FK02_Search_Toksk = 15
                        ' Exit Try jumps straight to Finally, which still disposes the DataSet and
                        ' clears the TOP code.
                        Exit Try
                    Case Com01Def.Com01Err.Ok
                        '正常終了
                    Case Else
                        strErr = "得意先マスタの読み込みに失敗しました。"
                        Exit Try
                End Select

                'レコードセット
                dtRow = dtSet.Tables(0).Rows(0)
                ' genmFK02_Mode is Toksk here, so SetTokskRec copies the joined SEQSK_* columns
                ' instead of the row's own code and names.
                SetTokskRec(dtRow, genmFK02_Mode, gusrFK02_Toksk)

                dtSet.Dispose()
                dtSet = Nothing

                'リターンコードセット
                FK02_Search_Toksk = 0

            End If

        Catch ex As Exception
            ' GetFrame(0) is the frame of this function, so the message shows the module type and
            ' the function name beneath the exception text, while the return value stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod.ReflectedType.ToString & vbCrLf &
                    st.GetMethod.Name
        Finally
            'TOPに初期化
            gusrFK02_TokskCdTop = ""
            'オープンしたテーブルをクローズする
            Try
                ' Each cleanup step has its own Try, so a failure while disposing the form cannot
                ' stop the DataSet from being disposed or the message from being shown.
                If frmBase IsNot Nothing Then frmBase.Dispose()
            Catch ex As Exception
            End Try
            Try
                If dtSet IsNot Nothing Then dtSet.Dispose()
            Catch ex As Exception
            End Try

            ' One message box covers both the read-failure text and the exception text, and it
            ' appears only after the cleanup above. The Inv path leaves strErr empty and shows
            ' nothing.
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


    'Path            :FK02_Hanyou_Seqsk
    'Name            :
    'Inputs          :
    'Outputs         :Integer
    'Functions       :得意先コードキーで得意先マスタより請求先１レコード取得

    'PI_SeqskCd      :請求先
    'PI_ShowDisp     :True..ポップアップ画面起動
    '               :False..レコード取得
    'PI_SiyoKbnCond  :使用区分検索条件  0:使用のみ  1:非使用のみ  2:全件

    'Return values:Integer
    ' RC =     0 : 正常
    '         15 : Invalid

    '備考
    '  得意先マスタより請求先１レコードを取得する。
    '    該当レコードが存在しない場合はERR_NOTFOUND。

    Public Function FK02_Search_Seqsk( _
              ByVal PI_SeqskCd As String _
            , ByVal PI_ShowDisp As Boolean _
            , Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll _
            , Optional ByVal PI_JigyouCd As String = "") As Integer

        '***  Local Const Area

        '***  Local Variable Area
        Dim strSQL As String
        Dim dtSet As DataSet = Nothing
        Dim dtRow As DataRow

        Dim rtn_sub As Com01Def.Com01Err
        Dim strErr As String = ""
        Dim frmBase As FRM_FK02_001 = Nothing

        '***  
        '***  Function Body
        '***  
        Try

            '初期値設定
            FK02_Search_Seqsk = -255                                '戻り値
            ' Seqsk mode makes SetTokskRec copy the row's own code and names into the SEQSK_*
            ' fields. This matches the query below, which has no SQ join and so no SEQSK_*
            ' columns.
            genmFK02_Mode = FK02Mode.Seqsk                          'マスター

            '実行条件をセット
            PI_SeqskCd = Trim(PI_SeqskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' This search shares gusrFK02_TokskCdTop with the customer search; it is trimmed here
            ' and cleared again in Finally.
            gusrFK02_TokskCdTop = Trim(gusrFK02_TokskCdTop)

            'レコード初期化
            gusrFK02_Seqsk.Initialize()

            '検索クエリー生成
            strSQL = ""
            If PI_ShowDisp = False Then
                strSQL = strSQL & "SELECT TK.*, "
            End If
            ' Only the offsetting supplier's short name is added to TK.*. IsNull turns a missing
            ' supplier into an empty string, so the String cast in SetTokskRec succeeds.
            strSQL = strSQL & " IsNull(SK.SIRSK_RM, '') AS SOUSAI_SIRSK_RM "

            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M32_TOKSK AS TK "

            strSQL = strSQL & " LEFT JOIN M42_SIRSK AS SK ON "
            strSQL = strSQL & " SK.SIRSK_CD = TK.SOUSAI_SIRSK_CD AND SK.KAISYA_CD = " & "'" & gstrKaiCd & "' "

            strSQL = strSQL & "WHERE"
            ' Only rows whose OYA_FL equals FKDef.genmOyaFl.Oya can be returned, so a customer
            ' code without that flag is not found by this search even though it exists in
            ' M32_TOKSK.
            strSQL = strSQL & " TK.OYA_FL = " & CStr(FKDef.genmOyaFl.Oya) & " AND"
            If PI_ShowDisp = False Then
                strSQL = strSQL & " TK.TOKSK_CD = " & "'" & Replace(PI_SeqskCd, "'", "''") & "' AND"
            End If
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strSQL = strSQL & " TK.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strSQL = strSQL & " TK.SIYO_KBN = 0 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                strSQL = strSQL & " (TK.SIYO_KBN = " & CStr(FKDef.genmSiyoKbn.SiyoOn) & " OR TK.SIYO_KBN = " & CStr(FKDef.genmSiyoKbn.SiyoTeisi) & ") AND"
            End If
            strSQL = strSQL & " TK.KAISYA_CD = " & "'" & gstrKaiCd & "' "

            ' This is the same dialog hand-off as in the customer search, except that the office
            ' code goes into gusrFK02_Seqsk.
            If PI_ShowDisp = True Then
                'ポップアップ画面を開く
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gusrFK02_Seqsk.JIGYOU_CD = PI_JigyouCd
                frmBase = New FRM_FK02_001
                frmBase.ShowDialog()
                frmBase.Dispose()
                frmBase = Nothing

                If gblnFK02_Select = True Then
                    FK02_Search_Seqsk = 0
                Else
                    FK02_Search_Seqsk = 100
                End If
            Else

                'レコード取得実行
                dtSet = New DataSet

                rtn_sub = gcnnMain.ExecuteAdapter(strSQL, dtSet, "")

                Select Case rtn_sub
                    ' Inv returns 15 silently; any other code that is not Ok sets the
                    ' customer-master read message and keeps -255.
                    Case Com01Def.Com01Err.Inv
                        '正常またはSELECT対象がない(ＳＥＱノットファウンド)
                        FK02_Search_Seqsk = 15
                        Exit Try
                    Case Com01Def.Com01Err.Ok
                        '正常終了
                    Case Else
                        strErr = "得意先マスタの読み込みに失敗しました。"
                        Exit Try
                End Select

                'レコードセット
                dtRow = dtSet.Tables(0).Rows(0)
                ' The Seqsk mode set at the start is what makes this call fill the billing fields
                ' from the row itself.
                SetTokskRec(dtRow, genmFK02_Mode, gusrFK02_Seqsk)

                dtSet.Dispose()
                dtSet = Nothing

                'リターンコードセット
                FK02_Search_Seqsk = 0

            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod.ReflectedType.ToString & vbCrLf &
                    st.GetMethod.Name
        Finally
            'TOPに初期化
            gusrFK02_TokskCdTop = ""
            'オープンしたテーブルをクローズする
            Try
                If frmBase IsNot Nothing Then frmBase.Dispose()
            Catch ex As Exception
            End Try
            Try
                If dtSet IsNot Nothing Then dtSet.Dispose()
            Catch ex As Exception
            End Try

            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


    ''' <summary>
    ''' Copies one result row into a customer record, trimming every string column. PI_Mode decides
    ''' whether the billing-destination fields come from the joined SEQSK_* columns (Toksk mode) or
    ''' from the row's own code and names (any other mode). Every column read here must exist in the
    ''' row and hold a value, because CType of DBNull to String throws, and the calling search's
    ''' Catch turns that into a message box and -255.
    ''' </summary>
    Public Sub SetTokskRec(ByRef PI_dtRow As DataRow, ByVal PI_Mode As FK02Mode, ByRef PO_TokskRec As gtypToksk_Rec)

        ' Initialize runs before any field is written, so a member this row does not supply starts
        ' from its initial state rather than from a previous lookup.
        PO_TokskRec.Initialize()                                                'レコード初期化 

        'ファンクション名：
        'ファンクション概要：データビューワー内容セット(Toksk)
        'パラメータ

        'PI_dtRow     :対象ＳＱＬ実行結果
        'PI_Mode      :genmFK02_Mode
        'PO_TokskRec  :対象ビュー

        '解説
        '  ＳＱＬの実行結果でビューを設定する。
        PO_TokskRec.TOKSK_CD = CType(PI_dtRow("TOKSK_CD"), String).Trim()            '得意先コード
        PO_TokskRec.TOKSK_NM1 = CType(PI_dtRow("TOKSK_NM1"), String).Trim()          '得意先名称１
        PO_TokskRec.TOKSK_NM2 = CType(PI_dtRow("TOKSK_NM2"), String).Trim()          '得意先名称２
        PO_TokskRec.TOKSK_RM = CType(PI_dtRow("TOKSK_RM"), String).Trim()            '得意先略称
        PO_TokskRec.JIGYOU_CD = CType(PI_dtRow("JIGYOU_CD"), String).Trim()          '事業所コード
        PO_TokskRec.EIG_TNT_CD = CType(PI_dtRow("EIG_TNT_CD"), String).Trim()        '営業担当者コード
        PO_TokskRec.TOKSK_SYUBETU = CType(PI_dtRow("TOKSK_SYUBETU"), String).Trim()  '得意先種別

        ' Only the customer search's query produces SEQSK_NM1, SEQSK_NM2 and SEQSK_RM, so Toksk
        ' mode needs a row from that query.
        If PI_Mode = FK02Mode.Toksk Then
            'mode:Toksk
            PO_TokskRec.SEQSK_CD = CType(PI_dtRow("SEQSK_CD"), String).Trim()            '請求先コード
            PO_TokskRec.SEQSK_NM1 = CType(PI_dtRow("SEQSK_NM1"), String).Trim()          '請求先名称１
            PO_TokskRec.SEQSK_NM2 = CType(PI_dtRow("SEQSK_NM2"), String).Trim()          '請求先名称２
            PO_TokskRec.SEQSK_RM = CType(PI_dtRow("SEQSK_RM"), String).Trim()            '請求先略称
        Else
            'mode:Toksk以外（請求先は自分自身）
            PO_TokskRec.SEQSK_CD = CType(PI_dtRow("TOKSK_CD"), String).Trim()            '請求先コード
            PO_TokskRec.SEQSK_NM1 = CType(PI_dtRow("TOKSK_NM1"), String).Trim()          '請求先名称１
            PO_TokskRec.SEQSK_NM2 = CType(PI_dtRow("TOKSK_NM2"), String).Trim()          '請求先名称２
            PO_TokskRec.SEQSK_RM = CType(PI_dtRow("TOKSK_RM"), String).Trim()            '請求先略称
        End If

        ' SIME_TYPE is cast straight to the genmSimeType enum and SIME_YMD1 to Integer, while the
        ' two credit amounts below are read as Decimal without trimming.
        PO_TokskRec.SIME_TYPE = CType(PI_dtRow("SIME_TYPE"), genmSimeType)          '締日区分
        PO_TokskRec.KAISYU_CD_TUDO = CType(PI_dtRow("KAISYU_CD_TUDO"), String).Trim() '通常の回収サイトコード
        PO_TokskRec.SIME_YMD1 = CType(PI_dtRow("SIME_YMD1"), Integer)                 '通常の締日
        PO_TokskRec.KAISYU_CD1 = CType(PI_dtRow("KAISYU_CD1"), String).Trim()         '通常の締日_区分
        PO_TokskRec.CHUKET_MD = CType(PI_dtRow("CHUKET_MD"), String).Trim()          '中継決済方法
        PO_TokskRec.CHUKET_KAISYU_CD = CType(PI_dtRow("CHUKET_KAISYU_CD"), String).Trim() '中継決済回収サイトコード
        PO_TokskRec.HONKET_MD = CType(PI_dtRow("HONKET_MD"), String).Trim()           '本決済方法
        PO_TokskRec.HONKET_KAISYU_CD = CType(PI_dtRow("HONKET_KAISYU_CD"), String).Trim() '本決済回収サイトコード
        PO_TokskRec.YAYOI_HJO = CType(PI_dtRow("YAYOI_HJO"), String).Trim()           '弥生補助科目
        PO_TokskRec.BUGYO_TORISK = CType(PI_dtRow("BUGYO_TORISK"), String).Trim()     '部門（取引先部門）
        PO_TokskRec.BUGYO_HJO = CType(PI_dtRow("BUGYO_HJO"), String).Trim()           '部門（補助科目部門）
        PO_TokskRec.YSN_T_DAY = CType(PI_dtRow("YSN_T_DAY"), String).Trim()           '与信限度額_標準日
        PO_TokskRec.YSN_T_GAK = CType(PI_dtRow("YSN_T_GAK"), Decimal)                 '与信限度額_標準額
        PO_TokskRec.YSN_R_DAY = CType(PI_dtRow("YSN_R_DAY"), String).Trim()           '与信限度額_リース日
        PO_TokskRec.YSN_R_GAK = CType(PI_dtRow("YSN_R_GAK"), Decimal)                 '与信限度額_リース額
        PO_TokskRec.SOUSAI_SIRSK_CD = CType(PI_dtRow("SOUSAI_SIRSK_CD"), String).Trim() '相殺仕入先コード
        ' SOUSAI_SIRSK_RM is the IsNull alias built by both customer queries, so it is an empty
        ' string rather than null when no offsetting supplier matches.
        PO_TokskRec.SOUSAI_SIRSK_RM = CType(PI_dtRow("SOUSAI_SIRSK_RM"), String).Trim() ' 相殺仕入先略称

    End Sub


    'Path            :FK02_Hanyou_Sirsk
    'Name            :
    'Inputs          :
    'Outputs         :Integer
    'Functions       :仕入先コードキーで仕入先１レコード取得

    'PI_SirskCd      :仕入先コード
    'PI_ShowDisp     :True..ポップアップ画面起動
    '               :False..レコード取得
    'PI_SiyoKbnCond  :使用区分検索条件  0:使用のみ  1:非使用のみ  2:全件


    'Return values:Integer
    ' RC =     0 : 正常
    '         15 : Invalid

    '備考
    '  仕入先マスタより仕入先１レコードを取得する。
    '    該当レコードが存在しない場合はERR_NOTFOUND。

    Public Function FK02_Search_Sirsk( _
              ByVal PI_SirskCd As String _
            , ByVal PI_ShowDisp As Boolean _
            , Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll _
            , Optional ByVal PI_JigyouCd As String = "") As Integer

        '***  Local Const Area

        '***  Local Variable Area
        Dim strSQL As String
        Dim dtSet As DataSet = Nothing
        Dim dtRow As DataRow

        Dim rtn_sub As Com01Def.Com01Err
        Dim strErr As String = ""
        Dim frmBase As FRM_FK02_001 = Nothing

        '***  
        '***  Function Body
        '***  
        Try
            '初期値設定
            FK02_Search_Sirsk = -255                                '戻り値
            ' The row this query returns carries the return supplier's columns as SIHSK_*, and the
            ' mode is passed to SetSirskRec along with it.
            genmFK02_Mode = FK02Mode.Sirsk

            '実行条件をセット
            PI_SirskCd = Trim(PI_SirskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' The supplier searches use gusrFK02_SirskCdTop rather than the customer TOP field;
            ' Finally clears it.
            gusrFK02_SirskCdTop = Trim(gusrFK02_SirskCdTop)

            'レコード初期化
            gusrFK02_Sirsk.Initialize()

            '検索クエリー生成
            strSQL = ""
            If PI_ShowDisp = False Then
                strSQL = strSQL & "SELECT SK.*, "
            End If
            ' The return supplier is the supplier table joined to itself through SK.SIHSK_CD under
            ' the alias HR. Because the join is inner, any supplier whose SIHSK_CD has no row in
            ' the same company is dropped from the result.
            strSQL = strSQL & " HR.SIRSK_KM AS SIHSK_KM, "
            strSQL = strSQL & " HR.SIRSK_NM1 AS SIHSK_NM1, "
            strSQL = strSQL & " HR.SIRSK_NM2 AS SIHSK_NM2, "
            strSQL = strSQL & " HR.SIRSK_RM AS SIHSK_RM, "
            strSQL = strSQL & " IsNull(TK.TOKSK_RM, '') AS SOUSAI_TOKSK_RM "

            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M42_SIRSK AS SK "

            '仕入返品先
            strSQL = strSQL & " INNER JOIN M42_SIRSK AS HR ON "
            strSQL = strSQL & " HR.SIRSK_CD = SK.SIHSK_CD AND HR.KAISYA_CD = " & "'" & gstrKaiCd & "' "

            ' The offsetting customer is optional: the left join keeps the supplier, and IsNull
            ' gives an empty SOUSAI_TOKSK_RM when SOUSAI_TOKSK_CD matches nothing.
            strSQL = strSQL & " LEFT JOIN M32_TOKSK AS TK ON "
            strSQL = strSQL & " TK.TOKSK_CD = SK.SOUSAI_TOKSK_CD AND TK.KAISYA_CD = " & "'" & gstrKaiCd & "' "

            strSQL = strSQL & "WHERE"
            If PI_ShowDisp = False Then
                strSQL = strSQL & " SK.SIRSK_CD = " & "'" & Replace(PI_SirskCd, "'", "''") & "' AND"
            End If
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strSQL = strSQL & " SK.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strSQL = strSQL & " SK.SIYO_KBN = 0 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                strSQL = strSQL & " (SK.SIYO_KBN = " & CStr(FKDef.genmSiyoKbn.SiyoOn) & " OR SK.SIYO_KBN = " & CStr(FKDef.genmSiyoKbn.SiyoTeisi) & ") AND"
            End If
            strSQL = strSQL & " SK.KAISYA_CD = " & "'" & gstrKaiCd & "' "

            ' This is the dialog hand-off again, with the office code stored in gusrFK02_Sirsk and
            ' the outcome read from gblnFK02_Select after the modal form closes.
            If PI_ShowDisp = True Then
                'ポップアップ画面を開く
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gusrFK02_Sirsk.JIGYOU_CD = PI_JigyouCd
                frmBase = New FRM_FK02_001
                frmBase.ShowDialog()
                frmBase.Dispose()
                frmBase = Nothing

                If gblnFK02_Select = True Then
                    FK02_Search_Sirsk = 0
                Else
                    FK02_Search_Sirsk = 100
                End If
            Else

                'レコード取得実行
                dtSet = New DataSet

                rtn_sub = gcnnMain.ExecuteAdapter(strSQL, dtSet, "")

                Select Case rtn_sub
                    ' As in the customer searches, Inv gives 15 silently, and any other code that
                    ' is not Ok shows the supplier-master read message.
                    Case Com01Def.Com01Err.Inv
                        '正常またはSELECT対象がない(ＳＥＱノットファウンド)
                        FK02_Search_Sirsk = 15
                        Exit Try
                    Case Com01Def.Com01Err.Ok
                        '正常終了
                    Case Else
                        strErr = "仕入先マスタの読み込みに失敗しました。"
                        Exit Try
                End Select

                'レコードセット
                dtRow = dtSet.Tables(0).Rows(0)
                SetSirskRec(dtRow, genmFK02_Mode, gusrFK02_Sirsk)

                dtSet.Dispose()
                dtSet = Nothing

                'リターンコードセット
                FK02_Search_Sirsk = 0

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod.ReflectedType.ToString & vbCrLf &
                    st.GetMethod.Name
        Finally
            'TOPに初期化
            gusrFK02_SirskCdTop = ""
            'オープンしたテーブルをクローズする
            Try
                If frmBase IsNot Nothing Then frmBase.Dispose()
            Catch ex As Exception
            End Try
            Try
                If dtSet IsNot Nothing Then dtSet.Dispose()
            Catch ex As Exception
            End Try

            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


    ''' <summary>
    ''' Searches the supplier table for a return supplier and fills gusrFK02_Sihsk. Like
    ''' FK02_Search_Seqsk, it has no self-join and limits rows to OYA_FL = Oya. It returns 0 on a
    ''' successful read or a dialog selection, 100 when the dialog closes without one, 15 when the
    ''' read returns Inv, and -255 on any other failure.
    ''' </summary>
    Public Function FK02_Search_Sihsk( _
              ByVal PI_SihskCd As String _
            , ByVal PI_ShowDisp As Boolean _
            , Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll _
            , Optional ByVal PI_JigyouCd As String = "") As Integer

        '***  Local Const Area

        '***  Local Variable Area
        Dim strSQL As String
        Dim dtSet As DataSet = Nothing
        Dim dtRow As DataRow

        Dim rtn_sub As Com01Def.Com01Err
        Dim strErr As String = ""
        Dim frmBase As FRM_FK02_001 = Nothing

        '***  
        '***  Function Body
        '***  
        Try
            '初期値設定
            FK02_Search_Sihsk = -255                                '戻り値
            ' Sihsk mode is passed to SetSirskRec; unlike the Sirsk query, this result has no HR
            ' join and therefore no SIHSK_* columns.
            genmFK02_Mode = FK02Mode.Sihsk

            '実行条件をセット
            PI_SihskCd = Trim(PI_SihskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            gusrFK02_SirskCdTop = Trim(gusrFK02_SirskCdTop)

            'レコード初期化
            gusrFK02_Sihsk.Initialize()

            '検索クエリー生成
            strSQL = ""
            If PI_ShowDisp = False Then
                strSQL = strSQL & "SELECT SK.*, "
            End If
            strSQL = strSQL & " IsNull(TK.TOKSK_RM, '') AS SOUSAI_TOKSK_RM "

            strSQL = strSQL & "FROM"
            strSQL = strSQL & " M42_SIRSK AS SK "

            strSQL = strSQL & " LEFT JOIN M32_TOKSK AS TK ON "
            strSQL = strSQL & " TK.TOKSK_CD = SK.SOUSAI_TOKSK_CD AND TK.KAISYA_CD = " & "'" & gstrKaiCd & "' "

            strSQL = strSQL & "WHERE"
            ' The OYA_FL condition always comes first here, so a supplier code without the Oya
            ' flag is not returned even when the code itself matches.
            strSQL = strSQL & " SK.OYA_FL = " & CStr(FKDef.genmOyaFl.Oya) & " AND"
            If PI_ShowDisp = False Then
                strSQL = strSQL & " SK.SIRSK_CD = " & "'" & Replace(PI_SihskCd, "'", "''") & "' AND"
            End If
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                strSQL = strSQL & " SK.SIYO_KBN = 1 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                strSQL = strSQL & " SK.SIYO_KBN = 0 AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                strSQL = strSQL & " (SK.SIYO_KBN = " & CStr(FKDef.genmSiyoKbn.SiyoOn) & " OR SK.SIYO_KBN = " & CStr(FKDef.genmSiyoKbn.SiyoTeisi) & ") AND"
            End If
            strSQL = strSQL & " SK.KAISYA_CD = " & "'" & gstrKaiCd & "' "

            ' The dialog path stores the office code in gusrFK02_Sihsk, and the return value is 0
            ' or 100 depending on gblnFK02_Select.
            If PI_ShowDisp = True Then
                'ポップアップ画面を開く
                gblnFK02_Select = False
                gstrFK02_Sql = strSQL
                gusrFK02_Sihsk.JIGYOU_CD = PI_JigyouCd
                frmBase = New FRM_FK02_001
                frmBase.ShowDialog()
                frmBase.Dispose()
                frmBase = Nothing

                If gblnFK02_Select = True Then
                    FK02_Search_Sihsk = 0
                Else
                    FK02_Search_Sihsk = 100
                End If
            Else

                'レコード取得実行
                dtSet = New DataSet

                rtn_sub = gcnnMain.ExecuteAdapter(strSQL, dtSet, "")

                Select Case rtn_sub
                    Case Com01Def.Com01Err.Inv
                        '正常またはSELECT対象がない(ＳＥＱノットファウンド)
                        FK02_Search_Sihsk = 15
                        Exit Try
                    Case Com01Def.Com01Err.Ok
                        '正常終了
                    Case Else
                        strErr = "仕入先マスタの読み込みに失敗しました。"
                        Exit Try
                End Select

                'レコードセット
                dtRow = dtSet.Tables(0).Rows(0)
                ' The first row is copied into gusrFK02_Sihsk using the Sihsk mode set at the
                ' start of the function.
                SetSirskRec(dtRow, genmFK02_Mode, gusrFK02_Sihsk)

                dtSet.Dispose()
                dtSet = Nothing

                'リターンコードセット
                FK02_Search_Sihsk = 0

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod.ReflectedType.ToString & vbCrLf &
                    st.GetMethod.Name
        Finally
            'TOPに初期化
            gusrFK02_SirskCdTop = ""
            'オープンしたテーブルをクローズする
            Try
                If frmBase IsNot Nothing Then frmBase.Dispose()
            Catch ex As Exception
            End Try
            Try
                If dtSet IsNot Nothing Then dtSet.Dispose()
            Catch ex As Exception
            End Try

            ' Both the read-failure text and the exception text reach the user here, after the TOP
            ' field is cleared and the form and DataSet are disposed.
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


End Module
