// Stands in for FarPoint Spread for Windows Forms (outside code that cannot be had here):
// cells, columns and rows as the project reaches them (sheet.Cells(r, c), sheet.Columns(i),
// sheet.Rows(i), their Get methods and the header parts' collections).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread.CellType;

namespace FarPoint.Win.Spread
{
    /// <summary>A cell or a block of cells. Reading gives the first cell's setting; setting changes every cell of the block.</summary>
    public class Cell
    {
        internal readonly SheetView Sheet;
        internal readonly CellArea Area;
        internal readonly int Row0, Column0, Row1, Column1;

        internal Cell(SheetView sheet, CellArea area, int row, int column, int row2, int column2)
        {
            if (row < 0 || column < 0 || row >= area.RowCount || column >= area.ColumnCount)
                throw new ArgumentOutOfRangeException(row < 0 || row >= area.RowCount ? "row" : "column",
                    $"Cell ({row}, {column}) is outside the {area.RowCount} x {area.ColumnCount} cells.");
            Sheet = sheet; Area = area;
            Row0 = row; Column0 = column;
            Row1 = Math.Min(Math.Max(row, row2), area.RowCount - 1);
            Column1 = Math.Min(Math.Max(column, column2), area.ColumnCount - 1);
        }

        private CellData First => Area.Get(Row0, Column0);

        private void Each(Action<CellData> set, bool layout = false)
        {
            for (int r = Row0; r <= Row1; r++)
                for (int c = Column0; c <= Column1; c++)
                    set(Area.GetOrCreate(r, c));
            if (layout) Sheet.Layout(); else Sheet.Repaint();
        }

        public int Row => Row0;
        public int Column => Column0;

        public object Value
        {
            get => Sheet.GetCellValue(Area, Row0, Column0);
            set
            {
                for (int r = Row0; r <= Row1; r++)
                    for (int c = Column0; c <= Column1; c++)
                        Sheet.SetCellValue(Area, r, c, value is DBNull ? null : value);
            }
        }

        public string Text
        {
            get => Sheet.GetCellText(Area, Row0, Column0);
            set
            {
                for (int r = Row0; r <= Row1; r++)
                    for (int c = Column0; c <= Column1; c++)
                    {
                        object v = value;
                        if (Area.Kind == AreaKind.Data && !Sheet.ResolveCellType(Area, r, c).TryParse(value, out v)) v = value;
                        Sheet.SetCellValue(Area, r, c, v);
                    }
            }
        }

        public object Tag { get => First?.Tag; set => Each(d => d.Tag = value); }
        public string Note { get => First?.Note ?? ""; set => Each(d => d.Note = value); }
        /// <summary>Removes the cell's note (Note empty again).</summary>
        public void ResetNote() => Each(d => d.Note = null);
        public string Formula { get => First?.Formula ?? ""; set => Each(d => d.Formula = value); }
        public string ParseFormatString { get => First?.ParseFormatString ?? ""; set => Each(d => d.ParseFormatString = value); }

        public IFormatProvider ParseFormatInfo
        {
            get
            {
                var d = Area.GetOrCreate(Row0, Column0);
                return d.ParseFormatInfo ?? (d.ParseFormatInfo = (IFormatProvider)System.Globalization.CultureInfo.CurrentCulture.NumberFormat.Clone());
            }
            set => Each(d => d.ParseFormatInfo = value);
        }

        public int RowSpan { get => First?.RowSpan ?? 1; set => SetSpan(value, null); }
        public int ColumnSpan { get => First?.ColumnSpan ?? 1; set => SetSpan(null, value); }

        private void SetSpan(int? rows, int? columns)
        {
            var d = Area.GetOrCreate(Row0, Column0);
            if (rows.HasValue) d.RowSpan = Math.Max(1, rows.Value);
            if (columns.HasValue) d.ColumnSpan = Math.Max(1, columns.Value);
            Sheet.Layout();
        }

        public bool Locked { get => Sheet.ResolveLocked(Area, Row0, Column0); set => Each(d => d.Style.Locked = value); }
        public Color BackColor { get => Sheet.ResolveBackColor(Area, Row0, Column0); set => Each(d => d.Style.BackColor = value); }
        public Color ForeColor { get => Sheet.ResolveForeColor(Area, Row0, Column0); set => Each(d => d.Style.ForeColor = value); }
        public Font Font { get => Sheet.ResolveFont(Area, Row0, Column0); set => Each(d => d.Style.Font = value); }
        public string StyleName { get => First?.Style.StyleName ?? ""; set => Each(d => d.Style.StyleName = value); }
        public IBorder Border { get => Sheet.ResolveBorder(Area, Row0, Column0); set => Each(d => d.Style.Border = value); }
        public Color NoteIndicatorColor { get => First?.Style.NoteIndicatorColor ?? Color.Empty; set => Each(d => d.Style.NoteIndicatorColor = value); }
        public ImeMode ImeMode { get => Sheet.ResolveImeMode(Row0, Column0); set => Each(d => d.Style.ImeMode = value); }
        public bool CanFocus { get => First?.Style.CanFocus ?? true; set => Each(d => d.Style.CanFocus = value); }
        public bool TabStop { get => First?.Style.TabStop ?? true; set => Each(d => d.Style.TabStop = value); }
        public VisualStyles VisualStyles { get => First?.Style.VisualStyles ?? VisualStyles.Auto; set => Each(d => d.Style.VisualStyles = value); }

        public CellHorizontalAlignment HorizontalAlignment
        {
            get => Sheet.ResolveHAlign(Area, Row0, Column0);
            set => Each(d => d.Style.HorizontalAlignment = value);
        }

        public CellVerticalAlignment VerticalAlignment
        {
            get => Sheet.ResolveVAlign(Area, Row0, Column0);
            set => Each(d => d.Style.VerticalAlignment = value);
        }

        public ICellType CellType
        {
            get
            {
                foreach (var s in Sheet.StyleChain(Area, Row0, Column0)) if (s.CellType != null) return s.CellType;
                return null;
            }
            set => Each(d => d.Style.CellType = value);
        }

        /// <summary>
        /// Reading Renderer or Editor here returns the resolved CellType, not the renderer that was
        /// set. Setting Editor replaces the cell type itself. FarPoint's Cell keeps Renderer and
        /// Editor apart from CellType, so a renderer set here is never read back through this
        /// property.
        /// </summary>
        public ICellType Renderer { get => CellType; set => Each(d => d.Style.Renderer = value); }
        public ICellType Editor { get => CellType; set => Each(d => d.Style.CellType = value); }
    }

    /// <summary>The cells of a sheet part: Cells(row, column), Cells(row, column, row2, column2).</summary>
    public class Cells
    {
        private readonly SheetView sheet;
        private readonly CellArea area;
        internal Cells(SheetView s, CellArea a) { sheet = s; area = a; }

        public Cell this[int row, int column] => new Cell(sheet, area, row, column, row, column);
        public Cell this[int row, int column, int row2, int column2] => new Cell(sheet, area, row, column, row2, column2);
        public Cell Get(int row, int column) => this[row, column];
        public Cell Get(int row, int column, int row2, int column2) => this[row, column, row2, column2];
    }

    /// <summary>Shared code of Column and Row: one item, a block of items, all items (-1) or the default.</summary>
    public abstract class AxisItemBase
    {
        internal readonly SheetView Sheet;
        internal readonly Axis Axis;
        internal readonly AreaKind Kind;
        internal readonly int First, Last;      // First == int.MinValue: the default item
        internal const int DefaultIndex = int.MinValue;

        internal AxisItemBase(SheetView sheet, Axis axis, AreaKind kind, int first, int last)
        {
            Sheet = sheet; Axis = axis; Kind = kind;
            if (first == DefaultIndex) { First = Last = DefaultIndex; return; }
            if (first == -1) { First = 0; Last = axis.Count - 1; return; }
            if (first < 0 || first >= axis.Count) throw new ArgumentOutOfRangeException("index", $"{first} is outside 0..{axis.Count - 1}.");
            First = first; Last = Math.Min(Math.Max(first, last), axis.Count - 1);
        }

        internal AxisItem Item => First == DefaultIndex ? Axis.Default : First < Axis.Count && First >= 0 ? Axis[First] : Axis.Default;

        internal void Each(Action<AxisItem> set, bool layout)
        {
            if (First == DefaultIndex) set(Axis.Default);
            else for (int i = First; i <= Last && i < Axis.Count; i++) set(Axis[i]);
            if (layout) Sheet.Layout(); else Sheet.Repaint();
        }

        public int Index => First == DefaultIndex ? -1 : First;

        internal float Size { get => First == DefaultIndex ? Axis.Default.Size : Axis.SizeOf(First); set => Each(a => a.Size = value, true); }

        public bool Visible { get => Item.Visible; set => Each(a => a.Visible = value, true); }
        public bool Resizable { get => Item.Resizable ?? true; set => Each(a => a.Resizable = value, true); }
        public object Tag { get => Item.Tag; set => Each(a => a.Tag = value, false); }
        public bool Locked { get => Item.Style.Locked ?? false; set => Each(a => a.Style.Locked = value, false); }
        public Color BackColor { get => Item.Style.BackColor; set => Each(a => a.Style.BackColor = value, false); }
        public Color ForeColor { get => Item.Style.ForeColor; set => Each(a => a.Style.ForeColor = value, false); }
        public Font Font { get => Item.Style.Font; set => Each(a => a.Style.Font = value, false); }
        public string StyleName { get => Item.Style.StyleName ?? ""; set => Each(a => a.Style.StyleName = value, false); }
        public ICellType CellType { get => Item.Style.CellType; set => Each(a => a.Style.CellType = value, false); }
        public IBorder Border { get => Item.Style.Border; set => Each(a => a.Style.Border = value, false); }
        public VisualStyles VisualStyles { get => Item.Style.VisualStyles; set => Each(a => a.Style.VisualStyles = value, false); }
        public ImeMode ImeMode { get => Item.Style.ImeMode ?? ImeMode.NoControl; set => Each(a => a.Style.ImeMode = value, false); }
        public bool CanFocus { get => Item.Style.CanFocus ?? true; set => Each(a => a.Style.CanFocus = value, false); }
        public Color NoteIndicatorColor { get => Item.Style.NoteIndicatorColor; set => Each(a => a.Style.NoteIndicatorColor = value, false); }

        public CellHorizontalAlignment HorizontalAlignment
        {
            get => Item.Style.HorizontalAlignment ?? CellHorizontalAlignment.General;
            set => Each(a => a.Style.HorizontalAlignment = value, false);
        }

        public CellVerticalAlignment VerticalAlignment
        {
            get => Item.Style.VerticalAlignment ?? CellVerticalAlignment.General;
            set => Each(a => a.Style.VerticalAlignment = value, false);
        }
    }

    /// <summary>A column (or block of columns) of a sheet part.</summary>
    public class Column : AxisItemBase
    {
        internal Column(SheetView sheet, Axis axis, AreaKind kind, int first, int last) : base(sheet, axis, kind, first, last) { }

        public float Width { get => Size; set => Size = value; }
        public string DataField { get => Item.DataField ?? ""; set => Each(a => a.DataField = value, false); }
        public bool AllowAutoSort { get => Item.AllowAutoSort; set => Each(a => a.AllowAutoSort = value, false); }

        /// <summary>The text of the column's cell in the last column-header row.</summary>
        public string Label
        {
            get
            {
                if (Kind == AreaKind.RowHeader || First == DefaultIndex || Sheet.HeaderRows.Count == 0) return "";
                return Sheet.GetCellText(Sheet.HeaderArea, Sheet.HeaderRows.Count - 1, First);
            }
            set
            {
                if (Kind == AreaKind.RowHeader || First == DefaultIndex || Sheet.HeaderRows.Count == 0) return;
                for (int i = First; i <= Last; i++) Sheet.HeaderArea.GetOrCreate(Sheet.HeaderRows.Count - 1, i).Value = value;
                Sheet.Layout();
            }
        }
    }

    /// <summary>A row (or block of rows) of a sheet part.</summary>
    public class Row : AxisItemBase
    {
        internal Row(SheetView sheet, Axis axis, AreaKind kind, int first, int last) : base(sheet, axis, kind, first, last) { }

        public float Height { get => Size; set => Size = value; }

        /// <summary>The text of the row's cell in the last row-header column.</summary>
        public string Label
        {
            get
            {
                if (Kind != AreaKind.Data && Kind != AreaKind.RowHeader || First == DefaultIndex || Sheet.HeaderColumns.Count == 0) return "";
                return Sheet.GetCellText(Sheet.RowHeaderArea, First, Sheet.HeaderColumns.Count - 1);
            }
            set
            {
                if (Kind != AreaKind.Data && Kind != AreaKind.RowHeader || First == DefaultIndex || Sheet.HeaderColumns.Count == 0) return;
                for (int i = First; i <= Last; i++) Sheet.RowHeaderArea.GetOrCreate(i, Sheet.HeaderColumns.Count - 1).Value = value;
                Sheet.Repaint();
            }
        }
    }

    /// <summary>The columns of a sheet part: Columns(i), Columns(i, j), Columns(-1) for all.</summary>
    public class Columns
    {
        private readonly SheetView sheet;
        private readonly Axis axis;
        private readonly AreaKind kind;
        internal Columns(SheetView s, Axis a, AreaKind k) { sheet = s; axis = a; kind = k; }

        public Column this[int index] => new Column(sheet, axis, kind, index, index);
        public Column this[int first, int last] => new Column(sheet, axis, kind, first, last);
        public Column Get(int index) => this[index];
        public Column Get(int first, int last) => this[first, last];
        public Column Default => new Column(sheet, axis, kind, AxisItemBase.DefaultIndex, 0);

        public int Count
        {
            get => axis.Count;
            set { axis.Count = value; sheet.Layout(); }
        }

        public void Add(int index, int count) => axis.Insert(index, count);
        public void Remove(int index, int count) => axis.Remove(index, count);
        public void Move(int from, int to, int count) { axis.Move(from, to, count); sheet.Layout(); }
    }

    /// <summary>The rows of a sheet part: Rows(i), Rows(i, j), Rows(-1) for all.</summary>
    public class Rows
    {
        private readonly SheetView sheet;
        private readonly Axis axis;
        private readonly AreaKind kind;
        internal Rows(SheetView s, Axis a, AreaKind k) { sheet = s; axis = a; kind = k; }

        public Row this[int index] => new Row(sheet, axis, kind, index, index);
        public Row this[int first, int last] => new Row(sheet, axis, kind, first, last);
        public Row Get(int index) => this[index];
        public Row Get(int first, int last) => this[first, last];
        public Row Default => new Row(sheet, axis, kind, AxisItemBase.DefaultIndex, 0);

        public int Count
        {
            get => axis.Count;
            set { if (kind == AreaKind.Data) sheet.RowCount = value; else { axis.Count = value; sheet.Layout(); } }
        }

        public void Add(int index, int count)
        {
            if (kind == AreaKind.Data) sheet.AddRows(index, count); else axis.Insert(index, count);
        }

        public void Remove(int index, int count)
        {
            if (kind == AreaKind.Data) sheet.RemoveRows(index, count); else axis.Remove(index, count);
        }

        public void Move(int from, int to, int count) { axis.Move(from, to, count); sheet.Layout(); }

        /// <summary>Removes every row.</summary>
        public void Clear() => Count = 0;
    }
}
