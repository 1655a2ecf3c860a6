// Stands in for AdvanceSoftware VBReport (outside code that cannot be had here).
// A cell or range of the current page (CellReport.Cell / Pos): its value, its attributes
// (number format, font, colours, alignment, borders, merge) and pictures placed on it.
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using OfficeOpenXml;
using OfficeOpenXml.Style;

namespace AdvanceSoftware.VBReport
{
    public class ReportCell
    {
        private readonly CellReport _owner;
        private readonly CellReport.OutSheet _sheet;
        internal readonly int Row1, Col1, Row2, Col2;

        internal ReportCell(CellReport owner, CellReport.OutSheet sheet, int row1, int col1, int row2, int col2)
        {
            _owner = owner;
            _sheet = sheet;
            Row1 = row1;
            Col1 = col1;
            Row2 = row2;
            Col2 = col2;
            Attr = new ReportCellAttr(this);
            Drawing = new ReportCellDrawing(this);
        }

        /// <summary>A range that a failed look-up returns: writes go nowhere, reads give Nothing.</summary>
        internal static ReportCell Nothing(CellReport owner)
        {
            return new ReportCell(owner, null, 0, 0, 0, 0);
        }

        internal ExcelRange Range => _sheet?.Ws.Cells[Row1, Col1, Row2, Col2];
        internal ExcelWorksheet Sheet => _sheet?.Ws;
        internal CellReport Owner => _owner;

        /// <summary>The value of the (first) cell; setting it sets every cell of the range.</summary>
        public object Value
        {
            get => _sheet?.Ws.Cells[Row1, Col1].Value;
            set
            {
                if (_sheet == null) return;
                var v = value is DBNull ? null : value;
                for (int r = Row1; r <= Row2; r++)
                    for (int c = Col1; c <= Col2; c++)
                    {
                        _sheet.Ws.Cells[r, c].Value = v;
                        _sheet.Written.Add(CellReport.Key(r, c));
                    }
            }
        }

        public ReportCellAttr Attr { get; }
        public ReportCellDrawing Drawing { get; }
    }

    /// <summary>Cell(...).Attr: formatting of every cell of the range.</summary>
    public class ReportCellAttr
    {
        private readonly ReportCell _cell;

        internal ReportCellAttr(ReportCell cell)
        {
            _cell = cell;
        }

        private ExcelStyle Style => _cell.Range?.Style;

        /// <summary>Excel number format, e.g. "#,##0".</summary>
        public string Format
        {
            get => Style?.Numberformat.Format ?? "";
            set
            {
                if (Style != null) Style.Numberformat.Format = string.IsNullOrEmpty(value) ? "General" : value;
            }
        }

        public Color FontColor
        {
            get => ReadColor(Style?.Font.Color);
            set
            {
                if (Style == null || value.IsEmpty) return;
                Style.Font.Color.SetColor(Opaque(value));
            }
        }

        /// <summary>Solid fill; Color.Empty or Transparent removes the fill.</summary>
        public Color BackColor
        {
            get => ReadColor(Style?.Fill.BackgroundColor);
            set
            {
                if (Style == null) return;
                if (value.IsEmpty || value.A == 0)
                {
                    Style.Fill.PatternType = ExcelFillStyle.None;
                    return;
                }
                Style.Fill.PatternType = ExcelFillStyle.Solid;
                Style.Fill.BackgroundColor.SetColor(Opaque(value));
            }
        }

        public string FontName
        {
            get => Style?.Font.Name ?? "";
            set
            {
                if (Style != null && !string.IsNullOrEmpty(value)) Style.Font.Name = value;
            }
        }

        /// <summary>Font size in points.</summary>
        public float FontPoint
        {
            get => Style?.Font.Size ?? 0f;
            set
            {
                if (Style != null && value > 0) Style.Font.Size = value;
            }
        }

        public FontStyle FontStyle
        {
            get
            {
                if (Style == null) return FontStyle.Regular;
                var f = Style.Font;
                return (f.Bold ? FontStyle.Bold : 0) | (f.Italic ? FontStyle.Italic : 0) |
                       (f.UnderLine ? FontStyle.Underline : 0) | (f.Strike ? FontStyle.Strikeout : 0);
            }
            set
            {
                if (Style == null) return;
                var f = Style.Font;
                f.Bold = (value & FontStyle.Bold) != 0;
                f.Italic = (value & FontStyle.Italic) != 0;
                f.UnderLine = (value & FontStyle.Underline) != 0;
                f.Strike = (value & FontStyle.Strikeout) != 0;
            }
        }

        public HorizontalAlignment HorizontalAlignment
        {
            get
            {
                switch (Style?.HorizontalAlignment)
                {
                    case ExcelHorizontalAlignment.Left: return HorizontalAlignment.Left;
                    case ExcelHorizontalAlignment.Right: return HorizontalAlignment.Right;
                    case ExcelHorizontalAlignment.Center: return HorizontalAlignment.Center;
                    case ExcelHorizontalAlignment.Fill: return HorizontalAlignment.Fill;
                    case ExcelHorizontalAlignment.Justify: return HorizontalAlignment.Justify;
                    case ExcelHorizontalAlignment.CenterContinuous: return HorizontalAlignment.CenterContinuous;
                    case ExcelHorizontalAlignment.Distributed: return HorizontalAlignment.Distributed;
                    default: return HorizontalAlignment.General;
                }
            }
            set
            {
                var s = Style;
                if (s == null) return;
                switch (value)
                {
                    case HorizontalAlignment.Left: s.HorizontalAlignment = ExcelHorizontalAlignment.Left; break;
                    case HorizontalAlignment.Right: s.HorizontalAlignment = ExcelHorizontalAlignment.Right; break;
                    case HorizontalAlignment.Center: s.HorizontalAlignment = ExcelHorizontalAlignment.Center; break;
                    case HorizontalAlignment.Fill: s.HorizontalAlignment = ExcelHorizontalAlignment.Fill; break;
                    case HorizontalAlignment.Justify: s.HorizontalAlignment = ExcelHorizontalAlignment.Justify; break;
                    case HorizontalAlignment.CenterContinuous: s.HorizontalAlignment = ExcelHorizontalAlignment.CenterContinuous; break;
                    case HorizontalAlignment.Distributed: s.HorizontalAlignment = ExcelHorizontalAlignment.Distributed; break;
                    case HorizontalAlignment.HAlign_General_Left_Top:
                        s.HorizontalAlignment = ExcelHorizontalAlignment.General;
                        s.VerticalAlignment = ExcelVerticalAlignment.Top;
                        break;
                    case HorizontalAlignment.HAlign_Center_Top:
                        s.HorizontalAlignment = ExcelHorizontalAlignment.Center;
                        s.VerticalAlignment = ExcelVerticalAlignment.Top;
                        break;
                    case HorizontalAlignment.HAlign_Right_Top:
                        s.HorizontalAlignment = ExcelHorizontalAlignment.Right;
                        s.VerticalAlignment = ExcelVerticalAlignment.Top;
                        break;
                    default: s.HorizontalAlignment = ExcelHorizontalAlignment.General; break;
                }
            }
        }

        /// <summary>Merges (True) or unmerges (False) the range; merges that overlap it are undone first.</summary>
        public bool MergeCells
        {
            get => _cell.Range?.Merge ?? false;
            set
            {
                var ws = _cell.Sheet;
                if (ws == null) return;
                foreach (var m in ws.MergedCells.ToList())
                {
                    var a = new ExcelAddressBase(m);
                    if (a.Start.Row <= _cell.Row2 && a.End.Row >= _cell.Row1 &&
                        a.Start.Column <= _cell.Col2 && a.End.Column >= _cell.Col1)
                        ws.Cells[m].Merge = false;
                }
                if (value && (_cell.Row1 != _cell.Row2 || _cell.Col1 != _cell.Col2)) _cell.Range.Merge = true;
            }
        }

        /// <summary>Top border of every cell of the range.</summary>
        public void LineTop(BorderStyle style, xlColor color = xlColor.Black)
        {
            SetBorder(b => b.Top, style, color);
        }

        /// <summary>Bottom border of every cell of the range.</summary>
        public void LineBottom(BorderStyle style, xlColor color = xlColor.Black)
        {
            SetBorder(b => b.Bottom, style, color);
        }

        /// <summary>Left border of every cell of the range.</summary>
        public void LineLeft(BorderStyle style, xlColor color = xlColor.Black)
        {
            SetBorder(b => b.Left, style, color);
        }

        /// <summary>Right border of every cell of the range (the column dividers of a block).</summary>
        public void LineRight(BorderStyle style, xlColor color = xlColor.Black)
        {
            SetBorder(b => b.Right, style, color);
        }

        private void SetBorder(Func<Border, ExcelBorderItem> side, BorderStyle style, xlColor color)
        {
            var s = Style;
            if (s == null) return;
            var item = side(s.Border);
            var es = ToExcel(style);
            item.Style = es;
            if (es != ExcelBorderStyle.None) item.Color.SetColor(ColorOf(color));
        }

        internal static ExcelBorderStyle ToExcel(BorderStyle style)
        {
            int v = (int)style;
            switch (v & 0x0F000000)
            {
                case 0x01000000: return ExcelBorderStyle.Thin;
                case 0x02000000: return ExcelBorderStyle.Medium;
                case 0x03000000: return ExcelBorderStyle.Dashed;
                case 0x04000000: return ExcelBorderStyle.Dotted;
                case 0x05000000: return ExcelBorderStyle.Thick;
                case 0x06000000: return ExcelBorderStyle.Double;
                case 0x07000000: return ExcelBorderStyle.Hair;
                case 0x08000000: return ExcelBorderStyle.MediumDashed;
                case 0x09000000: return ExcelBorderStyle.DashDot;
                case 0x0A000000: return ExcelBorderStyle.MediumDashDot;
                case 0x0B000000: return ExcelBorderStyle.DashDotDot;
                case 0x0C000000: return ExcelBorderStyle.MediumDashDotDot;
                case 0x0D000000: return ExcelBorderStyle.MediumDashDot;
            }
            switch (style)
            {
                case BorderStyle.FixedSingle: return ExcelBorderStyle.Thin;
                case BorderStyle.Fixed3D: return ExcelBorderStyle.Medium;
                default: return ExcelBorderStyle.None;
            }
        }

        private static readonly int[] Palette =
        {
            0x000000, 0xFFFFFF, 0xFF0000, 0x00FF00, 0x0000FF, 0xFFFF00, 0xFF00FF, 0x00FFFF,
            0x800000, 0x008000, 0x000080, 0x808000, 0x800080, 0x008080, 0xC0C0C0, 0x808080,
        };

        /// <summary>An xlColor (palette index 8.. in the low byte) or a Windows BGR value as a Color.</summary>
        internal static Color ColorOf(xlColor color)
        {
            int v = (int)color;
            if ((v & 0x70000000) == 0x70000000)
            {
                int index = v & 0xFFFF;
                if (index >= 8 && index < 8 + Palette.Length) return Color.FromArgb(unchecked((int)0xFF000000) | Palette[index - 8]);
                return Color.Black;
            }
            return Color.FromArgb(v & 0xFF, (v >> 8) & 0xFF, (v >> 16) & 0xFF);
        }

        private static Color Opaque(Color c)
        {
            return Color.FromArgb(255, c.R, c.G, c.B);
        }

        private static Color ReadColor(ExcelColor c)
        {
            var rgb = c?.Rgb;
            if (string.IsNullOrEmpty(rgb)) return Color.Empty;
            try
            {
                return Color.FromArgb(Convert.ToInt32(rgb.Length == 6 ? "FF" + rgb : rgb, 16));
            }
            catch (FormatException)
            {
                return Color.Empty;
            }
        }
    }

    /// <summary>Cell(...).Drawing: pictures placed at the cell.</summary>
    public class ReportCellDrawing
    {
        private readonly ReportCell _cell;

        internal ReportCellDrawing(ReportCell cell)
        {
            _cell = cell;
        }

        /// <summary>
        /// Places the image at the top left of the cell, fitted (aspect kept) into a box of
        /// width x height millimetres.
        /// </summary>
        public void AddImage(Image image, double width, double height)
        {
            var ws = _cell.Sheet;
            if (ws == null || image == null) return;
            const double pxPerMm = 96.0 / 25.4;
            double boxW = width > 0 ? width * pxPerMm : image.Width;
            double boxH = height > 0 ? height * pxPerMm : image.Height;
            double scale = Math.Min(boxW / Math.Max(1, image.Width), boxH / Math.Max(1, image.Height));
            int w = Math.Max(1, (int)Math.Round(image.Width * scale));
            int h = Math.Max(1, (int)Math.Round(image.Height * scale));
            var pic = ws.Drawings.AddPicture(_cell.Owner.NextPictureName(), image);
            pic.SetPosition(_cell.Row1 - 1, 1, _cell.Col1 - 1, 1);
            pic.SetSize(w, h);
        }
    }
}
