// Stands in for System.Windows.Forms.DataVisualization.Charting (outside code: Mono's copy throws
// NotImplementedException): a Chart control that binds its series to a DataSource (XValueMember /
// YValueMembers) or takes points, and draws columns, lines or a pie with a title and a legend, on
// screen and into an image file (SaveImage). 3D, skins and custom attributes are kept, not drawn.
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Imaging;
using System.Linq;

namespace System.Windows.Forms.DataVisualization.Charting
{
    public enum SeriesChartType { Point = 0, Line = 3, Column = 10, Bar = 7, Pie = 17 }
    public enum MarkerStyle { None = 0, Square, Circle, Diamond, Triangle, Cross, Star4, Star5, Star6, Star10 }
    public enum ChartImageFormat { Jpeg = 0, Png, Bmp, Tiff, Gif, Emf }
    public enum BorderSkinStyle { None = 0, Emboss, Raised, Sunken }
    public enum ChartElementType { Nothing = 0, Title, PlottingArea, Axis, TickMarks, Gridlines, StripLines, AxisLabelImage, AxisLabels, AxisTitle, ScrollBarThumbTracker, ScrollBarSmallDecrement, ScrollBarLargeDecrement, ScrollBarLargeIncrement, ScrollBarSmallIncrement, DataPoint, DataPointLabel, LegendArea, LegendTitle, LegendHeader, LegendItem, LegendItemCell, Annotation }

    /// <summary>A collection whose items are also found by name.</summary>
    public class NamedCollection<T> : Collection<T> where T : class
    {
        private readonly Func<T, string> _name;
        private readonly Func<string, T> _new;
        internal NamedCollection(Func<T, string> name, Func<string, T> create) { _name = name; _new = create; }
        public T this[string name] { get { return this.FirstOrDefault(x => _name(x) == name) ?? throw new ArgumentException("'" + name + "' is not in the collection."); } }
        public T Add(string name) { T item = _new(name); Add(item); return item; }
        public int IndexOf(string name) { for (int i = 0; i < Count; i++) if (_name(this[i]) == name) return i; return -1; }
    }

    public class LabelStyle { public string Format { get; set; } = ""; }
    /// <summary>
    /// Interval is stored but never read when drawing; the library spaces axis labels and gridlines
    /// by it.
    /// </summary>
    public class Axis { public double Interval { get; set; } public LabelStyle LabelStyle { get; } = new LabelStyle(); }
    public class ChartArea3DStyle { public bool Enable3D { get; set; } public int Rotation { get; set; } public int Inclination { get; set; } }
    public class ChartArea
    {
        public string Name { get; set; } = "";
        public Axis AxisX { get; } = new Axis();
        public Axis AxisY { get; } = new Axis();
        public ChartArea3DStyle Area3DStyle { get; } = new ChartArea3DStyle();
    }
    public class Legend { public string Name { get; set; } = ""; public bool Enabled { get; set; } = true; }
    public class Title
    {
        public Title() { }
        public Title(string text) { Text = text; }
        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public Font Font { get; set; } = new Font(FontFamily.GenericSansSerif, 10f);
    }
    public class BorderSkin { public BorderSkinStyle SkinStyle { get; set; } }

    public class DataPoint
    {
        public DataPoint() { }
        public DataPoint(double x, double y) { XValue = x; YValues = new[] { y }; }
        public double XValue { get; set; }
        public double[] YValues { get; set; } = { 0 };
        public string AxisLabel { get; set; } = "";
    }

    public class DataPointCollection : Collection<DataPoint>
    {
        public int AddXY(object x, params object[] y)
        {
            var p = new DataPoint { YValues = y.Select(v => Convert.ToDouble(v ?? 0)).ToArray() };
            if (x is string s) p.AxisLabel = s; else p.XValue = Convert.ToDouble(x ?? 0);
            Add(p);
            return Count - 1;
        }
        public int AddY(object y) { return AddXY(Count + 1.0, y); }
    }

    public class Series
    {
        private readonly Dictionary<string, string> _attrs = new Dictionary<string, string>();
        public Series() { }
        public Series(string name) { Name = name; }
        public string Name { get; set; } = "";
        public string ChartArea { get; set; } = "";
        public string Legend { get; set; } = "";
        public SeriesChartType ChartType { get; set; } = SeriesChartType.Column;
        public Color Color { get; set; } = Color.Empty;
        public MarkerStyle MarkerStyle { get; set; }
        public Color MarkerColor { get; set; } = Color.Empty;
        public Color MarkerBorderColor { get; set; } = Color.Empty;
        public int BorderWidth { get; set; } = 1;
        /// <summary>
        /// Label is stored but no point labels are drawn; the library draws it beside each point.
        /// </summary>
        public string Label { get; set; } = "";
        public string XValueMember { get; set; } = "";
        public string YValueMembers { get; set; } = "";
        public DataPointCollection Points { get; } = new DataPointCollection();
        /// <summary>Custom attributes (DrawingStyle, PieLabelStyle ...): kept.</summary>
        public string this[string name] { get { return _attrs.TryGetValue(name, out var v) ? v : ""; } set { _attrs[name] = value; } }
    }

    public class HitTestResult
    {
        public ChartElementType ChartElementType { get; set; }
        public Series Series { get; set; }
        public int PointIndex { get; set; } = -1;
    }

    public class ToolTipEventArgs : EventArgs
    {
        public ToolTipEventArgs(int x, int y, string text, HitTestResult result) { X = x; Y = y; Text = text; HitTestResult = result; }
        public int X { get; }
        public int Y { get; }
        public string Text { get; set; }
        public HitTestResult HitTestResult { get; }
    }

    public class Chart : Control, ISupportInitialize
    {
        private static readonly Color[] Palette = { Color.SteelBlue, Color.DarkOrange, Color.ForestGreen, Color.Firebrick, Color.MediumPurple, Color.Sienna, Color.HotPink, Color.Gray, Color.Olive, Color.Teal };
        private readonly ToolTip _tip = new ToolTip();
        private readonly List<KeyValuePair<RectangleF, HitTestResult>> _hits = new List<KeyValuePair<RectangleF, HitTestResult>>();
        private object _dataSource;
        private string _lastTip;

        public Chart()
        {
            ChartAreas = new NamedCollection<ChartArea>(a => a.Name, n => new ChartArea { Name = n });
            Legends = new NamedCollection<Legend>(l => l.Name, n => new Legend { Name = n });
            Series = new NamedCollection<Series>(s => s.Name, n => new Series(n));
            Titles = new NamedCollection<Title>(t => t.Name, n => new Title(n));
            BackColor = Color.White;
            DoubleBuffered = true;
        }

        public NamedCollection<ChartArea> ChartAreas { get; }
        public NamedCollection<Legend> Legends { get; }
        public NamedCollection<Series> Series { get; }
        public NamedCollection<Title> Titles { get; }
        public BorderSkin BorderSkin { get; } = new BorderSkin();
        public event EventHandler<ToolTipEventArgs> GetToolTipText;

        /// <summary>A DataTable (or DataView) whose rows the series with member names read when drawn.</summary>
        public object DataSource { get { return _dataSource; } set { _dataSource = value; Invalidate(); } }

        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>Binds the series that name members to the rows of DataSource (their points replaced).</summary>
        public void DataBind()
        {
            DataTable dt = _dataSource as DataTable ?? (_dataSource as DataView)?.ToTable();
            if (dt == null) return;
            foreach (Series s in Series)
            {
                // A YValueMembers that names several columns separated by commas matches no column
                // here, so the series is skipped; the library reads each named column as one Y
                // value.
                if (s.YValueMembers == "" || !dt.Columns.Contains(s.YValueMembers)) continue;
                s.Points.Clear();
                foreach (DataRow r in dt.Rows)
                {
                    if (r.RowState == DataRowState.Deleted) continue;
                    double y = 0;
                    double.TryParse(Convert.ToString(r[s.YValueMembers]), out y);
                    // X members are kept only as axis label text here, even numeric ones, and
                    // XValue stays 0; the library stores numeric and date members in XValue.
                    string x = s.XValueMember != "" && dt.Columns.Contains(s.XValueMember) ? Convert.ToString(r[s.XValueMember]) : "";
                    s.Points.Add(new DataPoint { AxisLabel = x, YValues = new[] { y } });
                }
            }
        }

        public void SaveImage(string imageFileName, ChartImageFormat format)
        {
            // A chart smaller than 320 by 240 is saved at that size here; the library saves at the
            // chart's own size.
            int w = Math.Max(Width, 320), h = Math.Max(Height, 240);
            using (var bmp = new Bitmap(w, h))
            {
                using (Graphics g = Graphics.FromImage(bmp)) Draw(g, new Rectangle(0, 0, w, h));
                // Saved with 96 dpi as PNG data whatever the format asked: Mono's JPEG encoder drops the
                // resolution, and a picture read back without one cannot be placed in a workbook (EPPlus).
                bmp.SetResolution(96, 96);
                ImageFormat f = format == ChartImageFormat.Bmp ? ImageFormat.Bmp : format == ChartImageFormat.Gif ? ImageFormat.Gif : ImageFormat.Png;
                // The project names the file with Windows separators; the image is written where
                // the program's other file calls find it.
                if (System.IO.Path.DirectorySeparatorChar != '\\') imageFileName = imageFileName.Replace('\\', System.IO.Path.DirectorySeparatorChar);
                bmp.Save(imageFileName, f);
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Draw(e.Graphics, ClientRectangle);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            var hit = _hits.FirstOrDefault(k => k.Key.Contains(e.Location)).Value ?? new HitTestResult();
            var args = new ToolTipEventArgs(e.X, e.Y, "", hit);
            GetToolTipText?.Invoke(this, args);
            if (args.Text != _lastTip) { _lastTip = args.Text; _tip.SetToolTip(this, args.Text); }
        }

        private void Draw(Graphics g, Rectangle bounds)
        {
            _hits.Clear();
            g.Clear(BackColor);
            if (_dataSource != null) DataBind();
            float top = bounds.Top + 4;
            foreach (Title t in Titles)
            {
                if (string.IsNullOrEmpty(t.Text)) continue;
                SizeF sz = g.MeasureString(t.Text, t.Font);
                g.DrawString(t.Text, t.Font, Brushes.Black, bounds.Left + (bounds.Width - sz.Width) / 2, top);
                top += sz.Height + 2;
            }
            var shown = Series.Where(s => s.Points.Count > 0).ToList();
            bool legend = Legends.Count > 0 && Legends[0].Enabled && shown.Count > 0;
            float legendW = legend ? 150 : 0;
            var plot = new RectangleF(bounds.Left + 50, top + 6, bounds.Width - 60 - legendW, bounds.Bottom - top - 36);
            if (plot.Width < 20 || plot.Height < 20) return;
            for (int i = 0; i < shown.Count; i++) if (shown[i].Color.IsEmpty) shown[i].Color = Palette[i % Palette.Length];

            using (var font = new Font(FontFamily.GenericSansSerif, 8f))
            {
                if (shown.Count > 0 && shown[0].ChartType == SeriesChartType.Pie) DrawPie(g, plot, shown[0], font);
                else if (shown.Count > 0) DrawXY(g, plot, shown, font);
                if (legend)
                {
                    var items = shown[0].ChartType == SeriesChartType.Pie
                        ? shown[0].Points.Select((p, i) => new KeyValuePair<string, Color>(p.AxisLabel, Palette[i % Palette.Length])).ToList()
                        : shown.Select(s => new KeyValuePair<string, Color>(s.Name, s.Color)).ToList();
                    float y = plot.Top;
                    foreach (var it in items)
                    {
                        using (var b = new SolidBrush(it.Value)) g.FillRectangle(b, plot.Right + 10, y + 2, 10, 10);
                        g.DrawString(it.Key, font, Brushes.Black, plot.Right + 24, y);
                        y += 16;
                    }
                }
            }
        }

        private void DrawXY(Graphics g, RectangleF plot, List<Series> shown, Font font)
        {
            int n = shown.Max(s => s.Points.Count);
            double max = Math.Max(0, shown.SelectMany(s => s.Points).Select(p => p.YValues[0]).DefaultIfEmpty(0).Max());
            double min = Math.Min(0, shown.SelectMany(s => s.Points).Select(p => p.YValues[0]).DefaultIfEmpty(0).Min());
            if (max - min <= 0) max = min + 1;
            Func<double, float> Y = v => (float)(plot.Bottom - (v - min) / (max - min) * plot.Height);
            g.DrawRectangle(Pens.Gray, plot.X, plot.Y, plot.Width, plot.Height);
            g.DrawLine(Pens.Black, plot.Left, Y(0), plot.Right, Y(0));
            string fmt = ChartAreas.Count > 0 ? ChartAreas[0].AxisY.LabelStyle.Format : "";
            g.DrawString(max.ToString(fmt == "" ? "#,##0" : fmt), font, Brushes.Black, plot.Left - 48, plot.Top - 6);
            g.DrawString(min.ToString(fmt == "" ? "#,##0" : fmt), font, Brushes.Black, plot.Left - 48, plot.Bottom - 6);
            float slot = plot.Width / n;
            // Bar is drawn as vertical columns along with Column here; the library draws Bar as
            // horizontal bars.
            var columns = shown.Where(s => s.ChartType != SeriesChartType.Line && s.ChartType != SeriesChartType.Point).ToList();
            for (int i = 0; i < n; i++)
            {
                string label = shown.Select(s => i < s.Points.Count ? s.Points[i].AxisLabel : "").FirstOrDefault(l => l != "") ?? "";
                g.DrawString(label, font, Brushes.Black, new RectangleF(plot.Left + i * slot, plot.Bottom + 2, slot, 24), new StringFormat { Alignment = StringAlignment.Center });
            }
            for (int si = 0; si < shown.Count; si++)
            {
                Series s = shown[si];
                bool line = s.ChartType == SeriesChartType.Line || s.ChartType == SeriesChartType.Point;
                PointF? prev = null;
                for (int i = 0; i < s.Points.Count; i++)
                {
                    double v = s.Points[i].YValues[0];
                    RectangleF r;
                    if (line)
                    {
                        var pt = new PointF(plot.Left + slot * (i + 0.5f), Y(v));
                        using (var pen = new Pen(s.Color, Math.Max(1, s.BorderWidth))) if (prev.HasValue && s.ChartType == SeriesChartType.Line) g.DrawLine(pen, prev.Value, pt);
                        r = new RectangleF(pt.X - 4, pt.Y - 4, 8, 8);
                        // Every marker style is drawn as a filled circle in the series color, and
                        // MarkerColor and MarkerBorderColor are not used; the library draws the
                        // chosen shape in the marker colors.
                        if (s.MarkerStyle != MarkerStyle.None) using (var b = new SolidBrush(s.Color)) g.FillEllipse(b, r);
                        prev = pt;
                    }
                    else
                    {
                        int ci = columns.IndexOf(s);
                        float w = slot * 0.8f / Math.Max(1, columns.Count);
                        float x = plot.Left + slot * i + slot * 0.1f + w * ci;
                        float y0 = Y(0), y1 = Y(v);
                        r = new RectangleF(x, Math.Min(y0, y1), w, Math.Abs(y1 - y0));
                        using (var b = new SolidBrush(s.Color)) g.FillRectangle(b, r);
                    }
                    _hits.Add(new KeyValuePair<RectangleF, HitTestResult>(r, new HitTestResult { ChartElementType = ChartElementType.DataPoint, Series = s, PointIndex = i }));
                }
            }
        }

        private void DrawPie(Graphics g, RectangleF plot, Series s, Font font)
        {
            double total = s.Points.Sum(p => Math.Max(0, p.YValues[0]));
            if (total <= 0) return;
            float d = Math.Min(plot.Width, plot.Height);
            var r = new RectangleF(plot.Left + (plot.Width - d) / 2, plot.Top + (plot.Height - d) / 2, d, d);
            float start = -90;
            for (int i = 0; i < s.Points.Count; i++)
            {
                float sweep = (float)(Math.Max(0, s.Points[i].YValues[0]) / total * 360);
                using (var b = new SolidBrush(Palette[i % Palette.Length])) g.FillPie(b, r.X, r.Y, r.Width, r.Height, start, sweep);
                start += sweep;
            }
            // The whole pie is one hit area with point 0, so GetToolTipText hears of point 0
            // wherever the mouse is on it; the library reports the slice under the mouse.
            _hits.Add(new KeyValuePair<RectangleF, HitTestResult>(r, new HitTestResult { ChartElementType = ChartElementType.DataPoint, Series = s, PointIndex = 0 }));
        }
    }
}
