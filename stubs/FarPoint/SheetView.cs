// Stands in for FarPoint Spread for Windows Forms (outside code that cannot be had here):
// a sheet, its parts (column header, row header, footer, filter bar), its data binding and
// the resolution of a cell's style from cell, row, column, named styles and sheet defaults.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread.CellType;
using FarPoint.Win.Spread.Model;

namespace FarPoint.Win.Spread
{
    /// <summary>One sheet of a spread: cells, rows, columns, headers, active cell and selection.</summary>
    public class SheetView : ISupportInitialize
    {
        internal const float DefaultColumnWidth = 60f;
        internal const float DefaultRowHeight = 20f;

        internal Axis DataRows, DataColumns, HeaderRows, HeaderColumns, FooterRows;
        internal CellArea Data, HeaderArea, RowHeaderArea, FooterArea;
        internal FpSpread Owner;
        private NamedStyleCollection ownStyles;
        private int activeRow, activeColumn;
        private int frozenColumns, frozenRows, frozenTrailingRows;
        private OperationMode operationMode = OperationMode.Normal;
        private SheetSkin skin;
        private object dataSource;
        private DataTable boundTable;
        private int updating;
        internal DefaultSheetSelectionModel Selection;
        internal SheetView ParentSheet;
        internal int ParentRow = -1;
        internal readonly Dictionary<int, SheetView> ChildViews = new Dictionary<int, SheetView>();

        public SheetView() : this("Sheet1") { }

        internal SheetView(string name)
        {
            Build();
            SheetName = name;
        }

        private void Build()
        {
            Selection = new DefaultSheetSelectionModel();
            ownStyles = new NamedStyleCollection();
            DataRows = new Axis(DefaultRowHeight);
            DataColumns = new Axis(DefaultColumnWidth);
            HeaderRows = new Axis(DefaultRowHeight);
            HeaderColumns = new Axis(40f);
            FooterRows = new Axis(DefaultRowHeight);
            Data = new CellArea(DataRows, DataColumns) { Kind = AreaKind.Data };
            HeaderArea = new CellArea(HeaderRows, DataColumns) { Kind = AreaKind.ColumnHeader };
            RowHeaderArea = new CellArea(DataRows, HeaderColumns) { Kind = AreaKind.RowHeader };
            FooterArea = new CellArea(FooterRows, DataColumns) { Kind = AreaKind.ColumnFooter };
            HeaderRows.Count = 1;
            HeaderColumns.Count = 1;
            DataRows.Count = 500;     // a new sheet: 500 rows, columns A..Z (designers leave these counts out)
            DataColumns.Count = 26;
            DataRows.Inserted += (i, n) => { if (activeRow >= i && activeRow < DataRows.Count - n) activeRow += n; Layout(); };
            DataRows.Removed += (i, n) => { if (activeRow >= i + n) activeRow -= n; else if (activeRow >= i) activeRow = Math.Max(0, Math.Min(i, DataRows.Count - 1)); Layout(); };
            DataColumns.Inserted += (i, n) => Layout();
            DataColumns.Removed += (i, n) => { if (activeColumn >= DataColumns.Count) activeColumn = Math.Max(0, DataColumns.Count - 1); Layout(); };
            Selection.Changed += (s, e) => Owner?.OnSheetSelectionChanged(this);

            Cells = new Cells(this, Data);
            Columns = new Columns(this, DataColumns, AreaKind.Data);
            Rows = new Rows(this, DataRows, AreaKind.Data);
            ColumnHeader = new ColumnHeader(this);
            RowHeader = new RowHeader(this);
            ColumnFooter = new ColumnFooter(this);
            FilterBar = new FilterBar();
            Models = new SheetModels(Selection);
            defaultStyle = Watch(new NamedStyle("DataAreaDefault") { Locked = false });
            SheetCornerStyle = Watch(new NamedStyle("CornerDefault"));
            FilterBarHeaderStyle = new NamedStyle("RowHeaderDefault");
            ColumnFooterSheetCornerStyle = new NamedStyle("CornerFooterDefault");
            HorizontalGridLine = new GridLine(GridLineType.Flat, Color.FromArgb(208, 215, 229));
            VerticalGridLine = new GridLine(GridLineType.Flat, Color.FromArgb(208, 215, 229));
            activeRow = 0; activeColumn = 0;
            ownStyles.Changed += (s, e) => Repaint();
        }

        internal NamedStyle Watch(NamedStyle style)
        {
            style.Changed += (s, e) => Repaint();
            return style;
        }

        // ---- identity and parts -------------------------------------------------------------

        public string SheetName { get => sheetName; set { sheetName = value; Layout(); } }
        public bool Visible { get => visible; set { visible = value; Layout(); } }
        public FpSpread FpSpread => Owner;
        public Cells Cells { get; private set; }
        public Columns Columns { get; private set; }
        public Rows Rows { get; private set; }
        public ColumnHeader ColumnHeader { get; private set; }
        public RowHeader RowHeader { get; private set; }
        public ColumnFooter ColumnFooter { get; private set; }
        public FilterBar FilterBar { get; private set; }
        public SheetModels Models { get; private set; }
        private NamedStyle defaultStyle;
        public NamedStyle DefaultStyle { get => defaultStyle; set { defaultStyle = value == null ? null : Watch(value); Repaint(); } }
        public NamedStyle SheetCornerStyle { get; set; }
        public NamedStyle FilterBarHeaderStyle { get; set; }
        public NamedStyle ColumnFooterSheetCornerStyle { get; set; }

        /// <summary>The named styles that StyleName settings refer to: the spread's, or the sheet's own before it is added to one.</summary>
        public NamedStyleCollection NamedStyles => Owner != null ? Owner.NamedStyles : ParentSheet != null ? ParentSheet.NamedStyles : ownStyles;

        // ---- appearance kept for the view --------------------------------------------------

        private GridLine hGrid, vGrid;
        private Color selBack = Color.Empty, selFore = Color.Empty, grayArea = SystemColors.AppWorkspace;
        private bool protect = true, visible = true;
        private string sheetName;

        public GridLine HorizontalGridLine { get => hGrid; set { hGrid = value; Repaint(); } }
        public GridLine VerticalGridLine { get => vGrid; set { vGrid = value; Repaint(); } }
        public GridLine SheetCornerHorizontalGridLine { get; set; }
        public GridLine SheetCornerVerticalGridLine { get; set; }
        public GridLine FilterBarHeaderHorizontalGridLine { get; set; }
        public GridLine FilterBarHeaderVerticalGridLine { get; set; }
        public GridLine ColumnFooterSheetCornerHorizontalGridLine { get; set; }
        public GridLine ColumnFooterSheetCornerVerticalGridLine { get; set; }
        public Color SelectionBackColor { get => selBack; set { selBack = value; Repaint(); } }
        public Color SelectionForeColor { get => selFore; set { selFore = value; Repaint(); } }
        public Color GrayAreaBackColor { get => grayArea; set { grayArea = value; Layout(); } }
        public VisualStyles VisualStyles { get; set; } = VisualStyles.Auto;
        public ReferenceStyle ReferenceStyle { get; set; } = ReferenceStyle.A1;
        public bool Protect { get => protect; set { protect = value; Repaint(); } }

        public SheetSkin ActiveSkin
        {
            get => skin;
            set { skin = value; value?.Apply(this); Layout(); }
        }

        public OperationMode OperationMode
        {
            get => operationMode;
            set { operationMode = value; Layout(); }
        }

        public SelectionPolicy SelectionPolicy
        {
            get => Selection.SelectionPolicy;
            set => Selection.SelectionPolicy = value;
        }

        public SelectionUnit SelectionUnit
        {
            get => Selection.SelectionUnit;
            set { Selection.SelectionUnit = value; Layout(); }
        }

        // ---- size ---------------------------------------------------------------------------

        public int RowCount
        {
            get => DataRows.Count;
            set { DataRows.Count = value; ClampActive(); }
        }

        public int ColumnCount
        {
            get => DataColumns.Count;
            set { DataColumns.Count = value; ClampActive(); }
        }

        public int FrozenColumnCount { get => frozenColumns; set { frozenColumns = Math.Max(0, value); Layout(); } }
        public int FrozenRowCount { get => frozenRows; set { frozenRows = Math.Max(0, value); Layout(); } }
        public int FrozenTrailingRowCount { get => frozenTrailingRows; set { frozenTrailingRows = Math.Max(0, value); Layout(); } }

        public void AddRows(int row, int count)
        {
            if (boundTable != null) { AddBoundRows(row, count); return; }
            DataRows.Insert(row, count);
        }

        public void RemoveRows(int row, int count)
        {
            if (boundTable != null) RemoveBoundRows(row, count);
            DataRows.Remove(row, count);
            Selection.Clear();
        }

        /// <summary>Moves a row (its cells, and its settings when moveStyle is set) to another index.</summary>
        public void MoveRow(int fromRow, int toRow, bool moveStyle)
        {
            if (fromRow < 0 || toRow < 0 || fromRow >= RowCount || toRow >= RowCount || fromRow == toRow) return;
            var order = new List<int>();
            for (int i = 0; i < RowCount; i++) if (i != fromRow) order.Add(i);
            order.Insert(toRow, fromRow);
            var items = DataRows.Items.ToArray();
            DataRows.Permute(order.ToArray());
            if (!moveStyle)
                for (int i = 0; i < items.Length; i++)
                {
                    // the row settings stay where they were; only the cells move
                    var moved = DataRows.Items[i];
                    var style = items[i].Style; var size = items[i].Size; var vis = items[i].Visible;
                    moved.Style = style; moved.Size = size; moved.Visible = vis;
                }
            if (activeRow == fromRow) activeRow = toRow;
            Layout();
        }

        /// <summary>Swaps two blocks of cells (-1 as column and column count: whole rows; as row and row count: whole columns).</summary>
        public void SwapRange(int fromRow, int fromColumn, int toRow, int toColumn, int rowCount, int columnCount) =>
            SwapRange(fromRow, fromColumn, toRow, toColumn, rowCount, columnCount, true);

        public void SwapRange(int fromRow, int fromColumn, int toRow, int toColumn, int rowCount, int columnCount, bool swapStyle)
        {
            if (fromColumn < 0 && toColumn < 0 && fromRow >= 0 && toRow >= 0 && swapStyle)
            {
                // whole rows: swap the row items and their cells
                if (fromRow + rowCount > RowCount || toRow + rowCount > RowCount || fromRow == toRow) return;
                var order = new int[RowCount];
                for (int i = 0; i < order.Length; i++) order[i] = i;
                for (int i = 0; i < rowCount; i++) { order[fromRow + i] = toRow + i; order[toRow + i] = fromRow + i; }
                DataRows.Permute(order);
                Layout();
                return;
            }
            int r0 = Math.Max(0, fromRow), r1 = Math.Max(0, toRow), c0 = Math.Max(0, fromColumn), c1 = Math.Max(0, toColumn);
            int rc = fromRow < 0 ? RowCount : rowCount, cc = fromColumn < 0 ? ColumnCount : columnCount;
            for (int r = 0; r < rc; r++)
                for (int c = 0; c < cc; c++)
                {
                    int ra = r0 + r, ca = c0 + c, rb = r1 + r, cb = c1 + c;
                    if (ra >= RowCount || rb >= RowCount || ca >= ColumnCount || cb >= ColumnCount) continue;
                    var va = GetCellValue(Data, ra, ca); var vb = GetCellValue(Data, rb, cb);
                    var da = Data.Get(ra, ca); var db = Data.Get(rb, cb);
                    if (swapStyle) { Data.Set(ra, ca, db?.Clone()); Data.Set(rb, cb, da?.Clone()); }
                    SetCellValue(Data, ra, ca, vb);
                    SetCellValue(Data, rb, cb, va);
                }
            Layout();
        }

        /// <summary>For a child sheet: the parent sheet's row whose child rows it shows; -1 otherwise.</summary>
        public int ParentRowIndex => ParentRow;

        /// <summary>Whether the user may change the width of the column.</summary>
        public void SetColumnSizeable(int column, bool sizeable) => Columns[column].Resizable = sizeable;

        private void ClampActive()
        {
            if (activeRow >= RowCount) activeRow = Math.Max(0, RowCount - 1);
            if (activeColumn >= ColumnCount) activeColumn = Math.Max(0, ColumnCount - 1);
        }

        // ---- values ------------------------------------------------------------------------

        public void SetValue(int row, int column, object value) => Cells[row, column].Value = value;

        internal object GetCellValue(CellArea area, int r, int c)
        {
            if (area == Data && boundTable != null && r >= 0 && r < DataRows.Count && c >= 0 && c < DataColumns.Count)
            {
                var field = DataColumns[c].DataField;
                if (!string.IsNullOrEmpty(field) && DataRows[r].DataItem is DataRow dr && dr.RowState != DataRowState.Detached
                    && dr.RowState != DataRowState.Deleted && dr.Table.Columns.Contains(field))
                {
                    var v = dr[field];
                    return v is DBNull ? null : v;
                }
            }
            return area.Get(r, c)?.Value;
        }

        internal void SetCellValue(CellArea area, int r, int c, object value)
        {
            if (area == Data && boundTable != null && r >= 0 && r < DataRows.Count && c >= 0 && c < DataColumns.Count)
            {
                var field = DataColumns[c].DataField;
                if (!string.IsNullOrEmpty(field) && DataRows[r].DataItem is DataRow dr && dr.Table.Columns.Contains(field))
                {
                    var col = dr.Table.Columns[field];
                    try
                    {
                        if (value == null || (value is string s && s.Length == 0 && col.DataType != typeof(string))) dr[field] = DBNull.Value;
                        else dr[field] = col.DataType.IsInstanceOfType(value) ? value : Convert.ChangeType(value, col.DataType, System.Globalization.CultureInfo.CurrentCulture);
                    }
                    catch (Exception) { dr[field] = DBNull.Value; }
                    Repaint();
                    return;
                }
            }
            area.GetOrCreate(r, c).Value = value;
            Repaint();
        }

        /// <summary>The text a cell shows.</summary>
        internal string GetCellText(CellArea area, int r, int c)
        {
            var v = GetCellValue(area, r, c);
            if (area.Kind == AreaKind.ColumnHeader || area.Kind == AreaKind.RowHeader)
            {
                if (v != null) return Convert.ToString(v);
                return AutoHeaderText(area, r, c);
            }
            return ResolveCellType(area, r, c).Format(v);
        }

        private string AutoHeaderText(CellArea area, int r, int c)
        {
            if (area.Kind == AreaKind.ColumnHeader)
            {
                if (r != HeaderRows.Count - 1) return "";
                if (ColumnHeader.AutoText == HeaderAutoText.Blank) return "";
                if (ColumnHeader.AutoText == HeaderAutoText.Numbers || ReferenceStyle == ReferenceStyle.R1C1) return (c + 1).ToString();
                string s = "";
                for (int n = c + 1; n > 0; n = (n - 1) / 26) s = (char)('A' + (n - 1) % 26) + s;
                return s;
            }
            if (c != HeaderColumns.Count - 1 || RowHeader.AutoText == HeaderAutoText.Blank) return "";
            return (r + 1).ToString();
        }

        // ---- style resolution --------------------------------------------------------------

        /// <summary>The style levels of a cell, nearest first.</summary>
        internal IEnumerable<StyleData> StyleChain(CellArea area, int r, int c)
        {
            var cell = area.Get(r, c);
            if (cell != null) foreach (var s in WithNamed(cell.Style)) yield return s;
            switch (area.Kind)
            {
                case AreaKind.Data:
                    if (r >= 0 && r < DataRows.Count) foreach (var s in WithNamed(DataRows[r].Style)) yield return s;
                    if (c >= 0 && c < DataColumns.Count) foreach (var s in WithNamed(DataColumns[c].Style)) yield return s;
                    foreach (var s in WithNamed(DataRows.Default.Style)) yield return s;
                    foreach (var s in WithNamed(DataColumns.Default.Style)) yield return s;
                    if (DefaultStyle != null) foreach (var s in WithNamed(DefaultStyle.Data)) yield return s;
                    break;
                case AreaKind.ColumnHeader:
                    if (r >= 0 && r < HeaderRows.Count) foreach (var s in WithNamed(HeaderRows[r].Style)) yield return s;
                    foreach (var s in WithNamed(ColumnHeader.DefaultStyle.Data)) yield return s;
                    break;
                case AreaKind.RowHeader:
                    if (c >= 0 && c < HeaderColumns.Count) foreach (var s in WithNamed(HeaderColumns[c].Style)) yield return s;
                    foreach (var s in WithNamed(RowHeader.DefaultStyle.Data)) yield return s;
                    break;
                case AreaKind.ColumnFooter:
                    if (r >= 0 && r < FooterRows.Count) foreach (var s in WithNamed(FooterRows[r].Style)) yield return s;
                    foreach (var s in WithNamed(ColumnFooter.DefaultStyle.Data)) yield return s;
                    break;
            }
        }

        private IEnumerable<StyleData> WithNamed(StyleData s)
        {
            yield return s;
            var name = s.StyleName;
            for (int depth = 0; depth < 8 && !string.IsNullOrEmpty(name); depth++)
            {
                var ns = NamedStyles.Find(name);
                if (ns == null || ns.Data == s) yield break;
                yield return ns.Data;
                name = ns.Data.StyleName;
            }
        }

        internal BaseCellType ResolveCellType(CellArea area, int r, int c)
        {
            foreach (var s in StyleChain(area, r, c))
                if (s.CellType is BaseCellType t) return t;
            return GeneralType;
        }

        internal static readonly GeneralCellType GeneralType = new GeneralCellType();

        internal Color ResolveBackColor(CellArea area, int r, int c)
        {
            foreach (var s in StyleChain(area, r, c)) if (!s.BackColor.IsEmpty) return s.BackColor;
            return area.Kind == AreaKind.Data ? SystemColors.Window : SystemColors.Control;
        }

        internal Color ResolveForeColor(CellArea area, int r, int c)
        {
            foreach (var s in StyleChain(area, r, c)) if (!s.ForeColor.IsEmpty) return s.ForeColor;
            return area.Kind == AreaKind.Data ? SystemColors.WindowText : SystemColors.ControlText;
        }

        internal Font ResolveFont(CellArea area, int r, int c)
        {
            foreach (var s in StyleChain(area, r, c)) if (s.Font != null) return s.Font;
            return null;
        }

        internal bool ResolveLocked(CellArea area, int r, int c)
        {
            foreach (var s in StyleChain(area, r, c)) if (s.Locked.HasValue) return s.Locked.Value;
            return false;
        }

        internal CellHorizontalAlignment ResolveHAlign(CellArea area, int r, int c)
        {
            foreach (var s in StyleChain(area, r, c)) if (s.HorizontalAlignment.HasValue && s.HorizontalAlignment != CellHorizontalAlignment.General) return s.HorizontalAlignment.Value;
            if (area.Kind != AreaKind.Data) return CellHorizontalAlignment.Center;
            var t = ResolveCellType(area, r, c);
            if (t is NumberCellType) return CellHorizontalAlignment.Right;
            if (t is CheckBoxCellType || t is ButtonCellType) return CellHorizontalAlignment.Center;
            var v = GetCellValue(area, r, c);
            return v != null && !(v is string) && !(v is bool) && !(v is DateTime) && IsNumeric(v) ? CellHorizontalAlignment.Right : CellHorizontalAlignment.Left;
        }

        private static bool IsNumeric(object v) => v is int || v is long || v is short || v is decimal || v is double || v is float || v is byte;

        internal CellVerticalAlignment ResolveVAlign(CellArea area, int r, int c)
        {
            foreach (var s in StyleChain(area, r, c)) if (s.VerticalAlignment.HasValue && s.VerticalAlignment != CellVerticalAlignment.General) return s.VerticalAlignment.Value;
            return CellVerticalAlignment.Center;
        }

        internal IBorder ResolveBorder(CellArea area, int r, int c)
        {
            foreach (var s in StyleChain(area, r, c)) if (s.Border != null) return s.Border;
            return null;
        }

        internal ImeMode ResolveImeMode(int r, int c)
        {
            foreach (var s in StyleChain(Data, r, c)) if (s.ImeMode.HasValue) return s.ImeMode.Value;
            return ImeMode.NoControl;
        }

        /// <summary>Whether the user may type into a data cell.</summary>
        internal bool IsEditable(int r, int c)
        {
            if (r < 0 || c < 0 || r >= RowCount || c >= ColumnCount) return false;
            if (operationMode != OperationMode.Normal && operationMode != OperationMode.RowMode) return false;
            if (Protect && ResolveLocked(Data, r, c)) return false;
            return !ResolveCellType(Data, r, c).ReadOnlyEditor;
        }

        // ---- active cell and selection -----------------------------------------------------

        public int ActiveRowIndex
        {
            get => activeRow;
            set => SetActiveCell(value, activeColumn);
        }

        public int ActiveColumnIndex
        {
            get => activeColumn;
            set => SetActiveCell(activeRow, value);
        }

        public Cell ActiveCell => RowCount > 0 && ColumnCount > 0 ? Cells[activeRow, activeColumn] : null;

        /// <summary>Moves the active cell from code: no LeaveCell/EnterCell, no scrolling (ShowActiveCell scrolls).</summary>
        public void SetActiveCell(int row, int column)
        {
            activeRow = Math.Max(0, row);
            activeColumn = Math.Max(0, column);
            Selection.Clear();
            Owner?.OnSheetActiveCellChanged(this);
        }

        /// <summary>Moves the active cell without telling the view (used by the view itself).</summary>
        internal void SetActiveCellSilently(int row, int column)
        {
            activeRow = row; activeColumn = column;
        }

        public void AddSelection(int row, int column, int rowCount, int columnCount) => Selection.AddSelection(row, column, rowCount, columnCount);

        /// <summary>In the row-selecting modes (MultiSelect, ExtendedSelect) the selection is made of rows, so the rows of the block go.</summary>
        public void RemoveSelection(int row, int column, int rowCount, int columnCount)
        {
            if (operationMode == OperationMode.MultiSelect || operationMode == OperationMode.ExtendedSelect) Selection.RemoveSelection(row, -1, rowCount, -1);
            else Selection.RemoveSelection(row, column, rowCount, columnCount);
        }

        public void ClearSelection() => Selection.ClearSelection();

        public int SelectionCount => Selection.Ranges.Count;

        public CellRange GetSelection(int index) => index >= 0 && index < Selection.Ranges.Count ? Selection.Ranges[index] : null;

        public CellRange[] GetSelections() => Selection.Ranges.ToArray();

        internal bool IsSelected(int row, int column) => Selection.IsSelected(row, column);

        // ---- borders and notes -------------------------------------------------------------

        /// <summary>Gives the cells on the edges of the range the matching sides of the border.</summary>
        public void SetOutlineBorder(CellRange range, IBorder border)
        {
            var cb = border as ComplexBorder;
            Fit(range, out int r0, out int c0, out int r1, out int c1);
            for (int r = r0; r <= r1; r++)
                for (int c = c0; c <= c1; c++)
                {
                    if (r != r0 && r != r1 && c != c0 && c != c1) continue;
                    var d = Data.GetOrCreate(r, c);
                    if (cb == null) { d.Style.Border = border; continue; }
                    var old = d.Style.Border as ComplexBorder;
                    d.Style.Border = new ComplexBorder(
                        c == c0 && cb.Left != null ? cb.Left : old?.Left,
                        r == r0 && cb.Top != null ? cb.Top : old?.Top,
                        c == c1 && cb.Right != null ? cb.Right : old?.Right,
                        r == r1 && cb.Bottom != null ? cb.Bottom : old?.Bottom);
                }
            Repaint();
        }

        /// <summary>Draws the inside lines of the range (the border's first side is the line style).</summary>
        public void SetInsideBorder(CellRange range, IBorder border)
        {
            var cb = border as ComplexBorder;
            var side = cb?.Left ?? cb?.Top ?? cb?.Right ?? cb?.Bottom;
            Fit(range, out int r0, out int c0, out int r1, out int c1);
            for (int r = r0; r <= r1; r++)
                for (int c = c0; c <= c1; c++)
                {
                    var d = Data.GetOrCreate(r, c);
                    var old = d.Style.Border as ComplexBorder;
                    if (side == null) { if (r > r0 && r < r1 && c > c0 && c < c1) d.Style.Border = border; continue; }
                    d.Style.Border = new ComplexBorder(
                        c > c0 ? side : old?.Left, r > r0 ? side : old?.Top,
                        c < c1 ? side : old?.Right, r < r1 ? side : old?.Bottom);
                }
            Repaint();
        }

        private void Fit(CellRange range, out int r0, out int c0, out int r1, out int c1)
        {
            r0 = range.Row < 0 ? 0 : range.Row;
            c0 = range.Column < 0 ? 0 : range.Column;
            r1 = range.Row < 0 ? RowCount - 1 : Math.Min(RowCount - 1, range.Row + range.RowCount - 1);
            c1 = range.Column < 0 ? ColumnCount - 1 : Math.Min(ColumnCount - 1, range.Column + range.ColumnCount - 1);
        }

        /// <summary>Where a cell's note box is drawn; kept only.</summary>
        public void SetNoteBounds(int row, int column, int x, int y, int width, int height) { }

        public NotesContainer NotesContainer { get; } = new NotesContainer();

        // ---- data binding ------------------------------------------------------------------

        public bool AutoGenerateColumns { get; set; } = true;
        public bool DataAutoSizeColumns { get; set; } = true;
        public bool DataAutoCellTypes { get; set; } = true;

        /// <summary>A DataTable, DataView or DataSet whose rows the sheet shows and edits.</summary>
        public object DataSource
        {
            get => dataSource;
            set { dataSource = value; Bind(); }
        }

        internal DataTable BoundTable => boundTable;

        private void Bind()
        {
            BeginUpdate();
            try
            {
                ChildViews.Clear();
                // The member name passed is null, so a DataSet always binds to its first table
                // that is no relation's child, or else its first table. Spread's SheetView also
                // has a DataMember property for choosing the table, and this class has no such
                // property.
                var table = TableOf(dataSource, null);
                bool wasBound = boundTable != null;
                boundTable = table;
                if (table == null)
                {
                    // unbinding empties the sheet; an unbound sheet keeps its rows
                    foreach (var it in DataRows.Items) it.DataItem = null;
                    if (wasBound) RowCount = 0;
                    return;
                }
                if (AutoGenerateColumns)
                {
                    ColumnCount = table.Columns.Count;
                    for (int c = 0; c < table.Columns.Count; c++)
                    {
                        // A heading of the sheet's own (a column's Label) stays over the field name, as Spread shows it.
                        var heading = HeaderArea.GetOrCreate(HeaderRows.Count - 1, c);
                        if (heading.Value == null || Equals(heading.Value, DataColumns[c].DataField)) heading.Value = table.Columns[c].ColumnName;
                        DataColumns[c].DataField = table.Columns[c].ColumnName;
                    }
                }
                Data.Clear();
                RowCount = 0;
                var rows = new List<DataRow>();
                foreach (DataRow dr in table.Rows) if (dr.RowState != DataRowState.Deleted) rows.Add(dr);
                if (ParentSheet != null && dataSource is DataView dv)
                {
                    rows.Clear();
                    foreach (DataRowView v in dv) rows.Add(v.Row);
                }
                RowCount = rows.Count;
                for (int i = 0; i < rows.Count; i++) DataRows[i].DataItem = rows[i];
                activeRow = 0;
                Selection.Clear();
            }
            finally { EndUpdate(); }
        }

        private static DataTable TableOf(object source, string member)
        {
            switch (source)
            {
                case DataTable t: return t;
                case DataView v: return v.Table;
                case DataSet ds:
                    if (!string.IsNullOrEmpty(member) && ds.Tables.Contains(member)) return ds.Tables[member];
                    // a set with relations shows its parent table: the one no relation has as child
                    foreach (DataTable t in ds.Tables) if (t.ParentRelations.Count == 0) return t;
                    return ds.Tables.Count > 0 ? ds.Tables[0] : null;
                default: return null;
            }
        }

        private void AddBoundRows(int row, int count)
        {
            DataRows.Insert(row, count);
            for (int i = row; i < row + count && i < DataRows.Count; i++)
            {
                var dr = boundTable.NewRow();
                boundTable.Rows.Add(dr);
                DataRows[i].DataItem = dr;
            }
        }

        private void RemoveBoundRows(int row, int count)
        {
            for (int i = row; i < row + count && i < DataRows.Count; i++)
                if (DataRows[i].DataItem is DataRow dr && dr.RowState != DataRowState.Detached) boundTable.Rows.Remove(dr);
        }

        /// <summary>Shows the data field in the column.</summary>
        public void BindDataColumn(int column, string field)
        {
            if (column < 0) return;
            if (column >= ColumnCount) ColumnCount = column + 1;
            DataColumns[column].DataField = field;
            Repaint();
        }

        // ---- hierarchy (DataSet with relations) --------------------------------------------

        /// <summary>Whether the row has child rows through the bound table's first relation.</summary>
        internal bool HasChildren(int row)
        {
            if (boundTable == null || boundTable.ChildRelations.Count == 0 || row < 0 || row >= RowCount) return false;
            return DataRows[row].DataItem is DataRow dr && dr.GetChildRows(boundTable.ChildRelations[0]).Length > 0;
        }

        internal bool IsRowExpanded(int row) => row >= 0 && row < RowCount && DataRows[row].Expanded;

        /// <summary>Opens or closes the child rows of a row (-1: all rows).</summary>
        public void ExpandRow(int row, bool expand)
        {
            if (row < 0) { for (int i = 0; i < RowCount; i++) ExpandOne(i, expand); }
            else ExpandOne(row, expand);
            Layout();
        }

        private void ExpandOne(int row, bool expand)
        {
            if (row >= RowCount) return;
            if (expand && !HasChildren(row)) return;
            DataRows[row].Expanded = expand;
            if (expand) GetChildView(row, 0);
        }

        /// <summary>The child sheets made so far (those of the rows that were opened).</summary>
        public System.Collections.ArrayList GetChildSheets()
        {
            var list = new System.Collections.ArrayList();
            foreach (var v in ChildViews.Values) list.Add(v);
            return list;
        }

        /// <summary>The sheet of a row's child rows, made when first asked for.</summary>
        internal SheetView GetChildView(int row, int relationIndex)
        {
            if (boundTable == null || relationIndex < 0 || relationIndex >= boundTable.ChildRelations.Count) return null;
            if (row < 0 || row >= RowCount || !(DataRows[row].DataItem is DataRow dr)) return null;
            if (ChildViews.TryGetValue(row, out var child)) return child;
            var rel = boundTable.ChildRelations[relationIndex];
            var view = new DataView(rel.ChildTable);
            var keys = new List<string>();
            foreach (var pc in rel.ParentColumns) keys.Add(pc.ColumnName);
            var filter = new List<string>();
            for (int i = 0; i < rel.ChildColumns.Length; i++)
            {
                var v = dr[rel.ParentColumns[i]];
                filter.Add(v is DBNull ? $"[{rel.ChildColumns[i].ColumnName}] IS NULL"
                    : $"[{rel.ChildColumns[i].ColumnName}] = '{Convert.ToString(v).Replace("'", "''")}'");
            }
            view.RowFilter = string.Join(" AND ", filter);
            child = new SheetView(rel.ChildTable.TableName) { ParentSheet = this, ParentRow = row };
            child.ColumnHeader.RowCount = 1;
            child.DataSource = view;
            child.Protect = Protect;
            child.DefaultStyle.Parent = DefaultStyle.Parent;
            ChildViews[row] = child;
            Owner?.OnChildViewCreated(this, child);
            return child;
        }

        // ---- whole sheet -------------------------------------------------------------------

        /// <summary>Puts the sheet back to a new sheet's state.</summary>
        public void Reset()
        {
            var owner = Owner;
            var name = SheetName;
            BeginUpdate();
            Build();
            Owner = owner;
            SheetName = name;
            dataSource = null; boundTable = null; skin = null;
            frozenColumns = frozenRows = frozenTrailingRows = 0;
            operationMode = OperationMode.Normal;
            EndUpdate();
        }

        internal SheetView Clone()
        {
            var copy = new SheetView(SheetName);
            CopyInto(copy);
            return copy;
        }

        /// <summary>Copies sizes, cells, styles and settings (not the binding) into another sheet.</summary>
        internal void CopyInto(SheetView t)
        {
            t.BeginUpdate();
            t.ColumnHeader.RowCount = ColumnHeader.RowCount;
            t.RowHeader.ColumnCount = RowHeader.ColumnCount;
            t.ColumnFooter.RowCount = ColumnFooter.RowCount;
            t.RowCount = RowCount;
            t.ColumnCount = ColumnCount;
            CopyAxis(DataRows, t.DataRows); CopyAxis(DataColumns, t.DataColumns);
            CopyAxis(HeaderRows, t.HeaderRows); CopyAxis(HeaderColumns, t.HeaderColumns); CopyAxis(FooterRows, t.FooterRows);
            foreach (var it in t.DataRows.Items) it.DataItem = null;
            foreach (var it in t.DataColumns.Items) it.DataField = null;
            CopyArea(Data, t.Data, true); CopyArea(HeaderArea, t.HeaderArea, false);
            CopyArea(RowHeaderArea, t.RowHeaderArea, false); CopyArea(FooterArea, t.FooterArea, false);
            t.DefaultStyle = DefaultStyle.Clone();
            t.ColumnHeader.DefaultStyle = ColumnHeader.DefaultStyle.Clone();
            t.RowHeader.DefaultStyle = RowHeader.DefaultStyle.Clone();
            t.ColumnHeader.Visible = ColumnHeader.Visible; t.RowHeader.Visible = RowHeader.Visible;
            t.ColumnHeader.AutoText = ColumnHeader.AutoText; t.RowHeader.AutoText = RowHeader.AutoText;
            t.ColumnFooter.Visible = ColumnFooter.Visible;
            t.HorizontalGridLine = HorizontalGridLine; t.VerticalGridLine = VerticalGridLine;
            t.SelectionBackColor = SelectionBackColor; t.SelectionForeColor = SelectionForeColor;
            t.GrayAreaBackColor = GrayAreaBackColor; t.Protect = Protect; t.ReferenceStyle = ReferenceStyle;
            t.operationMode = operationMode; t.frozenColumns = frozenColumns; t.frozenRows = frozenRows;
            t.frozenTrailingRows = frozenTrailingRows; t.SelectionPolicy = SelectionPolicy; t.SelectionUnit = SelectionUnit;
            t.Visible = Visible; t.VisualStyles = VisualStyles; t.skin = skin;
            foreach (NamedStyle ns in ownStyles) t.ownStyles.Add(ns.Clone());
            if (Owner != null && t.Owner == null)
                foreach (NamedStyle ns in Owner.NamedStyles) if (t.ownStyles.Find(ns.Name) == null) t.ownStyles.Add(ns.Clone());
            t.EndUpdate();
        }

        private static void CopyAxis(Axis s, Axis t)
        {
            t.Default = s.Default.Clone();
            for (int i = 0; i < s.Count && i < t.Count; i++) t.Items[i] = s.Items[i].Clone();
        }

        private void CopyArea(CellArea s, CellArea t, bool data)
        {
            for (int r = 0; r < s.RowCount; r++)
                for (int c = 0; c < s.ColumnCount; c++)
                {
                    var d = s.Get(r, c);
                    object bound = data ? GetCellValue(s, r, c) : null;
                    if (d == null && bound == null) continue;
                    var nd = d?.Clone() ?? new CellData();
                    if (data) nd.Value = bound;
                    t.Set(r, c, nd);
                }
        }

        public void BeginInit() => BeginUpdate();

        public void EndInit() => EndUpdate();

        internal void BeginUpdate() => updating++;

        internal void EndUpdate()
        {
            if (updating > 0) updating--;
            if (updating == 0) Layout();
        }

        // ---- telling the view --------------------------------------------------------------

        /// <summary>Puts the rows in a new order (row i becomes the old row order[i]).</summary>
        internal void Reorder(int[] order)
        {
            DataRows.Permute(order);
            Selection.Clear();
            Layout();
        }

        /// <summary>The spread that shows this sheet as a child view, if any.</summary>
        internal FpSpread ChildOwner;

        internal void Repaint()
        {
            if (updating > 0) return;
            if (Owner != null) Owner.OnSheetChanged(this, false);
            else ChildOwner?.OnChildSheetChanged(this, false);
        }

        internal void Layout()
        {
            if (updating > 0) return;
            if (Owner != null) Owner.OnSheetChanged(this, true);
            else ChildOwner?.OnChildSheetChanged(this, true);
        }

        public override string ToString() => SheetName;
    }

    /// <summary>The note boxes of a sheet; the designer sets these, nothing reads them.</summary>
    public class NotesContainer
    {
        public string Name { get; set; }
        public int TopRow { get; set; }
        public int BottomRow { get; set; }
        public int LeftColumn { get; set; }
        public int RightColumn { get; set; }
        public bool FlipHorizontal { get; set; }
        public bool FlipVertical { get; set; }
        public bool IgnoreUpdateShapeLocation { get; set; }
        public NoteObjectCollection ContainedObjects { get; } = new NoteObjectCollection();
    }

    public class NoteObjectCollection : List<object>
    {
        public void AddRange(object[] items) => base.AddRange(items);
    }

    /// <summary>The column header of a sheet.</summary>
    public class ColumnHeader
    {
        private readonly SheetView sheet;
        internal ColumnHeader(SheetView s)
        {
            sheet = s;
            Cells = new Cells(s, s.HeaderArea);
            Rows = new Rows(s, s.HeaderRows, AreaKind.ColumnHeader);
            Columns = new Columns(s, s.DataColumns, AreaKind.ColumnHeader);
            defaultStyle = s.Watch(new NamedStyle("HeaderDefault"));
        }
        public Cells Cells { get; }
        public Rows Rows { get; }
        public Columns Columns { get; }
        private NamedStyle defaultStyle;
        public NamedStyle DefaultStyle { get => defaultStyle; set { defaultStyle = value == null ? null : sheet.Watch(value); sheet.Repaint(); } }
        public int RowCount { get => sheet.HeaderRows.Count; set { sheet.HeaderRows.Count = Math.Max(0, value); sheet.Layout(); } }
        private bool visible = true;
        public bool Visible { get => visible; set { visible = value; sheet.Layout(); } }
        public HeaderAutoText AutoText { get; set; } = HeaderAutoText.Letters;
        public GridLine HorizontalGridLine { get; set; }
        public GridLine VerticalGridLine { get; set; }
    }

    /// <summary>The row header of a sheet.</summary>
    public class RowHeader
    {
        private readonly SheetView sheet;
        internal RowHeader(SheetView s)
        {
            sheet = s;
            Cells = new Cells(s, s.RowHeaderArea);
            Rows = new Rows(s, s.DataRows, AreaKind.RowHeader);
            Columns = new Columns(s, s.HeaderColumns, AreaKind.RowHeader);
            defaultStyle = s.Watch(new NamedStyle("RowHeaderDefault"));
        }
        public Cells Cells { get; }
        public Rows Rows { get; }
        public Columns Columns { get; }
        private NamedStyle defaultStyle;
        public NamedStyle DefaultStyle { get => defaultStyle; set { defaultStyle = value == null ? null : sheet.Watch(value); sheet.Repaint(); } }
        public int ColumnCount { get => sheet.HeaderColumns.Count; set { sheet.HeaderColumns.Count = Math.Max(0, value); sheet.Layout(); } }
        private bool visible = true;
        public bool Visible { get => visible; set { visible = value; sheet.Layout(); } }
        public HeaderAutoText AutoText { get; set; } = HeaderAutoText.Numbers;
        public GridLine HorizontalGridLine { get; set; }
        public GridLine VerticalGridLine { get; set; }
    }

    /// <summary>The column footer of a sheet (kept; not drawn).</summary>
    public class ColumnFooter
    {
        private readonly SheetView sheet;
        internal ColumnFooter(SheetView s)
        {
            sheet = s;
            Cells = new Cells(s, s.FooterArea);
            Rows = new Rows(s, s.FooterRows, AreaKind.ColumnFooter);
            Columns = new Columns(s, s.DataColumns, AreaKind.ColumnFooter);
            DefaultStyle = new NamedStyle("HeaderDefault");
        }
        public Cells Cells { get; }
        public Rows Rows { get; }
        public Columns Columns { get; }
        public NamedStyle DefaultStyle { get; set; }
        public int RowCount { get => sheet.FooterRows.Count; set => sheet.FooterRows.Count = Math.Max(0, value); }
        public bool Visible { get; set; }
        public GridLine HorizontalGridLine { get; set; }
        public GridLine VerticalGridLine { get; set; }
    }

    /// <summary>The filter bar of a sheet (kept; not drawn).</summary>
    public class FilterBar
    {
        public NamedStyle DefaultStyle { get; set; } = new NamedStyle("FilterBarDefault");
        public GridLine HorizontalGridLine { get; set; }
        public GridLine VerticalGridLine { get; set; }
    }
}
