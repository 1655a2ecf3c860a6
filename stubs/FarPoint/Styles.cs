// Stands in for FarPoint Spread for Windows Forms (outside code that cannot be had here):
// grid lines, skins, borders and named styles, and the style settings that cells, rows,
// columns and named styles share.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread.CellType;

namespace FarPoint.Win
{
    /// <summary>A cell border that can draw itself.</summary>
    public interface IBorder
    {
        void Paint(Graphics g, Rectangle r);
    }

    /// <summary>One side of a <see cref="ComplexBorder"/>.</summary>
    public class ComplexBorderSide
    {
        public ComplexBorderSide(ComplexBorderSideStyle style) : this(style, Color.Black) { }
        public ComplexBorderSide(ComplexBorderSideStyle style, Color color) { Style = style; Color = color; }
        public ComplexBorderSideStyle Style { get; set; }
        public Color Color { get; set; }

        internal int Width
        {
            get
            {
                switch (Style)
                {
                    case ComplexBorderSideStyle.None: return 0;
                    case ComplexBorderSideStyle.MediumLine: case ComplexBorderSideStyle.MediumDashed:
                    case ComplexBorderSideStyle.MediumDashDot: case ComplexBorderSideStyle.MediumDashDotDot:
                    case ComplexBorderSideStyle.SlantedDashDot: return 2;
                    case ComplexBorderSideStyle.ThickLine: case ComplexBorderSideStyle.DoubleLine: return 3;
                    default: return 1;
                }
            }
        }

        internal void Draw(Graphics g, Point a, Point b)
        {
            int w = Width;
            if (w == 0) return;
            using (var pen = new Pen(Color.IsEmpty ? Color.Black : Color, Style == ComplexBorderSideStyle.DoubleLine ? 1 : w))
            {
                switch (Style)
                {
                    case ComplexBorderSideStyle.Dotted: case ComplexBorderSideStyle.HairLine: pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot; break;
                    case ComplexBorderSideStyle.Dashed: case ComplexBorderSideStyle.MediumDashed: pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash; break;
                    case ComplexBorderSideStyle.DashDot: case ComplexBorderSideStyle.MediumDashDot: case ComplexBorderSideStyle.SlantedDashDot: pen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot; break;
                    case ComplexBorderSideStyle.DashDotDot: case ComplexBorderSideStyle.MediumDashDotDot: pen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDotDot; break;
                }
                g.DrawLine(pen, a, b);
                if (Style == ComplexBorderSideStyle.DoubleLine)
                {
                    // the second line sits two pixels inside the first
                    if (a.Y == b.Y) g.DrawLine(pen, a.X, a.Y + (a.Y == 0 ? 2 : -2), b.X, b.Y + (a.Y == 0 ? 2 : -2));
                    else g.DrawLine(pen, a.X + 2, a.Y, b.X + 2, b.Y);
                }
            }
        }
    }

    /// <summary>A border whose four sides are set one by one.</summary>
    public class ComplexBorder : IBorder
    {
        public ComplexBorder(ComplexBorderSide left, ComplexBorderSide top, ComplexBorderSide right, ComplexBorderSide bottom)
        {
            Left = left; Top = top; Right = right; Bottom = bottom;
        }
        public ComplexBorderSide Left { get; set; }
        public ComplexBorderSide Top { get; set; }
        public ComplexBorderSide Right { get; set; }
        public ComplexBorderSide Bottom { get; set; }

        public void Paint(Graphics g, Rectangle r)
        {
            Left?.Draw(g, new Point(r.Left, r.Top), new Point(r.Left, r.Bottom - 1));
            Top?.Draw(g, new Point(r.Left, r.Top), new Point(r.Right - 1, r.Top));
            Right?.Draw(g, new Point(r.Right - 1, r.Top), new Point(r.Right - 1, r.Bottom - 1));
            Bottom?.Draw(g, new Point(r.Left, r.Bottom - 1), new Point(r.Right - 1, r.Bottom - 1));
        }
    }

    /// <summary>A plain line border on the chosen sides.</summary>
    public class LineBorder : IBorder
    {
        public LineBorder(Color color, int thickness, bool left, bool top, bool right, bool bottom)
        {
            Color = color; Thickness = thickness; Left = left; Top = top; Right = right; Bottom = bottom;
        }
        public Color Color { get; set; }
        public int Thickness { get; set; }
        public bool Left { get; set; }
        public bool Top { get; set; }
        public bool Right { get; set; }
        public bool Bottom { get; set; }

        public void Paint(Graphics g, Rectangle r)
        {
            using (var pen = new Pen(Color, Math.Max(1, Thickness)))
            {
                if (Left) g.DrawLine(pen, r.Left, r.Top, r.Left, r.Bottom - 1);
                if (Top) g.DrawLine(pen, r.Left, r.Top, r.Right - 1, r.Top);
                if (Right) g.DrawLine(pen, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1);
                if (Bottom) g.DrawLine(pen, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1);
            }
        }
    }
}

namespace FarPoint.Win.Spread
{
    /// <summary>How the lines between cells are drawn.</summary>
    public class GridLine
    {
        public GridLine(GridLineType type) : this(type, Color.LightGray) { }
        public GridLine(GridLineType type, Color color) { Type = type; Color = color; }
        public GridLineType Type { get; }
        public Color Color { get; }
    }

    /// <summary>A set of colours and grid settings applied to a sheet at once.</summary>
    public class SheetSkin
    {
        public SheetSkin(string name, Color backColor, Color cellBackColor, Color cellForeColor, Color gridLineColor,
            GridLines gridLines, Color headerBackColor, Color headerForeColor, Color flatColumnHeaderBackColor,
            Color flatColumnHeaderForeColor, Color flatRowHeaderBackColor, Color flatRowHeaderForeColor,
            Color selectionBackColor, Color selectionForeColor, bool headerGrid, bool flatColumnHeader,
            bool flatRowHeader, bool showColumnHeader, bool showRowHeader, bool hasAlternatingRows, bool headerFlat,
            bool selectionBackColorSet, string headerStyleName, string rowHeaderStyleName, string columnHeaderStyleName,
            string dataAreaStyleName, string cornerStyleName)
        {
            // Only the name, the sheet, cell, grid-line, header and selection colours and the
            // grid-line choice are kept; the flat-header colours, the header, alternating-row and
            // visibility flags and the five style names are taken but ignored in this stub, unlike
            // FarPoint's skin, which keeps them as settings of the skin.
            Name = name; BackColor = backColor; CellBackColor = cellBackColor; CellForeColor = cellForeColor;
            GridLineColor = gridLineColor; GridLines = gridLines; HeaderBackColor = headerBackColor;
            HeaderForeColor = headerForeColor; SelectionBackColor = selectionBackColor; SelectionForeColor = selectionForeColor;
        }
        internal string Name { get; }
        internal Color BackColor { get; }
        internal Color CellBackColor { get; }
        internal Color CellForeColor { get; }
        internal Color GridLineColor { get; }
        internal GridLines GridLines { get; }
        internal Color HeaderBackColor { get; }
        internal Color HeaderForeColor { get; }
        internal Color SelectionBackColor { get; }
        internal Color SelectionForeColor { get; }

        /// <summary>Applies the skin's colours and grid lines to a sheet.</summary>
        internal void Apply(SheetView sheet)
        {
            if (!BackColor.IsEmpty) sheet.GrayAreaBackColor = BackColor;
            if (!CellBackColor.IsEmpty) sheet.DefaultStyle.BackColor = CellBackColor;
            if (!CellForeColor.IsEmpty) sheet.DefaultStyle.ForeColor = CellForeColor;
            var type = GridLineType.Flat;
            var none = new GridLine(GridLineType.None);
            sheet.HorizontalGridLine = (GridLines & GridLines.Horizontal) != 0 ? new GridLine(type, GridLineColor) : none;
            sheet.VerticalGridLine = (GridLines & GridLines.Vertical) != 0 ? new GridLine(type, GridLineColor) : none;
            if (!HeaderBackColor.IsEmpty) { sheet.ColumnHeader.DefaultStyle.BackColor = HeaderBackColor; sheet.RowHeader.DefaultStyle.BackColor = HeaderBackColor; }
            if (!HeaderForeColor.IsEmpty) { sheet.ColumnHeader.DefaultStyle.ForeColor = HeaderForeColor; sheet.RowHeader.DefaultStyle.ForeColor = HeaderForeColor; }
        }
    }

    /// <summary>The style settings of one cell, row, column or named style; unset values come from the next level.</summary>
    internal sealed class StyleData
    {
        public Color BackColor = Color.Empty;
        public Color ForeColor = Color.Empty;
        public Font Font;
        public bool FontSet;
        public bool? Locked;
        public ICellType CellType;
        public ICellType Renderer;
        public CellHorizontalAlignment? HorizontalAlignment;
        public CellVerticalAlignment? VerticalAlignment;
        public string StyleName;
        public FarPoint.Win.IBorder Border;
        public Color NoteIndicatorColor = Color.Empty;
        public VisualStyles VisualStyles = VisualStyles.Auto;
        public ImeMode? ImeMode;
        public bool? TabStop;
        public bool? CanFocus;

        public StyleData Clone() => (StyleData)MemberwiseClone();
    }

    /// <summary>A style that cells, rows and columns refer to by name (StyleName), or a sheet part's default style.</summary>
    public class NamedStyle
    {
        internal StyleData Data = new StyleData();
        internal NamedStyleCollection Owner;
        internal event EventHandler Changed;

        public NamedStyle() { }
        public NamedStyle(string name) { Name = name; }

        public string Name { get; set; }
        public string Parent { get => Data.StyleName; set { Data.StyleName = value; OnChanged(); } }
        public Color BackColor { get => Data.BackColor; set { Data.BackColor = value; OnChanged(); } }
        public Color ForeColor { get => Data.ForeColor; set { Data.ForeColor = value; OnChanged(); } }
        public Font Font { get => Data.Font; set { Data.Font = value; Data.FontSet = value != null; OnChanged(); } }
        public bool Locked { get => Data.Locked ?? false; set { Data.Locked = value; OnChanged(); } }
        public ICellType CellType { get => Data.CellType; set { Data.CellType = value; OnChanged(); } }
        public ICellType Renderer { get => Data.Renderer ?? Data.CellType; set { Data.Renderer = value; OnChanged(); } }
        public ICellType Editor { get => Data.CellType; set { Data.CellType = value; OnChanged(); } }
        public CellHorizontalAlignment HorizontalAlignment { get => Data.HorizontalAlignment ?? CellHorizontalAlignment.General; set { Data.HorizontalAlignment = value; OnChanged(); } }
        public CellVerticalAlignment VerticalAlignment { get => Data.VerticalAlignment ?? CellVerticalAlignment.General; set { Data.VerticalAlignment = value; OnChanged(); } }
        public FarPoint.Win.IBorder Border { get => Data.Border; set { Data.Border = value; OnChanged(); } }
        public Color NoteIndicatorColor { get => Data.NoteIndicatorColor; set => Data.NoteIndicatorColor = value; }
        public VisualStyles VisualStyles { get => Data.VisualStyles; set => Data.VisualStyles = value; }
        public ImeMode ImeMode { get => Data.ImeMode ?? ImeMode.NoControl; set { Data.ImeMode = value; OnChanged(); } }
        public bool TabStop { get => Data.TabStop ?? true; set => Data.TabStop = value; }
        public bool CanFocus { get => Data.CanFocus ?? true; set => Data.CanFocus = value; }

        internal NamedStyle Clone()
        {
            var s = (NamedStyle)MemberwiseClone();
            s.Data = Data.Clone();
            s.Owner = null;
            s.Changed = null;
            return s;
        }

        private void OnChanged()
        {
            Changed?.Invoke(this, EventArgs.Empty);
            Owner?.OnStyleChanged();
        }
    }

    /// <summary>The named styles of a spread, found by name.</summary>
    public class NamedStyleCollection : IEnumerable
    {
        private readonly List<NamedStyle> items = new List<NamedStyle>();
        internal event EventHandler Changed;

        public int Count => items.Count;
        public NamedStyle this[int index] => items[index];
        public NamedStyle this[string name] => Find(name);

        public int Add(NamedStyle style)
        {
            if (style == null) throw new ArgumentNullException(nameof(style));
            int i = items.FindIndex(s => string.Equals(s.Name, style.Name, StringComparison.OrdinalIgnoreCase));
            if (i >= 0) items[i] = style; else { items.Add(style); i = items.Count - 1; }
            style.Owner = this;
            OnStyleChanged();
            return i;
        }

        public void AddRange(NamedStyle[] styles)
        {
            foreach (var s in styles) Add(s);
        }

        public NamedStyle Find(string name)
        {
            if (string.IsNullOrEmpty(name)) return null;
            return items.Find(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase));
        }

        public int IndexOf(string name) => items.FindIndex(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase));

        public void Remove(NamedStyle style) { items.Remove(style); OnStyleChanged(); }

        public void Clear() { items.Clear(); OnStyleChanged(); }

        public IEnumerator GetEnumerator() => items.GetEnumerator();

        internal void OnStyleChanged() => Changed?.Invoke(this, EventArgs.Empty);
    }
}
