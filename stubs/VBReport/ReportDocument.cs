// Stands in for AdvanceSoftware VBReport (outside code that cannot be had here).
// ReportDocument: a finished report (CellReport.GetDocument). It holds the filled workbook;
// saving writes it as .xlsx, printing is a plain stand-in that saves it into the output folder
// (CellReport.TemporaryPath, else the system temp folder), and SavePdf writes a PDF with the text
// of each page.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using OfficeOpenXml;

namespace AdvanceSoftware.VBReport
{
    /// <summary>
    /// Print ignores printerName and builds a file name from Name with invalid characters replaced,
    /// falling back to "report", plus a millisecond timestamp, then writes through SaveAs. SaveAs,
    /// Print and SavePdf each create the target folder first and set FilePath only after the write
    /// succeeds. SavePdf reads its rows back from the workbook bytes using each PageInfo's sheet
    /// and row range, and columns 1 to LastColumn. PdfWriter splits these rows into 64-line PDF
    /// pages, and a report with no pages gives one page holding Name.
    /// </summary>
    public class ReportDocument
    {
        private readonly byte[] _xlsx;
        private readonly List<PageInfo> _pages;
        private readonly string _outputFolder;

        internal ReportDocument(string name, byte[] xlsx, List<PageInfo> pages, string outputFolder)
        {
            Name = name;
            _xlsx = xlsx;
            _pages = pages;
            _outputFolder = outputFolder;
        }

        /// <summary>The name given to Report.Start.</summary>
        public string Name { get; }

        public int PageCount => _pages.Count;

        /// <summary>The file that the last SaveAs / Print / SavePdf wrote.</summary>
        public string FilePath { get; private set; }

        /// <summary>Writes the workbook as an .xlsx file.</summary>
        public void SaveAs(string path)
        {
            var p = Prepare(path);
            File.WriteAllBytes(p, _xlsx);
            FilePath = p;
        }

        /// <summary>Stand-in for printing: the workbook is saved into the output folder; returns its path.</summary>
        public string Print(string printerName)
        {
            var file = SafeFileName(Name) + "_" + DateTime.Now.ToString("yyyyMMddHHmmssfff", CultureInfo.InvariantCulture) + ".xlsx";
            var path = Path.Combine(_outputFolder, file);
            SaveAs(path);
            return path;
        }

        /// <summary>Writes a PDF with one page (or more, when long) per report page, listing the text of each row.</summary>
        public void SavePdf(string path)
        {
            var pages = new List<List<string>>();
            using (var ms = new MemoryStream(_xlsx))
            using (var package = new ExcelPackage(ms))
            {
                foreach (var info in _pages)
                {
                    var ws = package.Workbook.Worksheets[info.SheetName];
                    var lines = new List<string>();
                    if (ws != null)
                    {
                        for (int r = info.Top; r <= info.Bottom; r++)
                        {
                            var parts = new List<string>();
                            for (int c = 1; c <= info.LastColumn; c++)
                            {
                                string t;
                                try { t = ws.Cells[r, c].Text; }
                                catch (Exception) { t = Convert.ToString(ws.Cells[r, c].Value, CultureInfo.InvariantCulture); }
                                if (!string.IsNullOrWhiteSpace(t)) parts.Add(t.Replace("\r", " ").Replace("\n", " ").Trim());
                            }
                            if (parts.Count > 0) lines.Add(string.Join("  ", parts));
                        }
                    }
                    pages.Add(lines);
                }
            }
            if (pages.Count == 0) pages.Add(new List<string> { Name });
            var p = Prepare(path);
            File.WriteAllBytes(p, PdfWriter.Write(Name, pages));
            FilePath = p;
        }

        private static string Prepare(string path)
        {
            if (string.IsNullOrEmpty(path)) throw new ArgumentException("保存先が指定されていません。");
            var p = CellReport.NormalizeSeparators(path);
            var dir = Path.GetDirectoryName(Path.GetFullPath(p));
            if (!string.IsNullOrEmpty(dir)) Directory.CreateDirectory(dir);
            return p;
        }

        private static string SafeFileName(string name)
        {
            var bad = Path.GetInvalidFileNameChars().Concat(new[] { '\\', '/', ':', '*', '?', '"', '<', '>', '|' }).ToArray();
            var s = new string((name ?? "").Select(ch => bad.Contains(ch) ? '_' : ch).ToArray()).Trim();
            return s.Length == 0 ? "report" : s;
        }

        internal sealed class PageInfo
        {
            public PageInfo(string sheetName, int top, int bottom, int lastColumn)
            {
                SheetName = sheetName;
                Top = top;
                Bottom = bottom;
                LastColumn = lastColumn;
            }

            public readonly string SheetName;
            public readonly int Top, Bottom, LastColumn;
        }
    }

    /// <summary>A small PDF 1.4 writer: A4 pages of text lines in the Japanese base font (not embedded).</summary>
    internal static class PdfWriter
    {
        private const int LinesPerPage = 64;

        public static byte[] Write(string title, List<List<string>> pages)
        {
            // Long report pages continue on further PDF pages.
            var pdfPages = new List<List<string>>();
            foreach (var lines in pages)
            {
                if (lines.Count == 0) pdfPages.Add(new List<string>());
                for (int i = 0; i < lines.Count; i += LinesPerPage)
                    pdfPages.Add(lines.Skip(i).Take(LinesPerPage).ToList());
            }

            var objects = new List<string>();
            // 1 catalog, 2 pages, 3 font, 4 CID font, 5 descriptor, then page/content pairs.
            int n = pdfPages.Count;
            var kids = string.Join(" ", Enumerable.Range(0, n).Select(i => (6 + i * 2) + " 0 R"));
            objects.Add("<< /Type /Catalog /Pages 2 0 R >>");
            objects.Add("<< /Type /Pages /Kids [" + kids + "] /Count " + n + " >>");
            objects.Add("<< /Type /Font /Subtype /Type0 /BaseFont /HeiseiKakuGo-W5 /Encoding /UniJIS-UCS2-H /DescendantFonts [4 0 R] >>");
            objects.Add("<< /Type /Font /Subtype /CIDFontType0 /BaseFont /HeiseiKakuGo-W5 " +
                        "/CIDSystemInfo << /Registry (Adobe) /Ordering (Japan1) /Supplement 2 >> /FontDescriptor 5 0 R /DW 1000 /W [1 95 500 231 327 500] >>");
            objects.Add("<< /Type /FontDescriptor /FontName /HeiseiKakuGo-W5 /Flags 4 /FontBBox [-92 -250 1010 922] " +
                        "/ItalicAngle 0 /Ascent 752 /Descent -221 /CapHeight 737 /StemV 114 >>");
            for (int i = 0; i < n; i++)
            {
                var sb = new StringBuilder();
                sb.Append("BT /F1 9 Tf 11 TL 36 806 Td\n");
                foreach (var line in pdfPages[i]) sb.Append('<').Append(Hex(line)).Append("> Tj T*\n");
                sb.Append("ET\n");
                var content = sb.ToString();
                objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " + (7 + i * 2) + " 0 R >>");
                objects.Add("<< /Length " + Encoding.ASCII.GetByteCount(content) + " >>\nstream\n" + content + "endstream");
            }

            var output = new MemoryStream();
            var offsets = new List<long>();
            void Put(string s)
            {
                var b = Encoding.ASCII.GetBytes(s);
                output.Write(b, 0, b.Length);
            }
            Put("%PDF-1.4\n");
            for (int i = 0; i < objects.Count; i++)
            {
                offsets.Add(output.Position);
                Put((i + 1) + " 0 obj\n" + objects[i] + "\nendobj\n");
            }
            long xref = output.Position;
            Put("xref\n0 " + (objects.Count + 1) + "\n0000000000 65535 f \n");
            foreach (var o in offsets) Put(o.ToString("D10", CultureInfo.InvariantCulture) + " 00000 n \n");
            Put("trailer\n<< /Size " + (objects.Count + 1) + " /Root 1 0 R /Info << /Title <FEFF" + Hex(title ?? "") + "> >> >>\nstartxref\n" + xref + "\n%%EOF\n");
            return output.ToArray();
        }

        private static string Hex(string s)
        {
            var sb = new StringBuilder();
            foreach (var ch in s) sb.Append(((int)ch).ToString("X4", CultureInfo.InvariantCulture));
            return sb.ToString();
        }
    }
}
