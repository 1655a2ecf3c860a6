// Stands in for FarPoint Spread for Windows Forms (outside code that cannot be had here):
// the spread control. It shows its active sheet through its own grid control (SpreadGrid), painted
// (cell types, spans, colours, borders, multi-row headers), moves the active cell with the
// keyboard and mouse (LeaveCell/EnterCell), lets the user type into unlocked cells through a
// text box laid over the cell, and raises the events that the project handles.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread.CellType;
using FarPoint.Win.Spread.Model;

namespace FarPoint.Win.Spread
{
    /// <summary>The sheets of a spread.</summary>
    public class SheetViewCollection : IEnumerable
    {
        private readonly FpSpread owner;
        private readonly List<SheetView> items = new List<SheetView>();
        internal SheetViewCollection(FpSpread o) { owner = o; }

        public int Count
        {
            get => items.Count;
            set
            {
                while (items.Count < value) Add(new SheetView("Sheet" + (items.Count + 1)));
                while (items.Count > value && items.Count > 0) RemoveAt(items.Count - 1);
            }
        }

        public SheetView this[int index] => items[index];

        public SheetView this[string name] => items.Find(s => string.Equals(s.SheetName, name, StringComparison.OrdinalIgnoreCase));

        public int Add(SheetView sheet)
        {
            items.Add(sheet);
            sheet.Owner = owner;
            owner.OnSheetsChanged();
            return items.Count - 1;
        }

        public void AddRange(SheetView[] sheets) { foreach (var s in sheets) Add(s); }

        public void Insert(int index, SheetView sheet)
        {
            items.Insert(Math.Max(0, Math.Min(index, items.Count)), sheet);
            sheet.Owner = owner;
            owner.OnSheetsChanged();
        }

        public void Remove(SheetView sheet)
        {
            if (items.Remove(sheet)) { sheet.Owner = null; owner.OnSheetsChanged(); }
        }

        public void RemoveAt(int index) => Remove(items[index]);

        public void Clear()
        {
            foreach (var s in items) s.Owner = null;
            items.Clear();
            owner.OnSheetsChanged();
        }

        public int IndexOf(SheetView sheet) => items.IndexOf(sheet);

        public bool Contains(SheetView sheet) => items.Contains(sheet);

        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }

    /// <summary>The spread grid control.</summary>
    public partial class FpSpread : ContainerControl, ISupportInitialize
    {
        private readonly SpreadGrid grid;
        private readonly TabStripBar tabBar;
        private readonly ToolTip tip = new ToolTip();
        private int activeSheetIndex;
        private int initCount;
        private bool layoutPending, syncing;
        private SheetView shownSheet;
        private readonly Dictionary<OperationMode, InputMap> focusedMaps = new Dictionary<OperationMode, InputMap>();
        private readonly Dictionary<OperationMode, InputMap> editingMaps = new Dictionary<OperationMode, InputMap>();
        private readonly SpreadView rootView;
        private int leftColumnRequest = -1, topRowRequest = -1;

        public FpSpread()
        {
            Sheets = new SheetViewCollection(this);
            NamedStyles = new NamedStyleCollection();
            NamedStyles.Changed += (s, e) => RepaintGrid();
            rootView = new SpreadView(this, null);
            grid = new SpreadGrid(this) { Dock = DockStyle.Fill };
            // the sheet tabs share the line of the grid's horizontal scroll bar (TabStripRatio of it)
            tabBar = new TabStripBar(this) { Visible = false };
            Controls.Add(grid);
            grid.Controls.Add(tabBar);
            BackColor = SystemColors.Control;
            Size = new Size(200, 100);
        }

        // ---- sheets ------------------------------------------------------------------------

        public SheetViewCollection Sheets { get; }
        public NamedStyleCollection NamedStyles { get; }

        public int ActiveSheetIndex
        {
            get => Sheets.Count == 0 ? -1 : Math.Min(activeSheetIndex, Sheets.Count - 1);
            set
            {
                if (value < 0 || value >= Sheets.Count || value == activeSheetIndex) { activeSheetIndex = Math.Max(0, value); return; }
                EndEdit(true);
                activeSheetIndex = value;
                RequestLayout(true);
            }
        }

        public SheetView ActiveSheet
        {
            get => Sheets.Count == 0 ? null : Sheets[ActiveSheetIndex];
            set { int i = Sheets.IndexOf(value); if (i >= 0) ActiveSheetIndex = i; }
        }

        internal void OnSheetsChanged()
        {
            if (activeSheetIndex >= Sheets.Count) activeSheetIndex = Math.Max(0, Sheets.Count - 1);
            RequestLayout(true);
        }

        // ---- settings that are kept (appearance and behaviour with no further effect here) --

        public BorderStyle BorderStyle { get; set; } = BorderStyle.Fixed3D;
        public SelectionBlockOptions SelectionBlockOptions { get; set; } = SelectionBlockOptions.Cells | SelectionBlockOptions.Rows | SelectionBlockOptions.Columns | SelectionBlockOptions.Sheet;
        public VisualStyles VisualStyles { get; set; } = VisualStyles.Auto;
        public bool AutoClipboard { get; set; } = true;
        public bool AllowUserZoom { get; set; } = true;
        public bool RetainSelectionBlock { get; set; } = true;
        public float TabStripRatio { get; set; } = 0.5f;
        public TabStripPlacement TabStripPlacement { get; set; } = TabStripPlacement.Bottom;
        public TextTipPolicy TextTipPolicy { get; set; } = TextTipPolicy.Off;
        public ScrollBarSettings VerticalScrollBar { get; } = new ScrollBarSettings();
        public ScrollBarSettings HorizontalScrollBar { get; } = new ScrollBarSettings();
        public TabStrip TabStrip { get; } = new TabStrip();

        internal TabStripBar TabBar => tabBar;
        internal bool TabsShown { get; private set; }

        private TabStripPolicy tabStripPolicy = TabStripPolicy.AsNeeded;
        public TabStripPolicy TabStripPolicy { get => tabStripPolicy; set { tabStripPolicy = value; RequestLayout(true); } }

        private ScrollBarPolicy hPolicy = ScrollBarPolicy.AsNeeded, vPolicy = ScrollBarPolicy.AsNeeded;
        public ScrollBarPolicy HorizontalScrollBarPolicy { get => hPolicy; set { hPolicy = value; RequestLayout(true); } }
        public ScrollBarPolicy VerticalScrollBarPolicy { get => vPolicy; set { vPolicy = value; RequestLayout(true); } }

        /// <summary>The colour and width of the frame drawn round the active cell.</summary>
        public IFocusIndicatorRenderer FocusRenderer { get; set; } = new SolidFocusIndicatorRenderer(Color.Black, 2);

        // ---- events ------------------------------------------------------------------------

        public event CellClickEventHandler CellClick;
        public event CellClickEventHandler CellDoubleClick;
        public event EnterCellEventHandler EnterCell;
        public event LeaveCellEventHandler LeaveCell;
        public event TopChangeEventHandler TopChange;
        public event LeftChangeEventHandler LeftChange;
        public event EditorNotifyEventHandler ButtonClicked;
        public event ColumnWidthChangedEventHandler ColumnWidthChanged;
        public event RowHeightChangedEventHandler RowHeightChanged;
        public event TextTipFetchEventHandler TextTipFetch;
        public event SelectionChangedEventHandler SelectionChanged;
        public event ChildViewCreatedEventHandler ChildViewCreated;
        public event ChildWorkbookCreatedEventHandler ChildWorkbookCreated;
        public event AutoSortingColumnEventHandler AutoSortingColumn;
        public event AutoSortedColumnEventHandler AutoSortedColumn;

        // ---- views, viewports, maps -----------------------------------------------------------

        /// <summary>The view of the spread's top-level sheets.</summary>
        public SpreadView GetRootWorkbook() => rootView;

        /// <summary>Scrolls so that the column is the first scrolling column shown.</summary>
        public void SetViewportLeftColumn(int sheetIndex, int columnViewportIndex, int column)
        {
            leftColumnRequest = column;
            RequestLayout(false);
        }

        /// <summary>Scrolls so that the row is the first scrolling row shown.</summary>
        public void SetViewportTopRow(int sheetIndex, int rowViewportIndex, int row)
        {
            topRowRequest = row;
            RequestLayout(false);
        }

        public void SetActiveViewport(int sheetIndex, int rowViewportIndex, int columnViewportIndex) { }

        /// <summary>The key map used in the mode (while focused, or while editing) for sheets in the operation mode.</summary>
        public InputMap GetInputMap(InputMapMode mode, OperationMode operationMode)
        {
            var maps = mode == InputMapMode.WhenFocused ? focusedMaps : editingMaps;
            if (!maps.TryGetValue(operationMode, out var m))
            {
                m = mode == InputMapMode.WhenFocused ? InputMap.CreateFocused() : InputMap.CreateEditing();
                maps[operationMode] = m;
            }
            return m;
        }

        /// <summary>Where a cell is drawn, in the spread's client coordinates (empty when it is not shown).</summary>
        public Rectangle GetCellRectangle(int rowViewportIndex, int columnViewportIndex, int row, int column)
        {
            Sync();
            var r = grid.CellRect(row, column);
            if (r.IsEmpty) return r;
            r.Offset(grid.Left, grid.Top);
            return r;
        }

        /// <summary>Scrolls the active cell into view at the given position.</summary>
        public void ShowActiveCell(VerticalPosition vertical, HorizontalPosition horizontal)
        {
            var s = ActiveSheet;
            if (s == null) return;
            Sync();
            grid.ShowCell(s.ActiveRowIndex, s.ActiveColumnIndex, vertical, horizontal);
        }

        private readonly Dictionary<CursorType, Cursor> cursors = new Dictionary<CursorType, Cursor>();

        /// <summary>The mouse pointer shown over a part of the spread.</summary>
        public void SetCursor(CursorType type, Cursor cursor) { cursors[type] = cursor; }

        internal Cursor GetCursor(CursorType type) => cursors.TryGetValue(type, out var c) ? c : null;

        // ---- ISupportInitialize -----------------------------------------------------------

        public void BeginInit() { initCount++; }

        public void EndInit()
        {
            if (initCount > 0) initCount--;
            if (initCount == 0) RequestLayout(true);
        }

        // ---- focus and keys ----------------------------------------------------------------

        protected override void OnGotFocus(EventArgs e)
        {
            // the grid inside takes the focus; its GotFocus is raised as the spread's
            if (editor.Active) editor.Box.Focus(); else grid.Focus();
        }

        internal void RaiseGotFocus() => base.OnGotFocus(EventArgs.Empty);

        internal void RaiseLostFocus()
        {
            if (!ContainsFocus) base.OnLostFocus(EventArgs.Empty);
        }

        internal void RaiseKeyDown(KeyEventArgs e) => OnKeyDown(e);

        internal void RaiseKeyUp(KeyEventArgs e) => OnKeyUp(e);

        internal void RaiseKeyPress(KeyPressEventArgs e) => OnKeyPress(e);

        internal void RaiseMouseDown(MouseEventArgs e) => OnMouseDown(e);

        internal void RaiseMouseUp(MouseEventArgs e) => OnMouseUp(e);

        internal void RaiseMouseMove(MouseEventArgs e) => OnMouseMove(e);

        internal void RaiseClick(EventArgs e) => OnClick(e);

        internal void RaiseDoubleClick(EventArgs e) => OnDoubleClick(e);

        protected override void OnContextMenuStripChanged(EventArgs e)
        {
            // the grid inside gets the right click, so it shows the spread's menu
            grid.ContextMenuStrip = ContextMenuStrip;
            base.OnContextMenuStripChanged(e);
        }

        protected override void OnEnabledChanged(EventArgs e)
        {
            if (!Enabled) EndEdit(true);
            base.OnEnabledChanged(e);
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            RequestLayout(true);
        }

        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);
            if (Visible && layoutPending) Sync();
        }

        /// <summary>The sheets share one look: the focus frame and selection colours come from the spread.</summary>
        internal InputMap FocusedMap => GetInputMap(InputMapMode.WhenFocused, ActiveSheet?.OperationMode ?? OperationMode.Normal);
        internal InputMap EditingMap => GetInputMap(InputMapMode.WhenAncestorOfFocused, ActiveSheet?.OperationMode ?? OperationMode.Normal);
    }

    /// <summary>A view of a spread's sheets; a child view shows the child rows of one parent row.</summary>
    public class SpreadView
    {
        internal readonly FpSpread Spread;
        internal readonly SheetView Sheet;
        private readonly Dictionary<SheetView, SpreadView> children = new Dictionary<SheetView, SpreadView>();

        internal SpreadView(FpSpread spread, SheetView sheet) { Spread = spread; Sheet = sheet; }

        public SpreadView GetSpreadView(SheetView sheet, int rowViewportIndex, int columnViewportIndex)
        {
            if (sheet == null || sheet == Spread.ActiveSheet || Spread.Sheets.Contains(sheet)) return Spread.GetRootWorkbook();
            if (!children.TryGetValue(sheet, out var v)) children[sheet] = v = new SpreadView(Spread, sheet);
            return v;
        }

        internal SpreadView ChildFor(SheetView sheet)
        {
            if (!children.TryGetValue(sheet, out var v)) children[sheet] = v = new SpreadView(Spread, sheet);
            return v;
        }

        /// <summary>Makes the view's sheet the one the keyboard works on.</summary>
        public void SetActiveWorkbook(SpreadView view)
        {
            var sheet = view?.Sheet;
            Spread.ActiveChildSheet = sheet;
        }

        public InputMap GetInputMap(InputMapMode mode, OperationMode operationMode) => Spread.GetInputMap(mode, operationMode);
        public IFocusIndicatorRenderer FocusRenderer { get => Spread.FocusRenderer; set => Spread.FocusRenderer = value; }
    }

    /// <summary>Draws the frame round the active cell.</summary>
    public interface IFocusIndicatorRenderer
    {
        void Paint(Graphics g, Rectangle r);
    }

    public class SolidFocusIndicatorRenderer : IFocusIndicatorRenderer
    {
        public SolidFocusIndicatorRenderer(Color color, int thickness) { Color = color; Thickness = thickness; }
        internal Color Color { get; }
        internal int Thickness { get; }

        public void Paint(Graphics g, Rectangle r)
        {
            int t = Math.Max(1, Thickness);
            using (var pen = new Pen(Color, t) { Alignment = System.Drawing.Drawing2D.PenAlignment.Inset })
                g.DrawRectangle(pen, r.X, r.Y, r.Width - 1, r.Height - 1);
        }
    }

    /// <summary>Scroll bar settings that the designers set.</summary>
    public class ScrollBarSettings
    {
        public string Name { get; set; } = "";
        public object Renderer { get; set; }
        public FpScrollBarButtonCollection Buttons { get; set; } = new FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton");
    }

    public class FpScrollBarButtonCollection
    {
        public FpScrollBarButtonCollection(string buttons) { Names = buttons ?? ""; }
        internal string Names { get; }
    }

    /// <summary>Colours of a flat scroll bar (kept only).</summary>
    public class FlatScrollBarRenderer
    {
        public Color ArrowColor { get; set; }
        public Color BackColor { get; set; }
        public Color BorderActiveColor { get; set; }
        public Color TrackBarBackColor { get; set; }
    }

    /// <summary>Colours of a track scroll bar (kept only).</summary>
    public class ScrollBarTrackRenderer
    {
        public Color ArrowColor { get; set; }
        public Color BackColor { get; set; }
        public Color BorderActiveColor { get; set; }
        public Color TrackBarBackColor { get; set; }
    }

    /// <summary>The sheet tab strip's colours.</summary>
    public class TabStrip
    {
        public SheetTab DefaultSheetTab { get; } = new SheetTab { BackColor = SystemColors.Control, ForeColor = SystemColors.ControlText };
        public SheetTab ActiveSheetTab { get; } = new SheetTab { BackColor = SystemColors.Window, ForeColor = SystemColors.ControlText };
    }

    public class SheetTab
    {
        public Color BackColor { get; set; }
        public Color ForeColor { get; set; }
    }
}
