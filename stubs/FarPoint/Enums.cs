// Stands in for FarPoint Spread for Windows Forms (outside code that cannot be had here):
// the enumerations that the project's designers and code name.
using System;

namespace FarPoint.Win
{
    /// <summary>Whether a part of the grid is drawn with the Windows visual styles.</summary>
    public enum VisualStyles { Auto, On, Off, Inherit, True, False }

    /// <summary>Line styles of one side of a <see cref="ComplexBorder"/>.</summary>
    public enum ComplexBorderSideStyle
    {
        None, ThinLine, MediumLine, ThickLine, DoubleLine, HairLine, Dotted, Dashed, DashDot, DashDotDot,
        MediumDashed, MediumDashDot, MediumDashDotDot, SlantedDashDot
    }
}

namespace FarPoint.Win.Spread
{
    public enum CellHorizontalAlignment { General, Left, Center, Right }

    public enum CellVerticalAlignment { General, Top, Center, Bottom }

    public enum GridLineType { None, Flat, Raised, Lowered, FlatSolid, FlatThin, Solid, Dashed, DashDot }

    [Flags]
    public enum GridLines { None = 0, Horizontal = 1, Vertical = 2, Both = 3 }

    /// <summary>How the user moves through and edits the sheet.</summary>
    public enum OperationMode { Normal, ReadOnly, RowMode, SingleSelect, MultiSelect, ExtendedSelect }

    /// <summary>What a drawn selection block covers.</summary>
    [Flags]
    public enum SelectionBlockOptions { None = 0, Cells = 1, Rows = 2, Columns = 4, Sheet = 8 }

    public enum ScrollBarPolicy { AsNeeded, Always, Never }

    public enum HorizontalPosition { Nearest, Left, Center, Right }

    public enum VerticalPosition { Nearest, Top, Center, Bottom }

    public enum TabStripPlacement { Top, Bottom }

    public enum TabStripPolicy { AsNeeded, Always, Never }

    public enum TextTipPolicy { Off, Floating, Fixed, FloatingFocusOnly, FixedFocusOnly }

    public enum HeaderAutoText { Blank, Numbers, Letters }

    public enum CursorType { Normal, Default, DefaultArrow, GrayArea, LockedCell, MultiCellArea, ColumnResize, RowResize, ColumnHeader, RowHeader }
}

namespace FarPoint.Win.Spread.Model
{
    public enum ReferenceStyle { A1, R1C1 }

    public enum SelectionPolicy { Single, Range, MultiRange }

    public enum SelectionUnit { Cell, Row, Column }
}

namespace FarPoint.Win.Spread.CellType
{
    public enum LeadingZero { UseRegional, Yes, No, Default, Hide }

    public enum DateTimeFormat { ShortDate, LongDate, ShortDateWithTime, ShortDateLongTime, TimeOnly, UserDefined }
}
