// Stands in for AdvanceSoftware VBReport (outside code that cannot be had here).
// BarCode draws the bar code image that the project places on a cell (Cell(..).Drawing.AddImage);
// the symbols are made by ZXing.Net.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using ZXing;
using ZXing.Common;
using ZXing.QrCode;

namespace AdvanceSoftware.VBReport.BarCode
{
    public enum BarCodeType
    {
        Code39 = 1,
        QREnhanced = 2,
    }

    /// <summary>Unit of the DPI values.</summary>
    public enum Unit
    {
        Pixel_72 = 0,
        mm = 1,
    }

    public class BarCode
    {
        private const string Code39Chars = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%";

        public BarCodeType Type { get; set; } = BarCodeType.Code39;
        public Unit Unit { get; set; } = Unit.Pixel_72;
        public double DpiX { get; set; } = 72;
        public double DpiY { get; set; } = 72;
        /// <summary>Size in percent.</summary>
        public int Zoom { get; set; } = 100;
        /// <summary>Code39: append the modulo 43 check character.</summary>
        public bool CheckCharMode { get; set; }
        public string Value { get; set; } = "";

        /// <summary>The symbol for Value as an image in the given format.</summary>
        public Image GetBarCodeImage(ImageFormat format)
        {
            var value = Value ?? "";
            int module = Math.Max(1, (int)Math.Round(2.0 * Math.Max(1, Zoom) / 100.0));
            Bitmap bitmap;
            if (Type == BarCodeType.QREnhanced)
            {
                var writer = new BarcodeWriter
                {
                    Format = BarcodeFormat.QR_CODE,
                    Options = new QrCodeEncodingOptions { Width = 0, Height = 0, Margin = 1, CharacterSet = "UTF-8" },
                };
                using (var small = writer.Write(value))
                    bitmap = Scale(small, module * 2, module * 2);
            }
            else
            {
                var text = value.ToUpperInvariant();
                if (CheckCharMode) text += CheckChar(text);
                var writer = new BarcodeWriter
                {
                    Format = BarcodeFormat.CODE_39,
                    Options = new EncodingOptions { Width = 0, Height = 1, Margin = 4, PureBarcode = true },
                };
                int height = Math.Max(20, (int)Math.Round(Math.Max(DpiY, 20) * Math.Max(1, Zoom) / 100.0));
                using (var small = writer.Write(text))
                    bitmap = Scale(small, module, height / Math.Max(1, small.Height));
            }
            if (format == null || format.Equals(ImageFormat.MemoryBmp)) return bitmap;
            using (bitmap)
            {
                var ms = new MemoryStream();
                bitmap.Save(ms, format);
                ms.Position = 0;
                return Image.FromStream(ms);
            }
        }

        private static Bitmap Scale(Bitmap source, int fx, int fy)
        {
            fx = Math.Max(1, fx);
            fy = Math.Max(1, fy);
            var result = new Bitmap(source.Width * fx, source.Height * fy);
            for (int y = 0; y < source.Height; y++)
                for (int x = 0; x < source.Width; x++)
                {
                    var c = source.GetPixel(x, y).GetBrightness() < 0.5f ? Color.Black : Color.White;
                    for (int dy = 0; dy < fy; dy++)
                        for (int dx = 0; dx < fx; dx++)
                            result.SetPixel(x * fx + dx, y * fy + dy, c);
                }
            return result;
        }

        private static string CheckChar(string text)
        {
            int sum = 0;
            foreach (var ch in text)
            {
                int i = Code39Chars.IndexOf(ch);
                if (i >= 0) sum += i;
            }
            return Code39Chars[sum % 43].ToString();
        }
    }
}
