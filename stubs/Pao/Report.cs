// Stands in for Pao@Office Reports for .NET (outside code that cannot be had here).
// A layout (LoadDefFile) is an XML file:
//   <Report Width="210" Height="297" [MarginTop] [MarginLeft]>            (millimetres)
//     <Item Name="Barcode1" Type="Barcode|QR|Text" X=".." Y=".." Width=".." Height=".."
//           [PitchY=".."] [Size="9"] />
//   </Report>
// Write(name, value, n) puts value into the n-th repeat of the item (1-based, n-1 times PitchY
// below the first); PageStart / PageEnd bracket one page. Output draws each page as a PNG image
// (8 dots per mm) with its bar codes (Code39) and QR codes, and saves them in OutputFolder (the
// temporary folder unless set): printing and the preview window are a plain stand-in, the saved
// pages are what would be printed. A missing field name throws, as the real component reports it.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.Globalization;
using System.IO;
using System.Xml.Linq;
using ZXing;
using ZXing.Common;

namespace Pao.Reports
{
    public interface IReport
    {
        bool DisplayDialog { get; set; }
        float MarginTop { get; set; }
        float MarginLeft { get; set; }
        void LoadDefFile(string path);
        void PageStart();
        void PageEnd();
        void Write(string name, string value, int index);
        void Output(PrinterSettings settings);
    }

    public static class ReportCreator
    {
        /// <summary>The report shown in a preview before printing.</summary>
        public static IReport GetPreview() { return new Report(true); }

        /// <summary>The report printed directly.</summary>
        public static IReport GetReport() { return new Report(false); }
    }

    public class Report : IReport
    {
        private const float DotsPerMm = 8f;

        private sealed class Item
        {
            public string Type;
            public float X, Y, Width, Height, PitchY, Size;
        }

        private readonly Dictionary<string, Item> _items = new Dictionary<string, Item>(StringComparer.Ordinal);
        private readonly List<Dictionary<string, string>> _pages = new List<Dictionary<string, string>>();
        private Dictionary<string, string> _page;
        private float _width = 210, _height = 297;

        public Report(bool preview) { IsPreview = preview; }

        public bool IsPreview { get; }
        public bool DisplayDialog { get; set; } = true;
        public float MarginTop { get; set; }
        public float MarginLeft { get; set; }
        /// <summary>Where Output saves the pages (the temporary folder when empty).</summary>
        public static string OutputFolder { get; set; } = "";
        /// <summary>The page images that the last Output saved.</summary>
        public List<string> OutputFiles { get; } = new List<string>();
        /// <summary>The values written on each page, "name#n" -> value (for the caller's checks).</summary>
        public IList<Dictionary<string, string>> Pages => _pages;

        public void LoadDefFile(string path)
        {
            var file = path.Replace('\\', Path.DirectorySeparatorChar);
            if (!File.Exists(file)) throw new FileNotFoundException("レイアウトファイルがありません。", path);
            var root = XDocument.Load(file).Root;
            _items.Clear();
            _width = F(root, "Width", 210);
            _height = F(root, "Height", 297);
            MarginTop = F(root, "MarginTop", 0);
            MarginLeft = F(root, "MarginLeft", 0);
            foreach (var e in root.Elements("Item"))
            {
                _items[(string)e.Attribute("Name")] = new Item
                {
                    Type = (string)e.Attribute("Type") ?? "Text",
                    X = F(e, "X", 0), Y = F(e, "Y", 0), Width = F(e, "Width", 40), Height = F(e, "Height", 5),
                    PitchY = F(e, "PitchY", 0), Size = F(e, "Size", 9),
                };
            }
        }

        private static float F(XElement e, string name, float def)
        {
            var a = e.Attribute(name);
            return a == null ? def : float.Parse(a.Value, CultureInfo.InvariantCulture);
        }

        public void PageStart()
        {
            _page = new Dictionary<string, string>(StringComparer.Ordinal);
            _pages.Add(_page);
        }

        public void PageEnd() { _page = null; }

        public void Write(string name, string value, int index)
        {
            if (!_items.ContainsKey(name)) throw new ArgumentException("レイアウトに項目 " + name + " がありません。");
            if (_page == null) PageStart();
            _page[name + "#" + index] = value ?? "";
        }

        public void Output(PrinterSettings settings)
        {
            PageEnd();
            OutputFiles.Clear();
            var dir = string.IsNullOrEmpty(OutputFolder) ? Path.GetTempPath() : OutputFolder.Replace('\\', Path.DirectorySeparatorChar);
            Directory.CreateDirectory(dir);
            var stamp = DateTime.Now.ToString("yyyyMMddHHmmssfff", CultureInfo.InvariantCulture);
            for (int p = 0; p < _pages.Count; p++)
            {
                var file = Path.Combine(dir, "Pao_" + stamp + "_" + (p + 1) + ".png");
                using (var bmp = new Bitmap((int)(_width * DotsPerMm), (int)(_height * DotsPerMm)))
                using (var g = Graphics.FromImage(bmp))
                {
                    g.Clear(Color.White);
                    foreach (var kv in _pages[p]) Draw(g, kv.Key, kv.Value);
                    bmp.Save(file, ImageFormat.Png);
                }
                OutputFiles.Add(file);
            }
        }

        private void Draw(Graphics g, string key, string value)
        {
            if (value == "") return;
            int cut = key.LastIndexOf('#');
            var item = _items[key.Substring(0, cut)];
            int n = int.Parse(key.Substring(cut + 1), CultureInfo.InvariantCulture);
            var rect = new RectangleF((MarginLeft + item.X) * DotsPerMm, (MarginTop + item.Y + item.PitchY * (n - 1)) * DotsPerMm,
                                      item.Width * DotsPerMm, item.Height * DotsPerMm);
            if (item.Type == "Text")
            {
                using (var font = new Font(FontFamily.GenericSansSerif, item.Size * DotsPerMm / 2.8346f, GraphicsUnit.Pixel))
                    g.DrawString(value, font, Brushes.Black, rect);
                return;
            }
            var writer = new BarcodeWriter
            {
                Format = item.Type == "QR" ? BarcodeFormat.QR_CODE : BarcodeFormat.CODE_39,
                Options = new EncodingOptions { Width = (int)rect.Width, Height = (int)rect.Height, Margin = 0, PureBarcode = item.Type != "QR" },
            };
            using (var img = writer.Write(value)) g.DrawImage(img, rect);
        }
    }
}
