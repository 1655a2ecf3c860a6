// Stands in for FarPoint Spread for Windows Forms (outside code that cannot be had here):
// the event arguments and handlers of the spread's events that the project handles.
using System;
using System.Windows.Forms;
using FarPoint.Win.Spread.Model;

namespace FarPoint.Win.Spread
{
    public delegate void CellClickEventHandler(object sender, CellClickEventArgs e);
    public delegate void EnterCellEventHandler(object sender, EnterCellEventArgs e);
    public delegate void LeaveCellEventHandler(object sender, LeaveCellEventArgs e);
    public delegate void TopChangeEventHandler(object sender, TopChangeEventArgs e);
    public delegate void LeftChangeEventHandler(object sender, LeftChangeEventArgs e);
    public delegate void EditorNotifyEventHandler(object sender, EditorNotifyEventArgs e);
    public delegate void ColumnWidthChangedEventHandler(object sender, ColumnWidthChangedEventArgs e);
    public delegate void RowHeightChangedEventHandler(object sender, RowHeightChangedEventArgs e);
    public delegate void TextTipFetchEventHandler(object sender, TextTipFetchEventArgs e);
    public delegate void SelectionChangedEventHandler(object sender, SelectionChangedEventArgs e);
    public delegate void ChildViewCreatedEventHandler(object sender, ChildViewCreatedEventArgs e);
    public delegate void ChildWorkbookCreatedEventHandler(object sender, ChildWorkbookCreatedEventArgs e);
    public delegate void AutoSortingColumnEventHandler(object sender, AutoSortingColumnEventArgs e);
    public delegate void AutoSortedColumnEventHandler(object sender, AutoSortedColumnEventArgs e);

    /// <summary>A click or double click on a cell or header cell.</summary>
    public class CellClickEventArgs : EventArgs
    {
        public CellClickEventArgs(SpreadView view, int row, int column, int x, int y, MouseButtons button, bool columnHeader, bool rowHeader)
        {
            View = view; Row = row; Column = column; X = x; Y = y; Button = button; ColumnHeader = columnHeader; RowHeader = rowHeader;
        }
        public SpreadView View { get; }
        public int Row { get; }
        public int Column { get; }
        public int X { get; }
        public int Y { get; }
        public MouseButtons Button { get; }
        public bool ColumnHeader { get; }
        public bool RowHeader { get; }
        public bool Cancel { get; set; }
    }

    public class EnterCellEventArgs : EventArgs
    {
        public EnterCellEventArgs(SpreadView view, int row, int column) { View = view; Row = row; Column = column; }
        public SpreadView View { get; }
        public int Row { get; }
        public int Column { get; }
    }

    /// <summary>The active cell is about to move; Cancel keeps it where it is.</summary>
    public class LeaveCellEventArgs : EventArgs
    {
        public LeaveCellEventArgs(SpreadView view, int row, int column, int newRow, int newColumn)
        {
            View = view; Row = row; Column = column; NewRow = newRow; NewColumn = newColumn;
        }
        public SpreadView View { get; }
        public int Row { get; }
        public int Column { get; }
        public int NewRow { get; }
        public int NewColumn { get; }
        public bool Cancel { get; set; }
    }

    public class TopChangeEventArgs : EventArgs
    {
        public TopChangeEventArgs(int rowViewportIndex, int oldTop, int newTop) { RowViewportIndex = rowViewportIndex; OldTop = oldTop; NewTop = newTop; }
        public int RowViewportIndex { get; }
        public int OldTop { get; }
        public int NewTop { get; }
    }

    public class LeftChangeEventArgs : EventArgs
    {
        public LeftChangeEventArgs(int columnViewportIndex, int oldLeft, int newLeft) { ColumnViewportIndex = columnViewportIndex; OldLeft = oldLeft; NewLeft = newLeft; }
        public int ColumnViewportIndex { get; }
        public int OldLeft { get; }
        public int NewLeft { get; }
    }

    /// <summary>A button or check box cell was clicked.</summary>
    public class EditorNotifyEventArgs : EventArgs
    {
        public EditorNotifyEventArgs(SpreadView view, Control editingControl, int row, int column)
        {
            View = view; EditingControl = editingControl; Row = row; Column = column;
        }
        public SpreadView View { get; }
        public Control EditingControl { get; }
        public int Row { get; }
        public int Column { get; }
    }

    /// <summary>A run of columns whose width changed.</summary>
    public class ColumnWidthChangeExtents
    {
        public ColumnWidthChangeExtents(int firstColumn, int lastColumn) { FirstColumn = firstColumn; LastColumn = lastColumn; }
        public int FirstColumn { get; }
        public int LastColumn { get; }
    }

    public class ColumnWidthChangedEventArgs : EventArgs
    {
        public ColumnWidthChangedEventArgs(ColumnWidthChangeExtents[] columnList) { ColumnList = columnList; }
        public ColumnWidthChangeExtents[] ColumnList { get; }
    }

    /// <summary>A run of rows whose height changed.</summary>
    public class RowHeightChangeExtents
    {
        public RowHeightChangeExtents(int firstRow, int lastRow) { FirstRow = firstRow; LastRow = lastRow; }
        public int FirstRow { get; }
        public int LastRow { get; }
    }

    public class RowHeightChangedEventArgs : EventArgs
    {
        public RowHeightChangedEventArgs(RowHeightChangeExtents[] rowList) { RowList = rowList; }
        public RowHeightChangeExtents[] RowList { get; }
    }

    /// <summary>Asks for the tip shown over a cell; the handler may change text, width and wrapping.</summary>
    public class TextTipFetchEventArgs : EventArgs
    {
        public TextTipFetchEventArgs(SpreadView view, int row, int column, bool columnHeader, bool rowHeader, string tipText)
        {
            View = view; Row = row; Column = column; ColumnHeader = columnHeader; RowHeader = rowHeader; TipText = tipText;
            ShowTip = !string.IsNullOrEmpty(tipText);
        }
        public SpreadView View { get; }
        public int Row { get; }
        public int Column { get; }
        public bool ColumnHeader { get; }
        public bool RowHeader { get; }
        public string TipText { get; set; }
        public bool ShowTip { get; set; }
        public int TipWidth { get; set; }
        public bool WrapText { get; set; }
    }

    public class SelectionChangedEventArgs : EventArgs
    {
        public SelectionChangedEventArgs(SpreadView view, CellRange range) { View = view; Range = range; }
        public SpreadView View { get; }
        public CellRange Range { get; }
    }

    public class ChildViewCreatedEventArgs : EventArgs
    {
        public ChildViewCreatedEventArgs(SheetView sheetView) { SheetView = sheetView; }
        public SheetView SheetView { get; }
    }

    public class ChildWorkbookCreatedEventArgs : EventArgs
    {
        public ChildWorkbookCreatedEventArgs(SpreadView workbook) { Workbook = workbook; }
        public SpreadView Workbook { get; }
    }

    /// <summary>The rows are about to be sorted by a header click; Cancel stops the sort.</summary>
    public class AutoSortingColumnEventArgs : EventArgs
    {
        public AutoSortingColumnEventArgs(int column, bool ascending) { Column = column; Ascending = ascending; }
        public int Column { get; }
        public bool Ascending { get; set; }
        public bool Cancel { get; set; }
        public bool ShowSortIndicator { get; set; } = true;
    }

    public class AutoSortedColumnEventArgs : EventArgs
    {
        public AutoSortedColumnEventArgs(int column, bool ascending) { Column = column; Ascending = ascending; }
        public int Column { get; }
        public bool Ascending { get; }
    }
}
