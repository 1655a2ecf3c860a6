Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

''' <summary>
''' スプレッド共通処理（FarPoint Spread）: the named cell styles that the screens register, typed
''' reading and writing of cell values, the input state of cells (editable, and whether Enter
''' stops on them), the grid's keys and focus frame, and cell positions for the editors that the
''' screens lay over a cell. Functions return 0, or -255 with PO_ErrMsg.
''' </summary>
Public Module SpdComm

#Region "定数・列挙"
    ''' <summary>削除する行（チェックした行）の背景色（セピア）</summary>
    Public ReadOnly spdDeathRowBackColor As Color = Color.FromArgb(222, 196, 160)

    ''' <summary>フォーカス枠の色</summary>
    Private ReadOnly C_FOCUS_COLOR As Color = Color.FromArgb(255, 102, 0)

    ''' <summary>
    ''' セルの入力状態。ビットの組み合わせ: 1 = 入力できる, 2 = Enter で止まる（スキップしない）。
    ''' Callers may also pass the bits as numbers (for example -1 * 1 Or -1 * 2): only the two bits
    ''' are read.
    ''' </summary>
    <Flags()>
    Public Enum genmCellState As Integer
        ''' <summary>入力不可・Enter で飛ばす</summary>
        UnEditable_Skip = 0
        ''' <summary>入力可・Enter で飛ばす（マウスや矢印では入れる）</summary>
        Editable_Skip = 1
        ''' <summary>入力不可・Enter で止まる</summary>
        UnEditable_NoSkip = 2
        ''' <summary>入力可・Enter で止まる</summary>
        Editable_NoSkip = 3
        ''' <summary>
        ''' The two bits by their other names, as the return-history dialog of D33 combines them
        ''' (CInt(canEdit) * Locked Or CInt(Not skip) * Editable): Locked is the input bit and
        ''' Editable the Enter-stop bit.
        ''' </summary>
        Locked = 1
        ''' <summary>
        ''' Locked has the value 1, like Editable_Skip, and Editable has 2, like UnEditable_NoSkip.
        ''' So Locked Or Editable equals Editable_NoSkip (3), and only the numbers matter to
        ''' SetCellState.
        ''' </summary>
        Editable = 2
    End Enum

    ''' <summary>
    ''' Masks that SetCellState uses on the enum's numeric value: bit 1 clears Locked, and bit 2
    ''' sets TabStop.
    ''' </summary>
    Private Const C_STATE_EDITABLE As Integer = 1
    Private Const C_STATE_NOSKIP As Integer = 2
#End Region

#Region "名前付きスタイル"
    ''' <summary>名前付きスタイルを登録する（同じ名前は置き換える）</summary>
    Private Function AddNamedStyle(ByVal PI_Spd As FpSpread, ByVal PI_StyleNm As String, ByVal PI_CellType As ICellType, ByVal PI_Locked As Boolean,
                                   ByVal PI_HAlign As CellHorizontalAlignment, ByVal PI_VAlign As CellVerticalAlignment, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            Dim ns As New NamedStyle(PI_StyleNm)
            ns.CellType = PI_CellType
            ns.Locked = PI_Locked
            ns.HorizontalAlignment = PI_HAlign
            ns.VerticalAlignment = PI_VAlign
            ' An existing style of the same name is removed first, so registering a name again
            ' replaces its settings.
            Dim old As NamedStyle = PI_Spd.NamedStyles.Find(PI_StyleNm)
            If old IsNot Nothing Then PI_Spd.NamedStyles.Remove(old)
            PI_Spd.NamedStyles.Add(ns)
            Return 0
        Catch ex As Exception
            ' ErrText names the method that called it, here AddNamedStyle, under the exception
            ' message.
            PO_ErrMsg = ErrText(ex)
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' 文字セルのスタイルを登録する。
    ''' </summary>
    ''' <param name="PI_Spd">スプレッド</param>
    ''' <param name="PI_StyleNm">スタイル名</param>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <param name="PI_MaxLength">最大文字数</param>
    ''' <param name="PI_Locked">True: セルでは直接入力しない（画面のエディタで入力する）</param>
    ''' <param name="PI_HAlign">横位置</param>
    ''' <param name="PI_VAlign">縦位置</param>
    Public Function AddNamedStyle_Text(ByVal PI_Spd As FpSpread, ByVal PI_StyleNm As String, ByRef PO_ErrMsg As String,
                                       Optional ByVal PI_MaxLength As Integer = 255, Optional ByVal PI_Locked As Boolean = True,
                                       Optional ByVal PI_HAlign As CellHorizontalAlignment = CellHorizontalAlignment.Left,
                                       Optional ByVal PI_VAlign As CellVerticalAlignment = CellVerticalAlignment.Center) As Integer
        Dim ct As New TextCellType()
        ' Caps how many characters the cell itself accepts; the default is 255.
        ct.MaxLength = PI_MaxLength
        Return AddNamedStyle(PI_Spd, PI_StyleNm, ct, PI_Locked, PI_HAlign, PI_VAlign, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' 数値（金額）セルのスタイルを登録する。
    ''' </summary>
    ''' <param name="PI_DecKeta">小数桁数</param>
    ''' <param name="PI_MinValue">最小値</param>
    ''' <param name="PI_MaxValue">最大値</param>
    ''' <param name="PI_ShowSeparator">True: 3 桁区切り</param>
    ''' <param name="PI_ShowZero">False: 0 は表示しない</param>
    ''' <param name="PI_NegativeRed">True: 負の数を赤で</param>
    ''' <param name="PI_Locked">True: セルでは直接入力しない</param>
    ''' <param name="PI_LeadingZero">小数の前の 0（0.5 / .5）</param>
    Public Function AddNamedStyle_Currency(ByVal PI_Spd As FpSpread, ByVal PI_StyleNm As String, ByVal PI_DecKeta As Integer,
                                           ByVal PI_MinValue As Double, ByVal PI_MaxValue As Double, ByVal PI_ShowSeparator As Boolean,
                                           ByRef PO_ErrMsg As String,
                                           Optional ByVal PI_ShowZero As Boolean = True, Optional ByVal PI_NegativeRed As Boolean = True,
                                           Optional ByVal PI_Locked As Boolean = True,
                                           Optional ByVal PI_HAlign As CellHorizontalAlignment = CellHorizontalAlignment.Right,
                                           Optional ByVal PI_VAlign As CellVerticalAlignment = CellVerticalAlignment.Center,
                                           Optional ByVal PI_LeadingZero As LeadingZero = LeadingZero.Yes) As Integer
        Dim ct As New CurrencyCellType()
        ' A negative count is raised to 0, so -1 gives whole numbers.
        ct.DecimalPlaces = Math.Max(0, PI_DecKeta)
        ct.FixedPoint = True
        ' The bounds are converted to Decimal here, before AddNamedStyle's Try. A Double beyond
        ' Decimal's range, such as 1E+30, therefore throws to the caller instead of returning
        ' -255.
        ct.MinimumValue = CDec(PI_MinValue)
        ct.MaximumValue = CDec(PI_MaxValue)
        ct.ShowSeparator = PI_ShowSeparator
        ct.ShowCurrencySymbol = False
        ct.NegativeRed = PI_NegativeRed
        ct.LeadingZero = PI_LeadingZero
        Dim rtn As Integer = AddNamedStyle(PI_Spd, PI_StyleNm, ct, PI_Locked, PI_HAlign, PI_VAlign, PO_ErrMsg)
        ' The name is recorded only when registration succeeded. The set is shared by every spread
        ' and nothing removes names from it, so any cell with this style name later gets empty
        ' instead of 0, even after the name is registered again with PI_ShowZero True.
        If rtn = 0 AndAlso Not PI_ShowZero Then m_hideZeroStyles.Add(PI_StyleNm)
        Return rtn
    End Function

    ''' <summary>0 を表示しないスタイル名（SetCellValue_Integer / _Decimal が 0 を空で書く）</summary>
    Private ReadOnly m_hideZeroStyles As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>日付セルのスタイルを登録する。</summary>
    Public Function AddNamedStyle_DateTime(ByVal PI_Spd As FpSpread, ByVal PI_StyleNm As String, ByRef PO_ErrMsg As String,
                                           Optional ByVal PI_Format As DateTimeFormat = DateTimeFormat.ShortDate,
                                           Optional ByVal PI_Locked As Boolean = True,
                                           Optional ByVal PI_HAlign As CellHorizontalAlignment = CellHorizontalAlignment.Center,
                                           Optional ByVal PI_VAlign As CellVerticalAlignment = CellVerticalAlignment.Center) As Integer
        Dim ct As New DateTimeCellType()
        ' Only the display format is set here; SetCellValue_Date and GetCellValue_Date do the
        ' parsing and formatting of values.
        ct.DateTimeFormat = PI_Format
        Return AddNamedStyle(PI_Spd, PI_StyleNm, ct, PI_Locked, PI_HAlign, PI_VAlign, PO_ErrMsg)
    End Function

    ''' <summary>チェックボックスセルのスタイルを登録する（PI_Locked False: セルをクリックして切り替える）。</summary>
    Public Function AddNamedStyle_CheckBox(ByVal PI_Spd As FpSpread, ByVal PI_StyleNm As String, ByRef PO_ErrMsg As String,
                                           Optional ByVal PI_Locked As Boolean = False,
                                           Optional ByVal PI_HAlign As CellHorizontalAlignment = CellHorizontalAlignment.Center,
                                           Optional ByVal PI_VAlign As CellVerticalAlignment = CellVerticalAlignment.Center) As Integer
        ' Unlike the other styles, this one defaults to unlocked so a click toggles the check.
        Return AddNamedStyle(PI_Spd, PI_StyleNm, New CheckBoxCellType(), PI_Locked, PI_HAlign, PI_VAlign, PO_ErrMsg)
    End Function
#End Region

#Region "セルの値"
    ''' <summary>値を書き、前と違えば PO_Modified を True にする（同じなら変えない）</summary>
    Private Sub SetValue(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As Object, ByRef PO_Modified As Boolean)
        Dim cell As Cell = PI_Sheet.Cells(PI_Row, PI_Col)
        Dim old As Object = cell.Value
        ' Catches identical boxed values and Nothing against Nothing before the looser comparisons
        ' below.
        If Object.Equals(old, PI_Value) Then Exit Sub
        If old IsNot Nothing AndAlso PI_Value IsNot Nothing Then
            ' Numbers are compared by value across types, so Integer 5 replacing Decimal 5 is not
            ' a change and writes nothing.
            If IsNumber(old) AndAlso IsNumber(PI_Value) Then
                If ToDecimal(old) = ToDecimal(PI_Value) Then Exit Sub
            ElseIf Convert.ToString(old) = Convert.ToString(PI_Value) AndAlso old.GetType() Is PI_Value.GetType() Then
                Exit Sub
            End If
        ElseIf old Is Nothing AndAlso TypeOf PI_Value Is String AndAlso DirectCast(PI_Value, String) = "" Then
            ' an empty cell already reads as ""
            Exit Sub
        End If
        cell.Value = PI_Value
        ' PO_Modified is only ever set to True, never reset, so a caller can pass one flag through
        ' many writes and test it once at the end.
        PO_Modified = True
    End Sub

    ''' <summary>セルに文字を書く（PO_Modified: 値が変わったら True）</summary>
    Public Sub SetCellValue_String(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As String, Optional ByRef PO_Modified As Boolean = False)
        ' Nothing becomes "", so clearing an already empty cell does not set PO_Modified.
        SetValue(PI_Sheet, PI_Row, PI_Col, If(PI_Value, ""), PO_Modified)
    End Sub

    ''' <summary>セルに整数を書く（0 を表示しないスタイルでは 0 は空）</summary>
    Public Sub SetCellValue_Integer(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As Integer, Optional ByRef PO_Modified As Boolean = False)
        ' On a style registered with PI_ShowZero False, 0 is stored as Nothing.
        ' GetCellValue_Integer still reads that back as 0.
        If PI_Value = 0 AndAlso IsHideZero(PI_Sheet, PI_Row, PI_Col) Then
            SetValue(PI_Sheet, PI_Row, PI_Col, Nothing, PO_Modified)
        Else
            SetValue(PI_Sheet, PI_Row, PI_Col, PI_Value, PO_Modified)
        End If
    End Sub

    ''' <summary>セルに数値を書く（0 を表示しないスタイルでは 0 は空）</summary>
    Public Sub SetCellValue_Decimal(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As Decimal, Optional ByRef PO_Modified As Boolean = False)
        If PI_Value = 0 AndAlso IsHideZero(PI_Sheet, PI_Row, PI_Col) Then
            SetValue(PI_Sheet, PI_Row, PI_Col, Nothing, PO_Modified)
        Else
            SetValue(PI_Sheet, PI_Row, PI_Col, PI_Value, PO_Modified)
        End If
    End Sub

    ''' <summary>
    ''' セルに日付を書く: "yyyy/MM/dd" or "yyyyMMdd" (or a Date) becomes the date; empty or
    ''' unreadable text empties the cell.
    ''' </summary>
    Public Sub SetCellValue_Date(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As Object, Optional ByRef PO_Modified As Boolean = False)
        Dim d As DateTime
        ' A Date is stored as it is, time included. GetCellValue_String and GetCellValue_Date
        ' later drop the time.
        If TypeOf PI_Value Is DateTime Then
            SetValue(PI_Sheet, PI_Row, PI_Col, DirectCast(PI_Value, DateTime), PO_Modified)
        ElseIf TryReadDate(Convert.ToString(PI_Value), d) Then
            SetValue(PI_Sheet, PI_Row, PI_Col, d, PO_Modified)
        Else
            ' Empty, Nothing, or text in no accepted format clears the cell and counts as a change
            ' if it held a value.
            SetValue(PI_Sheet, PI_Row, PI_Col, Nothing, PO_Modified)
        End If
    End Sub

    ''' <summary>セルにチェック（True / False）を書く</summary>
    Public Sub SetCellValue_Boolean(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As Boolean, Optional ByRef PO_Modified As Boolean = False)
        SetValue(PI_Sheet, PI_Row, PI_Col, PI_Value, PO_Modified)
    End Sub

    ''' <summary>セルの文字（日付は yyyy/MM/dd、空は ""）</summary>
    Public Function GetCellValue_String(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As String
        Dim v As Object = PI_Sheet.Cells(PI_Row, PI_Col).Value
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
        ' Dates read back without their time part, so they match the text that SetCellValue_Date
        ' accepts.
        If TypeOf v Is DateTime Then Return DirectCast(v, DateTime).ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
        ' Numbers are written with the invariant culture, so 1.5 reads as "1.5" whatever the
        ' machine's settings.
        Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>セルの整数（空・数値でないものは 0、小数は切り捨て）</summary>
    Public Function GetCellValue_Integer(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Integer
        ' Truncates toward zero, so 12.9 gives 12 and -12.9 gives -12. A value outside Integer's
        ' range gives 0 instead of an overflow.
        Dim d As Decimal = Decimal.Truncate(ToDecimal(PI_Sheet.Cells(PI_Row, PI_Col).Value))
        If d > Integer.MaxValue OrElse d < Integer.MinValue Then Return 0
        Return CInt(d)
    End Function

    ''' <summary>セルの数値（空・数値でないものは 0）</summary>
    Public Function GetCellValue_Decimal(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Decimal
        Return ToDecimal(PI_Sheet.Cells(PI_Row, PI_Col).Value)
    End Function

    ''' <summary>セルの日付を "yyyyMMdd" で（空・日付でないものは ""）: the form that its callers store and compare with Ctl_GcColorDate.Text</summary>
    Public Function GetCellValue_Date(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As String
        Dim v As Object = PI_Sheet.Cells(PI_Row, PI_Col).Value
        Dim d As DateTime
        ' A stored Date and date text that TryReadDate can parse both come back as eight digits;
        ' anything else gives "".
        If TypeOf v Is DateTime Then Return DirectCast(v, DateTime).ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
        If v IsNot Nothing AndAlso TryReadDate(Convert.ToString(v), d) Then Return d.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
        Return ""
    End Function

    ''' <summary>セルのチェック（True / 1 / "True" が True）</summary>
    Public Function GetCellValue_Boolean(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Boolean
        Dim v As Object = PI_Sheet.Cells(PI_Row, PI_Col).Value
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return False
        If TypeOf v Is Boolean Then Return DirectCast(v, Boolean)
        Dim b As Boolean
        ' Handles the text "True" and "False". Text such as "1" fails this parse and falls through
        ' to the numeric test, so "1" is True and "abc" is False.
        If Boolean.TryParse(Convert.ToString(v), b) Then Return b
        Return ToDecimal(v) <> 0
    End Function

    Private Function IsNumber(ByVal PI_Value As Object) As Boolean
        ' Only these seven types count as numbers for SetValue's comparison; any other type is
        ' compared by text and type.
        Return TypeOf PI_Value Is Integer OrElse TypeOf PI_Value Is Long OrElse TypeOf PI_Value Is Short OrElse TypeOf PI_Value Is Decimal OrElse TypeOf PI_Value Is Double OrElse TypeOf PI_Value Is Single OrElse TypeOf PI_Value Is Byte
    End Function

    Private Function ToDecimal(ByVal PI_Value As Object) As Decimal
        If PI_Value Is Nothing OrElse TypeOf PI_Value Is DBNull Then Return 0
        ' A Boolean counts as 1 or 0, so a check cell read as a number gives 1 when checked.
        If TypeOf PI_Value Is Boolean Then Return If(DirectCast(PI_Value, Boolean), 1D, 0D)
        Try
            If TypeOf PI_Value Is String Then
                Dim d As Decimal
                ' Group commas are removed and NumberStyles.Any is used, so "1,234" gives 1234.
                ' Text that still does not parse gives 0.
                If Decimal.TryParse(DirectCast(PI_Value, String).Replace(",", "").Trim(), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then Return d
                Return 0
            End If
            Return Convert.ToDecimal(PI_Value, Globalization.CultureInfo.InvariantCulture)
        Catch ex As Exception
            ' Any failed conversion gives 0; for example, a Date value or a Double beyond
            ' Decimal's range becomes 0 instead of an exception.
            Return 0
        End Try
    End Function

    Private Function TryReadDate(ByVal PI_Text As String, ByRef PO_Date As DateTime) As Boolean
        If String.IsNullOrEmpty(PI_Text) Then Return False
        ' The match is exact and culture-free: surrounding spaces are trimmed, but any other extra
        ' text, or a time other than HH:mm:ss, fails.
        Return DateTime.TryParseExact(PI_Text.Trim(), New String() {"yyyy/MM/dd", "yyyyMMdd", "yyyy/M/d", "yyyy/MM/dd HH:mm:ss", "yyyy-MM-dd"},
                                      Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, PO_Date)
    End Function

    ''' <summary>セルのスタイルが 0 を表示しないもの（AddNamedStyle_Currency の PI_ShowZero False）</summary>
    Private Function IsHideZero(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Boolean
        ' Skips the style lookups while no style hides zero.
        If m_hideZeroStyles.Count = 0 Then Return False
        Dim nm As String = PI_Sheet.Cells(PI_Row, PI_Col).StyleName
        ' A style name on the cell itself wins; the column's style is used only when the cell has
        ' none, and row styles are not consulted.
        If String.IsNullOrEmpty(nm) Then nm = PI_Sheet.Columns(PI_Col).StyleName
        Return Not String.IsNullOrEmpty(nm) AndAlso m_hideZeroStyles.Contains(nm)
    End Function
#End Region

#Region "セルの入力状態"
    ''' <summary>1 セルの入力状態を決める</summary>
    Public Sub SetCellState(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_State As genmCellState)
        ' One cell is the range whose two corners are the same cell.
        SetCellState(PI_Sheet, PI_Row, PI_Col, PI_Row, PI_Col, PI_State)
    End Sub

    ''' <summary>範囲（行 PI_Row1..PI_Row2、列 PI_Col1..PI_Col2）の入力状態を決める。空の範囲は何もしない。</summary>
    Public Sub SetCellState(ByRef PI_Sheet As SheetView, ByVal PI_Row1 As Integer, ByVal PI_Col1 As Integer, ByVal PI_Row2 As Integer, ByVal PI_Col2 As Integer, ByVal PI_State As genmCellState)
        ' A null sheet, a reversed range or a negative start does nothing, with no error.
        If PI_Sheet Is Nothing OrElse PI_Row2 < PI_Row1 OrElse PI_Col2 < PI_Col1 OrElse PI_Row1 < 0 OrElse PI_Col1 < 0 Then Exit Sub
        If PI_Row1 >= PI_Sheet.RowCount OrElse PI_Col1 >= PI_Sheet.ColumnCount Then Exit Sub
        Dim st As Integer = CInt(PI_State)
        ' Only the end is clipped to the sheet: rows 5 to 100 on a 10-row sheet set rows 5 to 9. A
        ' start beyond the sheet was already rejected above.
        With PI_Sheet.Cells(PI_Row1, PI_Col1, Math.Min(PI_Row2, PI_Sheet.RowCount - 1), Math.Min(PI_Col2, PI_Sheet.ColumnCount - 1))
            ' Any numeric state works because only its two bits are tested. -1 has both set and
            ' acts as Editable_NoSkip; 4 has neither and acts as UnEditable_Skip.
            .Locked = (st And C_STATE_EDITABLE) = 0
            .TabStop = (st And C_STATE_NOSKIP) <> 0
        End With
    End Sub

    ''' <summary>セルを入力可・不可にする（Enter で止まるかどうかは変えない）</summary>
    Public Sub SetCellState_Editable(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Editable As Boolean)
        If PI_Sheet Is Nothing OrElse PI_Row < 0 OrElse PI_Col < 0 OrElse PI_Row >= PI_Sheet.RowCount OrElse PI_Col >= PI_Sheet.ColumnCount Then Exit Sub
        ' Only Locked changes; the cell's TabStop keeps whatever SetCellState gave it.
        PI_Sheet.Cells(PI_Row, PI_Col).Locked = Not PI_Editable
    End Sub

    ''' <summary>セルが入力可なら True</summary>
    Public Function GetCellState_Editable(ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Boolean
        If PI_Sheet Is Nothing OrElse PI_Row < 0 OrElse PI_Col < 0 OrElse PI_Row >= PI_Sheet.RowCount OrElse PI_Col >= PI_Sheet.ColumnCount Then Return False
        Return Not PI_Sheet.Cells(PI_Row, PI_Col).Locked
    End Function

    ''' <summary>セルが Enter で止まる（入力可でスキップしない）なら True</summary>
    Friend Function IsEnterStop(ByVal PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Boolean
        ' There is no null check on the sheet here; SubSearchNextCell checks it before calling
        ' this.
        If PI_Row < 0 OrElse PI_Col < 0 OrElse PI_Row >= PI_Sheet.RowCount OrElse PI_Col >= PI_Sheet.ColumnCount Then Return False
        ' Hidden rows and columns never stop Enter, whatever their Locked and TabStop.
        If Not PI_Sheet.Columns(PI_Col).Visible OrElse Not PI_Sheet.Rows(PI_Row).Visible Then Return False
        With PI_Sheet.Cells(PI_Row, PI_Col)
            ' Both conditions must hold, so an Editable_Skip cell (unlocked, TabStop False) is
            ' passed over.
            Return Not .Locked AndAlso .TabStop
        End With
    End Function

    ''' <summary>
    ''' 1 行 1 明細のシートで、今のセルの次に Enter で止まるセル（右へ、行末で次の行の左端へ）を探す。
    ''' 見つからなければ今のセル。
    ''' </summary>
    Public Sub SubSearchNextCell(ByRef PI_Sheet As SheetView, ByVal PI_CurRow As Integer, ByVal PI_CurCol As Integer, ByRef PO_NewRow As Integer, ByRef PO_NewCol As Integer)
        ' These defaults are what the caller gets when no later stopping cell exists.
        PO_NewRow = PI_CurRow
        PO_NewCol = PI_CurCol
        If PI_Sheet Is Nothing Then Exit Sub
        ' A negative current row starts the search at the top row.
        Dim r As Integer = Math.Max(0, PI_CurRow)
        Dim c As Integer = PI_CurCol + 1
        Do While r < PI_Sheet.RowCount
            Do While c < PI_Sheet.ColumnCount
                If IsEnterStop(PI_Sheet, r, c) Then
                    PO_NewRow = r
                    PO_NewCol = c
                    Exit Sub
                End If
                c += 1
            Loop
            r += 1
            ' Rows after the current one are searched from column 0. On a 3-column sheet, from
            ' (0,2) the next cell checked is (1,0); the search does not wrap back to row 0.
            c = 0
        Loop
    End Sub
#End Region

#Region "スプレッドの設定"
    ''' <summary>アクティブセルの枠を太い色付きの枠にする</summary>
    Public Sub SetFocusIndicator(ByVal PI_Spd As FpSpread)
        If PI_Spd Is Nothing Then Exit Sub
        ' Replaces the default focus frame with a solid orange one of width 2.
        PI_Spd.FocusRenderer = New SolidFocusIndicatorRenderer(C_FOCUS_COLOR, 2)
    End Sub

    ''' <summary>子スプレッド（階層表示の子）のフォーカス枠も同じにする</summary>
    Public Sub SetFocusIndicator(ByVal PI_View As SpreadView)
        If PI_View Is Nothing Then Exit Sub
        PI_View.FocusRenderer = New SolidFocusIndicatorRenderer(C_FOCUS_COLOR, 2)
    End Sub

    ''' <summary>
    ''' キーの割り当てを業務用にする: Enter / Shift+Enter は右・左のセルへ（行末で次の行へ）移る。
    ''' The screens' own KeyDown handlers come first.
    ''' </summary>
    Public Sub ChangeInputmap(ByVal PI_Spd As FpSpread)
        If PI_Spd Is Nothing Then Exit Sub
        ' All four operation modes are mapped, in both input map kinds, so Enter moves the same
        ' way whichever mode a screen sets later.
        For Each mode As OperationMode In New OperationMode() {OperationMode.Normal, OperationMode.RowMode, OperationMode.ReadOnly, OperationMode.SingleSelect}
            ChangeMap(PI_Spd.GetInputMap(InputMapMode.WhenFocused, mode))
            ChangeMap(PI_Spd.GetInputMap(InputMapMode.WhenAncestorOfFocused, mode))
        Next
    End Sub

    ''' <summary>階層表示の子シート（ChildWorkbookCreated の e.Workbook）のキーを ChangeInputmap と同じにする</summary>
    Public Sub ChangeInputmap_Child(ByVal PI_View As SpreadView, ByVal PI_Mode As OperationMode)
        If PI_View Is Nothing Then Exit Sub
        ChangeMap(PI_View.GetInputMap(InputMapMode.WhenFocused, PI_Mode))
        ChangeMap(PI_View.GetInputMap(InputMapMode.WhenAncestorOfFocused, PI_Mode))
    End Sub

    Private Sub ChangeMap(ByVal PI_Map As InputMap)
        If PI_Map Is Nothing Then Exit Sub
        ' Put replaces the spread's existing binding for these keystrokes.
        PI_Map.Put(New Keystroke(Keys.Enter, Keys.None), SpreadActions.MoveToNextColumnWrap)
        PI_Map.Put(New Keystroke(Keys.Enter, Keys.Shift), SpreadActions.MoveToPreviousColumnWrap)
    End Sub

    ''' <summary>
    ''' セルの位置と大きさ（スプレッドの親の座標。見えていなければ空）。エディタを重ねるのに使う:
    ''' the callers place their editors beside the spread in the same container and set the
    ''' editor's Top / Left from this rectangle as it is.
    ''' </summary>
    Public Function GetCellRectangle(ByRef PI_Spd As FpSpread, ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Rectangle
        If PI_Spd Is Nothing Then Return Rectangle.Empty
        ' As a side effect, the spread's active sheet switches to PI_Sheet and stays switched
        ' after the call.
        If PI_Sheet IsNot Nothing AndAlso PI_Spd.ActiveSheet IsNot PI_Sheet Then
            Dim idx As Integer = PI_Spd.Sheets.IndexOf(PI_Sheet)
            ' If PI_Sheet is not in this spread, nothing switches and the rectangle is measured on
            ' whatever sheet is active.
            If idx >= 0 Then PI_Spd.ActiveSheetIndex = idx
        End If
        ' The cell is measured in viewport (0,0), relative to the spread's own client area.
        Dim rect As Rectangle = PI_Spd.GetCellRectangle(0, 0, PI_Row, PI_Col)
        If rect.IsEmpty Then Return rect
        ' Shifts the rectangle into the container's coordinates: with the spread at (10,50) and
        ' the cell at (100,20), the editor goes to (110,70).
        rect.Offset(PI_Spd.Left, PI_Spd.Top)
        Return rect
    End Function

    ''' <summary>
    ''' シート名として使える名前を返す: Excel の規則（31 文字まで、\ / ? * [ ] : を使わない、空でない）
    ''' に直し、同じ名前のシートがあれば "(2)", "(3)" ... を付ける。
    ''' </summary>
    ''' <param name="PI_Spd">シートを持つスプレッド</param>
    ''' <param name="PI_SheetNm">付けたい名前</param>
    ''' <param name="PI_AddNo">True: PI_No を付けた名前から確かめる</param>
    ''' <param name="PI_No">付ける番号</param>
    Public Function CheckSameSheetNm(ByVal PI_Spd As FpSpread, ByVal PI_SheetNm As String, Optional ByVal PI_AddNo As Boolean = False, Optional ByVal PI_No As Integer = 0) As String
        Dim baseNm As String = PI_SheetNm
        For Each ch As Char In "\/?*[]:"
            ' Every forbidden character becomes "_", so "A/B" gives "A_B".
            baseNm = baseNm.Replace(ch, "_"c)
        Next
        ' A name that is empty or blank after replacement becomes "Sheet".
        If baseNm.Trim() = "" Then baseNm = "Sheet"
        ' Without PI_AddNo the plain name is tried first. With it, numbering starts at PI_No but
        ' never below 2, so PI_No 0 tries "(2)" first.
        Dim no As Integer = If(PI_AddNo, Math.Max(2, PI_No), 1)
        Do
            Dim suffix As String = If(no <= 1, "", "(" & CStr(no) & ")")
            Dim nm As String = baseNm
            ' The base is cut so the name with its suffix stays within 31 characters: a
            ' 31-character base with "(2)" keeps its first 28.
            If nm.Length + suffix.Length > 31 Then nm = nm.Substring(0, 31 - suffix.Length)
            nm &= suffix
            If Not SheetNameUsed(PI_Spd, nm) Then Return nm
            ' Goes from the plain name (1) to 2, then counts up. The loop ends only at an unused
            ' name, and with no spread the first name is returned at once.
            no = Math.Max(2, no + 1)
        Loop
    End Function

    Private Function SheetNameUsed(ByVal PI_Spd As FpSpread, ByVal PI_Nm As String) As Boolean
        If PI_Spd Is Nothing Then Return False
        For Each sv As SheetView In PI_Spd.Sheets
            ' Names are compared ignoring case, so "Data" and "DATA" collide, as in Excel.
            If String.Equals(sv.SheetName, PI_Nm, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function
#End Region

    Private Function ErrText(ByVal ex As Exception) As String
        ' Frame 1 is the method that called ErrText, so the message names that method, not
        ' ErrText.
        Dim sf As StackFrame = New StackTrace().GetFrame(1)
        ' When that frame is missing, only the exception message is returned.
        Return ex.Message & vbCrLf & vbCrLf & If(sf IsNot Nothing, sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name, "")
    End Function

End Module
