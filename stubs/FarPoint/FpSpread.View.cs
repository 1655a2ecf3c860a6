// Stands in for FarPoint Spread for Windows Forms (outside code that cannot be had here):
// what ties the spread to its grids: the sheets tell the view about changes, the grids raise
// the spread's events, and the child rows of an expanded row are shown under the main grid.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread.CellType;
using FarPoint.Win.Spread.Model;

namespace FarPoint.Win.Spread
{
    public partial class FpSpread
    {
        private readonly CellEditorRef editor = new CellEditorRef();
        private SpreadGrid childGrid;
        private Splitter childSplitter;
        private SheetView activeChildSheet;

        /// <summary>The text box of the cell being edited, if any.</summary>
        private sealed class CellEditorRef
        {
            public SpreadGrid Grid;
            public TextBox Box;
            public bool Active => Grid != null && Box != null;
        }

        internal SpreadGrid MainGrid => grid;

        /// <summary>The child sheet that keys work on (SpreadView.SetActiveWorkbook), or null for the main sheet.</summary>
        internal SheetView ActiveChildSheet
        {
            get => activeChildSheet;
            set
            {
                activeChildSheet = value;
                UpdateChildGrid();
                if (value != null && childGrid != null && childGrid.Visible) childGrid.Focus();
                else grid.Focus();
            }
        }

        // ---- what the sheets tell the view -------------------------------------------------

        internal void OnSheetChanged(SheetView sheet, bool layout)
        {
            if (layout) RequestLayout(true);
            else RepaintGrid();
        }

        internal void RepaintGrid()
        {
            if (IsHandleCreated) { grid.Invalidate(); childGrid?.Invalidate(); }
        }

        internal void OnSheetActiveCellChanged(SheetView sheet)
        {
            if (sheet != ActiveSheet) return;
            // code moves the active cell without scrolling (ShowActiveCell does that) and without events
            EndEdit(false);
            grid.Invalidate();
            UpdateChildGrid();
        }

        internal void OnSheetSelectionChanged(SheetView sheet) => RepaintGrid();

        internal void OnChildViewCreated(SheetView parent, SheetView child)
        {
            ChildViewCreated?.Invoke(this, new ChildViewCreatedEventArgs(child));
            ChildWorkbookCreated?.Invoke(this, new ChildWorkbookCreatedEventArgs(rootView.ChildFor(child)));
        }

        private bool syncPosted;

        private void RequestLayout(bool structural)
        {
            layoutPending = true;
            if (initCount > 0 || !IsHandleCreated || syncPosted) return;
            syncPosted = true;
            BeginInvoke(new MethodInvoker(() => { syncPosted = false; Sync(); }));
        }

        /// <summary>Brings the grid in line with the active sheet, if anything changed since the last time.</summary>
        internal void Sync()
        {
            if (!layoutPending || syncing || initCount > 0) return;
            syncing = true;
            try
            {
                layoutPending = false;
                var s = ActiveSheet;
                if (s != shownSheet) { EndEdit(true); shownSheet = s; }
                int visibleSheets = 0;
                foreach (SheetView sv in Sheets) if (sv.Visible) visibleSheets++;
                TabsShown = tabStripPolicy == TabStripPolicy.Always || (tabStripPolicy == TabStripPolicy.AsNeeded && visibleSheets > 1);
                tabBar.Visible = TabsShown;
                tabBar.Invalidate();
                grid.SyncFrom(s, rootView);
                if (leftColumnRequest >= 0 || topRowRequest >= 0)
                {
                    // the designer's viewport settings scroll without TopChange/LeftChange
                    if (topRowRequest >= 0) grid.SetTop(topRowRequest, false);
                    if (leftColumnRequest >= 0) grid.SetLeft(leftColumnRequest, false);
                    leftColumnRequest = topRowRequest = -1;
                }
                UpdateChildGrid();
                editor.Grid?.PlaceEditor();
            }
            finally { syncing = false; }
        }

        /// <summary>Shows the child rows of the active row under the grid while that row is expanded.</summary>
        private void UpdateChildGrid()
        {
            var s = ActiveSheet;
            SheetView child = null;
            if (s != null && s.RowCount > 0 && s.IsRowExpanded(s.ActiveRowIndex)) s.ChildViews.TryGetValue(s.ActiveRowIndex, out child);
            if (child == null && activeChildSheet != null && s != null && s.ChildViews.ContainsValue(activeChildSheet)) child = activeChildSheet;
            if (child == null)
            {
                if (childGrid != null && childGrid.Visible) { childGrid.EndEditIfAny(true); childGrid.Visible = false; childSplitter.Visible = false; }
                return;
            }
            if (childGrid == null)
            {
                childGrid = new SpreadGrid(this) { Dock = DockStyle.Bottom, Height = Math.Max(60, Height / 3) };
                childSplitter = new Splitter { Dock = DockStyle.Bottom, Height = 4 };
                Controls.Add(childSplitter);
                Controls.Add(childGrid);
                childSplitter.BringToFront();
                grid.BringToFront();
            }
            child.Owner = null;
            childGrid.SyncFrom(child, rootView.ChildFor(child));
            child.ChildOwner = this;
            childGrid.Visible = true;
            childSplitter.Visible = true;
        }

        internal void OnChildSheetChanged(SheetView child, bool layout)
        {
            if (childGrid == null || childGrid.Sheet != child) return;
            if (layout) childGrid.SyncFrom(child, childGrid.View); else childGrid.Invalidate();
        }

        // ---- events raised by the grids ------------------------------------------------------

        internal void OnTopChange(int oldTop, int newTop)
        {
            TopChange?.Invoke(this, new TopChangeEventArgs(0, oldTop, newTop));
            editor.Grid?.PlaceEditor();
        }

        internal void OnLeftChange(int oldLeft, int newLeft)
        {
            LeftChange?.Invoke(this, new LeftChangeEventArgs(0, oldLeft, newLeft));
            editor.Grid?.PlaceEditor();
        }

        internal void OnLeaveCell(LeaveCellEventArgs e) => LeaveCell?.Invoke(this, e);
        internal void OnEnterCell(EnterCellEventArgs e) => EnterCell?.Invoke(this, e);
        internal void OnCellClick(CellClickEventArgs e) => CellClick?.Invoke(this, e);
        internal void OnCellDoubleClick(CellClickEventArgs e) => CellDoubleClick?.Invoke(this, e);
        internal void OnButtonClicked(EditorNotifyEventArgs e) => ButtonClicked?.Invoke(this, e);
        internal void OnColumnWidthChanged(ColumnWidthChangedEventArgs e) => ColumnWidthChanged?.Invoke(this, e);
        internal void OnRowHeightChanged(RowHeightChangedEventArgs e) => RowHeightChanged?.Invoke(this, e);
        internal void OnTextTipFetch(TextTipFetchEventArgs e) => TextTipFetch?.Invoke(this, e);
        internal void OnSelectionChanged(SelectionChangedEventArgs e) => SelectionChanged?.Invoke(this, e);
        internal bool HasTextTipFetch => TextTipFetch != null;

        internal bool OnAutoSorting(AutoSortingColumnEventArgs e) { AutoSortingColumn?.Invoke(this, e); return !e.Cancel; }
        internal void OnAutoSorted(AutoSortedColumnEventArgs e) => AutoSortedColumn?.Invoke(this, e);

        internal ToolTip Tip => tip;

        internal void SetEditor(SpreadGrid g, TextBox box) { editor.Grid = g; editor.Box = box; }

        /// <summary>Ends the edit in progress (commit, or cancel); false when the typed text is refused.</summary>
        internal bool EndEdit(bool cancel) => editor.Grid == null || editor.Grid.EndEditIfAny(cancel);

    }

}
