Option Explicit On

''' <summary>
''' 伝票インポート（C22）の共通部: the column definitions of the four slip kinds (KoumokuDef, the
''' lists g_labelList_* that MakeKoumokuList_* fill and the columns chosen for the file,
''' m_Koumoku), the import conditions (m_joken), the error lists and their files, the masters
''' read once per import, and the checks and sums that the four import modules share.
''' </summary>
Module MDL_C22_001

#Region "ユーザー定義型"
    ''' <summary>列の型</summary>
    Public Enum enmColType
        ''' <summary>
        ''' str is the first member (0), so an uninitialised KoumokuDef and Initialize both give a
        ''' string column.
        ''' </summary>
        str
        int
        dec
    End Enum

    ''' <summary>エラー時の取込方法: AllErr 1件でもエラーなら全件取り込まない、DenErr エラーの伝票だけ取り込まない</summary>
    Public Enum enmTorikomiErrType
        ''' <summary>
        ''' AllErr is 0 and DenErr is 1, matching the item order of cmbErrType, which is cast to
        ''' this type.
        ''' </summary>
        AllErr
        DenErr
    End Enum

    ''' <summary>
    ''' 項目の定義: ID (the column, = labelTag), the caption, the value type, whether it is a header
    ''' column; isKoumokuType 0 file column of the slip key, 1 header, 2 detail, 3 hidden header
    ''' value; labelPoint/labelVisible where the column-mapping screen shows it; isSelected when it is
    ''' one of the file's columns.
    ''' </summary>
    Public Structure KoumokuDef
        ''' <summary>
        ''' When a column is chosen for the file, ID is set from labelTag; the DataTable columns are
        ''' named by labelTag.
        ''' </summary>
        Public ID As String
        Public labelTag As String
        Public labelText As String
        Public colType As enmColType
        Public isHdCol As Boolean
        ''' <summary>
        ''' The values 0 to 3 are also named by enmKoumoku and enmKoumokuType below; the two enums
        ''' differ only in the names used by different screens.
        ''' </summary>
        Public isKoumokuType As Integer
        Public labelPoint As System.Drawing.Point
        Public labelVisible As Boolean
        Public isSelected As Boolean

        ''' <summary>
        ''' labelVisible starts True, so a definition is offered on screen unless it is turned off
        ''' after Initialize.
        ''' </summary>
        Public Sub Initialize()
            ID = ""
            labelTag = ""
            labelText = ""
            colType = enmColType.str
            isHdCol = False
            isKoumokuType = 0
            labelPoint = New System.Drawing.Point
            labelVisible = True
            isSelected = False
        End Sub
    End Structure

    ''' <summary>取込エラー1件: the file's row (1-based), the message, the row's text</summary>
    Public Structure typImpErr
        ''' <summary>
        ''' Row is the 1-based line in the file, header included; bulk-delete errors use 0.
        ''' </summary>
        Public Row As Integer
        Public Msg As String
        Public Line As String
    End Structure

    ''' <summary>取り込まない伝票の取込キー</summary>
    Public Structure typImpErr_Den
        Public Imp_Key As String
    End Structure

    ''' <summary>伝票種別ごとの、ファイルの列（選んだ順）</summary>
    Public Structure typKoumoku
        ''' <summary>
        ''' The four lists are created once in m_Koumoku and then cleared and refilled, never
        ''' replaced.
        ''' </summary>
        Public Koumoku_Jyu As List(Of KoumokuDef)
        Public Koumoku_Uri As List(Of KoumokuDef)
        Public Koumoku_Htu As List(Of KoumokuDef)
        Public Koumoku_Sir As List(Of KoumokuDef)
    End Structure

    ''' <summary>取込条件</summary>
    Public Structure typJoken
        Public TorikomiErrType As enmTorikomiErrType
    End Structure

    ''' <summary>税率ごとの集計（伝票1枚分）と、伝票単位の消費税の端数</summary>
    Public Structure typTotalByZeirit
        ''' <summary>
        ''' An entry is identified by the pair KAZEI_CD and ZEIRIT, so one tax class at two rates
        ''' gives two entries.
        ''' </summary>
        Public KAZEI_CD As String
        Public ZEIRIT As Decimal
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        ''' <summary>買掛の明細（伝区 114 以外）と消耗品の明細（伝区 114）の内訳（仕入のみ）</summary>
        Public Kake_KIN As Decimal
        Public Kake_ZEIOFF As Decimal
        Public Kake_ZEI As Decimal
        Public Syokeihi_KIN As Decimal
        Public Syokeihi_ZEIOFF As Decimal
        Public Syokeihi_ZEI As Decimal
        ''' <summary>伝票単位の消費税額と、明細の消費税額の合計との差</summary>
        Public IKKATUZEI As Decimal
        ''' <summary>
        ''' HasuuZei is IKKATUZEI minus ZEI, the correction that makes the line taxes add up to the
        ''' slip tax.
        ''' </summary>
        Public HasuuZei As Decimal
        Public Kake_HasuuZei As Decimal
        Public Syokeihi_HasuuZei As Decimal
        Public Kake_IKKATUZEI As Decimal
        Public Syokeihi_IKKATUZEI As Decimal
    End Structure

    ''' <summary>採番方法（伝票種別ごと）</summary>
    Public Structure typSaiban
        Public SaibanHou_Jyu As FKDef.genmSaibanHou
        Public SaibanHou_Uri As FKDef.genmSaibanHou
        Public SaibanHou_Htu As FKDef.genmSaibanHou
        Public SaibanHou_Sir As FKDef.genmSaibanHou
    End Structure

    ''' <summary>項目の種類（isKoumokuType）: 仕入の画面の呼び名</summary>
    Public Enum enmKoumoku
        hd = 0
        gr = 1
        dgdet1 = 2
        dgdet2 = 3
    End Enum

    ''' <summary>項目の種類（isKoumokuType）: 売上の画面の呼び名</summary>
    Public Enum enmKoumokuType
        Hosoku = 0
        HeadHosoku = 1
        Detail = 2
        DetailHosoku = 3
    End Enum

    ''' <summary>計上区分（仕入の取込値）</summary>
    Public Enum genkKeijo
        ''' <summary>
        ''' NoKeijo is 0, so a default value means not posted.
        ''' </summary>
        NoKeijo = 0
        Keijo = 1
    End Enum

    ''' <summary>マスタの読込結果を取込の間だけ持つ表の1件</summary>
    Public Structure typHinLst
        ''' <summary>
        ''' CD is the code exactly as it came from the file and is the cache's lookup key; no
        ''' trimming is applied.
        ''' </summary>
        Public CD As String
        Public HinMst As CLS_M52_Hin.gtypHin
    End Structure
    Public Structure typTokskLst
        Public CD As String
        Public TokskMst As CLS_M32_Toksk.gtypToksk
    End Structure
    Public Structure typSirskLst
        Public CD As String
        Public SirskMst As CLS_M42_Sirsk.gtypSirsk
    End Structure
    Public Structure typTanLst
        Public CD As String
        Public TanMst As CLS_M29_Tanto.gtypTanto
    End Structure
    Public Structure typHinSyuLst
        Public CD As String
        Public HinSyuMst As CLS_M62_HinSyu.gtypHinSyu
    End Structure
    Public Structure typKazeiLst
        Public CD As String
        Public KazeiMst As CLS_M01_Kazei.gtypKazeiHd
    End Structure
    Public Structure typNounyuMst
        Public NOUNYU_CD As String
        Public NOUNYU_NM1 As String
        Public NOUNYU_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public TELNO As String
    End Structure
    Public Structure typNounyuLst
        Public CD As String
        Public NounyuMst As typNounyuMst
    End Structure
    Public Structure typChokusoMst
        Public CHOKUSO_CD As String
        Public CHOKUSO_NM1 As String
        Public CHOKUSO_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public TELNO As String
    End Structure
    Public Structure typChokusoLst
        Public CD As String
        Public ChokusoMst As typChokusoMst
    End Structure
    Public Structure typTekiyouMst
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
    End Structure
    Public Structure typTekiyouLst
        Public CD As String
        Public TekiyouMst As typTekiyouMst
    End Structure
#End Region

#Region "変数"
    ''' <summary>
    ''' Filled per slip kind by MakeKoumokuList_*. They feed the screen's column list and the
    ''' DataTable columns built by SetData_DataTable.
    ''' </summary>
    Public g_labelList_Jyu As New List(Of KoumokuDef)
    Public g_labelList_Uri As New List(Of KoumokuDef)
    Public g_labelList_Htu As New List(Of KoumokuDef)
    Public g_labelList_Sir As New List(Of KoumokuDef)
    ''' <summary>
    ''' The four lists exist from module start, so FileKoumoku and KoumokuCount never see Nothing.
    ''' </summary>
    Public m_Koumoku As New typKoumoku With {.Koumoku_Jyu = New List(Of KoumokuDef), .Koumoku_Uri = New List(Of KoumokuDef), .Koumoku_Htu = New List(Of KoumokuDef), .Koumoku_Sir = New List(Of KoumokuDef)}
    Public m_joken As typJoken
    ''' <summary>伝票種別の名前（enmTaisyo 順）</summary>
    Public m_SyoriNm() As String = {"受注", "売上", "発注", "仕入"}

    ''' <summary>
    ''' Caches of master rows read during one import, emptied by ClearMstLst. Rows of the import
    ''' table store an index into these lists instead of the master data.
    ''' </summary>
    Public g_HinLst As New List(Of typHinLst)
    Public g_TokskLst As New List(Of typTokskLst)
    Public g_SirskLst As New List(Of typSirskLst)
    Public g_TanLst As New List(Of typTanLst)
    Public g_HinSyuLst As New List(Of typHinSyuLst)
    Public g_KazeiLst As New List(Of typKazeiLst)
    Public g_NounyuLst As New List(Of typNounyuLst)
    Public g_ChokusoLst As New List(Of typChokusoLst)
    Public g_TekiyouLst As New List(Of typTekiyouLst)
    ''' <summary>
    ''' Code-only caches hold just the codes that were found in their master; a code's position is
    ''' its index.
    ''' </summary>
    Public g_TikuLst As New List(Of String)
    Public g_SoukoLst As New List(Of String)
    Public g_HaitKbnLst As New List(Of String)
    Public g_HenkKbnLst As New List(Of String)
    Public g_ShiharaiLst As New List(Of String)
    Public g_MokutekiLst As New List(Of String)

    ''' <summary>
    ''' One entry per tax class and rate for the slip being built; AddToTotalByZeirit adds to it and
    ''' the AutoCalcDenpyoZei functions complete it.
    ''' </summary>
    Public g_TotalByZeirit As New List(Of typTotalByZeirit)
    Public g_Saiban As typSaiban
    Public g_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs
    Public g_KazeiAll() As MDL_FK14.gtypFK14Kazei
    Public g_DenkuAll() As FK07.gtypFK07Denku
    ''' <summary>消費税の商品（運用設定 ZEI_CD）の商品種別</summary>
    Public g_sHinSyuCd_Zei As String = ""

    Public g_clsJyu As CLS_D06_Jyu
    Public g_clsUri As CLS_D11_Uri
    Public g_clsHtu As CLS_D21_Htu
    Public g_clsSir As CLS_D31_Sir
    Public g_clsKaisyu As CLS_M23_Kaisyu
    Public g_clsKikanTnk As CLS_M61_KikanTnk

    ''' <summary>ファイルの列に選ばれている項目（SetKoumokuSelected）</summary>
    Private m_SelectedID As New HashSet(Of String)
#End Region


#Region "項目の選択"
    ''' <summary>ファイルの列に選ばれている項目を空にする</summary>
    Public Sub ClearKoumokuSelected()
        m_SelectedID.Clear()
    End Sub

    ''' <summary>項目（ID = 列名）をファイルの列に選ばれているものとする</summary>
    Public Sub SetKoumokuSelected(ByVal PI_ID As String)
        m_SelectedID.Add(PI_ID)
    End Sub

    ''' <summary>項目（列名）がファイルの列に選ばれているか</summary>
    Public Function IsKoumokuSelected(ByVal PI_ID As String) As Boolean
        Return m_SelectedID.Contains(PI_ID)
    End Function

    ''' <summary>
    ''' 取込データ用の表の列: every column of the slip kind's list (by its type), the row's key and
    ''' file row, and the indexes into the master lists that the row checks fill (-1 = none).
    ''' </summary>
    Public Function SetData_DataTable(ByVal PI_LabelList As List(Of KoumokuDef), ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        ' labelTag names each column. A blank tag is skipped, and a tag already present is not
        ' added again, so duplicate definitions or a second call do not fail.
        PO_ErrMsg = ""
        Try
            For Each kmk As KoumokuDef In PI_LabelList
                If kmk.labelTag = "" OrElse PO_dt.Columns.Contains(kmk.labelTag) Then Continue For
                Select Case kmk.colType
                    Case enmColType.int
                        ' DefaultValue gives new rows 0, 0D or "" instead of DBNull, so reading an
                        ' unfilled column does not need a DBNull test.
                        PO_dt.Columns.Add(kmk.labelTag, GetType(Integer)).DefaultValue = 0
                    Case enmColType.dec
                        PO_dt.Columns.Add(kmk.labelTag, GetType(Decimal)).DefaultValue = 0D
                    Case Else
                        PO_dt.Columns.Add(kmk.labelTag, GetType(String)).DefaultValue = ""
                End Select
            Next
            For Each nm As String In New String() {"IMP_KEY", "MEI_MEMO"}
                If Not PO_dt.Columns.Contains(nm) Then PO_dt.Columns.Add(nm, GetType(String)).DefaultValue = ""
            Next
            For Each nm As String In New String() {"RowIdxInTxtFile", "ROW_NO"}
                If Not PO_dt.Columns.Contains(nm) Then PO_dt.Columns.Add(nm, GetType(Integer)).DefaultValue = 0
            Next
            ' -1 means no master looked up yet, the same value the AddTo*Lst functions leave in
            ' PO_Idx when a code is missing.
            For Each nm As String In New String() {"HinLstIdx", "TokskLstIdx", "SirskLstIdx", "TanLstIdx", "HinSyuLstIdx", "KazeiLstIdx",
                                                   "NounyuLstIdx", "ChokusoLstIdx", "TekiyouLstIdx", "TikuLstIdx", "SoukoLstIdx",
                                                   "HaitLstIdx", "HenkLstIdx", "ShiharaiLstIdx", "MokutekiLstIdx"}
                If Not PO_dt.Columns.Contains(nm) Then PO_dt.Columns.Add(nm, GetType(Integer)).DefaultValue = -1
            Next
            Return 0
        Catch ex As Exception
            ' On any exception the message names this module and function and -255 is returned;
            ' columns added before the failure stay in PO_dt.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "MDL_C22_001" & vbCrLf & "SetData_DataTable"
            Return -255
        End Try
    End Function
#End Region

#Region "取込ファイルのチェック"
    ''' <summary>
    ''' 改行・囲み記号のチェック: a field that opens a quote (") without closing it (its text went on
    ''' in the next line) is refused. Returns 0 or -1.
    ''' </summary>
    Public Function KaigyoChk(ByVal PI_Lines() As String, ByVal PI_Separator As Char, ByVal PI_StartRow As Integer, ByRef PO_ErrMsg As String) As Integer
        ' PI_StartRow is 0-based, so passing 1 skips a header line. Each field is trimmed and must
        ' either open and close with a quote or have neither. For example, with a comma separator
        ' the line a,"x,y" splits into "x and y", each one-sided, so a separator inside quotes is
        ' refused too. An empty quoted field is accepted.
        PO_ErrMsg = ""
        For i As Integer = PI_StartRow To PI_Lines.Length - 1
            For Each fld As String In Split(PI_Lines(i), PI_Separator)
                Dim t As String = fld.Trim
                Dim bStart As Boolean = t.StartsWith("""")
                Dim bEnd As Boolean = t.Length > 1 AndAlso t.EndsWith("""")
                If bStart <> bEnd OrElse (t = """") Then
                    ' i + 1 turns the 0-based index into the line number as counted in the file,
                    ' header included.
                    PO_ErrMsg = (i + 1) & "行目の項目に改行コードまたは片側だけの「""」があります。"
                    Return -1
                End If
            Next
        Next
        Return 0
    End Function

    ''' <summary>
    ''' 項目数のチェック: every non-blank data line must hold at least as many fields as the
    ''' columns chosen for the file; a shorter line is an error of that row. Returns 0.
    ''' </summary>
    Public Function KoumokuChk(ByVal PI_Lines() As String, ByVal PI_Separator As Char, ByRef PO_ImpErrLst As List(Of typImpErr),
                               ByVal PI_StartRow As Integer, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Dim nKmk As Integer = KoumokuCount()
        For i As Integer = PI_StartRow To PI_Lines.Length - 1
            ' Blank lines are skipped rather than counted as short.
            If PI_Lines(i).Trim = "" Then Continue For
            ' Splitting "a,b,c" on comma gives 3. Lines with more fields than columns pass; only
            ' fewer is an error.
            Dim n As Integer = Split(PI_Lines(i), PI_Separator).Length
            If n < nKmk Then
                ' Errors are collected per row and the function still returns 0, so the caller
                ' must look at PO_ImpErrLst.
                AddToImpErrLst(PO_ImpErrLst, i + 1, "項目数が不足しています。（項目数：" & n & "、必要な項目数：" & nKmk & "）")
            End If
        Next
        Return 0
    End Function

    ''' <summary>選んだ伝票種別のファイルの列の数</summary>
    Private Function KoumokuCount() As Integer
        ' This reads the same m_taisyo that the screen sets, so the count always belongs to the
        ' selected slip kind.
        Select Case MDL_C22_Main.m_taisyo
            Case MDL_C22_Main.enmTaisyo.Jyu : Return m_Koumoku.Koumoku_Jyu.Count
            Case MDL_C22_Main.enmTaisyo.Uri : Return m_Koumoku.Koumoku_Uri.Count
            Case MDL_C22_Main.enmTaisyo.Htu : Return m_Koumoku.Koumoku_Htu.Count
            Case Else : Return m_Koumoku.Koumoku_Sir.Count
        End Select
    End Function

    ''' <summary>
    ''' 囲み記号の除去: fields enclosed in quotes lose them (a doubled quote inside becomes one). A
    ''' short line is padded with empty fields so that every chosen column can be read. Returns 0.
    ''' </summary>
    Public Function DeleteKakomi(ByRef PO_Fields() As String, ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer,
                                 ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' A field enclosed in quotes is trimmed, unwrapped and has doubled quotes collapsed:
        ' "ab""c" becomes ab"c. A field without quotes is left exactly as read, spaces included.
        For i As Integer = 0 To PO_Fields.Length - 1
            Dim t As String = PO_Fields(i).Trim
            If t.Length >= 2 AndAlso t.StartsWith("""") AndAlso t.EndsWith("""") Then
                PO_Fields(i) = t.Substring(1, t.Length - 2).Replace("""""", """")
            End If
        Next
        Dim nKmk As Integer = KoumokuCount()
        ' ReDim Preserve keeps the read fields and adds Nothing slots. With 3 fields and 5
        ' columns, indexes 3 and 4 are then set to "" by the next loop.
        If PO_Fields.Length < nKmk Then ReDim Preserve PO_Fields(nKmk - 1)
        For i As Integer = 0 To PO_Fields.Length - 1
            If PO_Fields(i) Is Nothing Then PO_Fields(i) = ""
        Next
        Return 0
    End Function
#End Region

#Region "エラーリストとファイル"
    ''' <summary>取込エラー（または取り込まなかった行）を1件加える: PI_Row は行番号（1 から）</summary>
    Public Sub AddToImpErrLst(ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Msg As String)
        ' Only Row and Msg are set; Line stays Nothing.
        PO_ImpErrLst.Add(New typImpErr With {.Row = PI_Row, .Msg = PI_Msg})
    End Sub

    ''' <summary>一括削除できなかった伝票を1件加える: PI_Key は伝票（"受注番号:..." など）</summary>
    Public Sub AddToImpDataErrLst_Delete(ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Key As String, ByVal PI_Msg As String)
        ' Row 0 marks a slip error rather than a file line; the key is put before the message,
        ' separated by two spaces.
        PO_ImpErrLst.Add(New typImpErr With {.Row = 0, .Msg = PI_Key & "  " & PI_Msg})
    End Sub

    ''' <summary>エラーログ: one line per error, "n行目：message", in file order. Returns 0 or -255.</summary>
    Public Function MakeErrLogFile(ByVal PI_ImpErrLst As List(Of typImpErr), ByVal PI_FullPath As String) As Integer
        Try
            Dim lines As New List(Of String)
            lines.Add("伝票インポート　エラーログ　" & Now.ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo))
            ' OrderBy is a stable sort, so several errors on one row keep the order in which they
            ' were added.
            For Each e As typImpErr In PI_ImpErrLst.OrderBy(Function(x) x.Row)
                lines.Add(e.Row & "行目：" & e.Msg)
            Next
            ' The log is written in code page 932 (Shift_JIS). Any failure returns -255 without a
            ' message.
            IO.File.WriteAllLines(PI_FullPath, lines.ToArray, Text.Encoding.GetEncoding(932))
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    ''' <summary>一括削除のエラーログ: one line per slip that was not deleted. Returns 0 or -255.</summary>
    Public Function MakeErrLogFile_Delete(ByVal PI_ImpErrLst As List(Of typImpErr), ByVal PI_FullPath As String) As Integer
        Try
            Dim lines As New List(Of String)
            lines.Add("伝票一括削除　エラーログ　" & Now.ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo))
            For Each e As typImpErr In PI_ImpErrLst
                lines.Add(e.Msg)
            Next
            IO.File.WriteAllLines(PI_FullPath, lines.ToArray, Text.Encoding.GetEncoding(932))
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    ''' <summary>未処理分のテキストファイル: the lines (the header first) that were not imported, as read</summary>
    Public Function MakeErrImportFile(ByVal PI_ImpDataErrLst As List(Of typImpErr), ByVal PI_FullPath As String) As Integer
        Try
            ' Each entry's Msg becomes one line of the file, so the caller stores the row's
            ' original text in Msg for this list.
            IO.File.WriteAllLines(PI_FullPath, PI_ImpDataErrLst.Select(Function(x) x.Msg).ToArray, Text.Encoding.GetEncoding(932))
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function
#End Region

#Region "値のチェック"
    ''' <summary>コードに使える文字か（英数字と記号 - _ . / の半角）。違えば行のエラー</summary>
    Public Function CheckCode(ByVal PI_Cd As String, ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer,
                              ByVal PI_Nm As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' An empty or Nothing code is accepted here.
        If PI_Cd Is Nothing OrElse PI_Cd = "" Then Return 0
        ' "A-01" and "x_1.2/3" pass; "A 01" (space) or any full-width character fails.
        If Not Text.RegularExpressions.Regex.IsMatch(PI_Cd, "^[0-9A-Za-z\-_./]+$") Then
            ' PI_Row here is 0-based and becomes 1-based for the error list; the other check
            ' functions in this region do the same.
            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PI_Nm & "に使用できない文字が含まれています。")
            Return 1
        End If
        Return 0
    End Function

    ''' <summary>時刻（HH:MM または HHMM、00:00～23:59）か。違えば行のエラー</summary>
    Public Function CheckTime(ByVal PI_Time As String, ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer,
                              ByVal PI_Nm As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' Hours of one or two digits, an optional colon, then two digits of minutes: "930", "9:30"
        ' and "1230" pass, while "24:00" and "0960" fail the range test.
        Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(PI_Time.Trim, "^(\d{1,2}):?(\d{2})$")
        If m.Success AndAlso CInt(m.Groups(1).Value) <= 23 AndAlso CInt(m.Groups(2).Value) <= 59 Then Return 0
        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PI_Nm & "が不正です。")
        Return 1
    End Function

    ''' <summary>伝票No（1～999999999 の整数）か。違えば行のエラー</summary>
    Public Function CheckDenNo(ByVal PI_DenNo As String, ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer,
                               ByVal PI_Nm As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Dim n As Long
        ' After trimming, the value must parse as a whole number from 1 to 999999999: "0", "1.5"
        ' and "1000000000" fail, " 12 " passes.
        If Not Long.TryParse(PI_DenNo.Trim, n) OrElse n < 1 OrElse n > 999999999 Then
            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PI_Nm & "が不正です。")
            Return 1
        End If
        Return 0
    End Function

    ''' <summary>受注No・発注No（9 バイトまでの英数字）か。違えば行のエラー</summary>
    Public Function CheckJyuHtuNo(ByVal PI_No As String, ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer,
                                  ByVal PI_Nm As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Dim t As String = PI_No.Trim
        ' One to nine letters, digits or hyphens after trimming. Unlike CheckCode, an empty value
        ' fails.
        If Not Text.RegularExpressions.Regex.IsMatch(t, "^[0-9A-Za-z\-]{1,9}$") Then
            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PI_Nm & "が不正です。")
            Return 1
        End If
        Return 0
    End Function

    ''' <summary>
    ''' 小数の桁数: SUR (数量) within the quantity decimals, TANKA/GENTANKA (単価) within the price
    ''' decimals of the operating settings; more decimals is an error of the row (1), -255 on failure.
    ''' </summary>
    Public Function CheckDecimalPointValue(ByVal PI_Value As String, ByVal PI_ID As String, ByRef PO_ImpErrLst As List(Of typImpErr),
                                           ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            Dim keta As Integer
            Dim nm As String
            ' Only the ID "SUR" uses the quantity decimals; every other ID is checked against the
            ' unit-price decimals.
            If PI_ID = "SUR" Then
                keta = FK01.gKetaSUR_SYOSU_CALC : nm = "数量"
            Else
                keta = FK01.gKetaTANKA_SYOSU_CALC : nm = "単価"
            End If
            ' CDec follows the current culture. A value that is not a number throws and returns
            ' -255 with a message, rather than adding a row error.
            Dim v As Decimal = CDec(PI_Value)
            ' With 2 decimals, 1.234 rounds to 1.23, which differs, so it is an error. 1.230
            ' equals 1.23, so trailing zeros are accepted.
            If Math.Round(v, keta) <> v Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, nm & "の小数点以下は" & keta & "桁までです。")
                Return 1
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "MDL_C22_001" & vbCrLf & "CheckDecimalPointValue"
            Return -255
        End Try
    End Function
#End Region


#Region "マスタの表"
    ''' <summary>取込の始めに、前回の取込で読んだマスタを忘れる</summary>
    Public Sub ClearMstLst()
        g_HinLst.Clear() : g_TokskLst.Clear() : g_SirskLst.Clear() : g_TanLst.Clear() : g_HinSyuLst.Clear()
        g_KazeiLst.Clear() : g_NounyuLst.Clear() : g_ChokusoLst.Clear() : g_TekiyouLst.Clear() : g_TikuLst.Clear()
        g_SoukoLst.Clear() : g_HaitKbnLst.Clear() : g_HenkKbnLst.Clear() : g_ShiharaiLst.Clear() : g_MokutekiLst.Clear()
    End Sub

    ''' <summary>マスタにないコードのエラー（行のエラー）を加えて 15 を返す</summary>
    Private Function NotFound(ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String,
                              ByVal PI_Nm As String, ByVal PI_Cd As String) As Integer
        ' PI_Pre is put before the item name. 15 is the same not-found code the master reads
        ' return.
        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PI_Pre & PI_Nm & "（" & PI_Cd & "）がマスタに存在しません。")
        Return 15
    End Function

    ''' <summary>
    ''' The AddTo*Lst functions: the index of code PI_Cd in the list, reading the master the first
    ''' time; 0 found (PO_Idx), 15 not in the master (a row error, PO_Idx -1), -255 failure.
    ''' </summary>
    Public Function AddToHinLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of typHinLst), ByRef PO_Idx As Integer,
                                ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String, ByRef PO_ErrMsg As String) As Integer
        ' A cached code returns at once with no error. A code missing from the master is never
        ' cached, so each row carrying it reads the database again and gets its own error. The
        ' other AddTo*Lst functions behave the same way.
        PO_ErrMsg = "" : PO_Idx = PO_Lst.FindIndex(Function(x) x.CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim d As New CLS_M52_Hin.gtypHin
        ' 0 caches the row and returns its index. 15 adds the row error. Any other result returns
        ' -255 with the read's message, and PO_Idx keeps FindIndex's -1.
        Select Case New CLS_M52_Hin(FK01.gcnnMain).GetOneHin(PI_Cd, d, PO_ErrMsg)
            Case 0
                PO_Lst.Add(New typHinLst With {.CD = PI_Cd, .HinMst = d}) : PO_Idx = PO_Lst.Count - 1 : Return 0
            Case 15
                Return NotFound(PO_ImpErrLst, PI_Row, PI_Pre, "商品コード", PI_Cd)
        End Select
        Return -255
    End Function

    Public Function AddToTokskLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of typTokskLst), ByRef PO_Idx As Integer,
                                  ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = "" : PO_Idx = PO_Lst.FindIndex(Function(x) x.CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim c As New CLS_M32_Toksk(FK01.gcnnMain)
        ' The found record is taken from the class's myData after GetOneToksk returns.
        Select Case c.GetOneToksk(PI_Cd, PO_ErrMsg)
            Case 0
                PO_Lst.Add(New typTokskLst With {.CD = PI_Cd, .TokskMst = c.myData}) : PO_Idx = PO_Lst.Count - 1 : Return 0
            Case 15
                Return NotFound(PO_ImpErrLst, PI_Row, PI_Pre, "得意先コード", PI_Cd)
        End Select
        Return -255
    End Function

    Public Function AddToSirskLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of typSirskLst), ByRef PO_Idx As Integer,
                                  ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = "" : PO_Idx = PO_Lst.FindIndex(Function(x) x.CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim c As New CLS_M42_Sirsk(FK01.gcnnMain)
        Select Case c.GetOneSirsk(PI_Cd, PO_ErrMsg)
            Case 0
                PO_Lst.Add(New typSirskLst With {.CD = PI_Cd, .SirskMst = c.myData}) : PO_Idx = PO_Lst.Count - 1 : Return 0
            Case 15
                Return NotFound(PO_ImpErrLst, PI_Row, PI_Pre, "仕入先コード", PI_Cd)
        End Select
        Return -255
    End Function

    Public Function AddToTanLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of typTanLst), ByRef PO_Idx As Integer,
                                ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = "" : PO_Idx = PO_Lst.FindIndex(Function(x) x.CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim d As New CLS_M29_Tanto.gtypTanto
        Select Case New CLS_M29_Tanto(FK01.gcnnMain).GetOneTanto(PI_Cd, d, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            Case 0
                PO_Lst.Add(New typTanLst With {.CD = PI_Cd, .TanMst = d}) : PO_Idx = PO_Lst.Count - 1 : Return 0
            Case 15
                Return NotFound(PO_ImpErrLst, PI_Row, PI_Pre, "担当者コード", PI_Cd)
        End Select
        Return -255
    End Function

    Public Function AddToHinSyuLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of typHinSyuLst), ByRef PO_Idx As Integer,
                                   ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = "" : PO_Idx = PO_Lst.FindIndex(Function(x) x.CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim all As New List(Of CLS_M62_HinSyu.gtypHinSyu)
        ' The whole product-kind master is read whenever a code is not cached. Master codes are
        ' trimmed before comparing; PI_Cd is not.
        If New CLS_M62_HinSyu(FK01.gcnnMain).GetHinSyu(all, PO_ErrMsg) < 0 Then Return -255
        Dim i As Integer = all.FindIndex(Function(x) Trim(x.CD) = PI_Cd)
        If i < 0 Then Return NotFound(PO_ImpErrLst, PI_Row, PI_Pre, "商品種別コード", PI_Cd)
        PO_Lst.Add(New typHinSyuLst With {.CD = PI_Cd, .HinSyuMst = all(i)}) : PO_Idx = PO_Lst.Count - 1
        Return 0
    End Function

    Public Function AddToKazeiLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of typKazeiLst), ByRef PO_Idx As Integer,
                                  ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = "" : PO_Idx = PO_Lst.FindIndex(Function(x) x.CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim d As New CLS_M01_Kazei.gtypKazeiHd
        Select Case New CLS_M01_Kazei(FK01.gcnnMain).GetOneMst(PI_Cd, d, False, PO_ErrMsg)
            Case 0
                PO_Lst.Add(New typKazeiLst With {.CD = PI_Cd, .KazeiMst = d}) : PO_Idx = PO_Lst.Count - 1 : Return 0
            Case 15
                Return NotFound(PO_ImpErrLst, PI_Row, PI_Pre, "課税区分", PI_Cd)
        End Select
        Return -255
    End Function

    ''' <summary>1行を SELECT する（パラメータ付き）: 0 あり、15 なし、-255 失敗</summary>
    Private Function ReadOne(ByVal PI_Sql As String, ByRef PO_dr As DataRow, ByRef PO_ErrMsg As String, ParamArray PI_Values() As Object) As Integer
        Dim ds As New DataSet
        ' Values are bound to @p0, @p1 and so on in the order given. Ok yields the first row, Inv
        ' yields 15, and any other result yields -255 with the connection's message.
        Select Case FK01.gcnnMain.ExecuteAdapter(PI_Sql, ds, "T", PI_Values)
            Case Com01Def.Com01Err.Ok
                PO_dr = ds.Tables("T").Rows(0) : Return 0
            Case Com01Def.Com01Err.Inv
                Return 15
        End Select
        PO_ErrMsg = FK01.gcnnMain.ErrorMessage
        Return -255
    End Function

    Public Function AddToNounyuLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of typNounyuLst), ByRef PO_Idx As Integer,
                                   ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = "" : PO_Idx = PO_Lst.FindIndex(Function(x) x.CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim dr As DataRow = Nothing
        ' The company code is @p0, so only this company's delivery destinations match.
        Select Case ReadOne("SELECT NOUNYU_CD, NOUNYU_NM1, NOUNYU_NM2, POST_NO, ADR1, ADR2, TELNO FROM M33_NOUNYUSAKI WHERE KAISYA_CD = @p0 AND NOUNYU_CD = @p1", dr, PO_ErrMsg, FK01.gstrKaiCd, PI_Cd)
            Case 0
                Dim m As New typNounyuMst With {.NOUNYU_CD = CStr(dr("NOUNYU_CD")), .NOUNYU_NM1 = CStr(dr("NOUNYU_NM1")), .NOUNYU_NM2 = CStr(dr("NOUNYU_NM2")),
                                                .POST_NO = CStr(dr("POST_NO")), .ADR1 = CStr(dr("ADR1")), .ADR2 = CStr(dr("ADR2")), .TELNO = CStr(dr("TELNO"))}
                PO_Lst.Add(New typNounyuLst With {.CD = PI_Cd, .NounyuMst = m}) : PO_Idx = PO_Lst.Count - 1 : Return 0
            Case 15
                Return NotFound(PO_ImpErrLst, PI_Row, PI_Pre, "納入先コード", PI_Cd)
        End Select
        Return -255
    End Function

    Public Function AddToChokusoLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of typChokusoLst), ByRef PO_Idx As Integer,
                                    ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = "" : PO_Idx = PO_Lst.FindIndex(Function(x) x.CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim dr As DataRow = Nothing
        Select Case ReadOne("SELECT CHOKUSO_CD, CHOKUSO_NM1, CHOKUSO_NM2, POST_NO, ADR1, ADR2, TELNO FROM M34_CHOKUSOSAKI WHERE KAISYA_CD = @p0 AND CHOKUSO_CD = @p1", dr, PO_ErrMsg, FK01.gstrKaiCd, PI_Cd)
            Case 0
                Dim m As New typChokusoMst With {.CHOKUSO_CD = CStr(dr("CHOKUSO_CD")), .CHOKUSO_NM1 = CStr(dr("CHOKUSO_NM1")), .CHOKUSO_NM2 = CStr(dr("CHOKUSO_NM2")),
                                                 .POST_NO = CStr(dr("POST_NO")), .ADR1 = CStr(dr("ADR1")), .ADR2 = CStr(dr("ADR2")), .TELNO = CStr(dr("TELNO"))}
                PO_Lst.Add(New typChokusoLst With {.CD = PI_Cd, .ChokusoMst = m}) : PO_Idx = PO_Lst.Count - 1 : Return 0
            Case 15
                Return NotFound(PO_ImpErrLst, PI_Row, PI_Pre, "直送先コード", PI_Cd)
        End Select
        Return -255
    End Function

    Public Function AddToTekiyouLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of typTekiyouLst), ByRef PO_Idx As Integer,
                                    ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = "" : PO_Idx = PO_Lst.FindIndex(Function(x) x.CD = PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim dr As DataRow = Nothing
        Select Case ReadOne("SELECT TEKI_CD, TEKI_NM1, TEKI_NM2 FROM M08_TEKIYOU WHERE KAISYA_CD = @p0 AND TEKI_CD = @p1", dr, PO_ErrMsg, FK01.gstrKaiCd, PI_Cd)
            Case 0
                Dim m As New typTekiyouMst With {.TEKI_CD = CStr(dr("TEKI_CD")), .TEKI_NM1 = CStr(dr("TEKI_NM1")), .TEKI_NM2 = CStr(dr("TEKI_NM2"))}
                PO_Lst.Add(New typTekiyouLst With {.CD = PI_Cd, .TekiyouMst = m}) : PO_Idx = PO_Lst.Count - 1 : Return 0
            Case 15
                Return NotFound(PO_ImpErrLst, PI_Row, PI_Pre, "摘要コード", PI_Cd)
        End Select
        Return -255
    End Function

    ''' <summary>コードだけの表（地区、倉庫、配達・返却区分、支払、目的）に加える: PI_Sql は KAISYA_CD = @p0 と CD = @p1 の SELECT</summary>
    Private Function AddToCdLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of String), ByRef PO_Idx As Integer, ByVal PI_Sql As String,
                                ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String, ByVal PI_Nm As String,
                                ByRef PO_ErrMsg As String, ParamArray PI_More() As Object) As Integer
        ' IndexOf compares the code string exactly, so "01" and "01 " are cached apart.
        PO_ErrMsg = "" : PO_Idx = PO_Lst.IndexOf(PI_Cd)
        If PO_Idx >= 0 Then Return 0
        Dim dr As DataRow = Nothing
        ' The company code and the code always come first; any extra values follow as @p2 onward.
        Dim vals As New List(Of Object) From {FK01.gstrKaiCd, PI_Cd}
        vals.AddRange(PI_More)
        Select Case ReadOne(PI_Sql, dr, PO_ErrMsg, vals.ToArray)
            Case 0
                PO_Lst.Add(PI_Cd) : PO_Idx = PO_Lst.Count - 1 : Return 0
            Case 15
                Return NotFound(PO_ImpErrLst, PI_Row, PI_Pre, PI_Nm, PI_Cd)
        End Select
        Return -255
    End Function

    Public Function AddToTikuLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of String), ByRef PO_Idx As Integer,
                                 ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String, ByRef PO_ErrMsg As String) As Integer
        Return AddToCdLst(PI_Cd, PO_Lst, PO_Idx, "SELECT TIKU_CD FROM M27_TIKU WHERE KAISYA_CD = @p0 AND TIKU_CD = @p1", PO_ImpErrLst, PI_Row, PI_Pre, "地区コード", PO_ErrMsg)
    End Function

    Public Function AddToSoukoLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of String), ByRef PO_Idx As Integer,
                                  ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String, ByRef PO_ErrMsg As String) As Integer
        Return AddToCdLst(PI_Cd, PO_Lst, PO_Idx, "SELECT SOUKO_CD FROM M50_SOUKO WHERE KAISYA_CD = @p0 AND SOUKO_CD = @p1", PO_ImpErrLst, PI_Row, PI_Pre, "倉庫コード", PO_ErrMsg)
    End Function

    Public Function AddToHaihenKbnLst(ByVal PI_Cd As String, ByVal PI_HaihenFl As FKDef.genmHaihenFl, ByRef PO_Lst As List(Of String), ByRef PO_Idx As Integer,
                                      ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String, ByRef PO_ErrMsg As String) As Integer
        ' PI_HaihenFl becomes @p2, so the code must exist with that flag. The two return flags
        ' name the error 返却区分; every other flag names it 配達区分.
        Return AddToCdLst(PI_Cd, PO_Lst, PO_Idx, "SELECT HAIHEN_CD FROM M37_HAIHEN WHERE KAISYA_CD = @p0 AND HAIHEN_CD = @p1 AND HAIHEN_FL = @p2", PO_ImpErrLst, PI_Row, PI_Pre,
                          If(PI_HaihenFl = FKDef.genmHaihenFl.UriHenkyaku OrElse PI_HaihenFl = FKDef.genmHaihenFl.SirHenkyaku, "返却区分", "配達区分"), PO_ErrMsg, CInt(PI_HaihenFl))
    End Function

    Public Function AddToShiharaiLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of String), ByRef PO_Idx As Integer,
                                     ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String, ByRef PO_ErrMsg As String) As Integer
        Return AddToCdLst(PI_Cd, PO_Lst, PO_Idx, "SELECT SIHARAI_CD FROM M70_SIHARAI WHERE KAISYA_CD = @p0 AND SIHARAI_CD = @p1", PO_ImpErrLst, PI_Row, PI_Pre, "支払方法コード", PO_ErrMsg)
    End Function

    Public Function AddToMokutekiLst(ByVal PI_Cd As String, ByRef PO_Lst As List(Of String), ByRef PO_Idx As Integer,
                                     ByRef PO_ImpErrLst As List(Of typImpErr), ByVal PI_Row As Integer, ByVal PI_Pre As String, ByRef PO_ErrMsg As String) As Integer
        Return AddToCdLst(PI_Cd, PO_Lst, PO_Idx, "SELECT MOKUTEKI_CD FROM M71_MOKUTEKI WHERE KAISYA_CD = @p0 AND MOKUTEKI_CD = @p1", PO_ImpErrLst, PI_Row, PI_Pre, "目的コード", PO_ErrMsg)
    End Function

    ''' <summary>請求の締日のチェック用の値（g_SimeYmdChkArgs）を得意先マスタから</summary>
    Public Sub SetSeiqSimeYmd(ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk)
        ' Initialize runs first so nothing from the previous customer remains. Index 0 takes the
        ' KAISYU_*_TUDO values and index 1 the first closing day, padded to two digits (5 becomes
        ' "05"). Days 2 and 3 are always "00", and KET_* index 0 and 1 come from the CHUKET_* and
        ' HONKET_* fields.
        With g_SimeYmdChkArgs
            .Initialize()
            .SIME_TYPE = PI_Toksk.SIME_TYPE
            .KAISYU_CD(0) = Trim(PI_Toksk.KAISYU_CD_TUDO)
            .KAISYU_NM(0) = Trim(PI_Toksk.KAISYU_NM_TUDO)
            .SIME_YMD(1) = CStr(PI_Toksk.SIME_YMD1).PadLeft(2, "0"c)
            .KAISYU_CD(1) = Trim(PI_Toksk.KAISYU_CD1)
            .KAISYU_NM(1) = Trim(PI_Toksk.KAISYU_NM1)
            .SIME_YMD(2) = "00"
            .SIME_YMD(3) = "00"
            .KET_MD(0) = Trim(PI_Toksk.CHUKET_MD)
            .KET_KAISYU_CD(0) = Trim(PI_Toksk.CHUKET_KAISYU_CD)
            .KET_KAISYU_NM(0) = Trim(PI_Toksk.CHUKET_KAISYU_NM)
            .KET_MD(1) = Trim(PI_Toksk.HONKET_MD)
            .KET_KAISYU_CD(1) = Trim(PI_Toksk.HONKET_KAISYU_CD)
            .KET_KAISYU_NM(1) = Trim(PI_Toksk.HONKET_KAISYU_NM)
        End With
    End Sub

    ''' <summary>支払の締日のチェック用の値（g_SimeYmdChkArgs）を仕入先マスタから</summary>
    Public Sub SetSihaSimeYmd(ByVal PI_Sirsk As CLS_M42_Sirsk.gtypSirsk)
        ' Same as SetSeiqSimeYmd but from the supplier master, and the KET_* entries keep their
        ' initialised values.
        With g_SimeYmdChkArgs
            .Initialize()
            .SIME_TYPE = PI_Sirsk.SIME_TYPE
            .KAISYU_CD(0) = Trim(PI_Sirsk.KAISYU_CD_TUDO)
            .KAISYU_NM(0) = Trim(PI_Sirsk.KAISYU_NM_TUDO)
            .SIME_YMD(1) = CStr(PI_Sirsk.SIME_YMD1).PadLeft(2, "0"c)
            .KAISYU_CD(1) = Trim(PI_Sirsk.KAISYU_CD1)
            .KAISYU_NM(1) = Trim(PI_Sirsk.KAISYU_NM1)
            .SIME_YMD(2) = "00"
            .SIME_YMD(3) = "00"
        End With
    End Sub
#End Region


#Region "金額・消費税"
    ''' <summary>金額 = 数量 × 単価（金額の端数処理）</summary>
    Public Function AutoCalc_Kin(ByVal PI_Sur As Decimal, ByVal PI_Tanka As Decimal, ByVal PI_KngHsuFl As Integer,
                                 ByRef PO_Kin As Decimal, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            ' The product is rounded to whole units by the rounding kind in PI_KngHsuFl: 3 × 33.5
            ' = 100.5 becomes 100 or 101 depending on that kind.
            PO_Kin = COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, CType(PI_KngHsuFl, Com07.Com07_RoundKbn), True)
            Return 0
        Catch ex As Exception
            PO_ErrMsg = "金額を計算できません。（" & ex.Message & "）"
            Return -255
        End Try
    End Function

    ''' <summary>原価 = 数量 × 原単価（金額の端数処理）</summary>
    Public Function AutoCalc_Genka(ByVal PI_Sur As Decimal, ByVal PI_GenTanka As Decimal, ByVal PI_GenkaHou As FKDef.genmGenkaHou,
                                   ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, ByRef PO_Genka As Decimal, ByRef PO_ErrMsg As String) As Integer
        ' Cost uses the same rounding as the amount, only with the cost unit price.
        Return AutoCalc_Kin(PI_Sur, PI_GenTanka, CInt(PI_KngHsuFl), PO_Genka, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' 明細の税抜金額と消費税: 伝票内税は金額に税を含む（内税）、外税の税処理は金額に税を加える、
    ''' 税なしは税 0. The tax is rounded by TAX_HSU_FL.
    ''' </summary>
    Public Function AutoCalc_LineZei(ByVal PI_Kin As Decimal, ByVal PI_TaxProcFl As Integer, ByVal PI_TaxHsuFl As Integer, ByVal PI_Zeirit As Decimal,
                                     ByRef PO_ZeiOff As Decimal, ByRef PO_Zei As Decimal, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            ' DenUti and DenMeisaiUti treat the amount as tax-inclusive. SeiqSoto, DenSoto and
            ' DenMeisaiSoto add tax on top. Any other value gives ZeiOff equal to the amount and
            ' tax 0.
            Select Case CType(PI_TaxProcFl, FKDef.genmTaxProcFl)
                Case FKDef.genmTaxProcFl.DenUti, FKDef.genmTaxProcFl.DenMeisaiUti
                    COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Uti, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), PO_ZeiOff, PO_Zei)
                Case FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Soto, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), PO_ZeiOff, PO_Zei)
                Case Else
                    PO_ZeiOff = PI_Kin
                    PO_Zei = 0
            End Select
            Return 0
        Catch ex As Exception
            PO_ErrMsg = "消費税を計算できません。（" & ex.Message & "）"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' 課税区分・税率ごとの集計（g_TotalByZeirit）に明細1行を加える。PI_SplitFl のとき（仕入）は
    ''' 伝区 114（消耗品）とそれ以外（買掛）の内訳も集計する。
    ''' </summary>
    Public Function AddToTotalByZeirit(ByVal PI_KazeiCd As String, ByVal PI_Reserve As String, ByVal PI_Zeirit As Decimal,
                                       ByVal PI_Kin As Decimal, ByVal PI_ZeiOff As Decimal, ByVal PI_Zei As Decimal,
                                       ByVal PI_SplitFl As Boolean, ByVal PI_DenkuCd As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            ' A new pair is appended with all sums at zero before the line is added.
            Dim i As Integer = g_TotalByZeirit.FindIndex(Function(z) z.KAZEI_CD = PI_KazeiCd AndAlso z.ZEIRIT = PI_Zeirit)
            If i < 0 Then
                g_TotalByZeirit.Add(New typTotalByZeirit With {.KAZEI_CD = PI_KazeiCd, .ZEIRIT = PI_Zeirit})
                i = g_TotalByZeirit.Count - 1
            End If
            ' List items of a structure type come out as copies, so t is changed and written back
            ' at the end; changing g_TotalByZeirit(i) directly would not reach the list.
            Dim t As typTotalByZeirit = g_TotalByZeirit(i)
            t.KIN += PI_Kin : t.ZEIOFF += PI_ZeiOff : t.ZEI += PI_Zei
            If PI_SplitFl Then
                ' The code is trimmed before comparing, so a padded 114 still counts as 消耗品.
                If Trim(PI_DenkuCd) = FKDef.D31Denku.Sir_114_NaiWari Then
                    t.Syokeihi_KIN += PI_Kin : t.Syokeihi_ZEIOFF += PI_ZeiOff : t.Syokeihi_ZEI += PI_Zei
                Else
                    t.Kake_KIN += PI_Kin : t.Kake_ZEIOFF += PI_ZeiOff : t.Kake_ZEI += PI_Zei
                End If
            End If
            g_TotalByZeirit(i) = t
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "MDL_C22_001" & vbCrLf & "AddToTotalByZeirit"
            Return -255
        End Try
    End Function

    ''' <summary>税率 PI_Zeirit の伝票単位の消費税: 内税は金額から、外税は税抜金額から（TAX_HSU_FL で端数処理）</summary>
    Private Function DenpyoZei(ByVal PI_TaxProcFl As Integer, ByVal PI_TaxHsuFl As Integer, ByVal PI_Zeirit As Decimal,
                               ByVal PI_Kin As Decimal, ByVal PI_ZeiOff As Decimal) As Decimal
        Dim zeiOff As Decimal, zei As Decimal
        ' Only DenUti computes from the tax-inclusive total KIN. Every other value computes from
        ' the tax-exclusive total ZEIOFF.
        If PI_TaxProcFl = FKDef.genmTaxProcFl.DenUti Then
            COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Uti, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), zeiOff, zei)
        Else
            COM07_CalcZeiOff(PI_ZeiOff, PI_Zeirit, Com07.Com07_Zeikbn.Soto, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), zeiOff, zei)
        End If
        Return zei
    End Function

    ''' <summary>
    ''' 伝票単位の消費税（g_TotalByZeirit の各税率）: IKKATUZEI を計算し、明細の消費税の合計との差を
    ''' HasuuZei に置く。明細外税は明細の消費税の合計がそのまま伝票の消費税（端数なし）。
    ''' </summary>
    Public Function AutoCalcDenpyoZei(ByVal PI_TaxProcFl As Integer, ByVal PI_TaxHsuFl As Integer, ByRef PO_ErrMsg As String,
                                      ByVal PI_MsgFl As Boolean) As Integer
        PO_ErrMsg = ""
        Try
            For i As Integer = 0 To g_TotalByZeirit.Count - 1
                Dim t As typTotalByZeirit = g_TotalByZeirit(i)
                ' For 明細外税 the slip tax is the sum of line taxes, so HasuuZei is 0. Otherwise, for
                ' example, three lines of 105 at 10% each give a tax of 10 if TAX_HSU_FL truncates
                ' (30 in all), the slip tax on 315 is 31, and HasuuZei is 1.
                If PI_TaxProcFl = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                    t.IKKATUZEI = t.ZEI
                Else
                    t.IKKATUZEI = DenpyoZei(PI_TaxProcFl, PI_TaxHsuFl, t.ZEIRIT, t.KIN, t.ZEIOFF)
                End If
                t.HasuuZei = t.IKKATUZEI - t.ZEI
                g_TotalByZeirit(i) = t
            Next
            Return 0
        Catch ex As Exception
            PO_ErrMsg = "伝票の消費税を計算できません。（" & ex.Message & "）"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' 仕入の伝票単位の消費税: AutoCalcDenpyoZei に加え、掛の伝票では消耗品（伝区 114）の分を
    ''' その金額から計算して Syokeihi_IKKATUZEI に、残りを Kake_IKKATUZEI に置き、それぞれの明細の
    ''' 消費税の合計との差を Syokeihi_HasuuZei / Kake_HasuuZei に置く。
    ''' </summary>
    Public Function AutoCalcDenpyoZei_Sir(ByVal PI_TaxProcFl As Integer, ByVal PI_TaxHsuFl As Integer, ByVal PI_GenkakeFl As Integer,
                                          ByRef PO_ErrMsg As String) As Integer
        ' The common slip tax is computed first; if it fails its message is kept and -255
        ' returned.
        If AutoCalcDenpyoZei(PI_TaxProcFl, PI_TaxHsuFl, PO_ErrMsg, False) <> 0 Then Return -255
        Try
            For i As Integer = 0 To g_TotalByZeirit.Count - 1
                Dim t As typTotalByZeirit = g_TotalByZeirit(i)
                ' Only 掛 slips split out the 消耗品 part. For every other slip the whole slip tax
                ' goes to the Kake part.
                If PI_GenkakeFl = FKDef.genmGenKakeFl.Kake Then
                    If PI_TaxProcFl = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                        t.Syokeihi_IKKATUZEI = t.Syokeihi_ZEI
                    Else
                        t.Syokeihi_IKKATUZEI = DenpyoZei(PI_TaxProcFl, PI_TaxHsuFl, t.ZEIRIT, t.Syokeihi_KIN, t.Syokeihi_ZEIOFF)
                    End If
                    ' The Kake part is the remainder, so the two parts always add up to IKKATUZEI.
                    t.Kake_IKKATUZEI = t.IKKATUZEI - t.Syokeihi_IKKATUZEI
                Else
                    t.Syokeihi_IKKATUZEI = 0
                    t.Kake_IKKATUZEI = t.IKKATUZEI
                End If
                ' Each part's rounding difference is measured against the line taxes of that same
                ' part.
                t.Syokeihi_HasuuZei = t.Syokeihi_IKKATUZEI - t.Syokeihi_ZEI
                t.Kake_HasuuZei = t.Kake_IKKATUZEI - t.Kake_ZEI
                g_TotalByZeirit(i) = t
            Next
            Return 0
        Catch ex As Exception
            PO_ErrMsg = "伝票の消費税を計算できません。（" & ex.Message & "）"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' 最終仕入単価: the unit price (without tax) of the product's last purchase line on or before
    ''' PI_Ymd, as an inclusive price when the slip's tax is inclusive (PI_Zeirit). 0 when none.
    ''' </summary>
    Public Function GetLastSirTnk(ByVal PI_HinCd As String, ByVal PI_TaxProcFl As Integer, ByVal PI_Zeirit As Decimal, ByVal PI_Ymd As String,
                                  ByRef PO_Tanka As Decimal, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        PO_Tanka = 0
        Dim dr As DataRow = Nothing
        ' TOP 1 with this ORDER BY picks the latest slip date, then the highest DATA_NO and
        ' MEI_SEQ on ties. SUR <> 0 keeps the division below from dividing by zero.
        Select Case ReadOne("SELECT TOP 1 B.SUR, B.ZEIOFF FROM D32_SIR_BD AS B INNER JOIN D31_SIR_HD AS H ON H.KAISYA_CD = B.KAISYA_CD AND H.DATA_NO = B.DATA_NO " &
                            "WHERE B.KAISYA_CD = @p0 AND B.HIN_CD = @p1 AND H.DEN_YMD <= @p2 AND B.SUR <> 0 ORDER BY H.DEN_YMD DESC, B.DATA_NO DESC, B.MEI_SEQ DESC",
                            dr, PO_ErrMsg, FK01.gstrKaiCd, PI_HinCd, PI_Ymd)
            Case 0
                ' ZEIOFF 1000 over SUR 3 gives 333.33…; for DenUti at 10% it becomes 366.66…
                ' before rounding to the unit-price decimals.
                Dim nuki As Decimal = CDec(dr("ZEIOFF")) / CDec(dr("SUR"))
                If PI_TaxProcFl = FKDef.genmTaxProcFl.DenUti Then nuki = nuki * (100D + PI_Zeirit) / 100D
                PO_Tanka = COM07_RoundDecimal(nuki, FK01.gKetaTANKA_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown)
                Return 0
            Case 15
                ' No earlier purchase is not an error: the price stays 0 and 0 is returned.
                Return 0
        End Select
        ' The read's own message is appended after the fixed text.
        PO_ErrMsg = "最終仕入単価を読み込めませんでした。" & PO_ErrMsg
        Return -255
    End Function
#End Region

End Module
