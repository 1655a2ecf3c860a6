// Stands in for FarPoint Spread for Windows Forms (outside code that cannot be had here):
// the storage behind a sheet (rows, columns, cells), cell ranges and the selection model.
using System;
using System.Collections.Generic;
using FarPoint.Win.Spread.CellType;

namespace FarPoint.Win.Spread
{
    /// <summary>What one cell keeps.</summary>
    internal sealed class CellData
    {
        public object Value;
        public string Note;
        public object Tag;
        public int RowSpan = 1;
        public int ColumnSpan = 1;
        public string Formula;
        public string ParseFormatString;
        public IFormatProvider ParseFormatInfo;
        public StyleData Style = new StyleData();

        public CellData Clone()
        {
            var c = (CellData)MemberwiseClone();
            c.Style = Style.Clone();
            return c;
        }
    }

    /// <summary>What one row or column keeps.</summary>
    internal sealed class AxisItem
    {
        public StyleData Style = new StyleData();
        public float Size = -1;          // below 0: the axis default
        public bool Visible = true;
        public bool? Resizable;
        public object Tag;
        public string DataField;
        public bool AllowAutoSort;
        public bool ShowSortIndicator = true;
        public bool Expanded;
        public object DataItem;          // bound rows: the DataRowView they show

        public AxisItem Clone()
        {
            var a = (AxisItem)MemberwiseClone();
            a.Style = Style.Clone();
            return a;
        }
    }

    /// <summary>The rows or the columns of one part of a sheet; cell areas follow its inserts and removes.</summary>
    internal sealed class Axis
    {
        public readonly List<AxisItem> Items = new List<AxisItem>();
        public AxisItem Default;
        public event Action<int, int> Inserted;
        public event Action<int, int> Removed;
        public event Action<int, int, int> Moved;
        public event Action<int[]> Permuted;

        public Axis(float defaultSize) { Default = new AxisItem { Size = defaultSize }; }

        public int Count
        {
            get => Items.Count;
            set
            {
                if (value < 0) value = 0;
                if (value > Items.Count) Insert(Items.Count, value - Items.Count);
                else if (value < Items.Count) Remove(value, Items.Count - value);
            }
        }

        public AxisItem this[int i] => Items[i];

        public float SizeOf(int i)
        {
            var s = i >= 0 && i < Items.Count ? Items[i].Size : -1;
            return s >= 0 ? s : Default.Size;
        }

        public void Insert(int index, int count)
        {
            if (count <= 0) return;
            if (index < 0) index = 0;
            if (index > Items.Count) index = Items.Count;
            var add = new AxisItem[count];
            for (int i = 0; i < count; i++) add[i] = new AxisItem();
            Items.InsertRange(index, add);
            Inserted?.Invoke(index, count);
        }

        public void Remove(int index, int count)
        {
            if (index < 0) { count += index; index = 0; }
            if (index + count > Items.Count) count = Items.Count - index;
            if (count <= 0) return;
            Items.RemoveRange(index, count);
            Removed?.Invoke(index, count);
        }

        /// <summary>Puts the items in a new order: item i becomes the old item order[i].</summary>
        public void Permute(int[] order)
        {
            var old = Items.ToArray();
            for (int i = 0; i < order.Length && i < Items.Count; i++) Items[i] = old[order[i]];
            Permuted?.Invoke(order);
        }

        public void Move(int from, int to, int count)
        {
            if (count <= 0 || from == to || from < 0 || from + count > Items.Count || to < 0 || to + count > Items.Count) return;
            var block = Items.GetRange(from, count);
            Items.RemoveRange(from, count);
            Items.InsertRange(to, block);
            Moved?.Invoke(from, to, count);
        }
    }

    internal enum AreaKind { Data, ColumnHeader, RowHeader, ColumnFooter }

    /// <summary>The cells of one part of a sheet (data area, column header, row header, footer).</summary>
    internal sealed class CellArea
    {
        public readonly Axis Rows;
        public readonly Axis Columns;
        public AreaKind Kind;
        private readonly List<List<CellData>> cells = new List<List<CellData>>();

        public CellArea(Axis rows, Axis columns)
        {
            Rows = rows; Columns = columns;
            for (int i = 0; i < rows.Count; i++) cells.Add(null);
            rows.Inserted += (i, n) => { var add = new List<CellData>[n]; cells.InsertRange(Math.Min(i, cells.Count), add); };
            rows.Removed += (i, n) => { if (i < cells.Count) cells.RemoveRange(i, Math.Min(n, cells.Count - i)); };
            rows.Moved += (f, t, n) => { var b = cells.GetRange(f, n); cells.RemoveRange(f, n); cells.InsertRange(t, b); };
            rows.Permuted += order =>
            {
                var old = cells.ToArray();
                for (int i = 0; i < order.Length && i < cells.Count; i++) cells[i] = old[order[i]];
            };
            columns.Permuted += order =>
            {
                foreach (var r in cells)
                {
                    if (r == null) continue;
                    while (r.Count < order.Length) r.Add(null);
                    var old = r.ToArray();
                    for (int i = 0; i < order.Length; i++) r[i] = old[order[i]];
                }
            };
            columns.Inserted += (i, n) =>
            {
                foreach (var r in cells)
                    if (r != null && r.Count > i) r.InsertRange(i, new CellData[n]);
            };
            columns.Removed += (i, n) =>
            {
                foreach (var r in cells)
                    if (r != null && r.Count > i) r.RemoveRange(i, Math.Min(n, r.Count - i));
            };
            columns.Moved += (f, t, n) =>
            {
                foreach (var r in cells)
                {
                    if (r == null) continue;
                    while (r.Count < Math.Max(f, t) + n) r.Add(null);
                    var b = r.GetRange(f, n); r.RemoveRange(f, n); r.InsertRange(t, b);
                }
            };
        }

        public int RowCount => Rows.Count;
        public int ColumnCount => Columns.Count;

        public CellData Get(int r, int c)
        {
            if (r < 0 || r >= cells.Count || c < 0) return null;
            var row = cells[r];
            return row != null && c < row.Count ? row[c] : null;
        }

        public CellData GetOrCreate(int r, int c)
        {
            if (r < 0 || r >= Rows.Count || c < 0 || c >= Columns.Count)
                throw new ArgumentOutOfRangeException(r < 0 || r >= Rows.Count ? "row" : "column");
            var row = cells[r] ?? (cells[r] = new List<CellData>());
            while (row.Count <= c) row.Add(null);
            return row[c] ?? (row[c] = new CellData());
        }

        public void Set(int r, int c, CellData d)
        {
            if (r < 0 || r >= Rows.Count || c < 0 || c >= Columns.Count) return;
            var row = cells[r] ?? (cells[r] = new List<CellData>());
            while (row.Count <= c) row.Add(null);
            row[c] = d;
        }

        public void Clear()
        {
            for (int i = 0; i < cells.Count; i++) cells[i] = null;
        }

        /// <summary>The cell whose span covers (r, c), or (r, c) itself.</summary>
        public void FindAnchor(int r, int c, out int ar, out int ac)
        {
            ar = r; ac = c;
            for (int i = Math.Min(r, cells.Count - 1); i >= 0 && r - i < 64; i--)
            {
                var row = cells[i];
                if (row == null) continue;
                for (int j = Math.Min(c, row.Count - 1); j >= 0 && c - j < 64; j--)
                {
                    var d = row[j];
                    if (d == null || (d.RowSpan <= 1 && d.ColumnSpan <= 1)) continue;
                    if (i + d.RowSpan > r && j + d.ColumnSpan > c) { ar = i; ac = j; return; }
                }
            }
        }

        public bool HasSpans
        {
            get
            {
                foreach (var row in cells)
                    if (row != null)
                        foreach (var d in row)
                            if (d != null && (d.RowSpan > 1 || d.ColumnSpan > 1)) return true;
                return false;
            }
        }
    }
}

namespace FarPoint.Win.Spread.Model
{
    /// <summary>A block of cells; -1 as row or column means whole columns or whole rows.</summary>
    public class CellRange
    {
        public CellRange(int row, int column, int rowCount, int columnCount)
        {
            Row = row; Column = column; RowCount = rowCount; ColumnCount = columnCount;
        }
        public int Row { get; }
        public int Column { get; }
        public int RowCount { get; }
        public int ColumnCount { get; }

        public bool Contains(int row, int column)
            => (Row < 0 || (row >= Row && row < Row + RowCount)) && (Column < 0 || (column >= Column && column < Column + ColumnCount));

        public override string ToString() => $"CellRange({Row}, {Column}, {RowCount}, {ColumnCount})";
    }

    /// <summary>What the project reads and sets of a sheet's selection model.</summary>
    public interface ISheetSelectionModel
    {
        SelectionPolicy SelectionPolicy { get; set; }
        SelectionUnit SelectionUnit { get; set; }
    }

    /// <summary>The selected blocks of a sheet.</summary>
    public class DefaultSheetSelectionModel : ISheetSelectionModel
    {
        internal readonly List<CellRange> Ranges = new List<CellRange>();
        internal event EventHandler Changed;

        public SelectionPolicy SelectionPolicy { get; set; } = SelectionPolicy.MultiRange;
        public SelectionUnit SelectionUnit { get; set; } = SelectionUnit.Cell;

        public void AddSelection(int row, int column, int rowCount, int columnCount)
        {
            if (SelectionPolicy == SelectionPolicy.Single || SelectionPolicy == SelectionPolicy.Range) Ranges.Clear();
            Ranges.Add(new CellRange(row, column, rowCount, columnCount));
            Changed?.Invoke(this, EventArgs.Empty);
        }

        internal void SetSelection(int row, int column, int rowCount, int columnCount)
        {
            Ranges.Clear();
            Ranges.Add(new CellRange(row, column, rowCount, columnCount));
            Changed?.Invoke(this, EventArgs.Empty);
        }

        public void RemoveSelection(int row, int column, int rowCount, int columnCount)
        {
            // ranges that lie inside the removed block go; the others stay as they are
            Ranges.RemoveAll(r =>
                (row < 0 || (r.Row >= row && r.Row + r.RowCount <= row + rowCount)) &&
                (column < 0 || (r.Column >= column && r.Column + r.ColumnCount <= column + columnCount)));
            Changed?.Invoke(this, EventArgs.Empty);
        }

        public void ClearSelection()
        {
            if (Ranges.Count == 0) return;
            Ranges.Clear();
            Changed?.Invoke(this, EventArgs.Empty);
        }

        internal bool IsSelected(int row, int column)
        {
            foreach (var r in Ranges) if (r.Contains(row, column)) return true;
            return false;
        }

        internal void Clear() => Ranges.Clear();
    }

    /// <summary>The models of a sheet that the project reaches through SheetView.Models.</summary>
    public class SheetModels
    {
        internal SheetModels(DefaultSheetSelectionModel selection) { Selection = selection; }
        /// <summary>
        /// Only the selection model can be reached here, unlike Spread, whose SheetView.Models also
        /// gives the sheet's data and style models.
        /// </summary>
        public DefaultSheetSelectionModel Selection { get; }
    }
}
