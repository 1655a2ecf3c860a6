' Builds and runs SQL searches for this form over four kinds of master rows (SK twice, NN, CS and
' US), and loads the result into the shared m_ds. Each search method follows the same steps. It
' starts a SELECT head, limited by TOP when gstrFK02_Top is not 0, and appends gstrFK02_Sql. It
' then adds AND conditions from the office combo, from the terms in PI_Bassui chosen by m_Aimai,
' and from the kana prefixes in m_kensakuKana, and ends with an ORDER BY taken from the sort
' combos. The statement runs through gcnnMain.ExecuteAdapter. An Inv result counts as no data,
' while other failures and exceptions end in a message box raised from Finally.
Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    'パラメ－タ　より　引き渡されてきた文字列の変数


#Region "仕入先場所検索"
    ''' <summary>
    ''' Searches the SK rows. PI_Bassui is only read. Each non-empty term adds its own AND
    ''' condition, so every term has to match. For example, with m_Aimai = Cd and PI_Bassui = {"A1",
    ''' "", "B"}, two LIKE conditions on SIRSK_CD are added and the empty entry is skipped. Nothing
    ''' is returned: failures are only shown to the user in a message box.
    ''' </summary>
    Private Sub SearchSirsk(ByRef PI_Bassui() As String)

        'SELECT文：Where句用退避
        Dim Q_Where As String = ""

        'SELECT文：完成SQL文
        Dim Q_Sql_Full As String = ""

        ' Collects the SELECT head and column list. The list ends in a trailing comma after
        ' SIYO_KBN, so gstrFK02_Sql, appended later, has to continue the column list before it
        ' names its tables.
        Dim Q_Select As String = ""

        'リターン値
        Dim RtnDs As Com01Def.Com01Err

        'エラーメッセージ
        Dim T_Err As String = ""

        ' Wrapped in Try so that any exception becomes T_Err and is reported by the same Finally
        ' block as a failed return code.
        Try

            ' A gstrFK02_Top of 0 means no row limit. Any other value becomes a TOP clause; for
            ' example, 100 gives "SELECT TOP 100 ".
            If gstrFK02_Top = 0 Then
                Q_Select = Q_Select & "SELECT "
            Else
                Q_Select = Q_Select & "SELECT TOP " & CStr(gstrFK02_Top) & " "
            End If

            'SELECT項目
            Q_Select = Q_Select & " SK.SIRSK_CD, SK.SIRSK_NM1, SK.SIRSK_NM2, SK.SIRSK_RM, SK.JIGYOU_CD, SK.EIG_TNT_CD, SK.SIRSK_SYUBETU, " 'イニシャル設定に項目追加
            Q_Select = Q_Select & " SK.SIHSK_CD, SK.SIME_TYPE, SK.KAISYU_CD_TUDO, SK.SIME_YMD1, SK.KAISYU_CD1, "
            Q_Select = Q_Select & " SK.YAYOI_HJO, SK.BUGYO_TORISK, SK.BUGYO_HJO, SK.SOUSAI_TOKSK_CD, "
            Q_Select = Q_Select & " SK.TKA_SYURUI, SK.TKA_KAKE_RATE, SK.TKA_SYURUI_RENT, SK.TKA_KAKE_RATE_RENT, "
            Q_Select = Q_Select & " SK.TIKU_CD, SK.KNG_HSU_FL, SK.GENKAKE_FL, SK.TAX_PROC_FL, SK.TAX_HSU_FL, "
            Q_Select = Q_Select & " SK.SHA_SIM_YMD, "
            Q_Select = Q_Select & " SK.TEGATA_SITE,"
            Q_Select = Q_Select & " SK.KOZA_CD,"
            Q_Select = Q_Select & " SK.TESUURYO_FL,"
            Q_Select = Q_Select & " SK.FB_FL,"
            Q_Select = Q_Select & " SK.FB_BANK_CD,"
            Q_Select = Q_Select & " SK.FB_BANK_NM,"
            Q_Select = Q_Select & " SK.FB_BANK_KN,"
            Q_Select = Q_Select & " SK.FB_SITEN_CD,"
            Q_Select = Q_Select & " SK.FB_SITEN_NM,"
            Q_Select = Q_Select & " SK.FB_SITEN_KN,"
            Q_Select = Q_Select & " SK.FB_KOZA_NO,"
            Q_Select = Q_Select & " SK.FB_KOZA_SYU,"
            Q_Select = Q_Select & " SK.FB_KOZA_KN,"
            Q_Select = Q_Select & " SK.FB_TAKO_FL,"
            Q_Select = Q_Select & " SK.FB_TESURYO_FL,"
            Q_Select = Q_Select & " SK.FB_TESURYO,"
            Q_Select = Q_Select & " SK.FB_FURI_HOU_FL,"
            Q_Select = Q_Select & " SK.SIYO_KBN,"

            'パラメ－タの判定：事業所がALL(21)でない場合にIF文を発行
            If cboJigyou.SelectedItem IsNot Nothing AndAlso Not cboJigyou.SelectedItem.Tag.ToString = "" Then
                ' Filters by office only when a combo item is selected and its Tag is non-empty,
                ' so an item with an empty Tag lists every office. Rows whose JIGYOU_CD is an
                ' empty string are kept whichever office is chosen. Single quotes in the Tag are
                ' doubled before they are embedded.
                Q_Where = Q_Where & " AND (SK.JIGYOU_CD = '" & Replace(cboJigyou.SelectedItem.Tag.ToString, "'", "''") & "' OR SK.JIGYOU_CD = '')"
            End If

            'パラメ－タ　あいまい検索：判定選択
            Select Case m_Aimai

                ' Code search: each term is passed through Com06_ForSql with False, has
                ' m_TopWiidCard put in front of it, and is followed by %, so it matches codes
                ' starting with that text. LOWER on both sides, together with the case-insensitive
                ' Japanese_CI_AS_KS collation, makes letter case irrelevant. This literal has no N
                ' prefix, unlike the KM and NM searches.
                Case enmAimai.Cd
                    'パラメータの判定：Where句（コードで検索した場合）
                    For Each Para_Bassui In PI_Bassui
                        If Not Para_Bassui = "" Then
                            Q_Where = Q_Where & " AND (LOWER(SK.SIRSK_CD) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                ' Abbreviation search on SIRSK_KM. It uses an N'' Unicode literal so Japanese
                ' terms are compared as Unicode text.
                Case enmAimai.Km
                    'パラメータの判定：Where句（略名で検索した場合）
                    For Each Para_Bassui In PI_Bassui
                        If Not Para_Bassui = "" Then
                            Q_Where = Q_Where & " AND (LOWER(SK.SIRSK_KM) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                ' Name search: a term matches when either SIRSK_NM1 or SIRSK_NM2 starts with it.
                ' The two tests are joined by OR inside one AND group, so with several terms each
                ' one still has to match one of the two names.
                Case enmAimai.Nm
                    'パラメータの判定：Where句（仕入先名で検索した場合）
                    For Each Para_Bassui In PI_Bassui
                        If Not Para_Bassui = "" Then
                            Q_Where = Q_Where & " AND ((LOWER(SK.SIRSK_NM1) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(SK.SIRSK_NM2) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ))"

                        End If
                    Next

            End Select

            '検索カナが渡されてきたかの判定(検索カナが必ず渡される前提条件)
            If m_kensakuKana.Length > 0 Then
                'カナから始まる検索で、
                Dim readingName As String = "" '取得名称
                ' Joins the kana prefixes with OR, unlike the search terms, which are joined with
                ' AND, so SIRSK_KM only needs to start with any one of them. For example, elements
                ' "ア" and "イ" add " AND ( SK.SIRSK_KM LIKE N'ア%'  OR SK.SIRSK_KM LIKE N'イ%' ) ".
                ' The first element starts the string so the group never opens with a bare OR.
                For Num As Integer = 0 To m_kensakuKana.Length - 1 Step 1
                    If Num = 0 Then
                        readingName = " SK.SIRSK_KM LIKE N'" & Replace(m_kensakuKana(Num), "'", "''") & "%' "
                    Else
                        readingName = readingName & " OR SK.SIRSK_KM LIKE N'" & Replace(m_kensakuKana(Num), "'", "''") & "%' "
                    End If
                Next
                Q_Where = Q_Where & " AND (" & readingName & ") "
            End If


            '上記の総チェックの集計
            Q_Sql_Full = Q_Select & gstrFK02_Sql & Q_Where

            'ＳＱＬ分　降順＆昇順の判定
            If cboSortKey.SelectedIndex = 1 Then  'カナ
                ' With a sort key index of 1 (kana) the rows are ordered by SIRSK_KM, and with any
                ' other index by SIRSK_CD. A sort type index of 1 means descending; any other
                ' index means ascending.
                If cboSortType.SelectedIndex = 1 Then '降順
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY SK.SIRSK_KM DESC"

                Else
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY SK.SIRSK_KM ASC"
                End If
            Else 'コード
                If cboSortType.SelectedIndex = 1 Then '降順
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY SK.SIRSK_CD DESC"
                Else
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY SK.SIRSK_CD ASC"
                End If
            End If

            ' Fills m_ds from the finished statement. The Com01Err code it returns is the only
            ' success signal checked below.
            RtnDs = gcnnMain.ExecuteAdapter(Q_Sql_Full, m_ds, "")

            '引く引数と違う場合（データがない場合はエラーとしない）
            If Not RtnDs = Com01Def.Com01Err.Ok Then
                ' Only results other than Ok and Inv set an error text. Inv is taken as an empty
                ' result and shows no message.
                If Not RtnDs = Com01Def.Com01Err.Inv Then
                    'ｴﾗｰ番号=0(正常）#0以外(エラーコード）/= Invalid
                    T_Err = "仕入先マスタの読み込みに失敗しました。"
                End If
            End If

        Catch Exp As Exception

            ' Frame 0 of a StackTrace created here is this method, so the message shows the
            ' exception text followed by the form's type name and the method name.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            T_Err = Exp.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name

        Finally

            ' The message is shown in Finally, so one place reports both a bad return code and a
            ' caught exception. When neither happened, T_Err stays empty and nothing is shown.
            If T_Err <> "" Then
                MessageBox.Show(T_Err, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' Builds the same statement as SearchSirsk, with the same SK columns, filters and sort, and
    ''' differs only in the failure message, which carries an extra note in parentheses. A change
    ''' meant for both searches has to be made in both methods.
    ''' </summary>
    Private Sub SearchSihsk(ByRef PI_Bassui() As String)

        'SELECT文：Where句用退避
        Dim Q_Where As String = ""

        'SELECT文：完成SQL文
        Dim Q_Sql_Full As String = ""

        Dim Q_Select As String = ""

        'リターン値
        Dim RtnDs As Com01Def.Com01Err

        'エラーメッセージ
        Dim T_Err As String = ""

        Try

            ' Same TOP rule as the other searches: 0 selects every row, and any other value caps
            ' the row count.
            If gstrFK02_Top = 0 Then
                Q_Select = Q_Select & "SELECT "
            Else
                Q_Select = Q_Select & "SELECT TOP " & CStr(gstrFK02_Top) & " "
            End If

            'SELECT項目
            Q_Select = Q_Select & " SK.SIRSK_CD, SK.SIRSK_NM1, SK.SIRSK_NM2, SK.SIRSK_RM, SK.JIGYOU_CD, SK.EIG_TNT_CD, SK.SIRSK_SYUBETU, " 'イニシャル設定に項目追加
            Q_Select = Q_Select & " SK.SIHSK_CD, SK.SIME_TYPE, SK.KAISYU_CD_TUDO, SK.SIME_YMD1, SK.KAISYU_CD1, "
            Q_Select = Q_Select & " SK.YAYOI_HJO, SK.BUGYO_TORISK, SK.BUGYO_HJO, SK.SOUSAI_TOKSK_CD, "
            Q_Select = Q_Select & " SK.TKA_SYURUI, SK.TKA_KAKE_RATE, SK.TKA_SYURUI_RENT, SK.TKA_KAKE_RATE_RENT, "
            Q_Select = Q_Select & " SK.TIKU_CD, SK.KNG_HSU_FL, SK.GENKAKE_FL, SK.TAX_PROC_FL, SK.TAX_HSU_FL, "
            Q_Select = Q_Select & " SK.SHA_SIM_YMD, "
            Q_Select = Q_Select & " SK.TEGATA_SITE,"
            Q_Select = Q_Select & " SK.KOZA_CD,"
            Q_Select = Q_Select & " SK.TESUURYO_FL,"
            Q_Select = Q_Select & " SK.FB_FL,"
            Q_Select = Q_Select & " SK.FB_BANK_CD,"
            Q_Select = Q_Select & " SK.FB_BANK_NM,"
            Q_Select = Q_Select & " SK.FB_BANK_KN,"
            Q_Select = Q_Select & " SK.FB_SITEN_CD,"
            Q_Select = Q_Select & " SK.FB_SITEN_NM,"
            Q_Select = Q_Select & " SK.FB_SITEN_KN,"
            Q_Select = Q_Select & " SK.FB_KOZA_NO,"
            Q_Select = Q_Select & " SK.FB_KOZA_SYU,"
            Q_Select = Q_Select & " SK.FB_KOZA_KN,"
            Q_Select = Q_Select & " SK.FB_TAKO_FL,"
            Q_Select = Q_Select & " SK.FB_TESURYO_FL,"
            Q_Select = Q_Select & " SK.FB_TESURYO,"
            Q_Select = Q_Select & " SK.FB_FURI_HOU_FL,"
            Q_Select = Q_Select & " SK.SIYO_KBN,"

            'パラメ－タの判定：事業所がALL(21)でない場合にIF文を発行
            If cboJigyou.SelectedItem IsNot Nothing AndAlso Not cboJigyou.SelectedItem.Tag.ToString = "" Then
                ' Same office rule as SearchSirsk: an empty Tag lists all offices, and rows with
                ' an empty JIGYOU_CD are always kept.
                Q_Where = Q_Where & " AND (SK.JIGYOU_CD = '" & Replace(cboJigyou.SelectedItem.Tag.ToString, "'", "''") & "' OR SK.JIGYOU_CD = '')"
            End If

            'パラメ－タ　あいまい検索：判定選択
            Select Case m_Aimai

                ' Each non-empty term adds an AND prefix match on SIRSK_CD, ignoring letter case
                ' through LOWER and the collation.
                Case enmAimai.Cd
                    'パラメータの判定：Where句（コードで検索した場合）
                    For Each Para_Bassui In PI_Bassui
                        If Not Para_Bassui = "" Then
                            Q_Where = Q_Where & " AND (LOWER(SK.SIRSK_CD) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Km
                    'パラメータの判定：Where句（略名で検索した場合）
                    For Each Para_Bassui In PI_Bassui
                        If Not Para_Bassui = "" Then
                            Q_Where = Q_Where & " AND (LOWER(SK.SIRSK_KM) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm
                    'パラメータの判定：Where句（仕入先名で検索した場合）
                    For Each Para_Bassui In PI_Bassui
                        If Not Para_Bassui = "" Then
                            ' Each term must match the start of SIRSK_NM1 or of SIRSK_NM2.
                            Q_Where = Q_Where & " AND ((LOWER(SK.SIRSK_NM1) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(SK.SIRSK_NM2) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next

            End Select

            '検索カナが渡されてきたかの判定(検索カナが必ず渡される前提条件)
            If m_kensakuKana.Length > 0 Then
                'カナから始まる検索で、
                Dim readingName As String = "" '取得名称
                ' The kana prefixes are joined with OR on SIRSK_KM and added as one AND group.
                For Num As Integer = 0 To m_kensakuKana.Length - 1 Step 1
                    If Num = 0 Then
                        readingName = " SK.SIRSK_KM LIKE N'" & Replace(m_kensakuKana(Num), "'", "''") & "%' "
                    Else
                        readingName = readingName & " OR SK.SIRSK_KM LIKE N'" & Replace(m_kensakuKana(Num), "'", "''") & "%' "
                    End If
                Next
                Q_Where = Q_Where & " AND (" & readingName & ") "
            End If

            '上記の総チェックの集計
            Q_Sql_Full = Q_Select & gstrFK02_Sql & Q_Where

            'ＳＱＬ分　降順＆昇順の判定
            If cboSortKey.SelectedIndex = 1 Then  'カナ
                ' Ordered by SIRSK_KM when the sort key index is 1, otherwise by SIRSK_CD; a sort
                ' type index of 1 gives descending order.
                If cboSortType.SelectedIndex = 1 Then '降順
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY SK.SIRSK_KM DESC"

                Else
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY SK.SIRSK_KM ASC"
                End If
            Else 'コード
                If cboSortType.SelectedIndex = 1 Then '降順
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY SK.SIRSK_CD DESC"
                Else
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY SK.SIRSK_CD ASC"
                End If
            End If

            ' Inv from this call is accepted as no data; any other non-Ok code shows the message
            ' with the parenthesised note.
            RtnDs = gcnnMain.ExecuteAdapter(Q_Sql_Full, m_ds, "")

            '引く引数と違う場合（データがない場合はエラーとしない）
            If Not RtnDs = Com01Def.Com01Err.Ok Then
                If Not RtnDs = Com01Def.Com01Err.Inv Then
                    'ｴﾗｰ番号=0(正常）#0以外(エラーコード）/= Invalid
                    T_Err = "仕入先マスタの読み込みに失敗しました。（支払先取得）"
                End If
            End If

        Catch Exp As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            T_Err = Exp.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name

        Finally

            If T_Err <> "" Then
                MessageBox.Show(T_Err, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#Region "納入先検索"
    ''' <summary>
    ''' Searches the NN rows in the same way as the SK searches, with one extra filter. A non-empty
    ''' txtBassui1_Cd restricts rows to those whose NN.TOKSK_CD equals that text exactly, and this
    ''' filter is added before the office and term filters. The kana filter and the sort use
    ''' NOUNYU_KM and NOUNYU_CD in place of the SK columns.
    ''' </summary>
    Private Sub SearchNounyu(ByRef PI_Bassui() As String)

        'SELECT文：Where句用退避
        Dim Q_Where As String = ""

        'SELECT文：完成SQL文
        Dim Q_Sql_Full As String = ""

        'SELECT項目
        Dim Q_Select As String = ""

        'リターン値
        Dim RtnDs As Com01Def.Com01Err

        'エラーメッセージ
        Dim T_Err As String = ""

        Try

            If gstrFK02_Top = 0 Then
                Q_Select = Q_Select & "SELECT "
            Else
                Q_Select = Q_Select & "SELECT TOP " & CStr(gstrFK02_Top) & " "
            End If

            ' Uses exact equality, not LIKE: "A1" matches only a TOKSK_CD of "A1", not "A10".
            ' Single quotes are doubled before embedding.
            If Not txtBassui1_Cd.Text = "" Then
                Q_Where = Q_Where & " AND (NN.TOKSK_CD = '" & Replace(txtBassui1_Cd.Text, "'", "''") & "')"
            End If

            'パラメ－タの判定：事業所がALL(21)でない場合にIF文を発行
            If cboJigyou.SelectedItem IsNot Nothing AndAlso Not cboJigyou.SelectedItem.Tag.ToString = "" Then
                ' An empty Tag skips this filter. Rows with an empty NN.JIGYOU_CD pass for any
                ' chosen office.
                Q_Where = Q_Where & " AND (NN.JIGYOU_CD = '" & Replace(cboJigyou.SelectedItem.Tag.ToString, "'", "''") & "' OR NN.JIGYOU_CD = '')"
            End If

            'パラメ－タ　あいまい検索：判定選択
            Select Case m_Aimai

                Case enmAimai.Cd
                    'パラメータの判定：Where句（コードで検索した場合）
                    For Each Para_Bassui In PI_Bassui

                        If Not Para_Bassui = "" Then
                            ' Prefix match on NOUNYU_CD with m_TopWiidCard placed in front of the
                            ' term; LOWER and the collation make case irrelevant.
                            Q_Where = Q_Where & " AND (LOWER(NN.NOUNYU_CD) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Km
                    'パラメータの判定：Where句（略名で検索した場合）
                    For Each Para_Bassui In PI_Bassui
                        If Not Para_Bassui = "" Then
                            Q_Where = Q_Where & " AND (LOWER(NN.NOUNYU_KM) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm
                    'パラメータの判定：Where句（納入先名で検索した場合）
                    For Each Para_Bassui In PI_Bassui
                        If Not Para_Bassui = "" Then
                            ' Each term has to match the start of NOUNYU_NM1 or NOUNYU_NM2, and
                            ' several terms are combined with AND.
                            Q_Where = Q_Where & " AND ((LOWER(NN.NOUNYU_NM1) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(NN.NOUNYU_NM2) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ))"
                        End If
                    Next

            End Select

            '検索カナが渡されてきたかの判定(検索カナが必ず渡される前提条件)
            If m_kensakuKana.Length > 0 Then
                'カナから始まる検索で、
                Dim readingName As String = "" '取得名称
                ' The kana prefixes are combined with OR on NOUNYU_KM. For example, elements "カ"
                ' and "サ" keep rows whose abbreviation starts with either one.
                For Num As Integer = 0 To m_kensakuKana.Length - 1 Step 1
                    If Num = 0 Then
                        readingName = " NN.NOUNYU_KM LIKE N'" & Replace(m_kensakuKana(Num), "'", "''") & "%' "
                    Else
                        readingName = readingName & " OR NN.NOUNYU_KM LIKE N'" & Replace(m_kensakuKana(Num), "'", "''") & "%' "
                    End If
                Next
                Q_Where = Q_Where & " AND (" & readingName & ") "
            End If

            '上記の総チェックの集計
            Q_Sql_Full = Q_Select & gstrFK02_Sql & Q_Where

            'ＳＱＬ分　降順＆昇順の判定
            If cboSortKey.SelectedIndex = 1 Then  'カナ
                ' A sort key index of 1 orders by NOUNYU_KM, and any other index by NOUNYU_CD; a
                ' sort type index of 1 gives descending order.
                If cboSortType.SelectedIndex = 1 Then '降順
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY NN.NOUNYU_KM DESC"

                Else
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY NN.NOUNYU_KM ASC"
                End If
            Else 'コード
                If cboSortType.SelectedIndex = 1 Then '降順
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY NN.NOUNYU_CD DESC"
                Else
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY NN.NOUNYU_CD ASC"
                End If
            End If

            ' Fills the shared m_ds. Only codes other than Ok and Inv produce the NN failure
            ' message.
            RtnDs = gcnnMain.ExecuteAdapter(Q_Sql_Full, m_ds, "")

            '引く引数と違う場合（データがない場合はエラーとしない）
            If Not RtnDs = Com01Def.Com01Err.Ok Then
                If Not RtnDs = Com01Def.Com01Err.Inv Then
                    'ｴﾗｰ番号=0(正常）#0以外(エラーコード）/= Invalid
                    T_Err = "納入先マスタの読み込みに失敗しました。"
                End If
            End If

        Catch Exp As Exception

            ' Frame 0 is this method, so the message names SearchNounyu.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            T_Err = Exp.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name

        Finally

            If T_Err <> "" Then
                MessageBox.Show(T_Err, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#Region "直送先検索"

    ''' <summary>
    ''' Searches the CS rows using the same steps. A non-empty txtBassui1_Cd narrows the rows to
    ''' those whose CS.SIRSK_CD equals the text box exactly. Term, kana and sort handling use the
    ''' CHOKUSO columns.
    ''' </summary>
    Private Sub SearchChokuso(ByRef PI_Bassui() As String)

        'SELECT文：Where句用退避
        Dim Q_Where As String = ""

        'SELECT文：完成SQL文
        Dim Q_Sql_Full As String = ""

        'SELECT項目
        Dim Q_Select As String = ""

        'リターン値
        Dim RtnDs As Com01Def.Com01Err

        'エラーメッセージ
        Dim T_Err As String = ""

        Try

            ' When the record-count setting is 0 there is no TOP clause; otherwise only that many
            ' rows are read.
            If gstrFK02_Top = 0 Then   'レコード数の設定値が0（全て）だった場合
                Q_Select = Q_Select & "SELECT "

            Else                       '指定の行数で検索する場合
                Q_Select = Q_Select & "SELECT TOP " & CStr(gstrFK02_Top) & " "

            End If

            If Not txtBassui1_Cd.Text = "" Then
                ' Exact match on CS.SIRSK_CD with single quotes doubled. An empty text box applies
                ' no filter.
                Q_Where = Q_Where & " AND (CS.SIRSK_CD = '" & Replace(txtBassui1_Cd.Text, "'", "''") & "')"
            End If

            'パラメ－タの判定：事業所がALL(21)でない場合にIF文を発行
            If cboJigyou.SelectedItem IsNot Nothing AndAlso Not cboJigyou.SelectedItem.Tag.ToString = "" Then
                ' Applies the office filter only for a non-empty Tag, and also keeps rows whose
                ' CS.JIGYOU_CD is an empty string.
                Q_Where = Q_Where & " AND (CS.JIGYOU_CD = '" & Replace(cboJigyou.SelectedItem.Tag.ToString, "'", "''") & "' OR CS.JIGYOU_CD = '')"
            End If

            'パラメ－タ　あいまい検索：判定選択
            Select Case m_Aimai

                Case enmAimai.Cd
                    'パラメータの判定：Where句（コードで検索した場合）
                    For Each Para_Bassui In PI_Bassui
                        If Not Para_Bassui = "" Then
                            ' Each non-empty term adds a case-insensitive prefix match on
                            ' CHOKUSO_CD, joined with AND.
                            Q_Where = Q_Where & " AND (LOWER(CS.CHOKUSO_CD) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Km
                    'パラメータの判定：Where句（略名で検索した場合）
                    For Each Para_Bassui In PI_Bassui
                        If Not Para_Bassui = "" Then
                            Q_Where = Q_Where & " AND (LOWER(CS.CHOKUSO_KM) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next

                Case enmAimai.Nm
                    'パラメータの判定：Where句（直送先名で検索した場合）
                    For Each Para_Bassui In PI_Bassui
                        If Not Para_Bassui = "" Then
                            ' A term matches when CHOKUSO_NM1 or CHOKUSO_NM2 starts with it.
                            Q_Where = Q_Where & " AND ((LOWER(CS.CHOKUSO_NM1) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ) OR (LOWER(CS.CHOKUSO_NM2) LIKE LOWER(N'" & m_TopWiidCard & Com06_ForSql(Para_Bassui, False) & "%') COLLATE Japanese_CI_AS_KS ))"

                        End If
                    Next

            End Select

            '検索カナが渡されてきたかの判定(検索カナが必ず渡される前提条件)
            If m_kensakuKana.Length > 0 Then
                'カナから始まる検索で、
                Dim readingName As String = "" '取得名称
                ' The kana prefixes are joined with OR on CHOKUSO_KM, and the group is added with
                ' a single AND.
                For Num As Integer = 0 To m_kensakuKana.Length - 1 Step 1
                    If Num = 0 Then
                        readingName = " CS.CHOKUSO_KM LIKE N'" & Replace(m_kensakuKana(Num), "'", "''") & "%' "
                    Else
                        readingName = readingName & " OR CS.CHOKUSO_KM LIKE N'" & Replace(m_kensakuKana(Num), "'", "''") & "%' "
                    End If
                Next
                Q_Where = Q_Where & " AND (" & readingName & ") "
            End If

            '上記の総チェックの集計
            Q_Sql_Full = Q_Select & gstrFK02_Sql & Q_Where

            'ＳＱＬ分　降順＆昇順の判定
            If cboSortKey.SelectedIndex = 1 Then  'カナ
                ' A sort key index of 1 orders by CHOKUSO_KM, and any other index by CHOKUSO_CD; a
                ' sort type index of 1 gives descending order.
                If cboSortType.SelectedIndex = 1 Then '降順
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY CS.CHOKUSO_KM DESC"

                Else
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY CS.CHOKUSO_KM ASC"
                End If
            Else 'コード
                If cboSortType.SelectedIndex = 1 Then '降順
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY CS.CHOKUSO_CD DESC"
                Else
                    Q_Sql_Full = Q_Sql_Full & "ORDER BY CS.CHOKUSO_CD ASC"
                End If
            End If

            ' Inv is treated as an empty result; other non-Ok codes show the CS failure message.
            RtnDs = gcnnMain.ExecuteAdapter(Q_Sql_Full, m_ds, "")

            '引く引数と違う場合（データがない場合はエラーとしない）
            If Not RtnDs = Com01Def.Com01Err.Ok Then
                If Not RtnDs = Com01Def.Com01Err.Inv Then
                    'ｴﾗｰ番号=0(正常）#0以外(エラーコード）/= Invalid
                    T_Err = "直送先マスタの読み込みに失敗しました。"
                End If
            End If

        Catch Exp As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            T_Err = Exp.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name

        Finally

            If T_Err <> "" Then
                MessageBox.Show(T_Err, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region


#Region "運送会社検索"

    ''' <summary>
    ''' Searches the US rows. Unlike the other searches, it has no office filter and no text-box
    ''' filter, and the sort key combo is not read. Terms are embedded with single quotes doubled by
    ''' Replace instead of going through Com06_ForSql. They also have no LOWER, COLLATE or N prefix,
    ''' so case and kana matching follow the column's own collation.
    ''' </summary>
    Private Sub SearchUnsou(ByRef PI_Bassui() As String)

        'SELECT文：Where句用退避
        Dim Q_Where As String = ""

        'SELECT文：完成SQL文
        Dim Q_Sql_Full As String = ""

        'SELECT項目
        Dim Q_Select As String = ""


        'リターン値
        Dim RtnDs As Com01Def.Com01Err

        'エラーメッセージ
        Dim T_Err As String = ""

        Try

            ' gstrFK02_Top of 0 reads all rows; any other value adds TOP.
            If gstrFK02_Top = 0 Then
                Q_Select = Q_Select & "SELECT "
            Else
                Q_Select = Q_Select & "SELECT TOP " & CStr(gstrFK02_Top) & " "
            End If


            'パラメ－タ　あいまい検索：判定選択
            Select Case m_Aimai

                Case enmAimai.Cd
                    'パラメータの判定：Where句（コードで検索した場合）
                    For Each Para_Bassui In PI_Bassui

                        If Not Para_Bassui = "" Then
                            ' Prefix match on UNSOU_CD; several terms are combined with AND, and
                            ' empty terms are skipped.
                            Q_Where = Q_Where & " AND (US.UNSOU_CD LIKE '" & m_TopWiidCard & Replace(Para_Bassui, "'", "''") & "%') "
                        End If
                    Next

                Case enmAimai.Km
                    'パラメータの判定：Where句（略名で検索した場合）
                    For Each Para_Bassui In PI_Bassui
                        If Not Para_Bassui = "" Then
                            ' Prefix match on UNSOU_KM with a non-Unicode literal.
                            Q_Where = Q_Where & " AND (US.UNSOU_KM LIKE '" & m_TopWiidCard & Replace(Para_Bassui, "'", "''") & "%') "
                        End If
                    Next

                Case enmAimai.Nm
                    'パラメータの判定：Where句（運送会社名で検索した場合）
                    For Each Para_Bassui In PI_Bassui
                        If Not Para_Bassui = "" Then
                            ' The name search checks UNSOU_NM only, a single column rather than
                            ' the two name columns used by the other searches.
                            Q_Where = Q_Where & " AND (US.UNSOU_NM LIKE '" & m_TopWiidCard & Replace(Para_Bassui, "'", "''") & "%') "
                        End If
                    Next

            End Select

            '検索カナが渡されてきたかの判定(検索カナが必ず渡される前提条件)
            If m_kensakuKana.Length > 0 Then
                'カナから始まる検索で、
                Dim readingName As String = "" '取得名称
                ' The kana prefixes are joined with OR on UNSOU_KM, using plain non-N literals.
                For Num As Integer = 0 To m_kensakuKana.Length - 1 Step 1
                    If Num = 0 Then
                        readingName = " US.UNSOU_KM LIKE '" & Replace(m_kensakuKana(Num), "'", "''") & "%' "
                    Else
                        readingName = readingName & " OR US.UNSOU_KM LIKE '" & Replace(m_kensakuKana(Num), "'", "''") & "%' "
                    End If
                Next
                Q_Where = Q_Where & " AND (" & readingName & ") "
            End If


            '上記の総チェックの集計
            Q_Sql_Full = Q_Select & gstrFK02_Sql & Q_Where

            'ＳＱＬ分　降順＆昇順の判定
            If cboSortType.SelectedIndex = 1 Then  '降順
                ' Always ordered by UNSOU_CD; only the sort type combo matters, and an index of 1
                ' gives descending order.
                Q_Sql_Full = Q_Sql_Full & "ORDER BY US.UNSOU_CD DESC"
            Else
                Q_Sql_Full = Q_Sql_Full & "ORDER BY US.UNSOU_CD ASC"
            End If

            ' Fills m_ds; only codes other than Ok and Inv show the US failure message.
            RtnDs = gcnnMain.ExecuteAdapter(Q_Sql_Full, m_ds, "")

            '引く引数と違う場合（データがない場合はエラーとしない）
            If Not RtnDs = Com01Def.Com01Err.Ok Then
                If Not RtnDs = Com01Def.Com01Err.Inv Then
                    'ｴﾗｰ番号=0(正常）#0以外(エラーコード）/= Invalid
                    T_Err = "運送会社マスタの読み込みに失敗しました。"
                End If
            End If

        Catch Exp As Exception
            ' Frame 0 is this method, so the message names SearchUnsou.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            T_Err = Exp.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name

        Finally

            ' Shows a message only when the return-code check or the Catch block set T_Err.
            If T_Err <> "" Then
                MessageBox.Show(T_Err, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region


End Class
