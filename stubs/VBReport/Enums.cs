// Stands in for AdvanceSoftware VBReport (outside code that cannot be had here).
// The enumerations that the project names. Values are this stand-in's own: where a name is also
// a Windows Forms / System.Drawing name that a file importing this namespace may bind to
// (HorizontalAlignment, FontStyle, BorderStyle.FixedSingle/Fixed3D), the value equals the
// framework's so that such code keeps its meaning.
namespace AdvanceSoftware.VBReport
{
    /// <summary>How a report runs (Report.Start). The stand-in builds the same workbook in every mode.</summary>
    public enum ReportMode
    {
        Normal = 0,
        Speed = 1,
        Preview = 2,
        Print = 3,
        Record = 4,
        Screen = 5,
        Xlsx = 6,
        Create = 7,
        Full = 8,
        R_PAGE = 9,
    }

    /// <summary>
    /// Line styles for Attr.LineTop/Bottom/Left/Right. A style sits in the high byte, so the
    /// callers' numeric forms (16777216 = Thin, None Or Hair = Hair) keep their meaning.
    /// </summary>
    public enum BorderStyle
    {
        None = 0,
        FixedSingle = 1,
        Fixed3D = 2,
        Thin = 0x01000000,
        Medium = 0x02000000,
        Dashed = 0x03000000,
        Dotted = 0x04000000,
        Thick = 0x05000000,
        Double = 0x06000000,
        Hair = 0x07000000,
        MediumDashed = 0x08000000,
        DashDot = 0x09000000,
        MediumDashDot = 0x0A000000,
        DashDotDot = 0x0B000000,
        MediumDashDotDot = 0x0C000000,
        SlantDashDot = 0x0D000000,
    }

    /// <summary>Excel palette colours: 0x70000000 + palette index (Black = 8, as the callers' 1879048200).</summary>
    public enum xlColor
    {
        Automatic = 0x70000040,
        Black = 0x70000008,
        clBlack = Black,
        xBlack = Black,
        White = 0x70000009,
        Red = 0x7000000A,
        BrightGreen = 0x7000000B,
        Blue = 0x7000000C,
        Yellow = 0x7000000D,
        Pink = 0x7000000E,
        Turquoise = 0x7000000F,
        DarkRed = 0x70000010,
        Green = 0x70000011,
        DarkBlue = 0x70000012,
        DarkYellow = 0x70000013,
        Violet = 0x70000014,
        Teal = 0x70000015,
        LightGray = 0x70000016,
        Gray = 0x70000017,
    }

    /// <summary>Horizontal alignment of a cell. Left/Right/Center have the Windows Forms values.</summary>
    public enum HorizontalAlignment
    {
        Left = 0,
        Right = 1,
        Center = 2,
        General = 3,
        Fill = 4,
        Justify = 5,
        CenterContinuous = 6,
        Distributed = 7,
        // Alignment with the vertical position named after it (top).
        HAlign_General_Left_Top = 0x103,
        HAlign_Center_Top = 0x102,
        HAlign_Right_Top = 0x101,
    }

    /// <summary>Font style of a cell; the System.Drawing.FontStyle values.</summary>
    [System.Flags]
    public enum FontStyle
    {
        Regular = 0,
        Bold = 1,
        Italic = 2,
        Underline = 4,
        Strikeout = 8,
    }

    /// <summary>Error numbers that CellReport.ErrorNo and ReportErrorEventArgs.ErrorNo carry.</summary>
    public enum ErrorNo
    {
        None = 0,
        FileNotFound = 1,
        FileOpenError = 2,
        SheetNotFound = 3,
        CellNotFound = 4,
        InvalidAddress = 5,
        NotStarted = 6,
        SaveError = 7,
        PrintCanceled = 8,
        Unknown = 99,
    }
}
