' Builds SQL Server queries over the D11_URI_HD header and D12_URI_BD detail tables from the
' shared m_Joken condition, and returns DataSets for three outputs: a detail list, a keyed
' aggregate table and a column-selected export. m_Joken is filled by Joken.Initialize plus either
' a SetDefaultJoken preset or SetUserJoken, which reads back the C15_UNYO rows SaveUserJoken
' wrote; MakeCellDef turns stored item IDs back into display cells. GetData, and GetExportData
' when ZAN_SUR is chosen, call MakeWkTbl_HenkSum before their SELECT, because their LEFT JOIN to
' WLU01_URI_HENK reads the per-terminal sums it writes. GetGokeiData runs MakeGokeiSQL, then
' SetOtherValue inserts subtotal and total rows, and all query paths share MakeJokenSQL's WHERE
' text.
Imports GrapeCity.Win.Editors
Imports System.Drawing
Imports MiteRio.FKDef

Module MDL_LU01_001
    ''' <summary>
    ''' One printable cell of the detail layout. AddHyoji sets pt: X is the column index within its
    ''' row, and Y is 0 for Hyoji_1 or 1 for Hyoji_2. GetData adds a non-empty fieldSQL to the
    ''' SELECT list. fieldNm is the result column the cell reads, either the bare column name or the
    ''' alias that fieldSQL gives. SaveUserJoken stores only ID, so MakeCellDef rebuilds every other
    ''' field on load.
    ''' </summary>
    Public Structure CellDef
        Dim pt As Point
        Dim ID As String
        Dim JpnNm As String
        'SELECT {結果項目} AS {fieldNm}
        Dim fieldNm As String
        'SELECT {結果項目} AS {fieldNm}の 結果項目
        Dim fieldSQL As String
        Dim cellType As enmCellType
        Dim cellWidth As Integer
        Dim format As enmOutFormat

        ''' <summary>
        ''' Resets to the values MakeCellDef starts from before overriding what each item needs:
        ''' left-aligned text, width 50, no output format, and empty SQL and field name. JpnNm
        ''' starts as a single space, not as the empty string.
        ''' </summary>
        Public Sub Initialize()
            pt = New System.Drawing.Point(0, 0)
            ID = ""
            JpnNm = " "
            fieldNm = ""
            fieldSQL = ""
            cellType = enmCellType.LeftTxt
            cellWidth = 50
            format = enmOutFormat.none
        End Sub
    End Structure

    ''' <summary>
    ''' Running subtotal for one grouping level in SetOtherValue. The Key fields hold the codes and
    ''' names of the current group, and the five Decimal fields add up the aggregate rows of that
    ''' group until the group changes and SetDataRow writes them out.
    ''' </summary>
    Public Structure GoukeiStruct
        Dim Key1Cd As String
        Dim Key1Nm As String
        Dim Key2Cd As String
        Dim Key2Nm As String
        Dim Key3Cd As String '担当者別の場合、得意先CD
        Dim Key3Nm As String

        Dim Sur As Decimal
        Dim Kin As Decimal
        Dim Zeioff As Decimal
        Dim GenZeioff As Decimal
        Dim Zei As Decimal

        ''' <summary>
        ''' Sets the group identity and zeroes every sum. All arguments are optional: the
        ''' grand-total accumulator gets empty keys, and the level-2 accumulator passes only Key1,
        ''' leaving the unused key fields as empty strings.
        ''' </summary>
        Public Sub Initialize(Optional PI_Key1Cd As String = "", Optional PI_Key1Nm As String = "",
                       Optional PI_Key2Cd As String = "", Optional PI_Key2Nm As String = "",
                       Optional PI_Key3Cd As String = "", Optional PI_Key3Nm As String = "")
            Key1Cd = PI_Key1Cd : Key1Nm = PI_Key1Nm
            Key2Cd = PI_Key2Cd : Key2Nm = PI_Key2Nm
            Key3Cd = PI_Key3Cd : Key3Nm = PI_Key3Nm
            Sur = 0
            Kin = 0
            Zeioff = 0
            GenZeioff = 0
            Zei = 0

        End Sub

        ''' <summary>
        ''' Adds one aggregate row into the running sums. The row must carry SUR, TARGET_KIN, ZEIOFF
        ''' and GEN_ZEIOFF. TARGET_ZEI is read only under gokei_zei, because MakeGokeiSQL leaves
        ''' that column out of the gokei result, so reading it there would fail. CDec throws on a
        ''' DBNull value, and the caller's Try turns that into an error message.
        ''' </summary>
        Public Sub SetValueFromDataRow(ByRef PI_DataRow As DataRow)
            Sur += CDec(PI_DataRow("SUR"))
            Kin += CDec(PI_DataRow("TARGET_KIN"))
            If m_Joken.SyukeiGokei = MDL_LU01_001.enmSyukei.gokei_zei Then
                Zei += CDec(PI_DataRow("TARGET_ZEI"))
            End If
            Zeioff += CDec(PI_DataRow("ZEIOFF"))
            GenZeioff += CDec(PI_DataRow("GEN_ZEIOFF"))
        End Sub

        ''' <summary>
        ''' Writes the accumulated group as a subtotal row with KEY_KEI_FL = 1, copying all six key
        ''' fields and then replacing the name at level PI_KeyNo with 計. The level-3 accumulator is
        ''' called with 2, so its row shows the Key1 code and name and the Key2 code, with KEY2_NM =
        ''' 計. The level-2 accumulator, called with 1, shows KEY1_CD with KEY1_NM = 計. Any other
        ''' number leaves the names as copied.
        ''' </summary>
        Public Sub SetDataRow(ByVal PI_KeyNo As Integer, ByRef PO_DataRow As DataRow)
            PO_DataRow.Item("KEY_KEI_FL") = 1
            PO_DataRow.Item("KEY1_CD") = Key1Cd
            PO_DataRow.Item("KEY1_NM") = Key1Nm
            PO_DataRow.Item("KEY2_CD") = Key2Cd
            PO_DataRow.Item("KEY2_NM") = Key2Nm
            PO_DataRow.Item("KEY3_CD") = Key3Cd
            PO_DataRow.Item("KEY3_NM") = Key3Nm
            Select Case PI_KeyNo
                Case 1 : PO_DataRow.Item("KEY1_NM") = "計"
                Case 2 : PO_DataRow.Item("KEY2_NM") = "計"
                Case 3 : PO_DataRow.Item("KEY3_NM") = "計"
            End Select
            PO_DataRow.Item("SUR") = Sur
            PO_DataRow.Item("TARGET_KIN") = Kin
            ' ARARI is ZEIOFF minus GEN_ZEIOFF, and ARARI_RITU is its percentage of ZEIOFF. Sums
            ' of 1000 and 667 give 333 and 33%. SetOtherValue adds both columns before any
            ' subtotal row is built.
            PO_DataRow.Item("ARARI") = Zeioff - GenZeioff
            PO_DataRow.Item("ARARI_RITU") = CalcArariRituStr(Zeioff, GenZeioff)
            ' TARGET_ZEI is written only in gokei_zei mode; in gokei mode the target table has no
            ' such column.
            If m_Joken.SyukeiGokei = MDL_LU01_001.enmSyukei.gokei_zei Then
                PO_DataRow.Item("TARGET_ZEI") = Zei
            End If
        End Sub
    End Structure

    ''' <summary>
    ''' 集計タイプ
    ''' </summary>
    Public Enum enmSyukei

        ''' <summary>
        ''' 明細
        ''' </summary>
        meisai

        ''' <summary>
        ''' 集計（合計表)
        ''' </summary>
        gokei

        ''' <summary>
        ''' 集計-税集計用（単純集計)
        ''' </summary>
        gokei_zei
    End Enum

    ''' <summary>
    ''' セルの種類
    ''' </summary>
    Enum enmCellType
        ''' <summary>
        ''' MakeCellDef assigns Sur to the SUR and ZAN_SUR cells, Tnk to TANKA and GENTANKA, and Kin
        ''' to KIN, GEN_ZEIOFF and ARARI. RightTxt goes to DEN_NO, JYU_NO and LINE_NO, and every
        ''' other item keeps LeftTxt.
        ''' </summary>
        LeftTxt
        RightTxt
        CenterTxt
        Sur
        Tnk
        Kin
    End Enum

    ''' <summary>
    ''' デフォルトのフォーマット
    ''' </summary>
    Enum enmOutFormat
        none
        ''' <summary>
        ''' MakeCellDef sets day for the items 売上日, 請求締日, 開始日, 終了日, 納品日 and 返却日; every other item
        ''' keeps none.
        ''' </summary>
        day
    End Enum

    ''' <summary>
    ''' Describes one of the three sort keys for GetData. KeyCd_SQL and KeyNm_SQL are SELECT items
    ''' and Sort_SQL is the ORDER BY term. GetData copies the two FieldNm values into ColNm_Key and
    ''' ColNm_KeyRm, and isDate into ColNm_KeyIsDate. An empty SQL string means nothing is selected
    ''' for that part.
    ''' </summary>
    Public Structure MeisaiSortDef
        Dim KeyCd_SQL As String
        Dim KeyNm_SQL As String
        Dim Sort_SQL As String
        Dim KeyCd_FieldNm As String
        Dim KeyNm_FieldNm As String
        Dim isDate As Boolean
        Public Sub Initialize()
            KeyCd_SQL = ""
            KeyNm_SQL = ""
            Sort_SQL = ""
            KeyCd_FieldNm = ""
            KeyNm_FieldNm = ""
            isDate = False
        End Sub
    End Structure

    ''' <summary>
    ''' The values are 0, 1 and 2. Zan keeps lines whose SUR exceeds the summed HENK_SUR, and Sumi
    ''' keeps those where the two are equal. Either one also limits MakeJokenSQL to HIN_SYU_BNR 101
    ''' and MakeJoinTblSQL to ZEIDEN_FL 0. SaveUserJoken stores the number.
    ''' </summary>
    Public Enum enmHenkState
        All = 0
        Zan
        Sumi
    End Enum


    ''' <summary>
    ''' 取引対象
    ''' </summary>
    Public Enum enmJokenTorihiki
        ''' <summary>
        ''' The values are 0, 1 and 2. MakeJokenSQL writes the number straight into H.GENKAKE_FL, so
        ''' Kake filters on 1, Cash filters on 2, and All adds no filter.
        ''' </summary>
        All
        Kake
        Cash
    End Enum

    ''' <summary>
    ''' The full set of list conditions held in m_Joken. String filters use the empty string for no
    ''' filter, From/To pairs give inclusive bounds, and paired Boolean flags filter only when
    ''' exactly one of them is True. The arrays and lists are Nothing until Initialize runs, so
    ''' Initialize must be called before any other use.
    ''' </summary>
    Public Structure Joken
        Dim DenYmdFr As String
        Dim DenYmdTo As String

        Dim StartYmdFr As String
        Dim StartYmdTo As String
        Dim HaitYmdFr As String
        Dim HaitYmdTo As String
        Dim EndYmdFr As String
        Dim EndYmdTo As String

        ''' <summary>
        ''' Result column names and date flags per sort key, indexed 1 to 3 like Key. GetData fills
        ''' them from SetSortDef for each non-empty key and blanks the name pair for empty keys;
        ''' index 0 is not used.
        ''' </summary>
        Dim ColNm_Key() As String
        Dim ColNm_KeyRm() As String
        Dim ColNm_KeyIsDate() As Boolean
        ''' <summary>
        ''' 条件名
        ''' </summary>
        Dim JokenNm As String

        ''' <summary>
        ''' Key1～Key3:社員の入力情報
        ''' </summary>
        Dim Key() As String
        ''' <summary>
        ''' Four flags, indices 0 to 3, saved and restored as 1/0 by SaveUserJoken and SetUserJoken.
        ''' Initialize turns on 0 and 1.
        ''' </summary>
        Dim GokeiOn() As Boolean
        Dim SyukeiGokei As MDL_LU01_001.enmSyukei
        ''' <summary>
        ''' 1 or 2. With 1, GetData discards Hyoji_2; with 2, it trims Hyoji_1 and Hyoji_2 together
        ''' as column pairs.
        ''' </summary>
        Dim LineCount As Integer
        Dim ZeiKomi As Boolean
        Dim ZeiSyutuHou As FKDef.genmZeiSansyutu
        Dim HenkState As enmHenkState

        ''' <summary>
        ''' Display cells for the first and second output row, in column order. AddHyoji keeps each
        ''' cell's pt.X equal to its index.
        ''' </summary>
        Dim Hyoji_1 As List(Of CellDef)
        Dim Hyoji_2 As List(Of CellDef)

        Dim DenNoFr As String
        Dim DenNoTo As String
        ''' <summary>
        ''' ヘッダ-売上計上フラグ
        ''' </summary>
        Dim KeijoOn As Boolean
        ''' <summary>
        ''' ヘッダ-未計上売上
        ''' </summary>
        Dim KeijoOff As Boolean

        ''' <summary>
        ''' 検品済
        ''' </summary>
        Dim Hd_KenpinSumi As Boolean

        ''' <summary>
        ''' 検品未
        ''' </summary>
        Dim Hd_KenpinMi As Boolean

        Dim JigyouCd As String
        Dim BukaCd As String
        Dim TanCd As String
        Dim TokskCd As String
        Dim NounyuCd As String
        Dim SimeYmd As String
        Dim HaitKbn As String
        Dim HenkKbn As String
        Dim SiharaiCd As String
        Dim MokutekiCd As String

        ''' <summary>
        ''' 先方担当者
        ''' </summary>
        Dim Gotantou_Like As String

        ''' <summary>
        ''' 通販用機能-先方注文NO
        ''' </summary>
        Dim TokskTno_Like As String

        Dim TikuCd As String
        Dim Kenmei_Like As String
        Dim Tekiyou_Like As String
        Dim Memo_Like As String
        Dim Torihiki As enmJokenTorihiki

        Dim InpmanCd As String

        Dim ChgYmdFr As String
        Dim ChgYmdTo As String
        Dim DenkuCd As String
        Dim SoukoCd As String
        Dim JyuNoFr As String
        Dim JyuNoTo As String
        Dim HinCdFr As String
        Dim HinCdTo As String
        Dim Hinmei_Like As String
        Dim HinNm2_Like As String
        Dim HinSyuCd As String
        Dim KazeiCd As String
        Dim SurFr As String
        Dim SurTo As String
        Dim TankaFr As String
        Dim TankaTo As String
        Dim KinFr As String
        Dim KinTo As String
        Dim SirskCd As String
        Dim Bikou_Like As String
        Dim Mark As String
        Dim Kosei As String ' 0:０または左記以外 1:構成品を含む
        ''' <summary>
        ''' 明細検品済
        ''' </summary>
        Dim Bd_KenpinSumi As Boolean

        ''' <summary>
        ''' 明細検品未
        ''' </summary>
        Dim Bd_KenpinMi As Boolean

        Dim TokskKbn1 As String
        Dim TokskKbn2 As String
        Dim TokskKbn3 As String
        Dim TokskKbn4 As String
        Dim TokskKbn5 As String
        Dim TokskBnrCd As String
        Dim TokskSime As String
        Dim NyukinGrpKbn As String
        Dim TokJigyouCd As String
        Dim TokBukaCd As String
        Dim TokTanCd As String
        Dim HinKbn1 As String
        Dim HinKbn2 As String
        Dim HinKbn3 As String
        Dim HinKbn4 As String
        Dim HinKbn5 As String
        Dim HinBnrCd1 As String
        Dim HinBnrCd2 As String
        Dim HinBnrCd3 As String

        '改ページ
        Dim KaiPage As Boolean

        'デザインシート
        Dim DesignSheetNm As String

        ''' <summary>
        ''' Restores every field to its default and replaces Hyoji_1 and Hyoji_2 with new empty
        ''' lists, so cells added earlier are dropped. SetUserJoken and SetDefaultJoken call it
        ''' first and then overwrite only what they set.
        ''' </summary>
        Sub Initialize()
            DenYmdFr = ""
            DenYmdTo = ""

            StartYmdFr = ""
            StartYmdTo = ""
            HaitYmdFr = ""
            HaitYmdTo = ""
            EndYmdFr = ""
            EndYmdTo = ""

            ' Key, ColNm_Key, ColNm_KeyRm and ColNm_KeyIsDate get four elements each, indices 0 to
            ' 3. The key loops elsewhere read indices 1 to 3 of Key and of the ColNm arrays.
            ColNm_Key = New String() {"", "", "", ""}
            ColNm_KeyRm = New String() {"", "", "", ""}
            ReDim ColNm_KeyIsDate(3)
            JokenNm = ""
            ReDim Key(3)
            Key(0) = ""
            Key(1) = ""
            Key(2) = ""
            Key(3) = ""
            ReDim GokeiOn(3)
            GokeiOn(0) = True
            GokeiOn(1) = True
            GokeiOn(2) = False
            GokeiOn(3) = False
            SyukeiGokei = MDL_LU01_001.enmSyukei.meisai
            ' Defaults: LineCount 2, ZeiKomi on with ZeiSyutuHou Denpyo, and HenkState All.
            LineCount = 2
            ZeiKomi = True
            ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyo
            HenkState = enmHenkState.All

            Hyoji_1 = New List(Of CellDef)
            Hyoji_2 = New List(Of CellDef)
            DenNoFr = ""
            DenNoTo = ""
            ' Both flags of each pair start True, which MakeJokenSQL treats as no filter.
            KeijoOn = True
            KeijoOff = True
            Hd_KenpinSumi = True
            Hd_KenpinMi = True
            JigyouCd = ""
            BukaCd = ""
            TanCd = ""
            TokskCd = ""
            NounyuCd = ""
            SimeYmd = ""
            HaitKbn = ""
            HenkKbn = ""
            SiharaiCd = ""
            MokutekiCd = ""
            Gotantou_Like = ""
            TokskTno_Like = ""
            TikuCd = ""
            Kenmei_Like = ""
            Tekiyou_Like = ""
            Memo_Like = ""
            Torihiki = enmJokenTorihiki.All

            InpmanCd = ""
            ChgYmdFr = ""
            ChgYmdTo = ""
            DenkuCd = ""
            SoukoCd = ""
            JyuNoFr = ""
            JyuNoTo = ""
            HinCdFr = ""
            HinCdTo = ""
            Hinmei_Like = ""
            HinNm2_Like = ""
            HinSyuCd = ""
            KazeiCd = ""
            SurFr = ""
            SurTo = ""
            TankaFr = ""
            TankaTo = ""
            KinFr = ""
            KinTo = ""
            SirskCd = ""
            Bikou_Like = ""
            Mark = ""
            ' Kosei defaults to 1, so MakeJokenSQL keeps DENKU_CD 591 lines unless Kosei is set to
            ' 0.
            Kosei = "1"
            Bd_KenpinSumi = True
            Bd_KenpinMi = True
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            TokskBnrCd = ""
            TokskSime = ""
            NyukinGrpKbn = ""
            TokJigyouCd = ""
            TokBukaCd = ""
            TokTanCd = ""
            HinKbn1 = ""
            HinKbn2 = ""
            HinKbn3 = ""
            HinKbn4 = ""
            HinKbn5 = ""
            HinBnrCd1 = ""
            HinBnrCd2 = ""
            HinBnrCd3 = ""
            KaiPage = False

            DesignSheetNm = ""
        End Sub

        ''' <summary>
        ''' Appends a copy of the cell to Hyoji_2 when PI_hyojiNo is 2, and to Hyoji_1 for any other
        ''' number. CellDef is a Structure passed ByVal, so the position set here lands on the
        ''' stored copy, not on the caller's variable.
        ''' </summary>
        Sub AddHyoji(PI_hyojiNo As Integer, PI_cellDef As CellDef)
            If PI_hyojiNo = 2 Then
                ' X is the count before the add. Three calls for the same row therefore produce X
                ' = 0, 1 and 2, so X matches the list index.
                PI_cellDef.pt.X = Hyoji_2.Count
                PI_cellDef.pt.Y = 1
                Hyoji_2.Add(PI_cellDef)
            Else
                PI_cellDef.pt.X = Hyoji_1.Count
                PI_cellDef.pt.Y = 0
                Hyoji_1.Add(PI_cellDef)
            End If
        End Sub

    End Structure

    ''' <summary>
    ''' 条件に従った明細データを取得
    ''' </summary>
    ''' <remarks>
    ''' 正常0
    ''' </remarks>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim psb As New System.Text.StringBuilder()
        Dim sortDefList As New List(Of MeisaiSortDef)
        Dim selectList As New List(Of String)

        ' Stays -255 on any failure, whether an exception or a step that exits the Try; 0 means
        ' PO_ds holds the rows.
        GetData = -255

        Try
            PO_ErrMsg = ""

            '末尾の空の表示項目を削除
            If m_Joken.Hyoji_1.Count > 0 Then
                ' Drops trailing cells whose JpnNm is exactly the empty string. It works backwards
                ' and stops at the first cell with a heading, so gaps in the middle keep their
                ' column positions.
                Dim lastIdx As Integer = m_Joken.Hyoji_1.Count - 1
                Do While lastIdx >= 0
                    ' One-row layout: only Hyoji_1 is checked, and Hyoji_2 is emptied whenever a
                    ' trailing cell is removed.
                    If m_Joken.LineCount = 1 Then
                        If m_Joken.Hyoji_1(lastIdx).JpnNm <> "" Then
                            Exit Do
                        End If
                        m_Joken.Hyoji_1.RemoveAt(lastIdx)
                        m_Joken.Hyoji_2.Clear()
                    Else
                        ' Two-row layout: a column pair is removed only when both headings are
                        ' empty. Hyoji_2 is indexed with Hyoji_1's index, so Hyoji_2 must be at
                        ' least as long as Hyoji_1. The paired AddHyoji calls in SetDefaultJoken
                        ' give equal lengths.
                        If Not (m_Joken.Hyoji_1(lastIdx).JpnNm = "" And m_Joken.Hyoji_2(lastIdx).JpnNm = "") Then
                            Exit Do
                        End If
                        m_Joken.Hyoji_1.RemoveAt(lastIdx)
                        m_Joken.Hyoji_2.RemoveAt(lastIdx)
                    End If
                    lastIdx -= 1
                Loop
            End If

            '返却残算出用ワークテーブル作成
            If MakeWkTbl_HenkSum(PO_ErrMsg) < 0 Then
                ' A failed rebuild ends GetData with the rebuild's message. The rebuild has to
                ' come before the main SELECT: the SUM_HENK join and the ZAN_SUR and HenkState
                ' expressions read the sums it writes for this terminal, and without it they would
                ' see the rows from the previous rebuild.
                Exit Try
            End If

            ' Builds exactly three MeisaiSortDef entries; entry i-1 belongs to Key(i).
            SetSortDef(sortDefList)

            ' These columns are always selected. That is why MakeCellDef leaves fieldSQL empty for
            ' 数量, 金額, 原価, 粗利 and 返却残: their fieldNm values SUR, KIN, GEN_ZEIOFF, ARARI and ZAN_SUR
            ' come from here.
            selectList.Add("B.SUR")
            ' KIN depends on the tax settings. With ZeiKomi and Gyou it is ZEIOFF + ZEI. With
            ' ZeiKomi and any other method it is B.KIN when TAX_PROC_FL is 2, and ZEIOFF +
            ' IKKATUZEI otherwise. Without ZeiKomi it is just ZEIOFF.
            If m_Joken.ZeiKomi = True Then
                If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                    selectList.Add("(B.ZEIOFF + B.ZEI) AS KIN")
                Else
                    selectList.Add("CASE H.TAX_PROC_FL WHEN 2 THEN B.KIN ELSE (B.ZEIOFF+B.IKKATUZEI) END AS KIN")
                End If
            Else
                selectList.Add("(B.ZEIOFF) AS KIN")
            End If
            selectList.Add("B.GEN_ZEIOFF")
            selectList.Add("(B.ZEIOFF - B.GEN_ZEIOFF) AS ARARI")
            ' ZAN_SUR is SUR minus the summed returns, but only for HIN_SYU_BNR 101; every other
            ' line gets 0. A line with SUR 5 and 3 returned gives 2. A line with no work row
            ' counts as 0 returned and gives 5.
            selectList.Add("(CASE IsNull(HNS.HIN_SYU_BNR, 0) WHEN 101 THEN (B.SUR - ISNULL(SUM_HENK.HENK_SUR, 0)) ELSE 0 END) AS ZAN_SUR")

            Dim fld As String
            ' Adds each cell's SQL once, comparing the trimmed text exactly. 商品ｺｰﾄﾞ and the 商品
            ' sort key both yield B.HIN_CD, so that column is selected once; text that differs in
            ' spacing or alias is added as a separate item.
            For i As Integer = 0 To m_Joken.Hyoji_1.Count - 1
                fld = m_Joken.Hyoji_1(i).fieldSQL.Trim
                If fld <> "" AndAlso selectList.IndexOf(fld) < 0 Then
                    selectList.Add(fld)
                End If
            Next
            For i As Integer = 0 To m_Joken.Hyoji_2.Count - 1
                fld = m_Joken.Hyoji_2(i).fieldSQL.Trim
                If fld <> "" AndAlso selectList.IndexOf(fld) < 0 Then
                    selectList.Add(fld)
                End If
            Next
            ' Sort keys are added last so their code and name columns are present for ColNm_Key
            ' and ColNm_KeyRm. Empty entries from unmatched keys are skipped.
            For i As Integer = 0 To sortDefList.Count - 1
                fld = sortDefList(i).KeyCd_SQL.Trim
                If fld.Trim <> "" AndAlso selectList.IndexOf(fld) < 0 Then
                    selectList.Add(fld)
                End If
                fld = sortDefList(i).KeyNm_SQL.Trim
                If fld <> "" AndAlso selectList.IndexOf(fld) < 0 Then
                    selectList.Add(fld)
                End If
            Next

            ' H.DATA_NO is always first, and every later item starts with a comma, so the list
            ' stays valid however many items follow.
            psb.AppendLine("SELECT ")
            psb.AppendLine(" H.DATA_NO")
            For i As Integer = 0 To selectList.Count - 1
                psb.AppendLine(" ," & selectList(i))
            Next
            psb.AppendLine("FROM ")
            psb.Append(MakeJoinTblSQL())
            ' MakeJokenSQL ends every condition with AND, so the HenkState clause and the closing
            ' KAISYA_CD predicate must follow it to complete the WHERE.
            psb.Append("WHERE " & MakeJokenSQL())
            ' For a line with SUR 5, Zan keeps it while 3 are returned, and Sumi keeps it only
            ' once 5 are returned. All adds nothing.
            Select Case m_Joken.HenkState
                Case enmHenkState.Zan
                    psb.AppendLine(" B.SUR > IsNull(SUM_HENK.HENK_SUR, 0)  AND ")
                Case enmHenkState.Sumi
                    psb.AppendLine(" B.SUR = IsNull(SUM_HENK.HENK_SUR, 0) AND ")
            End Select
            ' This is the closing predicate the trailing AND expects; gstrKaiCd limits the header
            ' rows to the current company.
            psb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Key(1) is expected to be set. A sort term gets a leading comma only when it is not
            ' the first key, and the closing DATA_NO and LINE_NO terms always start with one. The
            ' first combo from SetSortCombo has no blank entry.
            psb.Append("ORDER BY ")
            For i As Integer = 1 To 3
                ' An empty key clears its column names, so consumers see no key at that level.
                If m_Joken.Key(i) = "" Then
                    m_Joken.ColNm_Key(i) = ""
                    m_Joken.ColNm_KeyRm(i) = ""
                Else
                    If i <> 1 Then
                        psb.Append(", ")
                    End If
                    ' Sort_SQL can differ from the selected text, for example HN.HIN_KM for the
                    ' kana key, or the alias HIN_BNR_CD_ALL.
                    psb.Append(sortDefList(i - 1).Sort_SQL & " ASC ")
                    m_Joken.ColNm_Key(i) = sortDefList(i - 1).KeyCd_FieldNm.Trim
                    m_Joken.ColNm_KeyRm(i) = sortDefList(i - 1).KeyNm_FieldNm.Trim
                    m_Joken.ColNm_KeyIsDate(i) = sortDefList(i - 1).isDate
                End If
            Next
            ' DATA_NO and LINE_NO give a stable order among rows with equal keys.
            psb.AppendLine(", H.DATA_NO ASC, B.LINE_NO ASC ")

            ' A negative result from ExecuteAdapter counts as failure; the function then returns
            ' -255 with this message.
            If gcnnMain.ExecuteAdapter(psb.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Try
            End If

            GetData = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is the current method, so the message ends with
            ' this module's type and method name.
            With New System.Diagnostics.StackTrace
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                            .GetFrame(0).GetMethod.Name
            End With
        End Try

    End Function

    ''' <summary>
    ''' グリッドに登録している並べ替え条件を、読込んでSQLに渡した場合の結果から、プロパティの値を設定
    ''' </summary>
    ''' <param name="PO_sortDefList">入力プロパティ</param>
    ''' <remarks>デフォルトの並べ替え時にも使用</remarks>
    Sub SetSortDef(ByRef PO_sortDefList As List(Of MeisaiSortDef))
        ' Always appends exactly three entries, one for each of Key(1) to Key(3), even when a key
        ' is empty or unknown, so callers can index the list by key number minus one.
        For i = 1 To 3
            Dim outDef As MeisaiSortDef

            outDef = New MeisaiSortDef
            outDef.Initialize()
            ' Select Case takes the first matching label. The FK01 labels further down are
            ' compared at run time against whatever text they hold.
            Select Case m_Joken.Key(i)
                Case "得意先"
                    outDef.KeyCd_SQL = "H.TOKSK_CD"
                    outDef.KeyNm_SQL = "ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM"
                    outDef.KeyCd_FieldNm = "TOKSK_CD"
                    outDef.KeyNm_FieldNm = "TOKSK_RM"
                    outDef.Sort_SQL = "H.TOKSK_CD"
                Case "倉庫"
                    outDef.KeyCd_SQL = "B.SOUKO_CD"
                    outDef.KeyNm_SQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM"
                    outDef.KeyCd_FieldNm = "SOUKO_CD"
                    outDef.KeyNm_FieldNm = "SOUKO_RM"
                    outDef.Sort_SQL = "B.SOUKO_CD"
                Case "商品"
                    outDef.KeyCd_SQL = "B.HIN_CD"
                    outDef.KeyNm_SQL = "ISNULL(HN.HIN_RM, ' ') AS HIN_RM"
                    outDef.KeyCd_FieldNm = "HIN_CD"
                    outDef.KeyNm_FieldNm = "HIN_RM"
                    outDef.Sort_SQL = "B.HIN_CD"
                ' Date keys select only the code column and reuse it as the name field; GetData
                ' copies isDate into ColNm_KeyIsDate.
                Case "売上日"
                    outDef.KeyCd_SQL = "H.DEN_YMD"
                    outDef.KeyNm_SQL = ""
                    outDef.KeyCd_FieldNm = "DEN_YMD"
                    outDef.KeyNm_FieldNm = "DEN_YMD"
                    outDef.Sort_SQL = "H.DEN_YMD"
                    outDef.isDate = True
                Case "請求締日"
                    outDef.KeyCd_SQL = "H.SIME_YMD"
                    outDef.KeyNm_SQL = ""
                    outDef.KeyCd_FieldNm = "SIME_YMD"
                    outDef.KeyNm_FieldNm = "SIME_YMD"
                    outDef.Sort_SQL = "H.SIME_YMD"
                    outDef.isDate = True
                Case "納入先"
                    outDef.KeyCd_SQL = "H.NOUNYU_CD"
                    outDef.KeyNm_SQL = "ISNULL(NN.NOUNYU_RM, ' ') AS NOUNYU_RM"
                    outDef.KeyCd_FieldNm = "NOUNYU_CD"
                    outDef.KeyNm_FieldNm = "NOUNYU_RM"
                    outDef.Sort_SQL = "H.NOUNYU_CD"
                ' 伝票No has no name column either; both field names point to DEN_NO.
                Case "伝票No"
                    outDef.KeyCd_SQL = "H.DEN_NO"
                    outDef.KeyNm_SQL = ""
                    outDef.KeyCd_FieldNm = "DEN_NO"
                    outDef.KeyNm_FieldNm = "DEN_NO"
                    outDef.Sort_SQL = "H.DEN_NO"
                Case "開始日"
                    outDef.KeyCd_SQL = "H.START_YMD"
                    outDef.KeyNm_SQL = ""
                    outDef.KeyCd_FieldNm = "START_YMD"
                    outDef.KeyNm_FieldNm = "START_YMD"
                    outDef.Sort_SQL = "H.START_YMD"
                    outDef.isDate = True

                Case "終了日"
                    outDef.KeyCd_SQL = "H.KIKAN_END_YMD"
                    outDef.KeyNm_SQL = ""
                    outDef.KeyCd_FieldNm = "KIKAN_END_YMD"
                    outDef.KeyNm_FieldNm = "KIKAN_END_YMD"
                    outDef.Sort_SQL = "H.KIKAN_END_YMD"
                    outDef.isDate = True
                Case "納品日"
                    outDef.KeyCd_SQL = "H.HAIT_YMD"
                    outDef.KeyNm_SQL = ""
                    outDef.KeyCd_FieldNm = "HAIT_YMD"
                    outDef.KeyNm_FieldNm = "HAIT_YMD"
                    outDef.Sort_SQL = "H.HAIT_YMD"
                    outDef.isDate = True
                Case "返却日"
                    outDef.KeyCd_SQL = "H.END_YMD"
                    outDef.KeyNm_SQL = ""
                    outDef.KeyCd_FieldNm = "END_YMD"
                    outDef.KeyNm_FieldNm = "END_YMD"
                    outDef.Sort_SQL = "H.END_YMD"
                    outDef.isDate = True
                Case "種別"
                    outDef.KeyCd_SQL = "B.HIN_SYU_CD"
                    outDef.KeyNm_SQL = "ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM"
                    outDef.KeyCd_FieldNm = "HIN_SYU_CD"
                    outDef.KeyNm_FieldNm = "HIN_SYU_RM"
                    outDef.Sort_SQL = "B.HIN_SYU_CD"
                Case "配達区分"
                    outDef.KeyCd_SQL = "H.HAIT_KBN"
                    outDef.KeyNm_SQL = "IsNull(HaitKB.HAIHEN_NM, '') AS HAIT_KBN_NM"
                    outDef.KeyCd_FieldNm = "HAIT_KBN"
                    outDef.KeyNm_FieldNm = "HAIT_KBN_NM"
                    outDef.Sort_SQL = "H.HAIT_KBN"
                Case "返却区分"
                    outDef.KeyCd_SQL = "H.HENK_KBN"
                    outDef.KeyNm_SQL = "IsNull(HenkKB.HAIHEN_NM, '') AS HENK_KBN_NM"
                    outDef.KeyCd_FieldNm = "HENK_KBN"
                    outDef.KeyNm_FieldNm = "HENK_KBN_NM"
                    outDef.Sort_SQL = "H.HENK_KBN"
                ' The kana name is selected under its own alias in KeyCd_SQL, while Sort_SQL
                ' orders by the column itself.
                Case "商品カナ名"
                    outDef.KeyCd_SQL = "ISNULL(HN.HIN_KM, ' ') AS HIN_KM"
                    outDef.KeyNm_SQL = ""
                    outDef.KeyCd_FieldNm = "HIN_KM"
                    outDef.KeyNm_FieldNm = "HIN_KM"
                    outDef.Sort_SQL = "HN.HIN_KM"

                ' These labels are the classification titles held in FK01, the same values
                ' SetSortCombo offers, so matching follows whatever text they hold.
                Case FK01.gstrHIN_BNR1
                    outDef.KeyCd_SQL = "ISNULL(HNB1.HIN_BNR_CD, ' ') AS HIN_BNR_CD1"
                    outDef.KeyNm_SQL = "ISNULL(HNB1.HIN_BNR_NM, ' ') AS HIN_BNR_NM1"
                    outDef.KeyCd_FieldNm = "HIN_BNR_CD1"
                    outDef.KeyNm_FieldNm = "HIN_BNR_NM1"
                    outDef.Sort_SQL = "HNB1.HIN_BNR_CD"
                Case FK01.gstrHIN_BNR2
                    outDef.KeyCd_SQL = "ISNULL(HNB2.HIN_BNR_CD, ' ') AS HIN_BNR_CD2"
                    outDef.KeyNm_SQL = "ISNULL(HNB2.HIN_BNR_NM, ' ') AS HIN_BNR_NM2"
                    outDef.KeyCd_FieldNm = "HIN_BNR_CD2"
                    outDef.KeyNm_FieldNm = "HIN_BNR_NM2"
                    outDef.Sort_SQL = "HNB2.HIN_BNR_CD"
                Case FK01.gstrHIN_BNR3
                    outDef.KeyCd_SQL = "ISNULL(HNB3.HIN_BNR_CD, ' ') AS HIN_BNR_CD3"
                    outDef.KeyNm_SQL = "ISNULL(HNB3.HIN_BNR_NM, ' ') AS HIN_BNR_NM3"
                    outDef.KeyCd_FieldNm = "HIN_BNR_CD3"
                    outDef.KeyNm_FieldNm = "HIN_BNR_NM3"
                    outDef.Sort_SQL = "HNB3.HIN_BNR_CD"
                ' Codes and names of all three classification levels are joined with single
                ' spaces. Sort_SQL uses the alias, which SQL Server accepts in ORDER BY.
                Case "商品分類全て"
                    outDef.KeyCd_SQL = " ("
                    outDef.KeyCd_SQL &= "ISNULL(HN.HIN_BNR_CD1, ' ')  + ' ' + "
                    outDef.KeyCd_SQL &= "ISNULL(HN.HIN_BNR_CD2, ' ')  + ' ' + "
                    outDef.KeyCd_SQL &= "ISNULL(HN.HIN_BNR_CD3, ' ')) AS HIN_BNR_CD_ALL"

                    outDef.KeyNm_SQL = " ("
                    outDef.KeyNm_SQL &= "ISNULL(HNB1.HIN_BNR_NM, ' ')  + ' ' + "
                    outDef.KeyNm_SQL &= "ISNULL(HNB2.HIN_BNR_NM, ' ')  + ' ' + "
                    outDef.KeyNm_SQL &= "ISNULL(HNB3.HIN_BNR_NM, ' ')) AS HIN_BNR_NM_ALL"

                    outDef.KeyCd_FieldNm = "HIN_BNR_CD_ALL"
                    outDef.KeyNm_FieldNm = "HIN_BNR_NM_ALL"
                    outDef.Sort_SQL = "HIN_BNR_CD_ALL"
                Case "伝票担当者"
                    outDef.KeyCd_SQL = "H.TAN_CD"
                    outDef.KeyNm_SQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                    outDef.KeyCd_FieldNm = "TAN_CD"
                    outDef.KeyNm_FieldNm = "TAN_RM"
                    outDef.Sort_SQL = "H.TAN_CD"
                Case "伝票事業所"
                    outDef.KeyCd_SQL = "H.JIGYOU_CD"
                    outDef.KeyNm_SQL = "ISNULL(JG.JIGYOU_RM, ' ') AS JIGYOU_RM"
                    outDef.KeyCd_FieldNm = "JIGYOU_CD"
                    outDef.KeyNm_FieldNm = "JIGYOU_RM"
                    outDef.Sort_SQL = "H.JIGYOU_CD"
                ' The payment group key is read from TK, not from the header, and is used both as
                ' code and as name.
                Case "入金ｸﾞﾙｰﾌﾟ"
                    outDef.KeyCd_SQL = "TK.NYUKIN_GRP_KBN"
                    outDef.KeyNm_SQL = ""
                    outDef.KeyCd_FieldNm = "NYUKIN_GRP_KBN"
                    outDef.KeyNm_FieldNm = "NYUKIN_GRP_KBN"
                    outDef.Sort_SQL = "TK.NYUKIN_GRP_KBN"

                Case "税区分"
                    outDef.KeyCd_SQL = "B.KAZEI_CD"
                    outDef.KeyNm_SQL = "ISNULL(KZ.KAZEI_RM, ' ') AS KAZEI_RM "
                    outDef.KeyCd_FieldNm = "KAZEI_CD"
                    outDef.KeyNm_FieldNm = "KAZEI_RM"
                    outDef.Sort_SQL = "B.KAZEI_CD"

                Case "税率"
                    outDef.KeyCd_SQL = "B.ZEIRIT"
                    outDef.KeyNm_SQL = ""
                    outDef.KeyCd_FieldNm = "ZEIRIT"
                    outDef.KeyNm_FieldNm = "ZEIRIT"
                    outDef.Sort_SQL = "B.ZEIRIT"
            End Select
            ' An unmatched key still adds an entry whose strings are all empty, which keeps
            ' positions aligned with Key(1) to Key(3).
            PO_sortDefList.Add(outDef)
        Next
    End Sub

    ''' <summary>
    ''' Doubles single quotes for use inside a quoted SQL literal, so it's becomes it''s.
    ''' </summary>
    Private Function ToSqlStr(ByVal PI_Val As String) As String
        Return Replace(PI_Val, "'", "''")
    End Function

    ''' <summary>
    ''' Parses with the current culture and any number style, then prints with the invariant
    ''' culture, so the SQL gets a period decimal separator and no grouping. Under a culture using
    ''' those separators, 1,234.50 becomes 1234.50. Text that is not a number throws, and each
    ''' caller's Try reports it.
    ''' </summary>
    Private Function ToSqlNum(ByVal PI_Val As String) As String
        Return Decimal.Parse(PI_Val.Trim, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Returns the WHERE conditions for m_Joken as lines that each end in AND, so the caller must
    ''' append at least one more predicate; every caller adds a KAISYA_CD check. The text refers to
    ''' aliases H, B, TK, DN, HN, HNS and TokTN, so any FROM clause it is used with has to join all
    ''' of them.
    ''' </summary>
    Public Function MakeJokenSQL() As String
        Dim psb As New System.Text.StringBuilder()

        With m_Joken
            ' This exclusion is always present, so the returned text is never empty.
            psb.AppendLine("B.DENKU_CD <> '590' AND ")
            If .DenYmdFr <> "" Then
                psb.AppendLine("H.DEN_YMD >= '" & ToSqlStr(.DenYmdFr) & "' AND ")
            End If
            If .DenYmdTo <> "" Then
                psb.AppendLine("H.DEN_YMD <= '" & ToSqlStr(.DenYmdTo) & "' AND ")
            End If
            If .StartYmdFr <> "" Then
                psb.AppendLine("H.START_YMD >= '" & ToSqlStr(.StartYmdFr) & "' AND ")
            End If
            If .StartYmdTo <> "" Then
                psb.AppendLine("H.START_YMD <= '" & ToSqlStr(.StartYmdTo) & "' AND ")
            End If
            If .HaitYmdFr <> "" Then
                psb.AppendLine("H.HAIT_YMD >= '" & ToSqlStr(.HaitYmdFr) & "' AND ")
            End If
            If .HaitYmdTo <> "" Then
                psb.AppendLine("H.HAIT_YMD <= '" & ToSqlStr(.HaitYmdTo) & "' AND ")
            End If
            If .EndYmdFr <> "" Then
                psb.AppendLine("H.END_YMD >= '" & ToSqlStr(.EndYmdFr) & "' AND ")
            End If
            If .EndYmdTo <> "" Then
                psb.AppendLine("H.END_YMD <= '" & ToSqlStr(.EndYmdTo) & "' AND ")
            End If
            ' With a HenkState filter, only HIN_SYU_BNR 101 lines take part, which are the lines
            ' for which GetData computes ZAN_SUR from the returns.
            If .HenkState <> enmHenkState.All Then
                psb.AppendLine(" ISNULL(HNS.HIN_SYU_BNR,0) = 101 AND ")
            End If
            If .DenNoFr <> "" Then
                psb.AppendLine("H.DEN_NO >= '" & ToSqlStr(.DenNoFr) & "' AND ")
            End If
            If .DenNoTo <> "" Then
                psb.AppendLine("H.DEN_NO <= '" & ToSqlStr(.DenNoTo) & "' AND ")
            End If


            ' Each pair of flags works the same way. Both True means no filter, and exactly one
            ' True filters for its value. Both False also adds nothing, because no branch matches.
            If (.KeijoOn = True) And (.KeijoOff = True) Then
                '指定なし = 両方
            ElseIf .KeijoOn = True Then
                '計上済みFlが1
                psb.AppendLine("H.KEIJO_FL = 1 AND ")
            ElseIf .KeijoOff = True Then
                '計上済みFlが0
                psb.AppendLine("H.KEIJO_FL = 0 AND ")
            End If
            If (.Hd_KenpinSumi = True) And (.Hd_KenpinMi = True) Then
                '指定なし = 両方
            ElseIf .Hd_KenpinSumi = True Then
                '検品済み
                psb.AppendLine("H.SYUKKA_KENPIN_FL = 2 AND ")
            ElseIf .Hd_KenpinMi = True Then
                '検品未
                psb.AppendLine("H.SYUKKA_KENPIN_FL = 1 AND ")
            End If

            If .JigyouCd <> "" Then
                psb.AppendLine("H.JIGYOU_CD = '" & ToSqlStr(.JigyouCd) & "' AND ")
            End If
            If .BukaCd <> "" Then
                psb.AppendLine("H.BUKA_CD = '" & ToSqlStr(.BukaCd) & "' AND ")
            End If
            If .TanCd <> "" Then
                psb.AppendLine("H.TAN_CD = '" & ToSqlStr(.TanCd) & "' AND ")
            End If
            If .TokskCd <> "" Then
                psb.AppendLine("H.TOKSK_CD = '" & ToSqlStr(.TokskCd) & "' AND ")
            End If
            If .NounyuCd <> "" Then
                psb.AppendLine("H.NOUNYU_CD = '" & ToSqlStr(.NounyuCd) & "' AND ")
            End If
            ' The closing date goes through Com06_DDto99 before quoting, so the comparison uses
            ' that function's form rather than the raw input.
            If .SimeYmd <> "" Then
                psb.AppendLine("H.SIME_YMD = '" & ToSqlStr(Com06_DDto99(.SimeYmd)) & "' AND ")
            End If
            If .HaitKbn <> "" Then
                psb.AppendLine("H.HAIT_KBN = '" & ToSqlStr(.HaitKbn) & "' AND ")
            End If
            If .HenkKbn <> "" Then
                psb.AppendLine("H.HENK_KBN = '" & ToSqlStr(.HenkKbn) & "' AND ")
            End If
            If .SiharaiCd <> "" Then
                psb.AppendLine("H.SIHARAI_CD = '" & ToSqlStr(.SiharaiCd) & "' AND ")
            End If
            If .MokutekiCd <> "" Then
                psb.AppendLine("H.MOKUTEKI_CD = '" & ToSqlStr(.MokutekiCd) & "' AND ")
            End If
            ' Text searches wrap the input in % on both sides inside a Unicode literal, so they
            ' match it anywhere in the column.
            If .Gotantou_Like <> "" Then
                psb.AppendLine("(H.GOTANTOU LIKE N'%" & Replace(.Gotantou_Like, "'", "''") & "%') AND ")
            End If
            If .TokskTno_Like <> "" Then
                psb.AppendLine("(H.TOKSK_TNO LIKE N'%" & Replace(.TokskTno_Like, "'", "''") & "%') AND ")
            End If
            If .TikuCd <> "" Then
                psb.AppendLine("H.TIKU_CD = '" & ToSqlStr(.TikuCd) & "' AND ")
            End If
            If .Kenmei_Like <> "" Then
                psb.AppendLine("H.KENMEI LIKE N'%" & Replace(.Kenmei_Like, "'", "''") & "%' AND ")
            End If
            If .Tekiyou_Like <> "" Then
                psb.AppendLine("(H.TEKI_NM1 LIKE N'%" & Replace(.Tekiyou_Like, "'", "''") & "%' OR H.TEKI_NM2 LIKE '%" & Replace(.Tekiyou_Like, "'", "''") & "%') AND ")
            End If
            If .Memo_Like <> "" Then
                psb.AppendLine("(H.MEMO LIKE N'%" & Replace(.Memo_Like, "'", "''") & "%') AND ")
            End If
            ' The enum is written as a number: Kake gives GENKAKE_FL = 1, Cash gives 2.
            ' MakeCellDef's 現掛区分 shows GENKAKE_FL 2 as 現金 and any other value as 掛.
            If .Torihiki <> enmJokenTorihiki.All Then
                psb.AppendLine("H.GENKAKE_FL = " & CInt(.Torihiki).ToString & " And ")
            End If
            If .InpmanCd <> "" Then
                psb.AppendLine("H.INPMAN = '" & ToSqlStr(.InpmanCd) & "' AND ")
            End If
            ' Update dates are bounded by whole days. After Com06_DayFmt the From date gets
            ' 00:00:00 and the To date 23:59:59, so a To date includes that day's changes up to
            ' its last full second.
            If .ChgYmdFr <> "" Then
                psb.AppendLine("H.CHG_YMD >= '" & ToSqlStr(Com06_DayFmt(.ChgYmdFr)) & " 00:00:00' AND ")
            End If
            If .ChgYmdTo <> "" Then
                psb.AppendLine("H.CHG_YMD <= '" & ToSqlStr(Com06_DayFmt(.ChgYmdTo)) & " 23:59:59' AND ")
            End If
            If .DenkuCd <> "" Then
                psb.AppendLine("B.DENKU_CD = '" & ToSqlStr(.DenkuCd) & "' AND ")
            End If

            If .SoukoCd <> "" Then
                psb.AppendLine("B.SOUKO_CD = '" & ToSqlStr(.SoukoCd) & "' AND ")
            End If
            '丸めの関係でDBとしてはVARCHARで設定
            If Trim(.JyuNoFr) <> "" Then
                ' Unlike most fields these are tested after Trim, so input of only spaces adds no
                ' bound. The values are compared as quoted strings, character by character.
                psb.AppendLine("B.JYU_NO >= '" & ToSqlStr(.JyuNoFr) & "' AND ")
            End If
            If Trim(.JyuNoTo) <> "" Then
                psb.AppendLine("B.JYU_NO <= '" & ToSqlStr(.JyuNoTo) & "' AND ")
            End If
            If .HinCdFr <> "" Then
                psb.AppendLine("B.HIN_CD >= '" & ToSqlStr(.HinCdFr) & "' AND ")
            End If
            If .HinCdTo <> "" Then
                psb.AppendLine("B.HIN_CD <= '" & ToSqlStr(.HinCdTo) & "' AND ")
            End If
            If .Hinmei_Like <> "" Then
                psb.AppendLine("(B.HIN_NM1 LIKE N'%" & Replace(.Hinmei_Like, "'", "''") & "%') AND ")
            End If
            If .HinNm2_Like <> "" Then
                psb.AppendLine("(B.KIKAKU LIKE N'%" & Replace(.HinNm2_Like, "'", "''") & "%') AND ")
            End If
            If .HinSyuCd <> "" Then
                psb.AppendLine("B.HIN_SYU_CD = '" & ToSqlStr(.HinSyuCd) & "' AND ")
            End If
            If .KazeiCd <> "" Then
                psb.AppendLine("B.KAZEI_CD = '" & ToSqlStr(.KazeiCd) & "' AND ")
            End If
            ' Numeric bounds go through ToSqlNum and are written unquoted; under a culture with
            ' comma grouping, an input of 1,000 becomes B.SUR >= 1000.
            If .SurFr <> "" Then
                psb.AppendLine("B.SUR >= " & ToSqlNum(.SurFr) & " AND ")
            End If
            If .SurTo <> "" Then
                psb.AppendLine("B.SUR <= " & ToSqlNum(.SurTo) & " AND ")
            End If
            If .TankaFr <> "" Then
                psb.AppendLine("B.TANKA >= " & ToSqlNum(.TankaFr) & " AND ")
            End If
            If .TankaTo <> "" Then
                psb.AppendLine("B.TANKA <= " & ToSqlNum(.TankaTo) & " AND ")
            End If
            If .KinFr <> "" Then
                psb.AppendLine("B.KIN >= " & ToSqlNum(.KinFr) & " AND ")
            End If
            If .KinTo <> "" Then
                psb.AppendLine("B.KIN <= " & ToSqlNum(.KinTo) & " AND ")
            End If
            If .SirskCd <> "" Then
                psb.AppendLine("B.SIRSK_CD = '" & ToSqlStr(.SirskCd) & "' AND ")
            End If
            If .Bikou_Like <> "" Then
                psb.AppendLine("(B.BIKOU LIKE N'%" & Replace(.Bikou_Like, "'", "''") & "%' OR B.BIKOU2 LIKE N'%" & Replace(.Bikou_Like, "'", "''") & "%') AND ")
            End If
            ' Mark is compared numerically with CHECK_MK; MakeCellDef's ﾏｰｸ cell shows CHECK_MK 1
            ' as ○.
            If .Mark <> "" Then
                psb.AppendLine("B.CHECK_MK = " & ToSqlNum(.Mark) & " AND ")
            End If
            ' Only the exact text 0 removes DENKU_CD 591 lines; the default 1 and any other value
            ' keep them.
            If .Kosei = "0" Then
                psb.AppendLine(" B.DENKU_CD <> '591' AND ")
            End If
            If .Bd_KenpinSumi = True And .Bd_KenpinMi = True Then
                '指定なし = 両方
            ElseIf .Bd_KenpinSumi = True Then
                '検品済み
                psb.AppendLine(" B.MEI_SYUKKA_KENPIN_FL = 2 AND ")
            ElseIf .Bd_KenpinMi = True Then
                '検品未
                psb.AppendLine(" B.MEI_SYUKKA_KENPIN_FL = 1 AND ")
            End If
            If .TokskKbn1 <> "" Then
                psb.AppendLine("TK.TOKSK_KBN1 = '" & ToSqlStr(.TokskKbn1) & "' AND ")
            End If
            If .TokskKbn2 <> "" Then
                psb.AppendLine("TK.TOKSK_KBN2 = '" & ToSqlStr(.TokskKbn2) & "' AND ")
            End If
            If .TokskKbn3 <> "" Then
                psb.AppendLine("TK.TOKSK_KBN3 = '" & ToSqlStr(.TokskKbn3) & "' AND ")
            End If
            If .TokskKbn4 <> "" Then
                psb.AppendLine("TK.TOKSK_KBN4 = '" & ToSqlStr(.TokskKbn4) & "' AND ")
            End If
            If .TokskKbn5 <> "" Then
                psb.AppendLine("TK.TOKSK_KBN5 = '" & ToSqlStr(.TokskKbn5) & "' AND ")
            End If
            If .TokskBnrCd <> "" Then
                psb.AppendLine("TK.TOKSK_BNR_CD = '" & ToSqlStr(.TokskBnrCd) & "' AND ")
            End If
            ' Both 0 and 00 are sent as '0'; any other value, such as 05, is compared as typed.
            If .TokskSime <> "" Then
                If .TokskSime = "0" Or .TokskSime = "00" Then
                    psb.AppendLine("TK.SIME_YMD1 = '0' AND ")
                Else
                    psb.AppendLine("TK.SIME_YMD1 = '" & ToSqlStr(.TokskSime) & "' AND ")
                End If
            End If
            ' This value is escaped by Com06_ForSql instead of ToSqlStr and placed in a Unicode
            ' literal.
            If .NyukinGrpKbn <> "" Then
                psb.AppendLine("TK.NYUKIN_GRP_KBN = N'" & Com06_ForSql(.NyukinGrpKbn, False) & "' AND ")
            End If
            If .TokJigyouCd <> "" Then
                psb.AppendLine("TK.JIGYOU_CD = '" & ToSqlStr(.TokJigyouCd) & "' AND ")
            End If
            ' This compares BUKA_CD of TokTN, the M29_TANTO row joined through TK.EIG_TNT_CD, so
            ' the FROM clause must include that join.
            If .TokBukaCd <> "" Then
                psb.AppendLine("TokTN.BUKA_CD = '" & ToSqlStr(.TokBukaCd) & "' AND ")
            End If
            If .TokTanCd <> "" Then
                psb.AppendLine("TK.EIG_TNT_CD = '" & ToSqlStr(.TokTanCd) & "' AND ")
            End If
            If .HinKbn1 <> "" Then
                psb.AppendLine("HN.HIN_KBN1 = '" & ToSqlStr(.HinKbn1) & "' AND ")
            End If
            If .HinKbn2 <> "" Then
                psb.AppendLine("HN.HIN_KBN2 = '" & ToSqlStr(.HinKbn2) & "' AND ")
            End If
            If .HinKbn3 <> "" Then
                psb.AppendLine("HN.HIN_KBN3 = '" & ToSqlStr(.HinKbn3) & "' AND ")
            End If
            If .HinKbn4 <> "" Then
                psb.AppendLine("HN.HIN_KBN4 = '" & ToSqlStr(.HinKbn4) & "' AND ")
            End If
            If .HinKbn5 <> "" Then
                psb.AppendLine("HN.HIN_KBN5 = '" & ToSqlStr(.HinKbn5) & "' AND ")
            End If
            If .HinBnrCd1 <> "" Then
                psb.AppendLine("HN.HIN_BNR_CD1 = '" & ToSqlStr(.HinBnrCd1) & "' AND ")
            End If
            If .HinBnrCd2 <> "" Then
                psb.AppendLine("HN.HIN_BNR_CD2 = '" & ToSqlStr(.HinBnrCd2) & "' AND ")
            End If
            If .HinBnrCd3 <> "" Then
                psb.AppendLine("HN.HIN_BNR_CD3 = '" & ToSqlStr(.HinBnrCd3) & "' AND ")
            End If

            '取引単位の税計算は、「税区分<>0（標準）」、「文書税=非課税ではない」の場合されないですが、

            If .ZeiKomi = False Then
                '非課税文書は、取引単位の税計算不要なので、
                psb.AppendLine(" NOT DN.ZEIDEN_FL = 1 AND ")
            ' Without ZeiKomi, lines whose DN.ZEIDEN_FL is 1 are excluded outright. With ZeiKomi
            ' and Gyou they are excluded only when ZEIOFF and ZEI are both 0. With any other
            ' method they are kept.
            ElseIf .ZeiSyutuHou = genmZeiSansyutu.Gyou Then
                '請求時にまとめて税計算する場合は、なおかつ税=0であること
                psb.AppendLine(" NOT (DN.ZEIDEN_FL = 1 AND B.ZEIOFF = 0 AND B.ZEI = 0 ) AND ")
            End If

        End With

        ' The result still ends with AND.
        Return psb.ToString

    End Function

    ''' <summary>
    ''' '売上データを読む為のジョインステートメント
    ''' </summary>
    Public Function MakeJoinTblSQL() As String
        ' Returns the FROM text for GetData and MakeGokeiSQL. Header H is inner-joined to detail
        ' B, customer TK and DN, followed by left joins to the masters, the return work table and
        ' TokTN. Company-scoped joins use gstrKaiCd; KZ matches on ZEIBUN 1 and the tax code.
        Dim psbWhere As New System.Text.StringBuilder()

        psbWhere.AppendLine("D11_URI_HD AS H ")
        ' Inner joins drop any detail line whose header, TK or DN row is missing for the company.
        psbWhere.AppendLine("INNER JOIN D12_URI_BD AS B ON ")
        psbWhere.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

        psbWhere.AppendLine("INNER JOIN M32_TOKSK AS TK ON ")
        psbWhere.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")

        'JIT取得に必要
        psbWhere.AppendLine("INNER JOIN C06_DENKU AS DN ON ")
        psbWhere.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' When a HenkState filter is set or ZeiKomi is off, the DN join also requires ZEIDEN_FL 0.
        ' Because it is an inner join, lines with any other flag disappear from the result.
        If m_Joken.HenkState <> enmHenkState.All Or m_Joken.ZeiKomi = False Then
            psbWhere.AppendLine(" AND DN.ZEIDEN_FL = 0 ")
        End If
        '▽明細毎の返却済数量
        psbWhere.AppendLine("LEFT JOIN WLU01_URI_HENK AS SUM_HENK ON ")
        ' Work rows are matched per line and per terminal id, so two terminals running the list at
        ' once each read their own sums. A line with no returns gets NULL, which the ZAN_SUR and
        ' HenkState expressions treat as 0.
        psbWhere.AppendLine(" SUM_HENK.DATA_NO = B.DATA_NO AND SUM_HENK.MEI_SEQ = B.MEI_SEQ AND ")
        psbWhere.AppendLine(" SUM_HENK.TANID = '" & gstrTanmatu & "' AND SUM_HENK.KAISYA_CD = '" & gstrKaiCd & "' ")
        '△明細毎の返却済数量

        psbWhere.AppendLine("LEFT JOIN M70_SIHARAI AS M70 ON M70.SIHARAI_CD = H.SIHARAI_CD AND M70.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Master lookups are left joins, so a missing master row yields NULL names, which the
        ' select items wrap in ISNULL.
        psbWhere.AppendLine("LEFT JOIN M71_MOKUTEKI AS M71 ON M71.MOKUTEKI_CD = H.MOKUTEKI_CD AND M71.KAISYA_CD = '" & gstrKaiCd & "' ")
        psbWhere.AppendLine("LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
        psbWhere.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
        psbWhere.AppendLine("LEFT JOIN M32_TOKSK AS SEQ ON SEQ.TOKSK_CD = H.SEQSK_CD AND SEQ.KAISYA_CD = '" & gstrKaiCd & "' ")
        psbWhere.AppendLine("LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & gstrKaiCd & "' ")
        psbWhere.AppendLine("LEFT JOIN M27_TIKU AS TI ON  TI.TIKU_CD = H.TIKU_CD AND TI.KAISYA_CD = '" & gstrKaiCd & "' ")
        psbWhere.AppendLine("LEFT JOIN M37_HAIHEN AS HaitKB ON  HaitKB.HAIHEN_FL =  0 AND  HaitKB.HAIHEN_CD = H.HAIT_KBN AND HaitKB.KAISYA_CD = '" & gstrKaiCd & "' ")
        psbWhere.AppendLine("LEFT JOIN M37_HAIHEN AS HenkKB ON  HenkKB.HAIHEN_FL =  1 AND  HenkKB.HAIHEN_CD = H.HENK_KBN AND HenkKB.KAISYA_CD = '" & gstrKaiCd & "' ")
        psbWhere.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON  HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
        psbWhere.AppendLine("LEFT JOIN M01_KAZEI_HD AS KZ ON  KZ.ZEIBUN = 1 AND KZ.KAZEI = B.KAZEI_CD ")
        psbWhere.AppendLine("LEFT JOIN M50_SOUKO AS SO ON  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
        psbWhere.AppendLine("LEFT JOIN M42_SIRSK AS SK ON  SK.SIRSK_CD = B.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        psbWhere.AppendLine("LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' The three classification levels chain on parent codes: level 2 must also match
        ' HIN_BNR_CD1, and level 3 both CD1 and CD2, each with its own HIN_BNR_KBN.
        psbWhere.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB1 ON  HNB1.HIN_BNR_KBN = '1' AND  HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
        psbWhere.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB2 ON  HNB2.HIN_BNR_KBN = '2' AND  HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND  HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
        psbWhere.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB3 ON  HNB3.HIN_BNR_KBN = '3' AND  HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND  HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND  HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")
        '得意先担当者はTKからジョイン
        psbWhere.AppendLine("LEFT JOIN M29_TANTO AS TokTN ON TokTN.TAN_CD = TK.EIG_TNT_CD AND TokTN.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return psbWhere.ToString

    End Function
    ''' <summary>
    ''' 集計処理開始時に売上返却集計ワークをアップデートする場合使用
    ''' </summary>
    ''' <remarks>
    ''' Ok→0
    ''' </remarks>
    Public Function MakeWkTbl_HenkSum(ByRef PO_ErrMsg As String) As Integer
        ' Rebuilds this terminal's rows in WLU01_URI_HENK. It first deletes the rows for
        ' gstrTanmatu and gstrKaiCd, then inserts one row per detail line with the total HENK_SUR
        ' from D13_URI_HENKYAK, limited to lines that match the current MakeJokenSQL conditions.
        ' Returns 0 on success and -255 with PO_ErrMsg otherwise.
        Dim psb As New System.Text.StringBuilder()

        MakeWkTbl_HenkSum = -255

        Try
            PO_ErrMsg = ""

            '「担当者」の場合、前回表示したデータが残らないよう、先にワークから該当データを削除
            psb.AppendLine("DELETE FROM WLU01_URI_HENK WHERE")
            ' Only rows of this terminal and company are removed; other terminals' sums stay in
            ' place.
            psb.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            psb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            Dim updCnt As Integer = 0
            ' Only a negative RunSql result counts as failure; deleting zero rows is a normal
            ' outcome.
            If gcnnMain.RunSql(psb.ToString, updCnt) < 0 Then
                PO_ErrMsg = "売上返却ワークの削除に失敗しました"
                Exit Function
            End If

            ' Setting Length to 0 empties the builder for the INSERT.
            psb.Length = 0
            psb.AppendLine("INSERT INTO WLU01_URI_HENK (")
            psb.AppendLine(" TANID, KAISYA_CD, ")
            psb.AppendLine(" DATA_NO, ")
            psb.AppendLine(" MEI_SEQ, ")
            psb.AppendLine(" HENK_SUR ")
            psb.AppendLine(" ) ")
            ' Two D13_URI_HENKYAK rows for DATA_NO 10 and MEI_SEQ 1, with HENK_SUR 2 and 3,
            ' produce one work row with 5.
            psb.AppendLine(" SELECT ")
            psb.AppendLine(" '" & gstrTanmatu & "', ")
            psb.AppendLine(" '" & gstrKaiCd & "', ")
            psb.AppendLine(" HENK.DATA_NO, ")
            psb.AppendLine(" HENK.MEI_SEQ, ")
            psb.AppendLine(" SUM(HENK.HENK_SUR) ")
            psb.AppendLine("FROM")
            psb.AppendLine("D13_URI_HENKYAK AS HENK ")
            psb.AppendLine("INNER JOIN D12_URI_BD AS B ON ")
            psb.AppendLine(" B.DATA_NO = HENK.DATA_NO AND ")
            psb.AppendLine(" B.MEI_SEQ = HENK.MEI_SEQ AND ")
            psb.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("INNER JOIN D11_URI_HD AS H ON ")
            psb.AppendLine(" H.DATA_NO = B.DATA_NO AND ")
            psb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' These joins provide the aliases MakeJokenSQL refers to. SUM_HENK is absent because
            ' the WHERE text never names it.
            psb.AppendLine("INNER JOIN M32_TOKSK AS TK ON ")
            psb.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("INNER JOIN C06_DENKU AS DN ON ")
            psb.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M52_HIN AS HN ON ")
            psb.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            psb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB1 ON  HNB1.HIN_BNR_KBN = '1' AND  HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB2 ON  HNB2.HIN_BNR_KBN = '2' AND  HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND  HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB3 ON  HNB3.HIN_BNR_KBN = '3' AND  HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND  HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND  HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine(" LEFT JOIN M29_TANTO AS TokTN ON")
            psb.AppendLine(" TokTN.TAN_CD = TK.EIG_TNT_CD AND TokTN.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON ")
            psb.AppendLine(" HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' These are the same conditions as the list, so only returns against lines that can
            ' appear are summed. HENK.KAISYA_CD closes the trailing AND.
            psb.AppendLine("WHERE " & MakeJokenSQL())
            psb.AppendLine(" HENK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Grouping by DATA_NO and MEI_SEQ gives one row per detail line, matching the keys the
            ' SUM_HENK join uses.
            psb.AppendLine("GROUP BY HENK.DATA_NO, HENK.MEI_SEQ ")
            updCnt = 0
            If gcnnMain.RunSql(psb.ToString, updCnt) < 0 Then
                PO_ErrMsg = "売上返却ワークの更新に失敗しました"
                Exit Function
            End If
            MakeWkTbl_HenkSum = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                            .GetFrame(0).GetMethod.Name
            End With
        End Try

    End Function

    ''' <summary>
    ''' 条件に従った集計結果を取得　
    ''' </summary>
    ''' <remarks>
    ''' 正常0
    ''' </remarks>
    Public Function GetGokeiData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Runs MakeGokeiSQL into PO_ds. When rows come back, SetOtherValue adds the ARARI columns,
        ' the subtotal rows and the total row. Returns 0 on success and -255 on failure.
        Dim strsql As String

        GetGokeiData = -255

        Try
            PO_ErrMsg = ""
            strsql = MakeGokeiSQL()
            If gcnnMain.ExecuteAdapter(strsql, PO_ds, "") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Function
            End If

            ' With no rows, SetOtherValue is skipped, so the table still has ZEIOFF and GEN_ZEIOFF
            ' and has neither ARARI columns nor a total row.
            If PO_ds.Tables(0).Rows.Count > 0 Then
                If SetOtherValue(PO_ds.Tables(0), PO_ErrMsg) < 0 Then
                    Exit Function
                End If
            End If
            GetGokeiData = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                            .GetFrame(0).GetMethod.Name
            End With
        End Try

    End Function

    ''' <summary>
    ''' 集計用スクリプト作成
    ''' </summary>
    Public Function MakeGokeiSQL() As String
        ' Builds an aggregate over a derived table A, which holds one row per detail line with up
        ' to three key code/name pairs and its amounts. The outer query sums over all six key
        ' columns and orders by the three codes. KEY_KEI_FL is 0 on these rows and 1 on the
        ' subtotal rows that SetOtherValue adds.
        Dim psb As New System.Text.StringBuilder()

        psb.AppendLine("SELECT 0 AS KEY_KEI_FL, ")
        psb.AppendLine(" A.KEY1_CD, A.KEY1_NM, A.KEY2_CD, A.KEY2_NM, A.KEY3_CD, A.KEY3_NM, ")

        ' TARGET_ZEI is summed in every mode except gokei. That is why GoukeiStruct reads it only
        ' under gokei_zei, and why SetOtherValue adds one value fewer per total row in gokei mode.
        If m_Joken.SyukeiGokei = enmSyukei.gokei Then
            psb.AppendLine(" SUM(A.SUR) AS SUR, SUM(A.TARGET_KIN) AS TARGET_KIN, ")
        Else
            psb.AppendLine(" SUM(A.SUR) AS SUR, SUM(A.TARGET_KIN) AS TARGET_KIN, SUM(A.TARGET_ZEI) AS TARGET_ZEI, ")
        End If

        psb.AppendLine(" SUM(A.ZEIOFF) AS ZEIOFF, SUM(A.GEN_ZEIOFF) AS GEN_ZEIOFF ")

        psb.AppendLine("FROM ")
        psb.AppendLine("(SELECT ")

        '▼KEY1～3の内容にあわせたSELECT
        For i As Integer = 1 To 3
            ' Each key level takes its code and name expressions from Key(i). The labels match
            ' those of SetSortDef and SetSortCombo, but the expressions are written separately
            ' here.
            Dim cdFld As String = ""
            Dim nmFld As String = ""
            Select Case m_Joken.Key(i)
                Case "得意先"
                    cdFld = "H.TOKSK_CD"
                    nmFld = "IsNull(TK.TOKSK_RM, ' ')"
                Case "倉庫"
                    cdFld = "B.SOUKO_CD"
                    nmFld = "IsNull(SO.SOUKO_RM, ' ')"
                Case "商品"
                    cdFld = "B.HIN_CD"
                    nmFld = "IsNull(HN.HIN_RM, ' ')"
                Case "売上日"
                    cdFld = "H.DEN_YMD"
                    nmFld = ""
                Case "請求締日"
                    cdFld = "H.SIME_YMD"
                    nmFld = ""
                Case "納入先"
                    cdFld = "H.NOUNYU_CD"
                    nmFld = "IsNull(NN.NOUNYU_RM, ' ')"
                Case "伝票No"
                    ' DEN_NO is cast to text and left-padded to nine characters, so ordering the
                    ' string codes follows the number: 42 becomes seven spaces plus 42 and sorts
                    ' before 100.
                    cdFld = "RIGHT('         ' + CAST(H.DEN_NO AS varchar), 9)"
                    nmFld = ""
                Case "開始日"
                    cdFld = "H.START_YMD"
                    nmFld = ""
                Case "納品日"
                    cdFld = "H.HAIT_YMD"
                    nmFld = ""
                Case "返却日"
                    cdFld = "H.END_YMD"
                    nmFld = ""
                Case "種別"
                    cdFld = "B.HIN_SYU_CD"
                    nmFld = "IsNull(HNS.HIN_SYU_RM, ' ')"
                Case "配達区分"
                    cdFld = "H.HAIT_KBN"
                    nmFld = "IsNull(HaitKB.HAIHEN_NM, ' ')"
                Case "返却区分"
                    cdFld = "H.HENK_KBN"
                    nmFld = "IsNull(HenkKB.HAIHEN_NM, ' ')"
                Case "商品カナ名"
                    cdFld = "IsNull(HN.HIN_KM, ' ')"
                    nmFld = ""
                Case FK01.gstrHIN_BNR1
                    cdFld = "IsNull(HN.HIN_BNR_CD1, ' ')"
                    nmFld = "IsNull(HNB1.HIN_BNR_NM, ' ')"
                Case FK01.gstrHIN_BNR2
                    cdFld = "IsNull(HN.HIN_BNR_CD2, ' ')"
                    nmFld = "IsNull(HNB2.HIN_BNR_NM, ' ')"

                Case FK01.gstrHIN_BNR3
                    cdFld = "IsNull(HN.HIN_BNR_CD3, ' ')"
                    nmFld = "IsNull(HNB3.HIN_BNR_NM, ' ')"

                Case "商品分類全て"
                    ' All three classification codes are joined with spaces into one key, so lines
                    ' group together only when all three match.
                    cdFld = "(IsNull(HN.HIN_BNR_CD1, ' ') + ' ' + IsNull(HN.HIN_BNR_CD2, ' ') + ' ' + IsNull(HN.HIN_BNR_CD3, ' '))"
                    nmFld = "IsNull(HNB1.HIN_BNR_NM, ' ') + ' ' + IsNull(HNB2.HIN_BNR_NM, ' ') + ' ' + IsNull(HNB3.HIN_BNR_NM, ' ')"
                Case "伝票担当者"
                    cdFld = "H.TAN_CD"
                    nmFld = "IsNull(TN.TAN_RM, ' ')"
                Case "伝票事業所"
                    cdFld = "H.JIGYOU_CD"
                    nmFld = "IsNull(JG.JIGYOU_RM, ' ')"
                Case "入金ｸﾞﾙｰﾌﾟ"
                    cdFld = "IsNull(TK.NYUKIN_GRP_KBN, ' ')"
                    nmFld = "IsNull(TK.NYUKIN_GRP_KBN, ' ')"
                Case "税区分"
                    cdFld = "B.KAZEI_CD"
                    nmFld = "ISNULL(KZ.KAZEI_RM, ' ')"
                Case "税率"
                    ' The rate is converted to text so it fits the string KEY columns; its name is
                    ' two full-width spaces.
                    cdFld = "CONVERT(VARCHAR, B.ZEIRIT)"
                    nmFld = "'　　'"
                ' An unknown or empty key gives no expressions and falls back to the constant
                ' below.
                Case Else
                    cdFld = ""
                    nmFld = ""
            End Select
            ' An unselected level becomes the constant single space, which every row shares, so it
            ' adds no grouping.
            If cdFld = "" Then
                psb.AppendLine(" ' ' AS KEY" & i & "_CD, ")
            Else
                psb.AppendLine(" " & cdFld & " AS KEY" & i & "_CD, ")
            End If

            If nmFld = "" Then
                psb.AppendLine(" ' ' AS KEY" & i & "_NM, ")
            Else
                psb.AppendLine(" " & nmFld & " AS KEY" & i & "_NM, ")
            End If
        Next
        '▲KEY1～3の内容にあわせたSELECT

        psb.AppendLine(" (B.SUR) AS SUR, ")

        ' In gokei mode, TARGET_KIN follows the same tax rules as KIN in GetData. In other modes
        ' with ZeiKomi, TARGET_KIN is ZEIOFF and the tax goes separately into TARGET_ZEI, taken
        ' from ZEI under Gyou and from IKKATUZEI otherwise.
        If m_Joken.ZeiKomi = True Then
            If m_Joken.SyukeiGokei = enmSyukei.gokei Then
                '合計行中には税内訳を表示しない
                If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                    psb.AppendLine(" (B.ZEIOFF + B.ZEI) AS TARGET_KIN, ")
                Else
                    psb.AppendLine("CASE H.TAX_PROC_FL WHEN 2 THEN B.KIN ELSE (B.ZEIOFF+B.IKKATUZEI) END AS TARGET_KIN,")
                End If
            Else
                psb.AppendLine(" (B.ZEIOFF) AS TARGET_KIN, ")

                If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                    psb.AppendLine(" (B.ZEI) AS TARGET_ZEI,  ")
                Else
                    psb.AppendLine(" (B.IKKATUZEI) AS TARGET_ZEI, ")
                End If

            End If
        Else
            ' Without ZeiKomi the tax column is still emitted as 0, because the outer query sums
            ' A.TARGET_ZEI in every mode except gokei and would fail without it.
            psb.AppendLine(" (B.ZEIOFF) AS TARGET_KIN, ")
            '集計導出時には必要
            psb.AppendLine(" 0 AS TARGET_ZEI, ")
        End If

        psb.AppendLine(" (B.ZEIOFF) AS ZEIOFF, ")
        psb.AppendLine(" (B.GEN_ZEIOFF) AS GEN_ZEIOFF ")
        psb.AppendLine("FROM ")
        psb.Append(MakeJoinTblSQL())
        ' Reuses the list conditions; the KAISYA_CD line completes the trailing AND.
        psb.Append("WHERE " & MakeJokenSQL)
        psb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        psb.AppendLine(") AS A ")
        ' Grouping on names as well as codes means one code with two different names forms two
        ' rows.
        psb.AppendLine("GROUP BY KEY1_CD, KEY1_NM, KEY2_CD, KEY2_NM, KEY3_CD, KEY3_NM ")
        psb.AppendLine("ORDER BY KEY1_CD ASC, KEY2_CD ASC, KEY3_CD ASC ")

        Return psb.ToString

    End Function

    ''' <summary>
    ''' 集計のDataTableに、合計行や集計行を追加する
    ''' </summary>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        ' Adds ARARI and ARARI_RITU to every aggregate row, converts date keys to display text,
        ' and inserts subtotal rows where key values change. It then appends the last group's
        ' subtotals and the grand total. Errors, including a cancel, are shown in a message box in
        ' Finally and also returned in PO_ErrMsg with -255. Rows changed before the stop stay
        ' changed.
        SetOtherValue = -255

        Try
            ' gokei3 tracks the Key1+Key2 group, gokei2 the Key1 group, and gokei1 every row.
            ' Initialize gives them empty keys, so the first row starts a new group without
            ' emitting a subtotal, because rowCount is still 0.
            Dim gokei1 As New GoukeiStruct
            Dim gokei2 As New GoukeiStruct
            Dim gokei3 As New GoukeiStruct
            Dim dr As DataRow

            gokei3.Initialize()
            gokei2.Initialize()
            gokei1.Initialize()

            '粗利と粗利率の追加
            PO_dt.Columns.Add("ARARI", System.Type.GetType("System.Decimal"))
            ' ARARI_RITU is a string column because it holds text such as 33%, or the empty
            ' string.
            PO_dt.Columns.Add("ARARI_RITU", System.Type.GetType("System.String"))

            ' An index loop is used because subtotal rows are inserted into the table being
            ' walked. Each insertion increments rowCount, so it still points at the current
            ' aggregate row.
            Dim rowCount As Integer = 0
            While rowCount < PO_dt.Rows.Count
                dr = PO_dt.Rows(rowCount)

                'KEY1～3が日付の場合、文字列にするため
                For i As Integer = 1 To 3
                    ' Date keys are reformatted in place through Com06_99toDD and Com06_DayFmt,
                    ' and a blank value becomes a single space. This runs before the break checks,
                    ' so groups are compared on the formatted text.
                    If (m_Joken.Key(i) = "売上日") Or
                                (m_Joken.Key(i) = "請求締日") Or
                                (m_Joken.Key(i) = "開始日") Or
                                (m_Joken.Key(i) = "納品日") Or
                                (m_Joken.Key(i) = "返却日") Then

                        If dr("KEY" & i & "_CD").ToString.Trim = "" Then
                            dr("KEY" & i & "_CD") = " "
                        Else
                            dr("KEY" & i & "_CD") = Com06_DayFmt(Com06_99toDD(dr("KEY" & i & "_CD").ToString))
                        End If
                    End If

                Next

                ' ZEIOFF and GEN_ZEIOFF are still present here; they are dropped after the loop.
                dr.Item("ARARI") = CDec(dr.Item("ZEIOFF")) - CDec(dr.Item("GEN_ZEIOFF"))
                dr.Item("ARARI_RITU") = CalcArariRituStr(CDec(dr.Item("ZEIOFF")), CDec(dr.Item("GEN_ZEIOFF")))

                ' Level-3 break: when Key1 or Key2 differs from the running group, the finished
                ' group is written as a subtotal row before the current row, and the accumulator
                ' restarts with the current keys. For rows A/x, A/x, A/y, the A/x subtotal is
                ' inserted before the A/y row.
                If m_Joken.Key(3) <> "" Then
                    If CStr(dr("KEY1_CD")) <> gokei3.Key1Cd Or CStr(dr("KEY2_CD")) <> gokei3.Key2Cd Then
                        If rowCount <> 0 Then
                            Dim newRow As DataRow = PO_dt.NewRow()
                            gokei3.SetDataRow(2, newRow)
                            PO_dt.Rows.InsertAt(newRow, rowCount)
                            rowCount += 1
                        End If
                        ' The level-3 accumulator keeps the Key1 code and name and the Key2 code,
                        ' so its subtotal shows them, with 計 in place of the Key2 name.
                        gokei3.Initialize(dr.Item("KEY1_CD"), dr.Item("KEY1_NM"), dr.Item("KEY2_CD"), dr.Item("KEY2_NM"))
                    End If

                    gokei3.SetValueFromDataRow(dr)
                End If

                ' The level-2 break runs after the level-3 one. On a Key1 change, the level-3
                ' subtotal is therefore inserted first and the level-2 subtotal second, both ahead
                ' of the new group's first row.
                If m_Joken.Key(2) <> "" Then
                    If CStr(dr("KEY1_CD")) <> gokei2.Key1Cd Then
                        If rowCount <> 0 Then
                            Dim newRow As DataRow = PO_dt.NewRow()
                            gokei2.SetDataRow(1, newRow)
                            PO_dt.Rows.InsertAt(newRow, rowCount)
                            rowCount += 1
                        End If
                        gokei2.Initialize(dr.Item("KEY1_CD"), dr.Item("KEY1_NM"))
                    End If

                    gokei2.SetValueFromDataRow(dr)
                End If

                ' Every aggregate row feeds the grand total, whatever the key levels.
                gokei1.SetValueFromDataRow(dr)

                rowCount += 1

                ' The maximum passed is the current row count, which grows as subtotal rows are
                ' inserted. DoEvents lets the form repaint and register a cancel click.
                m_frmSyori.SetBarValue(PO_dt.Rows.Count, 0, rowCount)
                Application.DoEvents()

                ' Cancelling leaves -255 and the 処理を中止しました message, which Finally shows.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            End While

            '粗利計算後、ZEIOFF、GEN_ZEIOFF項目は削除
            PO_dt.Columns.Remove("ZEIOFF")
            ' The two columns must be gone before the positional Rows.Add calls below. Those value
            ' lists assume this column order: KEY_KEI_FL, the six key columns, SUR, TARGET_KIN,
            ' TARGET_ZEI when present, ARARI and ARARI_RITU.
            PO_dt.Columns.Remove("GEN_ZEIOFF")

            ' The loop writes a group's subtotal only when the next group begins, so the last
            ' group at each level is written here. These rows match what SetDataRow produces:
            ' KEY_KEI_FL 1, the group's codes, and 計 in the name at the group's level.
            If m_Joken.Key(3) <> "" Then
                If m_Joken.SyukeiGokei = MDL_LU01_001.enmSyukei.gokei Then
                    ' In gokei mode there is no TARGET_ZEI column, so the value list is one
                    ' shorter.
                    PO_dt.Rows.Add(1, gokei3.Key1Cd, gokei3.Key1Nm, gokei3.Key2Cd, "計", "", "", gokei3.Sur, gokei3.Kin, gokei3.Zeioff - gokei3.GenZeioff, CalcArariRituStr(gokei3.Zeioff, gokei3.GenZeioff))
                Else
                    PO_dt.Rows.Add(1, gokei3.Key1Cd, gokei3.Key1Nm, gokei3.Key2Cd, "計", "", "", gokei3.Sur, gokei3.Kin, gokei3.Zei, gokei3.Zeioff - gokei3.GenZeioff, CalcArariRituStr(gokei3.Zeioff, gokei3.GenZeioff))
                End If
            End If

            If m_Joken.Key(2) <> "" Then
                If m_Joken.SyukeiGokei = MDL_LU01_001.enmSyukei.gokei Then
                    PO_dt.Rows.Add(1, gokei2.Key1Cd, "計", "", "", "", "", gokei2.Sur, gokei2.Kin, gokei2.Zeioff - gokei2.GenZeioff, CalcArariRituStr(gokei2.Zeioff, gokei2.GenZeioff))
                Else
                    PO_dt.Rows.Add(1, gokei2.Key1Cd, "計", "", "", "", "", gokei2.Sur, gokei2.Kin, gokei2.Zei, gokei2.Zeioff - gokei2.GenZeioff, CalcArariRituStr(gokei2.Zeioff, gokei2.GenZeioff))
                End If
            End If

            ' The grand total has KEY_KEI_FL 0, not 1. Its label in KEY1_CD is FK01.gstrKaiRyk
            ' followed by 計, between ＊ marks.
            If m_Joken.SyukeiGokei = MDL_LU01_001.enmSyukei.gokei Then
                PO_dt.Rows.Add(0, "＊" & FK01.gstrKaiRyk & "計＊", "", "", "", "", "", gokei1.Sur, gokei1.Kin, gokei1.Zeioff - gokei1.GenZeioff, CalcArariRituStr(gokei1.Zeioff, gokei1.GenZeioff))
            Else
                PO_dt.Rows.Add(0, "＊" & FK01.gstrKaiRyk & "計＊", "", "", "", "", "", gokei1.Sur, gokei1.Kin, gokei1.Zei, gokei1.Zeioff - gokei1.GenZeioff, CalcArariRituStr(gokei1.Zeioff, gokei1.GenZeioff))
            End If

            SetOtherValue = 0

            Exit Function

        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                            .GetFrame(0).GetMethod.Name
            End With
        Finally
            ' GetGokeiData clears PO_ErrMsg before calling, so a message appears only for an error
            ' or cancel raised in this function.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns (ZEIOFF − GEN_ZEIOFF) / ZEIOFF × 100, rounded with Com07_RoundKbn.Down to 0
    ''' decimals, followed by a % sign. A zero ZEIOFF returns the empty string, so no division by
    ''' zero happens. 1000 and 667 give 33%; 1000 and 1000 give 0%.
    ''' </summary>
    Private Function CalcArariRituStr(ByVal PI_Zeioff As Decimal, ByRef PI_GenZeioff As Decimal) As String
        If PI_Zeioff = 0 Then
            CalcArariRituStr = ""
        Else
            CalcArariRituStr = COM07_RoundDecimal(((PI_Zeioff - PI_GenZeioff) / PI_Zeioff) * 100, 0, Com07_RoundKbn.Down, False) & "%"
        End If
    End Function

    ''' <summary>
    ''' Saves PI_Joken as one C15_UNYO row per field, keyed Joken{n}_{field}. Each row is updated by
    ''' UNYO_KEY, PG_ID LU01 and an empty TAN_CD, and inserted when the update does not report
    ''' exactly one row. Booleans are stored as 1 or 0, and display rows as comma-terminated ID
    ''' lists. Returns 0 on success and -255 with PO_ErrMsg otherwise.
    ''' </summary>
    Public Function SaveUserJoken(ByRef PI_JokenNm As String, ByRef PI_Joken As Joken, ByRef PO_ErrMsg As String) As Integer
        Dim psb As New System.Text.StringBuilder
        Dim KeyErr As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim colKey As New List(Of String)
        Dim colNm As New List(Of String)
        Dim colVal As New List(Of String)
        Dim JokenNo As Integer = 0
        Dim jub As Integer
        Dim retUpd As Com01Def.Com01Err

        SaveUserJoken = -255

        Try
            ' Looks up the number for PI_JokenNm. A result of 15 makes GetNewJokenNo supply a
            ' number instead, and a negative result from either call ends the save with -255.
            jub = FK12_Joken.GetJokenNo(PI_JokenNm, JokenNo, PO_ErrMsg)
            If jub < 0 Then
                Exit Try
            ElseIf jub = 15 Then
                jub = FK12_Joken.GetNewJokenNo(JokenNo, PO_ErrMsg)
                If jub < 0 Then
                    Exit Try
                End If
            End If

            ' Key prefix: JokenNo 3 gives Joken3_, and keys such as Joken3_Key1 and
            ' Joken3_Hyoji_2.
            Dim keyPre As String = "Joken" & JokenNo & "_"

            '排他制御(テーブルLOCK)
            psb.AppendLine("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
            ' The UPDLOCK read takes update locks on this program's C15_UNYO rows before the
            ' writes. SQL Server holds such locks until the enclosing transaction ends. The rows
            ' read are discarded.
            psb.AppendLine(" TAN_CD = '' AND ")
            psb.AppendLine(" PG_ID = 'LU01' AND ")
            psb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            ds = New DataSet
            KeyErr = gcnnMain.ExecuteAdapter(psb.ToString, ds, "")
            If KeyErr < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Try
            End If
            ds.Dispose()
            ds = Nothing

            ' colKey, colNm and colVal are parallel lists and must grow together. Each field adds
            ' one key, one label stored in KEY_NM and one value.
            colKey.Add(keyPre & "JokenNm") : colNm.Add("条件名")
            colVal.Add(PI_Joken.JokenNm)

            ' Key(1) to Key(3) and all four GokeiOn flags are stored, matching the loops that
            ' SetUserJoken uses to read them back.
            For i As Integer = 1 To PI_Joken.Key.Length - 1
                colKey.Add(keyPre & "Key" & i) : colNm.Add("並べ替え順" & i)
                colVal.Add(PI_Joken.Key(i))
            Next

            For i As Integer = 0 To PI_Joken.GokeiOn.Length - 1
                colKey.Add(keyPre & "GokeiOn" & i) : colNm.Add("合計行表示" & i)
                If PI_Joken.GokeiOn(i) = True Then
                    colVal.Add("1")
                Else
                    colVal.Add("0")
                End If
            Next
            ' Enums reach the String list by implicit conversion, which yields their numeric
            ' value, and SetUserJoken converts that number back.
            colKey.Add(keyPre & "SyukeiGokei") : colNm.Add("集計タイプ")
            colVal.Add(PI_Joken.SyukeiGokei)

            colKey.Add(keyPre & "LineCount") : colNm.Add("出力形式")
            colVal.Add(PI_Joken.LineCount.ToString)
            colKey.Add(keyPre & "ZeiKomi") : colNm.Add("税込み")
            If PI_Joken.ZeiKomi = True Then
                colVal.Add("1")
            Else
                colVal.Add("0")
            End If
            colKey.Add(keyPre & "ZeiSyutuHou") : colNm.Add("請求時一括税出力法")
            colVal.Add(PI_Joken.ZeiSyutuHou)
            colKey.Add(keyPre & "HenkState") : colNm.Add("返却状況")
            colVal.Add(CInt(PI_Joken.HenkState).ToString)

            '印刷項目（見出し1行目）
            colKey.Add(keyPre & "Hyoji_1") : colNm.Add("表示項目１行目")
            ' Only the IDs are stored, each followed by a comma. The cells 得意先ｺｰﾄﾞ, an empty
            ' placeholder and 伝票No give 得意先ｺｰﾄﾞ,,伝票No, with a comma at the end. An empty list
            ' gives the empty string.
            Dim hyojiVal As String = ""
            For i As Integer = 0 To PI_Joken.Hyoji_1.Count - 1
                hyojiVal &= PI_Joken.Hyoji_1.Item(i).ID & ","
            Next
            colVal.Add(hyojiVal)

            '印刷項目（見出し2行目）
            colKey.Add(keyPre & "Hyoji_2") : colNm.Add("表示項目２行目")
            hyojiVal = ""
            For i As Integer = 0 To PI_Joken.Hyoji_2.Count - 1
                hyojiVal &= PI_Joken.Hyoji_2.Item(i).ID & ","
            Next
            colVal.Add(hyojiVal)

            colKey.Add(keyPre & "DenNoFr") : colNm.Add("伝票NoFrom") : colVal.Add(PI_Joken.DenNoFr)
            colKey.Add(keyPre & "DenNoTo") : colNm.Add("伝票NoTo") : colVal.Add(PI_Joken.DenNoTo)
            colKey.Add(keyPre & "KeijoOn") : colNm.Add("売上計上ON")
            If PI_Joken.KeijoOn = True Then
                colVal.Add("1")
            Else
                colVal.Add("0")
            End If

            colKey.Add(keyPre & "KeijoOff") : colNm.Add("売上計上OFF")
            If PI_Joken.KeijoOff = True Then
                colVal.Add("1")
            Else
                colVal.Add("0")
            End If

            colKey.Add(keyPre & "Hd_KenpinSumi") : colNm.Add("ヘッダ検品済")
            If PI_Joken.Hd_KenpinSumi = True Then
                colVal.Add("1")
            Else
                colVal.Add("0")
            End If

            colKey.Add(keyPre & "Hd_KenpinMi") : colNm.Add("ヘッダ検品未")
            If PI_Joken.Hd_KenpinMi = True Then
                colVal.Add("1")
            Else
                colVal.Add("0")
            End If

            colKey.Add(keyPre & "JigyouCd") : colNm.Add("事業所") : colVal.Add(PI_Joken.JigyouCd)
            colKey.Add(keyPre & "BukaCd") : colNm.Add("部課") : colVal.Add(PI_Joken.BukaCd)
            colKey.Add(keyPre & "TanCd") : colNm.Add("担当者") : colVal.Add(PI_Joken.TanCd)
            colKey.Add(keyPre & "TokskCd") : colNm.Add("得意先") : colVal.Add(PI_Joken.TokskCd)
            colKey.Add(keyPre & "NounyuCd") : colNm.Add("納入先") : colVal.Add(PI_Joken.NounyuCd)
            colKey.Add(keyPre & "SimeYmd") : colNm.Add("請求締日") : colVal.Add(PI_Joken.SimeYmd)
            colKey.Add(keyPre & "HaitKbn") : colNm.Add("配達区分コード") : colVal.Add(PI_Joken.HaitKbn)
            colKey.Add(keyPre & "HenkKbn") : colNm.Add("返却区分コード") : colVal.Add(PI_Joken.HenkKbn)
            colKey.Add(keyPre & "SiharaiCd") : colNm.Add("支払方法コード") : colVal.Add(PI_Joken.SiharaiCd)
            colKey.Add(keyPre & "MokutekiCd") : colNm.Add("使用目的コード") : colVal.Add(PI_Joken.MokutekiCd)
            colKey.Add(keyPre & "Gotantou_Like") : colNm.Add("先方担当者") : colVal.Add(PI_Joken.Gotantou_Like)
            colKey.Add(keyPre & "TokskTno_Like") : colNm.Add("先方注文No") : colVal.Add(PI_Joken.TokskTno_Like)
            colKey.Add(keyPre & "TikuCd") : colNm.Add("地区") : colVal.Add(PI_Joken.TikuCd)

            colKey.Add(keyPre & "Kenmei_Like") : colNm.Add("件名") : colVal.Add(PI_Joken.Kenmei_Like)
            colKey.Add(keyPre & "Tekiyou_Like") : colNm.Add("摘要") : colVal.Add(PI_Joken.Tekiyou_Like)
            colKey.Add(keyPre & "Memo_Like") : colNm.Add("メモ") : colVal.Add(PI_Joken.Memo_Like)
            colKey.Add(keyPre & "Torihiki") : colNm.Add("取引対象") : colVal.Add(PI_Joken.Torihiki)
            colKey.Add(keyPre & "InpmanCd") : colNm.Add("入力者") : colVal.Add(PI_Joken.InpmanCd)
            colKey.Add(keyPre & "ChgYmdFr") : colNm.Add("更新日From") : colVal.Add(PI_Joken.ChgYmdFr)
            colKey.Add(keyPre & "ChgYmdTo") : colNm.Add("更新日To") : colVal.Add(PI_Joken.ChgYmdTo)
            colKey.Add(keyPre & "DenkuCd") : colNm.Add("伝区") : colVal.Add(PI_Joken.DenkuCd)
            colKey.Add(keyPre & "SoukoCd") : colNm.Add("倉庫") : colVal.Add(PI_Joken.SoukoCd)
            colKey.Add(keyPre & "JyuNoFr") : colNm.Add("受注NoFrom") : colVal.Add(PI_Joken.JyuNoFr)
            colKey.Add(keyPre & "JyuNoTo") : colNm.Add("受注NoTo") : colVal.Add(PI_Joken.JyuNoTo)
            colKey.Add(keyPre & "HinCdFr") : colNm.Add("商品From") : colVal.Add(PI_Joken.HinCdFr)
            colKey.Add(keyPre & "HinCdTo") : colNm.Add("商品To") : colVal.Add(PI_Joken.HinCdTo)
            colKey.Add(keyPre & "Hinmei_Like") : colNm.Add("品名") : colVal.Add(PI_Joken.Hinmei_Like)
            colKey.Add(keyPre & "HinNm2_Like") : colNm.Add("規格・型番") : colVal.Add(PI_Joken.HinNm2_Like)
            colKey.Add(keyPre & "Hinmei_Like") : colNm.Add("品名") : colVal.Add(PI_Joken.Hinmei_Like)
            colKey.Add(keyPre & "HinSyuCd") : colNm.Add("商品種別") : colVal.Add(PI_Joken.HinSyuCd)
            colKey.Add(keyPre & "KazeiCd") : colNm.Add("課税区分") : colVal.Add(PI_Joken.KazeiCd)
            colKey.Add(keyPre & "SurFr") : colNm.Add("数量From") : colVal.Add(PI_Joken.SurFr)
            colKey.Add(keyPre & "SurTo") : colNm.Add("数量To") : colVal.Add(PI_Joken.SurTo)
            colKey.Add(keyPre & "TankaFr") : colNm.Add("単価From") : colVal.Add(PI_Joken.TankaFr)
            colKey.Add(keyPre & "TankaTo") : colNm.Add("単価To") : colVal.Add(PI_Joken.TankaTo)
            colKey.Add(keyPre & "KinFr") : colNm.Add("金額From") : colVal.Add(PI_Joken.KinFr)
            colKey.Add(keyPre & "KinTo") : colNm.Add("金額To") : colVal.Add(PI_Joken.KinTo)
            colKey.Add(keyPre & "SirskCd") : colNm.Add("仕入先") : colVal.Add(PI_Joken.SirskCd)
            colKey.Add(keyPre & "Bikou_Like") : colNm.Add("備考") : colVal.Add(PI_Joken.Bikou_Like)
            colKey.Add(keyPre & "Mark") : colNm.Add("マーク") : colVal.Add(PI_Joken.Mark)
            colKey.Add(keyPre & "Kosei") : colNm.Add("構成品") : colVal.Add(PI_Joken.Kosei)

            colKey.Add(keyPre & "Bd_KenpinSumi") : colNm.Add("明細検品済")
            If PI_Joken.Bd_KenpinSumi = True Then
                colVal.Add("1")
            Else
                colVal.Add("0")
            End If

            colKey.Add(keyPre & "Bd_KenpinMi") : colNm.Add("明細検品未")
            If PI_Joken.Bd_KenpinMi = True Then
                colVal.Add("1")
            Else
                colVal.Add("0")
            End If

            colKey.Add(keyPre & "TokskKbn1") : colNm.Add("得意先区分１") : colVal.Add(PI_Joken.TokskKbn1)
            colKey.Add(keyPre & "TokskKbn2") : colNm.Add("得意先区分２") : colVal.Add(PI_Joken.TokskKbn2)
            colKey.Add(keyPre & "TokskKbn3") : colNm.Add("得意先区分３") : colVal.Add(PI_Joken.TokskKbn3)
            colKey.Add(keyPre & "TokskKbn4") : colNm.Add("得意先区分４") : colVal.Add(PI_Joken.TokskKbn4)
            colKey.Add(keyPre & "TokskKbn5") : colNm.Add("得意先区分５") : colVal.Add(PI_Joken.TokskKbn5)
            colKey.Add(keyPre & "TokskBnrCd") : colNm.Add("得意先分類") : colVal.Add(PI_Joken.TokskBnrCd)
            colKey.Add(keyPre & "TokskSime") : colNm.Add("得意先締日") : colVal.Add(PI_Joken.TokskSime)
            colKey.Add(keyPre & "NyukinGrpKbn") : colNm.Add("入金グループ") : colVal.Add(PI_Joken.NyukinGrpKbn)
            colKey.Add(keyPre & "TokJigyouCd") : colNm.Add("得意先事業所") : colVal.Add(PI_Joken.TokJigyouCd)
            colKey.Add(keyPre & "TokBukaCd") : colNm.Add("得意先部課") : colVal.Add(PI_Joken.TokBukaCd)
            colKey.Add(keyPre & "TokTanCd") : colNm.Add("得意先担当者") : colVal.Add(PI_Joken.TokTanCd)
            colKey.Add(keyPre & "HinKbn1") : colNm.Add("商品区分１") : colVal.Add(PI_Joken.HinKbn1)
            colKey.Add(keyPre & "HinKbn2") : colNm.Add("商品区分２") : colVal.Add(PI_Joken.HinKbn2)
            colKey.Add(keyPre & "HinKbn3") : colNm.Add("商品区分３") : colVal.Add(PI_Joken.HinKbn3)
            colKey.Add(keyPre & "HinKbn4") : colNm.Add("商品区分４") : colVal.Add(PI_Joken.HinKbn4)
            colKey.Add(keyPre & "HinKbn5") : colNm.Add("商品区分５") : colVal.Add(PI_Joken.HinKbn5)
            colKey.Add(keyPre & "HinBnrCd1") : colNm.Add("商品分類１") : colVal.Add(PI_Joken.HinBnrCd1)
            colKey.Add(keyPre & "HinBnrCd2") : colNm.Add("商品分類２") : colVal.Add(PI_Joken.HinBnrCd2)
            colKey.Add(keyPre & "HinBnrCd3") : colNm.Add("商品分類３") : colVal.Add(PI_Joken.HinBnrCd3)

            colKey.Add(keyPre & "KaiPage") : colNm.Add("並べ替え1改ﾍﾟｰｼﾞ")
            If PI_Joken.KaiPage = True Then
                colVal.Add("1")
            Else
                colVal.Add("0")
            End If
            colKey.Add(keyPre & "DesignSheetNm") : colNm.Add("デザインシート名") : colVal.Add(PI_Joken.DesignSheetNm)

            ' Each field is written with an UPDATE first, and jub receives the affected row count.
            ' When the UPDATE succeeds but does not report exactly one row, the field is inserted
            ' as a new row. A failed UPDATE or INSERT ends the save with -255. The date columns
            ' take the value returned by gcnnMain.GetSvrTime(False).
            For i As Integer = 0 To colKey.Count - 1
                psb.Length = 0
                psb.AppendLine("UPDATE C15_UNYO SET ")
                psb.AppendLine(" KEY_NM = '" & colNm(i) & "', ")
                psb.AppendLine(" UNYO_VAL = N'" & Replace(colVal(i), "'", "''") & "', ")
                psb.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "', ")
                psb.AppendLine(" INPMAN = '" & gstrInpMan & "', ")
                psb.AppendLine(" CNTER = CNTER+1 ")
                psb.AppendLine("WHERE ")
                psb.AppendLine(" UNYO_KEY = '" & colKey(i) & "' AND ")
                psb.AppendLine(" TAN_CD = '' AND ")
                psb.AppendLine(" PG_ID = 'LU01' AND ")
                psb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

                retUpd = gcnnMain.RunSql(psb.ToString, jub)
                If retUpd = Com01Def.Com01Err.Ok And jub <> 1 Then
                    psb.Length = 0
                    psb.AppendLine("INSERT INTO C15_UNYO ")
                    psb.AppendLine("(")
                    psb.AppendLine(" KAISYA_CD, PG_ID, ")
                    psb.AppendLine(" UNYO_KEY, ")
                    psb.AppendLine(" KEY_NM, ")
                    psb.AppendLine(" UNYO_VAL, ")
                    psb.AppendLine(" TRK_YMD , ")
                    psb.AppendLine(" MNT_YMD , ")
                    psb.AppendLine(" INPMAN ")
                    psb.AppendLine(") VALUES ( ")
                    psb.AppendLine("'" & gstrKaiCd & "', 'LU01', ")
                    psb.AppendLine("'" & colKey(i) & "', ")
                    psb.AppendLine("'" & colNm(i) & "', ")
                    psb.AppendLine("N'" & Replace(colVal(i), "'", "''") & "', ")
                    psb.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    psb.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                    psb.AppendLine("'" & gstrInpMan & "' ")
                    psb.AppendLine(")")
                    Dim insCnt As Integer = 0
                    retUpd = gcnnMain.RunSql(psb.ToString, insCnt)
                    If retUpd <> Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                        Exit Try
                    End If

                ElseIf retUpd <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    Exit Try
                End If
            Next

            '正常終了
            SaveUserJoken = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                            .GetFrame(0).GetMethod.Name
            End With
        End Try

    End Function

    ''' <summary>
    ''' Loads the saved condition PI_JokenNm into m_Joken. Returns 0 when loaded, and 15 when
    ''' ReadUserJoken reports 15, with m_Joken reset to defaults. Otherwise it returns -255 with a
    ''' message, including when GetJokenNo reports 15, which the message reports as a deleted
    ''' condition.
    ''' </summary>
    Public Function SetUserJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim JokenNo As Integer = 0
        Dim jub As Integer
        Dim ds As DataSet = Nothing
        Dim dt As DataTable
        Dim dr As DataRow
        Dim JokenKeyPre As String

        SetUserJoken = -255

        Try
            PO_ErrMsg = ""

            jub = FK12_Joken.GetJokenNo(PI_JokenNm, JokenNo, PO_ErrMsg)
            If jub < 0 Then
                Exit Try
            ElseIf jub = 15 Then
                PO_ErrMsg = "指定した条件は削除されています"
                Exit Try
            End If

            JokenKeyPre = "Joken" & JokenNo & "_"

            '--------------------------------------------------------------------------
            '保存されたデータを取得
            ds = New DataSet
            jub = FK12_Joken.ReadUserJoken(JokenKeyPre, ds, PO_ErrMsg)
            If jub < 0 Then
                Exit Try
            ElseIf jub = 15 Then
                '条件初期化
                m_Joken.Initialize()
                SetUserJoken = 15
                Exit Try
            End If

            dt = ds.Tables(0)
            ' Setting UNYO_KEY as the primary key lets Rows.Find look up each field by its full
            ' key. Duplicate keys among the read rows would make this assignment throw.
            dt.PrimaryKey = New DataColumn() {dt.Columns("UNYO_KEY")}

            '--------------------------------------------------------------------------
            '条件設定
            With m_Joken
                ' Starting from Initialize means a field whose row is missing keeps its default,
                ' and the Hyoji lists start empty before AddHyoji refills them.
                .Initialize()

                '条件名
                dr = dt.Rows.Find(JokenKeyPre & "JokenNm")
                If dr IsNot Nothing Then
                    .JokenNm = dr.Item("UNYO_VAL")
                End If

                For i As Integer = 1 To .Key.Length - 1
                    dr = dt.Rows.Find(JokenKeyPre & "Key" & i)
                    If dr IsNot Nothing Then
                        .Key(i) = dr.Item("UNYO_VAL")
                    End If
                Next
                For i As Integer = 0 To .GokeiOn.Length - 1
                    dr = dt.Rows.Find(JokenKeyPre & "GokeiOn" & i)
                    If dr IsNot Nothing Then
                        ' A flag is True only for the exact text 1; anything else reads as False.
                        If CStr(dr.Item("UNYO_VAL")) = "1" Then
                            .GokeiOn(i) = True
                        Else
                            .GokeiOn(i) = False
                        End If
                    End If
                Next
                dr = dt.Rows.Find(JokenKeyPre & "SyukeiGokei")
                If dr IsNot Nothing Then
                    ' Numeric text is converted implicitly to the enum or Integer field. Text that
                    ' is not a number throws, and the Catch turns it into PO_ErrMsg.
                    .SyukeiGokei = dr.Item("UNYO_VAL")
                End If
                dr = dt.Rows.Find(JokenKeyPre & "LineCount")
                If dr IsNot Nothing Then
                    .LineCount = dr.Item("UNYO_VAL")
                End If
                dr = dt.Rows.Find(JokenKeyPre & "ZeiKomi")
                If dr IsNot Nothing Then
                    If CStr(dr.Item("UNYO_VAL")) = "1" Then
                        .ZeiKomi = True
                    Else
                        .ZeiKomi = False
                    End If
                End If
                dr = dt.Rows.Find(JokenKeyPre & "ZeiSyutuHou")
                If dr IsNot Nothing Then
                    .ZeiSyutuHou = dr.Item("UNYO_VAL")
                End If
                dr = dt.Rows.Find(JokenKeyPre & "HenkState")
                If dr IsNot Nothing Then
                    .HenkState = dr.Item("UNYO_VAL")
                End If

                '印刷項目（見出し1行目）
                dr = dt.Rows.Find(JokenKeyPre & "Hyoji_1")
                If dr IsNot Nothing Then
                    Dim cells() As String
                    ' Split keeps empty entries, and the loop stops only at an empty last entry,
                    ' the one left by the trailing comma. 商品ｺｰﾄﾞ,,品名, yields three cells with an
                    ' empty placeholder in the middle; the empty string yields none.
                    cells = CStr(dr.Item("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For i As Integer = 0 To cells.Length - 1
                        If i = cells.Length - 1 And cells(i) = "" Then
                            Exit For
                        Else
                            ' Each cell is rebuilt through MakeCellDef, so widths and SQL come
                            ' from the current definitions. An ID that MakeCellDef does not know
                            ' shows its message box.
                            .AddHyoji(1, MakeCellDef(cells(i)))
                        End If
                    Next
                End If

                '印刷項目（見出し2行目）
                dr = dt.Rows.Find(JokenKeyPre & "Hyoji_2")
                If dr IsNot Nothing Then
                    Dim cells() As String
                    cells = CStr(dr.Item("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For i As Integer = 0 To cells.Length - 1
                        If i = cells.Length - 1 And cells(i) = "" Then
                            Exit For
                        Else
                            .AddHyoji(2, MakeCellDef(cells(i)))
                        End If
                    Next
                End If

                dr = dt.Rows.Find(JokenKeyPre & "DenNoFr")
                If dr IsNot Nothing Then .DenNoFr = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "DenNoTo")
                If dr IsNot Nothing Then .DenNoTo = dr.Item("UNYO_VAL")

                dr = dt.Rows.Find(JokenKeyPre & "KeijoOn")
                If dr IsNot Nothing Then
                    If CStr(dr.Item("UNYO_VAL")) = "1" Then
                        .KeijoOn = True
                    Else
                        .KeijoOn = False
                    End If
                End If

                dr = dt.Rows.Find(JokenKeyPre & "KeijoOff")
                If dr IsNot Nothing Then
                    If CStr(dr.Item("UNYO_VAL")) = "1" Then
                        .KeijoOff = True
                    Else
                        .KeijoOff = False
                    End If
                End If

                dr = dt.Rows.Find(JokenKeyPre & "Hd_KenpinSumi")
                If dr IsNot Nothing Then
                    If CStr(dr.Item("UNYO_VAL")) = "1" Then
                        .Hd_KenpinSumi = True
                    Else
                        .Hd_KenpinSumi = False
                    End If
                End If

                dr = dt.Rows.Find(JokenKeyPre & "Hd_KenpinMi")
                If dr IsNot Nothing Then
                    If CStr(dr.Item("UNYO_VAL")) = "1" Then
                        .Hd_KenpinMi = True
                    Else
                        .Hd_KenpinMi = False
                    End If
                End If

                dr = dt.Rows.Find(JokenKeyPre & "JigyouCd")
                If dr IsNot Nothing Then .JigyouCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "BukaCd")
                If dr IsNot Nothing Then .BukaCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "TanCd")
                If dr IsNot Nothing Then .TanCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "TokskCd")
                If dr IsNot Nothing Then .TokskCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "NounyuCd")
                If dr IsNot Nothing Then .NounyuCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "SimeYmd")
                If dr IsNot Nothing Then .SimeYmd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "HaitKbn")
                If dr IsNot Nothing Then .HaitKbn = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "HenkKbn")
                If dr IsNot Nothing Then .HenkKbn = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "SiharaiCd")
                If dr IsNot Nothing Then .SiharaiCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "MokutekiCd")
                If dr IsNot Nothing Then .MokutekiCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "Gotantou_Like")
                If dr IsNot Nothing Then .Gotantou_Like = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "TokskTno_Like")
                If dr IsNot Nothing Then .TokskTno_Like = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "TikuCd")
                If dr IsNot Nothing Then .TikuCd = dr.Item("UNYO_VAL")

                dr = dt.Rows.Find(JokenKeyPre & "Kenmei_Like")
                If dr IsNot Nothing Then .Kenmei_Like = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "Tekiyou_Like")
                If dr IsNot Nothing Then .Tekiyou_Like = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "Memo_Like")
                If dr IsNot Nothing Then .Memo_Like = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "Torihiki")
                If dr IsNot Nothing Then .Torihiki = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "InpmanCd")
                If dr IsNot Nothing Then .InpmanCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "ChgYmdFr")
                If dr IsNot Nothing Then .ChgYmdFr = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "ChgYmdTo")
                If dr IsNot Nothing Then .ChgYmdTo = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "DenkuCd")
                If dr IsNot Nothing Then .DenkuCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "SoukoCd")
                If dr IsNot Nothing Then .SoukoCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "JyuNoFr")
                If dr IsNot Nothing Then .JyuNoFr = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "JyuNoTo")
                If dr IsNot Nothing Then .JyuNoTo = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "HinCdFr")
                If dr IsNot Nothing Then .HinCdFr = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "HinCdTo")
                If dr IsNot Nothing Then .HinCdTo = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "Hinmei_Like")
                If dr IsNot Nothing Then .Hinmei_Like = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "HinNm2_Like")
                If dr IsNot Nothing Then .HinNm2_Like = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "HinSyuCd")
                If dr IsNot Nothing Then .HinSyuCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "KazeiCd")
                If dr IsNot Nothing Then .KazeiCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "SurFr")
                If dr IsNot Nothing Then .SurFr = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "SurTo")
                If dr IsNot Nothing Then .SurTo = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "TankaFr")
                If dr IsNot Nothing Then .TankaFr = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "TankaTo")
                If dr IsNot Nothing Then .TankaTo = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "KinFr")
                If dr IsNot Nothing Then .KinFr = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "KinTo")
                If dr IsNot Nothing Then .KinTo = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "SirskCd")
                If dr IsNot Nothing Then .SirskCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "Bikou_Like")
                If dr IsNot Nothing Then .Bikou_Like = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "Mark")
                If dr IsNot Nothing Then .Mark = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "Kosei")
                If dr IsNot Nothing Then .Kosei = dr.Item("UNYO_VAL")

                dr = dt.Rows.Find(JokenKeyPre & "Bd_KenpinSumi")
                If dr IsNot Nothing Then
                    If CStr(dr.Item("UNYO_VAL")) = "1" Then
                        .Bd_KenpinSumi = True
                    Else
                        .Bd_KenpinSumi = False
                    End If
                End If

                dr = dt.Rows.Find(JokenKeyPre & "Bd_KenpinMi")
                If dr IsNot Nothing Then
                    If CStr(dr.Item("UNYO_VAL")) = "1" Then
                        .Bd_KenpinMi = True
                    Else
                        .Bd_KenpinMi = False
                    End If
                End If

                dr = dt.Rows.Find(JokenKeyPre & "TokskKbn1")
                If dr IsNot Nothing Then .TokskKbn1 = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "TokskKbn2")
                If dr IsNot Nothing Then .TokskKbn2 = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "TokskKbn3")
                If dr IsNot Nothing Then .TokskKbn3 = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "TokskKbn4")
                If dr IsNot Nothing Then .TokskKbn4 = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "TokskKbn5")
                If dr IsNot Nothing Then .TokskKbn5 = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "TokskBnrCd")
                If dr IsNot Nothing Then .TokskBnrCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "TokskSime")
                If dr IsNot Nothing Then .TokskSime = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "NyukinGrpKbn")
                If dr IsNot Nothing Then .NyukinGrpKbn = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "TokJigyouCd")
                If dr IsNot Nothing Then .TokJigyouCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "TokBukaCd")
                If dr IsNot Nothing Then .TokBukaCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "TokTanCd")
                If dr IsNot Nothing Then .TokTanCd = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "HinKbn1")
                If dr IsNot Nothing Then .HinKbn1 = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "HinKbn2")
                If dr IsNot Nothing Then .HinKbn2 = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "HinKbn3")
                If dr IsNot Nothing Then .HinKbn3 = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "HinKbn4")
                If dr IsNot Nothing Then .HinKbn4 = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "HinKbn5")
                If dr IsNot Nothing Then .HinKbn5 = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "HinBnrCd1")
                If dr IsNot Nothing Then .HinBnrCd1 = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "HinBnrCd2")
                If dr IsNot Nothing Then .HinBnrCd2 = dr.Item("UNYO_VAL")
                dr = dt.Rows.Find(JokenKeyPre & "HinBnrCd3")
                If dr IsNot Nothing Then .HinBnrCd3 = dr.Item("UNYO_VAL")

                dr = dt.Rows.Find(JokenKeyPre & "KaiPage")
                If dr IsNot Nothing Then
                    If CStr(dr.Item("UNYO_VAL")) = "1" Then
                        .KaiPage = True
                    Else
                        .KaiPage = False
                    End If
                End If

                dr = dt.Rows.Find(JokenKeyPre & "DesignSheetNm")
                If dr IsNot Nothing Then .DesignSheetNm = dr.Item("UNYO_VAL")
            End With

            '正常終了
            SetUserJoken = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                            .GetFrame(0).GetMethod.Name
            End With
        Finally
            ' ds is disposed whether the load succeeded or not; exceptions from Dispose are
            ' swallowed.
            Try
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try

        End Try

    End Function

    ''' <summary>
    ''' Maps an item ID to a CellDef. JpnNm starts as the ID, and a few items override it. fieldSQL
    ''' is the SELECT text GetData adds, and fieldNm is the result column the cell reads. Items
    ''' whose values GetData always selects leave fieldSQL empty.
    ''' </summary>
    Public Function MakeCellDef(PI_KoumokuID As String) As CellDef
        Dim outDef As New CellDef

        outDef.Initialize()
        outDef.ID = PI_KoumokuID
        outDef.JpnNm = PI_KoumokuID
        '(但し複数の項目が同じ見出しを使用する場合、通常は先に選択された項目の見出し表示名を使用する)
        Select Case PI_KoumokuID
            Case "伝票No"
                outDef.fieldSQL = "H.DEN_NO"
                outDef.fieldNm = "DEN_NO"
                outDef.cellType = enmCellType.RightTxt
                outDef.cellWidth = 70
            ' GENKAKE_FL 2 is shown as 現金 and every other value as 掛, under the alias GENKAKE_NM.
            Case "現掛区分"
                '「掛」or「現金」で出力する
                outDef.fieldSQL = "(CASE H.GENKAKE_FL "
                outDef.fieldSQL &= "WHEN 2 THEN '現金' "
                outDef.fieldSQL &= "ELSE '掛' END) AS  GENKAKE_NM"
                outDef.fieldNm = "GENKAKE_NM"
                outDef.cellWidth = 80
            Case "売上日"
                outDef.fieldSQL = "H.DEN_YMD"
                outDef.fieldNm = "DEN_YMD"
                outDef.cellWidth = 84
                outDef.format = enmOutFormat.day
            Case "請求締日"
                outDef.fieldSQL = "H.SIME_YMD"
                outDef.fieldNm = "SIME_YMD"
                outDef.cellWidth = 84
                outDef.format = enmOutFormat.day
            Case "計上"
                outDef.fieldSQL = "(CASE H.KEIJO_FL WHEN 1 THEN '計上' ELSE '未計上' END) AS  KEIJO_NM"
                outDef.fieldNm = "KEIJO_NM"
                outDef.cellWidth = 40
            Case "得意先ｺｰﾄﾞ"
                outDef.fieldSQL = "H.TOKSK_CD"
                outDef.fieldNm = "TOKSK_CD"
                outDef.cellWidth = 110
            Case "得意先略名"
                outDef.fieldSQL = "TK.TOKSK_RM"
                outDef.fieldNm = "TOKSK_RM"
                outDef.cellWidth = 150
            Case "得意先名１"
                outDef.fieldSQL = "H.TOKSK_NM1"
                outDef.fieldNm = "TOKSK_NM1"
                outDef.cellWidth = 180
            Case "得意先名２"
                outDef.fieldSQL = "H.TOKSK_NM2"
                outDef.fieldNm = "TOKSK_NM2"
                outDef.cellWidth = 100
            Case "得意先TEL"
                outDef.fieldSQL = "ISNULL(TK.TELNO, '') AS TOKSK_TELNO"
                outDef.fieldNm = "TOKSK_TELNO"
                outDef.cellWidth = 100
            Case "担当者ｺｰﾄﾞ"
                outDef.fieldSQL = "H.TAN_CD"
                outDef.fieldNm = "TAN_CD"
                outDef.cellWidth = 40
            Case "担当者名"
                outDef.fieldSQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                outDef.fieldNm = "TAN_RM"
                outDef.cellWidth = 90
            Case "事業所ｺｰﾄﾞ"
                outDef.fieldSQL = "H.JIGYOU_CD"
                outDef.fieldNm = "JIGYOU_CD"
                outDef.cellWidth = 40
            Case "事業所略名"
                outDef.fieldSQL = "ISNULL(JG.JIGYOU_RM, ' ') AS JIGYOU_RM"
                outDef.fieldNm = "JIGYOU_RM"
                outDef.cellWidth = 80
            Case "納入先名１"
                outDef.fieldSQL = "H.NOUNYU_NM1"
                outDef.fieldNm = "NOUNYU_NM1"
                outDef.cellWidth = 180
            Case "納入先名２"
                outDef.fieldSQL = "H.NOUNYU_NM2"
                outDef.fieldNm = "NOUNYU_NM2"
                outDef.cellWidth = 100
            Case "納入先〒"
                outDef.fieldSQL = "H.POST_NO"
                outDef.fieldNm = "POST_NO"
                outDef.cellWidth = 80
            Case "納入先住所１"
                outDef.fieldSQL = "H.ADR1"
                outDef.fieldNm = "ADR1"
                outDef.cellWidth = 180
            Case "納入先住所２"
                outDef.fieldSQL = "H.ADR2"
                outDef.fieldNm = "ADR2"
                outDef.cellWidth = 100
            Case "納入先TEL"
                outDef.fieldSQL = "H.TELNO"
                outDef.fieldNm = "TELNO"
                outDef.cellWidth = 100
            Case "開始日"
                outDef.fieldSQL = "H.START_YMD"
                outDef.fieldNm = "START_YMD"
                outDef.format = enmOutFormat.day
                outDef.cellWidth = 84
            Case "終了日"
                outDef.fieldSQL = "H.KIKAN_END_YMD"
                outDef.fieldNm = "KIKAN_END_YMD"
                outDef.format = enmOutFormat.day
                outDef.cellWidth = 84
            Case "納品日"
                outDef.fieldSQL = "H.HAIT_YMD"
                outDef.fieldNm = "HAIT_YMD"
                outDef.cellWidth = 84
                outDef.format = enmOutFormat.day
            Case "配達時刻"
                outDef.fieldSQL = "H.HAIT_TIME"
                outDef.fieldNm = "HAIT_TIME"
                outDef.cellWidth = 60
            Case "配達区分"
                outDef.JpnNm = "配区"
                outDef.fieldSQL = "IsNull(HaitKB.HAIHEN_NM, '') AS HAIT_KBN_NM"
                outDef.fieldNm = "HAIT_KBN_NM"
                outDef.cellWidth = 54
            Case "返却日"
                outDef.fieldSQL = "H.END_YMD"
                outDef.fieldNm = "END_YMD"
                outDef.cellWidth = 84
                outDef.format = enmOutFormat.day
            Case "返却時刻"
                outDef.fieldSQL = "H.HENK_TIME"
                outDef.fieldNm = "HENK_TIME"
                outDef.cellWidth = 60
            Case "返却区分"
                outDef.JpnNm = "返区"
                outDef.fieldSQL = "IsNull(HenkKB.HAIHEN_NM, '') AS HENK_KBN_NM"
                outDef.fieldNm = "HENK_KBN_NM"
                outDef.cellWidth = 54
            Case "期間"
                outDef.fieldSQL = "H.KIKAN"
                outDef.fieldNm = "KIKAN"
                outDef.cellWidth = 80
            Case "地区名"
                outDef.fieldSQL = "ISNULL(TI.TIKU_NM, ' ') AS TIKU_NM"
                outDef.fieldNm = "TIKU_NM"
                outDef.cellWidth = 80
            Case "先方担当者"
                outDef.fieldSQL = "H.GOTANTOU"
                outDef.fieldNm = "GOTANTOU"
                outDef.cellWidth = 150
            Case "先方注文No"
                outDef.fieldSQL = "H.TOKSK_TNO"
                outDef.fieldNm = "TOKSK_TNO"
                outDef.cellWidth = 150
            Case "摘要１"
                outDef.fieldSQL = "H.TEKI_NM1"
                outDef.fieldNm = "TEKI_NM1"
                outDef.cellWidth = 150
            Case "摘要２"
                outDef.fieldSQL = "H.TEKI_NM2"
                outDef.fieldNm = "TEKI_NM2"
                outDef.cellWidth = 150
            Case "件名"
                outDef.fieldSQL = "H.KENMEI"
                outDef.fieldNm = "KENMEI"
                outDef.cellWidth = 150
            Case "メモ"
                outDef.fieldSQL = "H.MEMO"
                outDef.fieldNm = "MEMO"
                outDef.cellWidth = 150
            Case "支払方法"
                outDef.JpnNm = "支払方法"
                outDef.fieldSQL = "IsNull(M70.SIHARAI_NM, '') AS SIHARAI_NM"
                outDef.fieldNm = "SIHARAI_NM"
                outDef.cellWidth = 80
            Case "使用目的"
                outDef.JpnNm = "使用目的"
                outDef.fieldSQL = "IsNull(M71.MOKUTEKI_NM, '') AS MOKUTEKI_NM"
                outDef.fieldNm = "MOKUTEKI_NM"
                outDef.cellWidth = 80
            Case "検品"
                outDef.fieldSQL = "(CASE H.SYUKKA_KENPIN_FL WHEN 2 THEN '済' ELSE '未' END) AS HD_KENPIN_NM"
                outDef.fieldNm = "HD_KENPIN_NM"
                outDef.cellWidth = 80
            Case "インポート"
                outDef.fieldSQL = "(CASE H.IMPORT_FL WHEN 1 THEN '伝票インポート' ELSE '' END) AS IMPORT"
                outDef.fieldNm = "IMPORT"
                outDef.cellWidth = 100
            Case "受注No"
                outDef.fieldSQL = "B.JYU_NO"
                outDef.fieldNm = "JYU_NO"
                outDef.cellType = enmCellType.RightTxt
                outDef.cellWidth = 70
            Case "行No"
                outDef.fieldSQL = "B.LINE_NO"
                outDef.fieldNm = "LINE_NO"
                outDef.cellType = enmCellType.RightTxt
                outDef.cellWidth = 54
            Case "伝区"
                outDef.fieldSQL = "DN.DENKU_RM"
                outDef.fieldNm = "DENKU_RM"
                outDef.cellWidth = 54
            Case "商品ｺｰﾄﾞ"
                outDef.fieldSQL = "B.HIN_CD"
                outDef.fieldNm = "HIN_CD"
                outDef.cellWidth = 110
            Case "品名"
                outDef.fieldSQL = "B.HIN_NM1"
                outDef.fieldNm = "HIN_NM1"
                outDef.cellWidth = 150

            Case "型番・規格"
                ' The heading for 型番・規格 comes from FK01.gstrKIKAKU_TITLE, not from the ID.
                outDef.JpnNm = FK01.gstrKIKAKU_TITLE
                outDef.fieldSQL = "B.KIKAKU"
                outDef.fieldNm = "KIKAKU"
                outDef.cellWidth = 100
            Case "倉庫"
                outDef.fieldSQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM"
                outDef.fieldNm = "SOUKO_RM"
                outDef.cellWidth = 80
            ' Both IDs give the same cell apart from ID and heading, reading the always-selected
            ' SUR column.
            Case "数量", "貸出数量"
                outDef.fieldSQL = ""
                outDef.fieldNm = "SUR"
                outDef.cellType = enmCellType.Sur
                outDef.cellWidth = 85
            Case "単位"
                outDef.fieldSQL = "B.TANI_NM"
                outDef.fieldNm = "TANI_NM"
                outDef.cellWidth = 60
            Case "単価"
                outDef.fieldSQL = "B.TANKA"
                outDef.fieldNm = "TANKA"
                outDef.cellType = enmCellType.Tnk
                outDef.cellWidth = 85
            Case "原単価"
                outDef.fieldSQL = "B.GENTANKA"
                outDef.fieldNm = "GENTANKA"
                outDef.cellType = enmCellType.Tnk
                outDef.cellWidth = 85
            Case "原価"
                ' 原価 reads GEN_ZEIOFF, which GetData always selects.
                outDef.fieldNm = "GEN_ZEIOFF"
                outDef.fieldSQL = ""
                outDef.cellType = enmCellType.Kin
                outDef.cellWidth = 85
            Case "種別"
                outDef.fieldSQL = "ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM"
                outDef.fieldNm = "HIN_SYU_RM"
                outDef.cellWidth = 60
            Case "金額"
                outDef.fieldSQL = ""
                outDef.fieldNm = "KIN"
                outDef.cellType = enmCellType.Kin
                outDef.cellWidth = 110
            Case "仕入先"
                outDef.fieldSQL = "ISNULL(SK.SIRSK_RM, ' ') AS SIRSK_RM"
                outDef.fieldNm = "SIRSK_RM"
                outDef.cellWidth = 150
            Case "備考"
                outDef.fieldSQL = "B.BIKOU"
                outDef.fieldNm = "BIKOU"
                outDef.cellWidth = 150
            Case "備考２"
                outDef.fieldSQL = "B.BIKOU2"
                outDef.fieldNm = "BIKOU2"
                outDef.cellWidth = 150
            Case "ﾏｰｸ"
                outDef.fieldSQL = "(CASE B.CHECK_MK WHEN 1 THEN '○' "
                outDef.fieldSQL &= "ELSE '' END) AS CHECK_MK"
                outDef.fieldNm = "CHECK_MK"
                outDef.cellWidth = 60
            Case "税区分"
                outDef.fieldSQL = "ISNULL(KZ.KAZEI_RM, ' ') AS KAZEI_RM"
                outDef.fieldNm = "KAZEI_RM"
                outDef.cellWidth = 80
            Case "税率"
                outDef.fieldSQL = "B.ZEIRIT"
                outDef.fieldNm = "ZEIRIT"
                outDef.cellWidth = 60
            Case "明細検品"
                outDef.fieldSQL = "(CASE B.MEI_SYUKKA_KENPIN_FL WHEN 2 THEN '済'"
                outDef.fieldSQL &= "WHEN 1 THEN '未' ELSE '不要' END) AS  MEI_KENPIN_NM"
                outDef.fieldNm = "MEI_KENPIN_NM"
                outDef.cellWidth = 80
            Case "粗利"
                '粗利と、粗利額は計算して求める
                outDef.fieldSQL = ""
                outDef.fieldNm = "ARARI"
                outDef.cellType = enmCellType.Kin
                outDef.cellWidth = 100
            Case "返却残"
                outDef.fieldSQL = ""
                outDef.fieldNm = "ZAN_SUR"
                outDef.cellType = enmCellType.Sur
                outDef.cellWidth = 100
            Case "更新日"
                ' CONVERT style 111 formats the date as yyyy/mm/dd.
                outDef.fieldSQL = "CONVERT(VARCHAR,B.CHG_YMD,111) AS CHG_YMD"
                outDef.fieldNm = "CHG_YMD"
                outDef.cellWidth = 84
            Case "請求先ｺｰﾄﾞ"
                outDef.fieldSQL = "H.SEQSK_CD"
                outDef.fieldNm = "SEQSK_CD"
                outDef.cellWidth = 110
            Case "請求先略名"
                outDef.fieldSQL = "ISNULL(SEQ.TOKSK_RM, ' ') AS SEQSK_RM"
                outDef.fieldNm = "SEQSK_RM"
                outDef.cellWidth = 150
            Case "請求先名１"
                outDef.fieldSQL = "ISNULL(SEQ.TOKSK_NM1, ' ') AS SEQSK_NM1"
                outDef.fieldNm = "SEQSK_NM1"
                outDef.cellWidth = 180
            Case "請求先名２"
                outDef.fieldSQL = "ISNULL(SEQ.TOKSK_NM2, ' ') AS SEQSK_NM2"
                outDef.fieldNm = "SEQSK_NM2"
                outDef.cellWidth = 100
            Case "入金ｸﾞﾙｰﾌﾟ"
                outDef.fieldSQL = "ISNULL(TK.NYUKIN_GRP_KBN, ' ') AS NYUKIN_GRP_KBN"
                outDef.fieldNm = "NYUKIN_GRP_KBN"
                outDef.cellWidth = 150

            ' The three classification headings come from FK01's titles, the same texts that
            ' SetSortDef and SetSortCombo use as sort keys.
            Case "商品分類１名"
                outDef.JpnNm = FK01.gstrHIN_BNR1
                outDef.fieldSQL = "ISNULL(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1"
                outDef.fieldNm = "HIN_BNR_NM1"
                outDef.cellWidth = 90
            Case "商品分類２名"
                outDef.JpnNm = FK01.gstrHIN_BNR2
                outDef.fieldSQL = "ISNULL(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2"
                outDef.fieldNm = "HIN_BNR_NM2"
                outDef.cellWidth = 90
            Case "商品分類３名"
                outDef.JpnNm = FK01.gstrHIN_BNR3
                outDef.fieldSQL = "ISNULL(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3"
                outDef.fieldNm = "HIN_BNR_NM3"
                outDef.cellWidth = 90
            ' An empty ID is a placeholder that keeps a column position. Its heading is a
            ' full-width space, and it selects nothing.
            Case ""
                outDef.JpnNm = "　"
            ' An unknown ID shows a message box and still returns the default cell, with the ID as
            ' its heading and no SQL or field name.
            Case Else
                MessageBox.Show(PI_KoumokuID & "は定義されていません")
        End Select

        Return outDef
    End Function

    ''' <summary>
    ''' Resets m_Joken and fills it with one of the named presets. Each preset sets the name, design
    ''' sheet and keys, and applies the login JigyouCd when gunyKNSK_INIT_JIGYOU is LoginJigyou. It
    ''' then either adds display cells or switches to an aggregate mode. An unknown name returns
    ''' -255 with a message and leaves m_Joken at its Initialize defaults.
    ''' </summary>
    Public Function SetDefaultJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer

        SetDefaultJoken = -255

        Try
            PO_ErrMsg = ""

            '条件クリア
            m_Joken.Initialize()

            Select Case PI_JokenNm
                Case "得意先別売上明細表(２行形式)"
                    With m_Joken
                        .JokenNm = "得意先別売上明細表(２行形式)"
                        .DesignSheetNm = "得意先別売上明細表２"
                        .Key(1) = "得意先"
                        .Key(2) = "伝票No"
                        .Key(3) = ""
                        .LineCount = 2
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        '得意先毎売上明細表(２行形式)の設定
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        ' Two-row presets add cells in row-1/row-2 pairs. Hyoji_1 and Hyoji_2
                        ' therefore end with equal lengths, and each pair shares one pt.X, as
                        ' GetData's paired trimming expects.
                        .AddHyoji(2, MakeCellDef("得意先略名"))

                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(2, MakeCellDef("売上日"))

                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("受注No"))

                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))

                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))

                        .AddHyoji(1, MakeCellDef("納品日"))
                        .AddHyoji(2, MakeCellDef("型番・規格"))

                        .AddHyoji(1, MakeCellDef("開始日"))
                        .AddHyoji(2, MakeCellDef("返却日"))

                        .AddHyoji(1, MakeCellDef("配達区分"))
                        .AddHyoji(2, MakeCellDef("返却区分"))

                        .AddHyoji(1, MakeCellDef("倉庫"))
                        .AddHyoji(2, MakeCellDef("数量"))

                        .AddHyoji(1, MakeCellDef("種別"))
                        .AddHyoji(2, MakeCellDef("単位"))

                        .AddHyoji(1, MakeCellDef("原単価"))
                        .AddHyoji(2, MakeCellDef("単価"))

                        .AddHyoji(1, MakeCellDef("原価"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("備考"))
                        .AddHyoji(2, MakeCellDef("納入先名１"))
                    End With

                Case "商品別売上明細表　(２行形式)"
                    With m_Joken
                        .JokenNm = "商品別売上明細表　(２行形式)"
                        .DesignSheetNm = "商品別売上明細表２"
                        .Key(1) = "商品"
                        .Key(2) = "伝票No"
                        .Key(3) = ""
                        .LineCount = 2
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        '商品別売上明細表(２行形式)の設定
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))

                        ' MakeCellDef with an empty ID fills the slot so the pairs stay aligned.
                        .AddHyoji(1, MakeCellDef(""))
                        .AddHyoji(2, MakeCellDef("型番・規格"))

                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(2, MakeCellDef("売上日"))

                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("得意先略名"))

                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("受注No"))

                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))

                        .AddHyoji(1, MakeCellDef("納品日"))
                        .AddHyoji(2, MakeCellDef(""))

                        .AddHyoji(1, MakeCellDef("開始日"))
                        .AddHyoji(2, MakeCellDef("返却日"))

                        .AddHyoji(1, MakeCellDef("配達区分"))
                        .AddHyoji(2, MakeCellDef("返却区分"))

                        .AddHyoji(1, MakeCellDef("倉庫"))
                        .AddHyoji(2, MakeCellDef("数量"))

                        .AddHyoji(1, MakeCellDef("種別"))
                        .AddHyoji(2, MakeCellDef("単位"))

                        .AddHyoji(1, MakeCellDef("原単価"))
                        .AddHyoji(2, MakeCellDef("単価"))

                        .AddHyoji(1, MakeCellDef("原価"))
                        .AddHyoji(2, MakeCellDef("金額"))

                        .AddHyoji(1, MakeCellDef("備考"))
                        .AddHyoji(2, MakeCellDef("納入先名１"))
                    End With

                Case "担当者別売上明細表(２行形式)"
                    With m_Joken
                        .JokenNm = "担当者別売上明細表(２行形式)"
                        .DesignSheetNm = "担当者別売上明細表２"
                        .Key(1) = "伝票担当者"
                        .Key(2) = "得意先"
                        .Key(3) = ""
                        .LineCount = 2
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("受注No"))

                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("得意先略名"))

                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(2, MakeCellDef("売上日"))

                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))

                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))

                        .AddHyoji(1, MakeCellDef("納品日"))
                        .AddHyoji(2, MakeCellDef("型番・規格"))

                        .AddHyoji(1, MakeCellDef("開始日"))
                        .AddHyoji(2, MakeCellDef("返却日"))

                        .AddHyoji(1, MakeCellDef("配達区分"))
                        .AddHyoji(2, MakeCellDef("返却区分"))

                        .AddHyoji(1, MakeCellDef("倉庫"))
                        .AddHyoji(2, MakeCellDef("数量"))

                        .AddHyoji(1, MakeCellDef("種別"))
                        .AddHyoji(2, MakeCellDef("単位"))

                        .AddHyoji(1, MakeCellDef("原単価"))
                        .AddHyoji(2, MakeCellDef("単価"))

                        .AddHyoji(1, MakeCellDef("原価"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("備考"))
                        .AddHyoji(2, MakeCellDef("納入先名１"))
                    End With

                Case "得意先別売上明細表(１行形式)"
                    With m_Joken
                        .JokenNm = "得意先別売上明細表(１行形式)"
                        .DesignSheetNm = "得意先別売上明細表１"
                        .Key(1) = "得意先"
                        .Key(2) = "伝票No"
                        .Key(3) = ""
                        .LineCount = 1
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        '得意先毎売上明細表(1行形式)の設定
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        ' One-row presets add to Hyoji_1 only and leave Hyoji_2 empty.
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(1, MakeCellDef("売上日"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("種別"))
                        .AddHyoji(1, MakeCellDef("受注No"))
                    End With
                Case "商品別売上明細表　(１行形式)"
                    With m_Joken
                        .JokenNm = "商品別売上明細表　(１行形式)"
                        .DesignSheetNm = "商品別売上明細表１"
                        .Key(1) = "商品"
                        .Key(2) = "伝票No"
                        .Key(3) = ""
                        .LineCount = 1
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        '商品別売上明細表(1行形式)の設定
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(1, MakeCellDef("売上日"))
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("種別"))
                        .AddHyoji(1, MakeCellDef("受注No"))
                    End With
                Case "担当者別売上明細表(１行形式)"
                    With m_Joken
                        .JokenNm = "担当者別売上明細表(１行形式)"
                        .DesignSheetNm = "担当者別売上明細表１"
                        .Key(1) = "伝票担当者"
                        .Key(2) = "得意先"
                        .Key(3) = ""
                        .LineCount = 1
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        '担当者別売上明細表(1行形式)の設定
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(1, MakeCellDef("売上日"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("種別"))
                        .AddHyoji(1, MakeCellDef("受注No"))
                    End With
                Case "返却残明細表"
                    With m_Joken
                        .JokenNm = "返却残明細表"
                        .DesignSheetNm = "返却残明細表１"
                        .Key(1) = "商品"
                        .Key(2) = "得意先"
                        .Key(3) = "伝票No"
                        .LineCount = 1
                        ' HenkState Zan limits the list to lines whose SUR exceeds the summed
                        ' returns and, through MakeJokenSQL, to HIN_SYU_BNR 101.
                        .HenkState = enmHenkState.Zan
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        '返却残明細表の設定
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(1, MakeCellDef("貸出数量"))
                        .AddHyoji(1, MakeCellDef("返却残"))
                        .AddHyoji(1, MakeCellDef("納品日"))
                        .AddHyoji(1, MakeCellDef("返却日"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                    End With

                Case "売上合計表"
                    With m_Joken
                        .JokenNm = "売上合計表"
                        .DesignSheetNm = "売上合計表"
                        .Key(1) = "得意先"
                        .Key(2) = "商品"
                        .Key(3) = ""
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        ' Aggregate presets add no display cells. gokei with ZeiKomi off makes
                        ' TARGET_KIN equal to ZEIOFF.
                        .SyukeiGokei = enmSyukei.gokei
                        .ZeiKomi = False
                    End With

                Case "売上合計表(消費税集計)"
                    With m_Joken
                        .JokenNm = "売上合計表(消費税集計)"
                        '実際のシートデータの名称
                        .DesignSheetNm = "売上合計表(消費税集計)"
                        .Key(1) = "税区分"
                        .Key(2) = "税率"
                        .Key(3) = ""
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        ' gokei_zei with ZeiKomi and Denpyo makes MakeGokeiSQL put ZEIOFF into
                        ' TARGET_KIN and IKKATUZEI into TARGET_ZEI, grouped by 税区分 and 税率.
                        .SyukeiGokei = enmSyukei.gokei_zei
                        .ZeiKomi = True
                        .ZeiSyutuHou = genmZeiSansyutu.Denpyo
                    End With

                ' Initialize has already run, so an unknown name still clears the previous
                ' condition.
                Case Else
                    PO_ErrMsg = "指定されたデフォルト条件はありません"
                    Exit Try
            End Select

            '正常終了
            SetDefaultJoken = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                            .GetFrame(0).GetMethod.Name
            End With
        End Try

    End Function

    ''' <summary>
    ''' Fills the three sort combos with the key labels that SetSortDef and MakeGokeiSQL match,
    ''' passing the same text for both AddList arguments. Combos 2 and 3 start with an empty entry
    ''' meaning no key; combo 1 has none. After SelectedIndex 0, combo 1 shows 得意先 and the others
    ''' show the empty entry.
    ''' </summary>
    Public Sub SetSortCombo(ByRef PO_Combo1 As Ctl_GcColorCombo,
                            ByRef PO_Combo2 As Ctl_GcColorCombo,
                            ByRef PO_Combo3 As Ctl_GcColorCombo)
        Dim ErrMsg As String = ""

        Try
            Dim po_Combo As Ctl_GcColorCombo

            For i As Integer = 1 To 3
                Select Case i
                    Case 1 : po_Combo = PO_Combo1
                    Case 2 : po_Combo = PO_Combo2
                    Case Else : po_Combo = PO_Combo3
                End Select

                With po_Combo
                    .Items.Clear()
                    If i <> 1 Then
                        .AddList("", "")
                    End If
                    .AddList("得意先", "得意先")
                    .AddList("倉庫", "倉庫")
                    .AddList("商品", "商品")
                    .AddList("売上日", "売上日")
                    .AddList("請求締日", "請求締日")
                    .AddList("納入先", "納入先")
                    .AddList("伝票No", "伝票No")
                    .AddList("納品日", "納品日")
                    .AddList("開始日", "開始日")
                    .AddList("返却日", "返却日")
                    .AddList("種別", "種別")
                    .AddList("配達区分", "配達区分")
                    .AddList("返却区分", "返却区分")
                    .AddList("商品カナ名", "商品カナ名")
                    .AddList(FK01.gstrHIN_BNR1, FK01.gstrHIN_BNR1)
                    .AddList(FK01.gstrHIN_BNR2, FK01.gstrHIN_BNR2)
                    .AddList(FK01.gstrHIN_BNR3, FK01.gstrHIN_BNR3)
                    .AddList("商品分類全て", "商品分類全て")
                    .AddList("伝票担当者", "伝票担当者")
                    .AddList("伝票事業所", "伝票事業所")
                    .AddList("税区分", "税区分")
                    .AddList("税率", "税率")
                    .AddList("入金ｸﾞﾙｰﾌﾟ", "入金ｸﾞﾙｰﾌﾟ")
                End With
            Next

            PO_Combo1.SelectedIndex = 0
            PO_Combo2.SelectedIndex = 0
            PO_Combo3.SelectedIndex = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                            .GetFrame(0).GetMethod.Name
            End With
        Finally
            ' The sub has no error result, so an exception is reported only through this message
            ' box.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Exports detail lines with the columns chosen in gusrFK12_ColSelect, sorted by
    ''' gintFK12_SortCol and gstrFK12_SortType. Conditions come from MakeJokenSQL, and the function
    ''' builds its own, wider join list. Returns 0 with rows in PO_ds, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function GetExportData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim psb As New System.Text.StringBuilder()
        Dim SelectColumns As String

        GetExportData = -255

        Try
            PO_ErrMsg = ""

            '▼読込SQL作成
            SelectColumns = ""
            ' SqlColNm values are joined with commas in array order and placed after B.DATA_NO,
            ' B.LINE_NO in the SELECT, so at least one column must be chosen for the statement to
            ' be valid.
            For i As Integer = 0 To UBound(gusrFK12_ColSelect)
                If SelectColumns <> "" Then
                    SelectColumns &= ", "
                End If
                SelectColumns &= gusrFK12_ColSelect(i).SqlColNm
            Next

            '返却残算出用ワークテーブル作成
            If SelectColumns.IndexOf("ZAN_SUR") >= 0 Then
                ' The work table is rebuilt only when the selected column text contains ZAN_SUR
                ' anywhere; otherwise the SUM_HENK join reads the rows left by this terminal's
                ' last rebuild.
                If MakeWkTbl_HenkSum(PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            End If

            ' With DISTINCT, SQL Server requires every ORDER BY item to appear in the select list.
            ' B.DATA_NO and B.LINE_NO are in the list, and any chosen sort column must be selected
            ' as well.
            psb.AppendLine("SELECT DISTINCT ")
            psb.AppendLine(" B.DATA_NO, B.LINE_NO, ")
            psb.AppendLine(SelectColumns)
            psb.AppendLine("FROM ")
            psb.AppendLine("D11_URI_HD AS H ")
            psb.AppendLine("INNER JOIN D12_URI_BD AS B ON ")
            psb.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

            psb.AppendLine("INNER JOIN M32_TOKSK AS TK ON ")
            psb.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            '請求先
            psb.AppendLine("LEFT JOIN M32_TOKSK AS SEQ ON ")
            psb.AppendLine(" SEQ.TOKSK_CD = H.SEQSK_CD AND SEQ.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M37_HAIHEN AS HaitKB ON ")
            psb.AppendLine(" HaitKB.HAIHEN_FL =  0 AND ")
            psb.AppendLine(" HaitKB.HAIHEN_CD = H.HAIT_KBN AND HaitKB.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M37_HAIHEN AS HenkKB ON ")
            psb.AppendLine(" HenkKB.HAIHEN_FL =  1 AND ")

            psb.AppendLine(" HenkKB.HAIHEN_CD = H.HENK_KBN AND HenkKB.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M70_SIHARAI AS M70 ON M70.SIHARAI_CD = H.SIHARAI_CD AND M70.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M71_MOKUTEKI AS M71 ON M71.MOKUTEKI_CD = H.MOKUTEKI_CD AND M71.KAISYA_CD = '" & gstrKaiCd & "' ")


            psb.AppendLine("INNER JOIN C06_DENKU AS DN ON ")
            psb.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

            '▽明細毎の返却済数量
            psb.AppendLine("LEFT JOIN WLU01_URI_HENK AS SUM_HENK ON ")
            psb.AppendLine(" SUM_HENK.DATA_NO = B.DATA_NO AND SUM_HENK.MEI_SEQ = B.MEI_SEQ AND ")
            psb.AppendLine(" SUM_HENK.TANID = '" & gstrTanmatu & "' AND SUM_HENK.KAISYA_CD = '" & gstrKaiCd & "' ")
            '△明細毎の返却済数量

            psb.AppendLine("LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M28_BUKA AS BK ON BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M27_TIKU AS TI ON  TI.TIKU_CD = H.TIKU_CD AND TI.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON  HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M01_KAZEI_HD AS KZ ON  KZ.ZEIBUN = 1 AND KZ.KAZEI = B.KAZEI_CD ")
            psb.AppendLine("LEFT JOIN M50_SOUKO AS SO ON  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M42_SIRSK AS SK ON  SK.SIRSK_CD = B.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            psb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB1 ON  HNB1.HIN_BNR_KBN = '1' AND  HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB2 ON  HNB2.HIN_BNR_KBN = '2' AND  HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND  HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB3 ON  HNB3.HIN_BNR_KBN = '3' AND  HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND  HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND  HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")

            psb.AppendLine("LEFT JOIN M31_TOKSK_BNR AS TKB ON  TKB.TOKSK_BNR_CD = TK.TOKSK_BNR_CD AND TKB.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN M29_TANTO AS TokTN ON  TokTN.TAN_CD = TK.EIG_TNT_CD AND TokTN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' On top of the joins in MakeJoinTblSQL, this list adds BK, TKB, JH and SH for export
            ' columns to refer to. The DN join here has no ZEIDEN_FL restriction.
            psb.AppendLine("LEFT JOIN D06_JYU_HD AS JH ON ")
            psb.AppendLine(" JH.JDATA_NO = H.JDATA_NO AND JH.KAISYA_CD = '" & gstrKaiCd & "' ")
            psb.AppendLine("LEFT JOIN D31_SIR_HD AS SH ON  SH.DATA_NO = B.SIR_DATA_NO AND SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The export uses the same conditions, closed by the KAISYA_CD line.
            psb.AppendLine("WHERE " & MakeJokenSQL())
            psb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            psb.AppendLine("ORDER BY ")
            ' Each non-empty sort column is written with its sort type and a trailing comma, and
            ' B.DATA_NO follows. A first sort of H.DEN_YMD DESC with the others empty gives ORDER
            ' BY H.DEN_YMD DESC, B.DATA_NO ASC , B.LINE_NO ASC.
            For i As Integer = 0 To 2
                If gintFK12_SortCol(i) <> "" Then
                    psb.AppendLine(gintFK12_SortCol(i) & " " & gstrFK12_SortType(i) & ", ")
                End If
            Next
            psb.AppendLine(" B.DATA_NO ASC ")
            ' LINE_NO is added as the final tie-breaker unless one of the three sort columns is
            ' already B.LINE_NO, which would otherwise appear twice.
            If Trim(gintFK12_SortCol(0)) <> "B.LINE_NO" And
                        Trim(gintFK12_SortCol(1)) <> "B.LINE_NO" And
                        Trim(gintFK12_SortCol(2)) <> "B.LINE_NO" Then
                psb.AppendLine(" , B.LINE_NO ASC")
            End If
            '▲読込SQL作成

            If gcnnMain.ExecuteAdapter(psb.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Try
            End If

            GetExportData = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                            .GetFrame(0).GetMethod.Name
            End With
        End Try

    End Function

End Module
