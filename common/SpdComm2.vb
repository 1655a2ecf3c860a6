Imports FarPoint.Win.Spread

''' <summary>
''' 複数段スプレッド共通処理: a detail line of the grid takes DanSuu sheet rows (段), and each
''' field (Fld) sits at its row offset Dan and column Retu of the line, spanning ColSpan columns and
''' RowSpan rows. gtypSpdInfo describes the layout; AddNewRow / RemoveRow add and remove whole
''' lines; GetSpdFldIdx finds the field of a cell; SearchNextCell finds the cell that Enter or an
''' arrow key moves to (SpdComm.genmCellState says which cells are editable and which Enter stops
''' on).
''' </summary>
Public Module SpdComm2

#Region "型・列挙"
    ''' <summary>1 項目の位置と新規行での扱い</summary>
    Public Structure gtypSpdFldInfo
        ''' <summary>項目名</summary>
        Public Nm As String
        ''' <summary>明細の中の段（0 から）</summary>
        Public Dan As Integer
        ''' <summary>列</summary>
        Public Retu As Integer
        ''' <summary>横の結合数（1 以上）</summary>
        Public ColSpan As Integer
        ''' <summary>縦の結合数（1 以上）</summary>
        Public RowSpan As Integer
        ''' <summary>表示する項目</summary>
        Public IsDisp As Boolean
        ''' <summary>Enter で飛ばす項目</summary>
        Public IsSkip As Boolean
        ''' <summary>有効な項目</summary>
        Public IsYuko As Boolean
        ''' <summary>新規行で入力できる</summary>
        Public CanEditAsNewRow As Boolean
        ''' <summary>セルのスタイル名</summary>
        Public CellStyleNm As String
        ''' <summary>新規行の値</summary>
        Public ValueAsNewRow As Object

        ''' <summary>既定値: 1 x 1、表示・有効・Enter で飛ばす、新規行では入力不可、値なし</summary>
        Public Sub Initialize()
            Nm = ""
            Dan = 0
            Retu = 0
            ColSpan = 1
            RowSpan = 1
            IsDisp = True
            IsSkip = True
            IsYuko = True
            CanEditAsNewRow = False
            CellStyleNm = ""
            ValueAsNewRow = Nothing
        End Sub
    End Structure

    ''' <summary>スプレッド全体の構成</summary>
    Public Structure gtypSpdInfo
        ''' <summary>1 明細の段数（行数）</summary>
        Public DanSuu As Integer
        ''' <summary>表示する列の数</summary>
        Public ColCnt_Dsp As Integer
        ''' <summary>隠し列を含めた列の数</summary>
        Public ColCnt_All As Integer
        ''' <summary>表示する項目の数</summary>
        Public FldCnt_Dsp As Integer
        ''' <summary>全項目の数</summary>
        Public FldCnt_All As Integer
        ''' <summary>項目（0 .. FldCnt_All - 1）</summary>
        Public Fld() As gtypSpdFldInfo
        ''' <summary>項目のないセルのスタイル名</summary>
        Public BlankCellStyleNm As String
        ''' <summary>項目のないセルの値</summary>
        Public BlankCellValue As Object
    End Structure

    ''' <summary>SearchNextCell の探す向き</summary>
    Public Enum SearchDirection As Integer
        ''' <summary>次に Enter で止まるセル（項目順、明細の終わりで次の明細へ）</summary>
        NextEditableNoSkip = 0
        ''' <summary>上の入力できるセル</summary>
        Up = 1
        ''' <summary>下の入力できるセル</summary>
        Down = 2
        ''' <summary>左の入力できるセル</summary>
        Left = 3
        ''' <summary>右の入力できるセル</summary>
        Right = 4
    End Enum

    ''' <summary>AddNewRow が明細に引く罫線</summary>
    Public Enum cellBorderType As Integer
        ''' <summary>引かない</summary>
        None = 0
        ''' <summary>明細の上端に線</summary>
        Meisai_Top = 1
    End Enum

    ''' <summary>
    ''' 伝票入力スプレッドの項目番号（gtypSpdInfo.Fld の添字）: the fields in the order that the
    ''' slip grid's SetSpdInfo must lay them out for these numbers to hold.
    ''' </summary>
    Public Enum gtypSpdCol As Integer
        ''' <summary>末金額</summary>
        UritateHibetu = 0
        ''' <summary>商品名</summary>
        Syouhin_Mei = 1
        ''' <summary>出荷予定日</summary>
        Deliver_Date = 2
        ''' <summary>出荷指示数</summary>
        Deliver_Siji = 3
        ''' <summary>出荷数</summary>
        Deliver_Lot = 4
        ''' <summary>伝票区分</summary>
        DenpyoKbn = 5
        ''' <summary>伝票名称</summary>
        DenpyoKbnNm = 6
        ''' <summary>HB連携扱者コード</summary>
        TantousyaNCD = 7
        ''' <summary>明細区分</summary>
        MeisaiKbn = 8
        ''' <summary>(変更前)商品CD</summary>
        Henkou_Syouhin_CD = 9
        ''' <summary>(変更前)税区分</summary>
        Sire_Zeikbn = 10
        ''' <summary>(変更前)倉庫CD</summary>
        HBF_SOUKO_CD = 11
        ''' <summary>(変更前)倉庫名</summary>
        Souko_Mei = 12
        ''' <summary>元倉庫CD変更フラグ</summary>
        HBF_SOUHEN_FLG = 13
        ''' <summary>品目</summary>
        HBF_HINMOKU_CD = 14
        ''' <summary>単位CD2 (area1)</summary>
        Tani_CD2 = 15
        ''' <summary>換算入数 (area1)</summary>
        Tokusyoukobai_a = 16
        ''' <summary>数量1 単位CD1 (１段目) (area1)</summary>
        Suu = 17
        ''' <summary>単位CD1 (area1)</summary>
        Tani_CD1 = 18
        ''' <summary>売上日付</summary>
        DeliveryDate = 19
        ''' <summary>(担当者登録時自動表示分)売上単価</summary>
        Hontai_Tanka = 20
        ''' <summary>売上金額</summary>
        Ari_Kingaku = 21
        ''' <summary>外税金額</summary>
        SotoZeiKngk = 22
        ''' <summary>内税金額</summary>
        UtiZeiKngk = 23
        ''' <summary>非課税金額</summary>
        HikaZei_Kingaku = 24
        ''' <summary>行摘要</summary>
        Gyo_Tekiyo = 25
        ''' <summary>カナ名称</summary>
        KanaMei = 26
        ''' <summary>車登録番号</summary>
        KURUMA_TOUROKU_NBR = 27
        ''' <summary>サイズ()</summary>
        HBF_SIZE_DATA = 28
        ''' <summary>CASTメーカーコード(自社)</summary>
        JISYA_CAST_MAKER_CD = 29
        ''' <summary>品目数</summary>
        HIN_SUU = 30
        ''' <summary>契約数量</summary>
        KeiyakuSuuryou = 31
        ''' <summary>CAST品番(自社)</summary>
        JISHA_CAST_HINBAN = 32
        ''' <summary>伝票摘要１</summary>
        DenTekiyou1 = 33
        ''' <summary>口座区分</summary>
        SiiresakiKouzaKbn = 34
        ''' <summary>(（本体含む）仕入単価１</summary>
        Siire_Tanka1 = 35
        ''' <summary>(（本体含む）仕入単価２</summary>
        Siire_Tanka2 = 36
        ''' <summary>(（本体含む）仕入単価３</summary>
        Siire_Tanka3 = 37
        ''' <summary>実在庫数（小口単位）</summary>
        JitZaikoSu_Kg = 38
        ''' <summary>契約価格</summary>
        KeiyakuKakaku = 39
        ''' <summary>(変更後)商品(黒伝)</summary>
        KURODEN_SYOUHIN_CD = 40
        ''' <summary>伝票番号(赤伝)</summary>
        AKADEN_DENPYOU_NO = 41
        ''' <summary>支払処理行</summary>
        SIHARAI_SYORI_GYO = 42
        ''' <summary>担当者名称</summary>
        TANTOUSYA_NM = 43
        ''' <summary>参照入力CD</summary>
        SANSYOU_NYURYOKUCD = 44
        ''' <summary>数量</summary>
        MAISUU1_TANKA = 45
        ''' <summary>数量</summary>
        MAISUU2_TANKA = 46
        ''' <summary>数量</summary>
        MAISUU3_TANKA = 47
        ''' <summary>纎維内GP</summary>
        SENIUCHI_GP = 48
        ''' <summary>換算数入力区分（品目）</summary>
        HBF_HINMOKUKANZAN_KBN = 49
        ''' <summary>計上伝票消費税区分</summary>
        KEIZYOU_DENPYOU_SYOUHIZEI_KUBUN = 50
        ''' <summary>種別</summary>
        Syubetu = 51
        ''' <summary>個数</summary>
        KO_SU = 52
        ''' <summary>部門預り残高修正合計金額</summary>
        BUMON_AZUKARIRYOU_ZANDAKA = 53
        ''' <summary>色</summary>
        HBF_IRO_DATA = 54
        ''' <summary>受注行番号</summary>
        JYUTYUU_GYO_NO = 55
        ''' <summary>入力時上代単価売価区分</summary>
        NYUURYOKU_UWA_BAIKA_KBN = 56
        ''' <summary>行</summary>
        Number_Key = 57
        ''' <summary>EDI連携出力時.本体単価</summary>
        Siire_Tanka = 58
        ''' <summary>上代単価</summary>
        UWATANTOTAL_TANKA = 59
        ''' <summary>上代金額</summary>
        UWATANTOTAL_KINGAKU = 60
    End Enum

    ''' <summary>明細の区切り線の色</summary>
    Private ReadOnly C_MEISAI_LINE_COLOR As Color = Color.FromArgb(102, 102, 102)
#End Region

#Region "明細の追加・削除"
    ''' <summary>
    ''' 明細（DanSuu 行）を PI_RowPos に挿入する: every cell first gets BlankCellStyleNm and
    ''' BlankCellValue and is not editable; each field's cell then gets its style, ValueAsNewRow,
    ''' its span and the state CanEditAsNewRow / IsSkip give (SpdComm.genmCellState). Cells of
    ''' displayed fields that cannot be edited are greyed (CtlDef.lockedBackColor) unless
    ''' PI_NoGray is "*" (the caller colours the line itself).
    ''' </summary>
    ''' <param name="PI_SpdInfo">スプレッド構成</param>
    ''' <param name="PI_Sheet">シート</param>
    ''' <param name="PI_RowPos">挿入する行（明細の先頭行）</param>
    ''' <param name="PI_Border">明細に引く罫線</param>
    ''' <param name="PI_NoGray">"*": 入力できないセルの色を付けない</param>
    Public Sub AddNewRow(ByRef PI_SpdInfo As gtypSpdInfo, ByRef PI_Sheet As SheetView, ByVal PI_RowPos As Integer,
                         Optional ByVal PI_Border As cellBorderType = cellBorderType.None, Optional ByVal PI_NoGray As Object = Nothing)
        ' A DanSuu of zero or less counts as one row per line, the same as in the other methods,
        ' so the Mod and row arithmetic never divide by zero.
        Dim danSuu As Integer = Math.Max(1, PI_SpdInfo.DanSuu)
        ' The insert row is clamped to 0 .. RowCount, so a position past the end appends the line:
        ' with 10 rows, PI_RowPos 50 inserts at row 10.
        Dim pos As Integer = Math.Max(0, Math.Min(PI_RowPos, PI_Sheet.RowCount))
        ' Blank styling covers the larger of the two column counts, capped by the sheet:
        ' ColCnt_All 12, ColCnt_Dsp 10 and an 11-column sheet give 11 columns.
        Dim colCnt As Integer = Math.Min(Math.Max(PI_SpdInfo.ColCnt_All, PI_SpdInfo.ColCnt_Dsp), PI_Sheet.ColumnCount)
        ' Convert.ToString turns Nothing into an empty string, so greying is on by default and
        ' only the exact string "*" turns it off.
        Dim gray As Boolean = Not String.Equals(Convert.ToString(PI_NoGray), "*")

        ' Rows are inserted before any styling so that the ranges below, which start at pos,
        ' address the new rows.
        PI_Sheet.AddRows(pos, danSuu)

        ' With no columns the range would end at column -1, so the blank pass is skipped.
        If colCnt > 0 Then
            With PI_Sheet.Cells(pos, 0, pos + danSuu - 1, colCnt - 1)
                ' An empty BlankCellStyleNm leaves whatever style the inserted rows already have.
                If Not String.IsNullOrEmpty(PI_SpdInfo.BlankCellStyleNm) Then .StyleName = PI_SpdInfo.BlankCellStyleNm
                ' The value is assigned even when BlankCellValue is Nothing, so every cell of the
                ' new line starts with the same blank value.
                .Value = PI_SpdInfo.BlankCellValue
            End With
            ' The whole line is first marked not editable and skipped by Enter, so cells with no
            ' field keep that state while field cells are overwritten in the loop below.
            SpdComm.SetCellState(PI_Sheet, pos, 0, pos + danSuu - 1, colCnt - 1, SpdComm.genmCellState.UnEditable_Skip)
        End If

        If PI_SpdInfo.Fld IsNot Nothing Then
            For i As Integer = 0 To PI_SpdInfo.Fld.Length - 1
                Dim f As gtypSpdFldInfo = PI_SpdInfo.Fld(i)
                ' Fields whose Dan lies outside the line or whose Retu lies outside the sheet are
                ' skipped. Retu is checked against the sheet's ColumnCount, not colCnt.
                If f.Dan < 0 OrElse f.Dan >= danSuu OrElse f.Retu < 0 OrElse f.Retu >= PI_Sheet.ColumnCount Then Continue For
                Dim r As Integer = pos + f.Dan
                With PI_Sheet.Cells(r, f.Retu)
                    If Not String.IsNullOrEmpty(f.CellStyleNm) Then .StyleName = f.CellStyleNm
                    .Value = f.ValueAsNewRow
                    ' The span is clipped to the sheet's right edge: Retu 8 with ColSpan 5 on a
                    ' 10-column sheet spans 2 columns.
                    If f.ColSpan > 1 Then .ColumnSpan = Math.Min(f.ColSpan, PI_Sheet.ColumnCount - f.Retu)
                    ' The row span is clipped to stay inside this line: Dan 1 with RowSpan 3 and
                    ' DanSuu 3 spans 2 rows, so a field never merges into the next line.
                    If f.RowSpan > 1 Then .RowSpan = Math.Min(f.RowSpan, danSuu - f.Dan)
                End With
                ' The state starts from UnEditable_Skip, and the two flags below are OR'd onto it,
                ' one for editability and one for stopping on Enter.
                Dim st As SpdComm.genmCellState = SpdComm.genmCellState.UnEditable_Skip
                If f.CanEditAsNewRow Then st = st Or SpdComm.genmCellState.Editable_Skip
                If Not f.IsSkip Then st = st Or SpdComm.genmCellState.UnEditable_NoSkip
                SpdComm.SetCellState(PI_Sheet, r, f.Retu, r, f.Retu, st)
                ' Only displayed fields that cannot be edited on a new line are greyed. Hidden
                ' fields and cells with no field keep the blank style's colour.
                If gray AndAlso f.IsDisp AndAlso Not f.CanEditAsNewRow Then
                    PI_Sheet.Cells(r, f.Retu).BackColor = CtlDef.lockedBackColor
                End If
            Next
        End If

        ' The separator is drawn along the top edge only of the line's first row, across the
        ' displayed columns capped by the sheet width; the LineBorder flags set only the top side.
        If PI_Border = cellBorderType.Meisai_Top AndAlso PI_SpdInfo.ColCnt_Dsp > 0 Then
            PI_Sheet.Cells(pos, 0, pos, Math.Min(PI_SpdInfo.ColCnt_Dsp, PI_Sheet.ColumnCount) - 1).Border =
                New FarPoint.Win.LineBorder(C_MEISAI_LINE_COLOR, 1, False, True, False, False)
        End If
    End Sub

    ''' <summary>PI_RowPos を含む明細（DanSuu 行）を削除する</summary>
    Public Sub RemoveRow(ByRef PI_SpdInfo As gtypSpdInfo, ByRef PI_Sheet As SheetView, ByVal PI_RowPos As Integer)
        ' Lines are assumed to start at row 0 and follow each other every DanSuu rows.
        Dim danSuu As Integer = Math.Max(1, PI_SpdInfo.DanSuu)
        ' A row outside the sheet removes nothing.
        If PI_RowPos < 0 OrElse PI_RowPos >= PI_Sheet.RowCount Then Exit Sub
        ' The line's first row is the row rounded down to a multiple of DanSuu: with DanSuu 3, row
        ' 7 gives top 6.
        Dim top As Integer = PI_RowPos - (PI_RowPos Mod danSuu)
        ' Removal stops at the last row, so with 8 rows and top 6 only rows 6 and 7 are removed.
        PI_Sheet.RemoveRows(top, Math.Min(danSuu, PI_Sheet.RowCount - top))
    End Sub
#End Region

#Region "項目の位置"
    ''' <summary>
    ''' セル（行 PI_Row・列 PI_Col）の項目を探す。
    ''' </summary>
    ''' <param name="PO_FldIdx">項目の番号（ないときは -1）</param>
    ''' <param name="PO_TopRow">明細の先頭行</param>
    Public Sub GetSpdFldIdx(ByRef PI_SpdInfo As gtypSpdInfo, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByRef PO_FldIdx As Integer, Optional ByRef PO_TopRow As Integer = 0)
        ' Row positions are taken relative to lines of DanSuu rows starting at row 0.
        Dim danSuu As Integer = Math.Max(1, PI_SpdInfo.DanSuu)
        ' A negative row is treated as row offset 0, so PO_TopRow then equals PI_Row itself.
        Dim dan As Integer = If(PI_Row < 0, 0, PI_Row Mod danSuu)
        PO_TopRow = PI_Row - dan
        ' The field is looked up by row offset within the line, so it is the same index in every
        ' line.
        PO_FldIdx = FindFld(PI_SpdInfo, dan, PI_Col)
    End Sub

    ''' <summary>段 PI_Dan・列 PI_Col にかかる項目の番号（-1: なし）</summary>
    Private Function FindFld(ByRef PI_SpdInfo As gtypSpdInfo, ByVal PI_Dan As Integer, ByVal PI_Col As Integer) As Integer
        ' With no fields defined, no cell belongs to a field.
        If PI_SpdInfo.Fld Is Nothing Then Return -1
        For i As Integer = 0 To PI_SpdInfo.Fld.Length - 1
            With PI_SpdInfo.Fld(i)
                ' A field covers rows Dan .. Dan+RowSpan-1 and columns Retu .. Retu+ColSpan-1,
                ' with spans below 1 counted as 1. Dan 0, Retu 2, ColSpan 3 covers columns 2 to 4.
                ' When fields overlap, the lowest index wins.
                If PI_Dan >= .Dan AndAlso PI_Dan < .Dan + Math.Max(1, .RowSpan) AndAlso
                   PI_Col >= .Retu AndAlso PI_Col < .Retu + Math.Max(1, .ColSpan) Then Return i
            End With
        Next
        ' -1 means the cell belongs to no field, which callers check before indexing Fld.
        Return -1
    End Function
#End Region

#Region "次のセル"
    ''' <summary>
    ''' 今のセル（PI_CurRow, PI_CurCol）から PI_Direction に動いた先のセルを探す:
    ''' NextEditableNoSkip は項目の順（段、列の順）で次に Enter で止まるセルを、明細の終わりでは
    ''' 次の明細から探す; Up / Down は同じ列で上・下の明細の入力できるセルを; Left / Right は同じ
    ''' 段の左・右の入力できるセルを探す。見つからなければ今のセルを返す。
    ''' </summary>
    Public Sub SearchNextCell(ByRef PI_SpdInfo As gtypSpdInfo, ByRef PI_Sheet As SheetView, ByVal PI_CurRow As Integer, ByVal PI_CurCol As Integer,
                              ByVal PI_Direction As SearchDirection, ByRef PO_NewRow As Integer, ByRef PO_NewCol As Integer)
        ' The current cell is the default result and is returned unchanged whenever no target is
        ' found.
        PO_NewRow = PI_CurRow
        PO_NewCol = PI_CurCol
        ' An empty sheet has nowhere to move to.
        If PI_Sheet Is Nothing OrElse PI_Sheet.RowCount = 0 Then Exit Sub
        Dim danSuu As Integer = Math.Max(1, PI_SpdInfo.DanSuu)
        ' The order holds only fields with IsDisp set, sorted by row offset and then column. It is
        ' used only by the Enter search.
        Dim order As List(Of Integer) = FieldOrder(PI_SpdInfo)
        ' With no displayed fields the Enter search has no fields to visit, so the cell stays
        ' where it is for every direction.
        If order.Count = 0 Then Exit Sub
        Dim r As Integer, c As Integer

        Select Case PI_Direction
            Case SearchDirection.NextEditableNoSkip
                ' The current line's first row is found with a negative row treated as 0, for
                ' example row 4 with DanSuu 2 gives top 4.
                Dim top As Integer = Math.Max(0, PI_CurRow) - (Math.Max(0, PI_CurRow) Mod danSuu)
                Dim cur As Integer = FindFld(PI_SpdInfo, Math.Max(0, PI_CurRow) Mod danSuu, PI_CurCol)
                ' When the current cell has no field, or its field is not in the order, startPos
                ' is -1, so the scan below checks the current line from its first field.
                Dim startPos As Integer = If(cur < 0, -1, order.IndexOf(cur))
                ' (0, 0) with no field there starts from the first field of the first line
                If cur < 0 AndAlso PI_CurRow <= 0 AndAlso PI_CurCol <= 0 Then
                    For Each i As Integer In order
                        If IsStop(PI_SpdInfo, PI_Sheet, top, i) Then SetResult(PI_SpdInfo, top, i, PO_NewRow, PO_NewCol) : Exit Sub
                    Next
                    ' After a full scan of the first line, startPos past the end skips the loop
                    ' below and moves on to the following lines.
                    startPos = order.Count
                End If
                ' Fields after the current one in the current line. With order A(0,1), B(0,3),
                ' C(1,1) and the cursor on B at row 4, only C at row 5 is checked here.
                For k As Integer = startPos + 1 To order.Count - 1
                    If IsStop(PI_SpdInfo, PI_Sheet, top, order(k)) Then SetResult(PI_SpdInfo, top, order(k), PO_NewRow, PO_NewCol) : Exit Sub
                Next
                ' Each later line is scanned from its first field in order. If no line has a stop,
                ' the result stays the current cell.
                top += danSuu
                Do While top < PI_Sheet.RowCount
                    For Each i As Integer In order
                        If IsStop(PI_SpdInfo, PI_Sheet, top, i) Then SetResult(PI_SpdInfo, top, i, PO_NewRow, PO_NewCol) : Exit Sub
                    Next
                    top += danSuu
                Loop

            Case SearchDirection.Up, SearchDirection.Down
                ' Up steps back one sheet row at a time and Down steps forward, crossing line
                ' boundaries.
                Dim stp As Integer = If(PI_Direction = SearchDirection.Up, -1, 1)
                r = PI_CurRow + stp
                Do While r >= 0 AndAlso r < PI_Sheet.RowCount
                    ' The field covering the same column at this row offset, if any, is the
                    ' candidate.
                    Dim f As Integer = FindFld(PI_SpdInfo, r Mod danSuu, PI_CurCol)
                    If f >= 0 Then
                        ' The candidate's row is moved to the field's own row, so a row inside a
                        ' vertical merge jumps to its top. A field with Dan 0 and RowSpan 2 found
                        ' at row 5 with DanSuu 2 gives row 4.
                        Dim rr As Integer = r - (r Mod danSuu) + PI_SpdInfo.Fld(f).Dan
                        ' The cursor's own field is skipped, so moving down through a merged cell
                        ' does not stop on the same cell again.
                        If (rr <> PI_CurRow OrElse PI_SpdInfo.Fld(f).Retu <> PI_CurCol) AndAlso IsEditable(PI_SpdInfo, PI_Sheet, rr, f) Then
                            PO_NewRow = rr
                            PO_NewCol = PI_SpdInfo.Fld(f).Retu
                            Exit Sub
                        End If
                    End If
                    r += stp
                Loop

            Case SearchDirection.Left, SearchDirection.Right
                Dim stp As Integer = If(PI_Direction = SearchDirection.Left, -1, 1)
                ' Left and Right stay on the current row offset of the current line.
                Dim dan As Integer = Math.Max(0, PI_CurRow) Mod danSuu
                Dim cur As Integer = FindFld(PI_SpdInfo, dan, PI_CurCol)
                ' The scan starts just outside the current field's span: Retu 2 with ColSpan 3
                ' starts at column 5 for Right or column 1 for Left. Off any field, the scan
                ' starts one column over.
                c = If(cur >= 0, If(stp < 0, PI_SpdInfo.Fld(cur).Retu - 1, PI_SpdInfo.Fld(cur).Retu + Math.Max(1, PI_SpdInfo.Fld(cur).ColSpan)), PI_CurCol + stp)
                Do While c >= 0 AndAlso c < PI_Sheet.ColumnCount
                    Dim f As Integer = FindFld(PI_SpdInfo, dan, c)
                    ' Columns still covered by the current field are passed over.
                    If f >= 0 AndAlso f <> cur Then
                        ' The target row is the current line's top plus the field's Dan, which
                        ' reaches the top of a field merged down from an upper row offset.
                        Dim rr As Integer = PI_CurRow - dan + PI_SpdInfo.Fld(f).Dan
                        If IsEditable(PI_SpdInfo, PI_Sheet, rr, f) Then
                            PO_NewRow = rr
                            PO_NewCol = PI_SpdInfo.Fld(f).Retu
                            Exit Sub
                        End If
                    End If
                    ' The scan runs to the sheet's edge and, if nothing is editable, keeps the
                    ' current cell.
                    c += stp
                Loop
        End Select
    End Sub

    ''' <summary>表示する有効な項目を段、列の順に</summary>
    Private Function FieldOrder(ByRef PI_SpdInfo As gtypSpdInfo) As List(Of Integer)
        Dim lst As New List(Of Integer)
        If PI_SpdInfo.Fld Is Nothing Then Return lst
        For i As Integer = 0 To PI_SpdInfo.Fld.Length - 1
            If PI_SpdInfo.Fld(i).IsDisp Then lst.Add(i)
        Next
        ' The array is copied to a local because a ByRef parameter cannot be used inside a lambda.
        Dim flds() As gtypSpdFldInfo = PI_SpdInfo.Fld
        ' The index is used as the last key, so fields sharing a Dan and Retu keep a fixed order
        ' even though List.Sort is not stable.
        lst.Sort(Function(a, b)
                     If flds(a).Dan <> flds(b).Dan Then Return flds(a).Dan.CompareTo(flds(b).Dan)
                     If flds(a).Retu <> flds(b).Retu Then Return flds(a).Retu.CompareTo(flds(b).Retu)
                     Return a.CompareTo(b)
                 End Function)
        Return lst
    End Function

    ''' <summary>明細 PI_Top の項目 PI_Fld のセルが入力できる（表示中）</summary>
    Private Function IsEditable(ByRef PI_SpdInfo As gtypSpdInfo, ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Fld As Integer) As Boolean
        ' The cell must belong to a displayed field, lie within the sheet, sit in a visible row
        ' and column, and not be locked.
        Dim f As gtypSpdFldInfo = PI_SpdInfo.Fld(PI_Fld)
        If Not f.IsDisp OrElse PI_Row < 0 OrElse PI_Row >= PI_Sheet.RowCount OrElse f.Retu < 0 OrElse f.Retu >= PI_Sheet.ColumnCount Then Return False
        If Not PI_Sheet.Columns(f.Retu).Visible OrElse Not PI_Sheet.Rows(PI_Row).Visible Then Return False
        ' Editability is read from the cell's Locked property, not from the field's
        ' CanEditAsNewRow.
        Return Not PI_Sheet.Cells(PI_Row, f.Retu).Locked
    End Function

    ''' <summary>明細 PI_Top の項目 PI_Fld のセルで Enter が止まる</summary>
    Private Function IsStop(ByRef PI_SpdInfo As gtypSpdInfo, ByVal PI_Sheet As SheetView, ByVal PI_Top As Integer, ByVal PI_Fld As Integer) As Boolean
        ' The row is the line's first row plus the field's row offset.
        Dim r As Integer = PI_Top + PI_SpdInfo.Fld(PI_Fld).Dan
        ' Enter stops only where the cell is editable and SpdComm.IsEnterStop also reports a stop
        ' for that cell.
        Return IsEditable(PI_SpdInfo, PI_Sheet, r, PI_Fld) AndAlso SpdComm.IsEnterStop(PI_Sheet, r, PI_SpdInfo.Fld(PI_Fld).Retu)
    End Function

    ''' <summary>
    ''' Gives the field's cell in the line starting at PI_Top: its own row offset and first column,
    ''' so a merged field is always entered at its top-left cell.
    ''' </summary>
    Private Sub SetResult(ByRef PI_SpdInfo As gtypSpdInfo, ByVal PI_Top As Integer, ByVal PI_Fld As Integer, ByRef PO_Row As Integer, ByRef PO_Col As Integer)
        PO_Row = PI_Top + PI_SpdInfo.Fld(PI_Fld).Dan
        PO_Col = PI_SpdInfo.Fld(PI_Fld).Retu
    End Sub
#End Region

End Module
