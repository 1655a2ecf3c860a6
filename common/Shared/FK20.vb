Option Explicit On

''' <summary>
''' 得意先債権情報：請求先の売掛残・前受残、相殺仕入先の買掛債務、受注残と与信限度額を集計する。
''' 売上入力（D11）の債権照会（FRM_FK20_URI）と与信限度額チェックが使う。
''' </summary>
Public Module FK20

    ''' <summary>得意先債権の集計条件と結果</summary>
    Public Class typFK20Saiken
        '--- 条件
        Public SeqskCd As String = ""           '請求先コード
        Public SeqskRm As String = ""           '請求先略称
        Public SousaiSirskCd As String = ""     '相殺仕入先コード
        Public JogaiJDataNo As Integer          '除外する受注データNo
        Public JogaiUriDataNo As Integer        '除外する売上データNo（画面で入力中の伝票）
        Public JogaiNykDataNo As Integer        '除外する入金データNo
        ''' <summary>
        ''' The YSN_ day fields are compared with the base date as plain strings, so they must be
        ''' yyyyMMdd like KjnYmd for the order to come out right.
        ''' </summary>
        Public YSN_T_DAY As String = ""         '与信常備終了日（yyyyMMdd）
        Public YSN_T_GAK As Decimal             '与信常備限度額
        Public YSN_R_DAY As String = ""         '与信臨時終了日（yyyyMMdd）
        Public YSN_R_GAK As Decimal             '与信臨時限度額
        Public TAX_HSU_FL As Integer            '消費税端数処理
        '--- 結果
        Public UrikkZan_Other As Decimal        '売掛残（この伝票以外）
        Public UrikkZan As Decimal              '売掛残
        Public MiotiUkete As Decimal            '未落受取手形
        Public UrikkSaiken As Decimal           '売上債権
        Public KaikkSaimu As Decimal            '買掛債務（相殺仕入先）
        Public MukeZan_Other As Decimal         '前受残（この伝票以外）
        Public MukeZan As Decimal               '前受残
        Public JunUrikkSaiken As Decimal        '純売上債権
        Public JyuZan As Decimal                '受注残
        Public EigyoSaiken As Decimal           '営業債権
        ''' <summary>
        ''' Empty when the limit has no end date, that is, the standing limit applies after both end
        ''' dates have passed or are empty.
        ''' </summary>
        Public YsnLimDay As String = ""         '与信限度額の期日（空白＝期日なし）
        Public YsnLimGak As Decimal             '与信限度額

        ''' <summary>条件と結果をすべて初期値に戻す</summary>
        Public Sub Initialize_Joken()
            SeqskCd = "" : SeqskRm = "" : SousaiSirskCd = ""
            JogaiJDataNo = 0 : JogaiUriDataNo = 0 : JogaiNykDataNo = 0
            YSN_T_DAY = "" : YSN_T_GAK = 0 : YSN_R_DAY = "" : YSN_R_GAK = 0 : TAX_HSU_FL = 0
            UrikkZan_Other = 0 : UrikkZan = 0 : MiotiUkete = 0 : UrikkSaiken = 0 : KaikkSaimu = 0
            MukeZan_Other = 0 : MukeZan = 0 : JunUrikkSaiken = 0 : JyuZan = 0 : EigyoSaiken = 0
            YsnLimDay = "" : YsnLimGak = 0
        End Sub

        ''' <summary>
        ''' MemberwiseClone copies every field; because all of them are Strings or value types,
        ''' changing the copy's fields leaves the original unchanged.
        ''' </summary>
        Public Function Clone() As typFK20Saiken
            Return CType(Me.MemberwiseClone(), typFK20Saiken)
        End Function
    End Class

    ''' <summary>
    ''' 基準日（売上日）時点の得意先債権を集計する。
    ''' </summary>
    ''' <param name="PI_KjnYmd">基準日（yyyyMMdd または yyyy/MM/dd）</param>
    ''' <param name="PIO_Saiken">条件を入れて渡し、結果を受け取る</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常　-255:エラー</returns>
    Public Function CalcTokskSaiken(ByVal PI_KjnYmd As String, ByRef PIO_Saiken As typFK20Saiken, ByRef PO_ErrMsg As String) As Integer
        ' Slashes are removed so that yyyy/MM/dd and yyyyMMdd give the same key; an empty base
        ' date falls back to today.
        Dim KjnYmd As String = Replace(PI_KjnYmd, "/", "").Trim
        If KjnYmd = "" Then KjnYmd = Format(Now, "yyyyMMdd")
        PO_ErrMsg = ""
        Try
            ' Results are written straight into the caller's object; if a query fails midway, the
            ' fields already set keep their new values.
            With PIO_Saiken
                '売掛残：繰越残高（M63 の残高日まで）＋残高日より後の売上入金の計上行（入力中の伝票を除く）。
                '売上入力の画面と同じく、請求時外税の伝票は税抜額＋明細の消費税、それ以外は税抜額＋伝票の消費税
                '（入金は両方が同じ額）
                .UrikkZan_Other = GetSum("SELECT ISNULL(SUM(ST_URZN_KIN), 0) FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @p0 AND SEQSK_CD = @p1", .SeqskCd, KjnYmd, 0) _
                                + GetSum("SELECT ISNULL(SUM(R.ZEIOFF + " & ZeiSql & "), 0) FROM R11_URINYUKN AS R " & UriHdJoin & " WHERE R.KAISYA_CD = @p0 AND R.SEQSK_CD = @p1 AND R.DEN_YMD <= @p2 AND R.DATA_NO <> @p3 AND " & KeijoSql &
                                         " AND R.DEN_YMD > ISNULL((SELECT Z.ST_URZN_YMD FROM M63_SEQSK_ZAN AS Z WHERE Z.KAISYA_CD = R.KAISYA_CD AND Z.SEQSK_CD = R.SEQSK_CD), '')", .SeqskCd, KjnYmd, .JogaiUriDataNo)
                '前受残：計上行（数え方は売掛残と同じ）
                .MukeZan_Other = GetSum("SELECT ISNULL(SUM(R.ZEIOFF + " & ZeiSql & "), 0) FROM R14_URINYUKNMAE AS R " & UriHdJoin & " WHERE R.KAISYA_CD = @p0 AND R.SEQSK_CD = @p1 AND R.DEN_YMD <= @p2 AND R.DATA_NO <> @p3 AND " & KeijoSql, .SeqskCd, KjnYmd, .JogaiUriDataNo)
                '買掛債務：相殺仕入先の買掛計上額
                If .SousaiSirskCd.Trim <> "" Then
                    ' Here @p3 is 0, so only a purchase row with DATA_NO 0 would be left out.
                    .KaikkSaimu = GetSum("SELECT ISNULL(SUM(KAIK_ZEIOFF + KAIK_ZEI + KAIK_IKKATUZEI), 0) FROM R21_SIRSHA WHERE KAISYA_CD = @p0 AND SIRSK_CD = @p1 AND DEN_YMD <= @p2 AND DATA_NO <> @p3", .SousaiSirskCd, KjnYmd, 0)
                Else
                    ' With no offset supplier there are no payables to deduct.
                    .KaikkSaimu = 0
                End If
                '受注残：未出荷の受注明細（税抜額＋消費税）
                .JyuZan = GetSum("SELECT ISNULL(SUM(D07.ZEIOFF + D07.ZEI), 0) FROM D07_JYU_BD D07 INNER JOIN D06_JYU_HD D06 ON D06.KAISYA_CD = D07.KAISYA_CD AND D06.JDATA_NO = D07.JDATA_NO WHERE D06.KAISYA_CD = @p0 AND D06.SEQSK_CD = @p1 AND D07.SYUKKA_FL <> " & CInt(FKDef.genmSyukkaFl.All) & " AND D06.JDATA_NO <> @p3", .SeqskCd, KjnYmd, .JogaiJDataNo)
                ' This is always 0 in this calculation, so UrikkSaiken equals UrikkZan.
                .MiotiUkete = 0

                .UrikkZan = .UrikkZan_Other
                .MukeZan = .MukeZan_Other
                .UrikkSaiken = .UrikkZan + .MiotiUkete
                ' Example: UrikkZan 500,000, KaikkSaimu 100,000 and MukeZan 50,000 give
                ' JunUrikkSaiken 350,000; with JyuZan 120,000, EigyoSaiken is 470,000.
                .JunUrikkSaiken = .UrikkSaiken - .KaikkSaimu - .MukeZan
                .EigyoSaiken = .JunUrikkSaiken + .JyuZan

                '与信限度額：臨時終了日までは臨時限度、常備終了日までは常備限度、それ以降は期日なしの常備限度
                If .YSN_R_DAY.Trim <> "" AndAlso KjnYmd <= .YSN_R_DAY.Trim Then
                    .YsnLimDay = .YSN_R_DAY.Trim
                    .YsnLimGak = .YSN_R_GAK
                ElseIf .YSN_T_DAY.Trim <> "" AndAlso KjnYmd <= .YSN_T_DAY.Trim Then
                    .YsnLimDay = .YSN_T_DAY.Trim
                    .YsnLimGak = .YSN_T_GAK
                Else
                    .YsnLimDay = ""
                    .YsnLimGak = .YSN_T_GAK
                End If
            End With
            Return 0
        Catch ex As Exception
            ' GetSum throws on a failed query; the message is handed back to the caller instead of
            ' being shown.
            PO_ErrMsg = ex.Message
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' 累計の行（R）の消費税：請求時外税の売上は明細の消費税（ZEI）、それ以外は伝票の消費税（IKKATUZEI）。
    ''' 売上伝票（H）は UriHdJoin でつなぐ。データ削除処理（C30）の繰越残高も同じ数え方で積む。
    ''' </summary>
    Public ReadOnly ZeiSql As String = "CASE WHEN H.TAX_PROC_FL = " & CInt(FKDef.genmTaxProcFl.SeiqSoto) & " THEN R.ZEI ELSE R.IKKATUZEI END"
    ''' <summary>
    ''' LEFT JOIN keeps R rows that have no matching sales header; H.TAX_PROC_FL is then NULL, and
    ''' ZeiSql falls through to IKKATUZEI.
    ''' </summary>
    Public Const UriHdJoin As String = "LEFT JOIN D11_URI_HD AS H ON H.KAISYA_CD = R.KAISYA_CD AND H.DATA_NO = R.DATA_NO"
    ''' <summary>累計の行（R）のうち計上するもの（計上区分が計上済）</summary>
    Public ReadOnly KeijoSql As String = "R.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi)

    Private Function GetSum(ByVal PI_Sql As String, ByVal PI_Cd As String, ByVal PI_Ymd As String, ByVal PI_Jogai As Integer) As Decimal
        Dim ds As New DataSet
        Select Case FK01.gcnnMain.ExecuteAdapter(PI_Sql, ds, "", FK01.gstrKaiCd, PI_Cd, PI_Ymd, PI_Jogai)
            Case Com01Def.Com01Err.Ok
                ' Every SQL passed in here wraps its SUM in ISNULL(…, 0), so this value is never
                ' NULL.
                Return CDec(ds.Tables(0).Rows(0)(0))
            Case Com01Def.Com01Err.Inv
                ' Inv is read as no rows and gives 0; every other code throws, so CalcTokskSaiken
                ' stops.
                Return 0
            Case Else
                Throw New Exception("得意先債権の集計に失敗しました。")
        End Select
    End Function

End Module
