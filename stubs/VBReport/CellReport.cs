// Stands in for AdvanceSoftware VBReport (outside code that cannot be had here).
// CellReport fills the Excel template that FileName names, through EPPlus 4.5.3.3:
//   Report.Start(mode, name)  starts the document "name";
//   Report.File()             opens the template (FileName);
//   Page.Start(sheet, no)     starts a page from template sheet "sheet";
//   Page.Repeat(first, last)  makes template rows first..last the page (rows 1-based);
//   Page.Next()               starts the next page from the same sheet;
//   Cell("**name", dx, dy)    the cell dx columns / dy rows from the template cell that holds
//                             the text "**name" (or a defined name), Cell("B10:H10") an A1
//                             address of the page; Pos(col, row, col2, row2) zero-based;
//   Page.End / Report.End     close the page / the document (GetDocument(name) then has it).
// Pages of one template sheet are stacked on one output worksheet, each page below the last
// with a page break between them, so a page is always rows first..last of the template. The
// template sheets themselves are left out of the result, and "**" marker texts that the code
// did not overwrite are cleared.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using OfficeOpenXml;

namespace AdvanceSoftware.VBReport
{
    public class CellReport : Component
    {
        private ExcelPackage _package;
        private readonly List<string> _templateNames = new List<string>();
        private readonly List<OutSheet> _outSheets = new List<OutSheet>();
        private readonly Dictionary<string, Dictionary<string, int[]>> _markers =
            new Dictionary<string, Dictionary<string, int[]>>(StringComparer.Ordinal);
        private readonly Dictionary<string, ReportDocument> _documents =
            new Dictionary<string, ReportDocument>(StringComparer.Ordinal);
        private readonly List<string> _documentOrder = new List<string>();
        private const int KeptDocuments = 16;
        private PageState _page;
        private OutSheet _lastSheet;
        private string _docName;
        private bool _reportOpen;
        private int _copiedColumn = -1;
        private int _pictureNo;

        public CellReport()
        {
            Report = new ReportControl(this);
            Page = new PageControl(this);
        }

        public CellReport(IContainer container) : this()
        {
            container?.Add(this);
        }

        /// <summary>Full path of the Excel template (.xlsx).</summary>
        public string FileName { get; set; }

        /// <summary>Folder for printed and previewed output; the system temp folder when empty.</summary>
        public string TemporaryPath { get; set; }

        public ReportControl Report { get; }
        public PageControl Page { get; }

        /// <summary>Fit each printed sheet to the paper width (set on the result sheets).</summary>
        public bool OverFit { get; set; }

        /// <summary>Settings for Report.SavePdf.</summary>
        public ReportPdfSettings Pdf { get; } = new ReportPdfSettings();

        public ErrorNo ErrorNo { get; private set; }
        public string ErrorMessage { get; private set; } = "";

        public event ReportErrorEventHandler Error;

        /// <summary>A cell or range of the current page: "**name" marker, defined name or A1 address.</summary>
        public ReportCell Cell(string address)
        {
            return Cell(address, 0, 0);
        }

        /// <summary>The cell dx columns right and dy rows down from the named cell.</summary>
        public ReportCell Cell(string address, int dx, int dy)
        {
            var page = CurrentPage("Cell(" + address + ")");
            if (page == null) return ReportCell.Nothing(this);
            if (string.IsNullOrEmpty(address))
            {
                RaiseError(ErrorNo.InvalidAddress, "セル名が指定されていません。");
                return ReportCell.Nothing(this);
            }

            int row, col, row2, col2;
            if (address.StartsWith("**", StringComparison.Ordinal))
            {
                var pos = FindMarker(page.Sheet.Template, address);
                if (pos == null)
                {
                    RaiseError(ErrorNo.CellNotFound, "セル \"" + address + "\" がシート \"" + page.Sheet.TemplateName + "\" にありません。");
                    return ReportCell.Nothing(this);
                }
                row = row2 = pos[0];
                col = col2 = pos[1];
            }
            else if (!TryParseAddress(page.Sheet.Template, address, out row, out col, out row2, out col2))
            {
                RaiseError(ErrorNo.InvalidAddress, "セル \"" + address + "\" は正しいセル位置ではありません。");
                return ReportCell.Nothing(this);
            }

            return MakeRange(page, row + dy, col + dx, row2 + dy, col2 + dx);
        }

        /// <summary>A cell of the current page by zero-based column and row.</summary>
        public ReportCell Pos(int col, int row)
        {
            return Pos(col, row, col, row);
        }

        /// <summary>A range of the current page by zero-based columns and rows.</summary>
        public ReportCell Pos(int col1, int row1, int col2, int row2)
        {
            var page = CurrentPage("Pos");
            if (page == null) return ReportCell.Nothing(this);
            if (col1 < 0 || row1 < 0 || col2 < 0 || row2 < 0)
            {
                RaiseError(ErrorNo.InvalidAddress, "セル位置が正しくありません。(" + col1 + "," + row1 + "," + col2 + "," + row2 + ")");
                return ReportCell.Nothing(this);
            }
            return MakeRange(page, Math.Min(row1, row2) + 1, Math.Min(col1, col2) + 1,
                             Math.Max(row1, row2) + 1, Math.Max(col1, col2) + 1);
        }

        /// <summary>Remembers a zero-based column of the current page for ColumnPaste.</summary>
        public void ColumnCopy(int col)
        {
            if (CurrentPage("ColumnCopy") == null) return;
            _copiedColumn = col;
        }

        /// <summary>Copies the column taken by ColumnCopy (values, styles, width) over a zero-based column of the page.</summary>
        public void ColumnPaste(int col)
        {
            var page = CurrentPage("ColumnPaste");
            if (page == null) return;
            if (_copiedColumn < 0)
            {
                RaiseError(ErrorNo.InvalidAddress, "ColumnCopy で列が指定されていません。");
                return;
            }
            if (col < 0)
            {
                RaiseError(ErrorNo.InvalidAddress, "列位置が正しくありません。(" + col + ")");
                return;
            }
            if (col == _copiedColumn) return;
            var ws = page.Sheet.Ws;
            int top = page.Top, bottom = page.Top + page.Last - page.First;
            int src = _copiedColumn + 1, dst = col + 1;
            foreach (var merged in ws.MergedCells.ToList())
            {
                var a = new ExcelAddressBase(merged);
                if (a.Start.Column <= dst && a.End.Column >= dst && a.End.Row >= top && a.Start.Row <= bottom)
                    ws.Cells[merged].Merge = false;
            }
            ws.Cells[top, src, bottom, src].Copy(ws.Cells[top, dst]);
            ws.Column(dst).Width = ws.Column(src).Width;
            ws.Column(dst).Hidden = ws.Column(src).Hidden;
        }

        /// <summary>Deletes count rows from the top of the current page; the page shrinks by them.</summary>
        public void RowDelete(int count)
        {
            var page = CurrentPage("RowDelete");
            if (page == null) return;
            int n = Math.Min(count, page.Last - page.First + 1);
            if (n <= 0) return;
            var s = page.Sheet;
            s.Ws.DeleteRow(page.Top, n);
            page.First += n;
            page.RowOffset = page.Top - page.First;
            s.NextTop -= n;
            var info = s.Pages[s.Pages.Count - 1];
            info[1] -= n;
            if (info[1] < info[0])
            {
                // Nothing is left of the page: it and its page break go.
                s.Pages.RemoveAt(s.Pages.Count - 1);
                if (page.Top > 1) s.Ws.Row(page.Top - 1).PageBreak = false;
            }
        }

        /// <summary>The document that Report.Start named, once Report.End has closed it.</summary>
        public ReportDocument GetDocument(string name)
        {
            name = name ?? "";
            if (_reportOpen && _docName == name) EndReport();
            if (_documents.TryGetValue(name, out var doc)) return doc;
            RaiseError(ErrorNo.NotStarted, "帳票 \"" + name + "\" は作成されていません。");
            return null;
        }

        // ---- errors -------------------------------------------------------------------------

        internal void RaiseError(ErrorNo no, string message)
        {
            ErrorNo = no;
            ErrorMessage = message ?? "";
            if (!HasErrorHandlers) throw new ReportException(no, ErrorMessage);
            OnError(CreateErrorArgs(no, ErrorMessage));
        }

        protected virtual bool HasErrorHandlers => Error != null;

        protected virtual ReportErrorEventArgs CreateErrorArgs(ErrorNo no, string message)
        {
            return new ReportErrorEventArgs(no, message);
        }

        protected virtual void OnError(ReportErrorEventArgs e)
        {
            Error?.Invoke(this, e);
        }

        // ---- report -------------------------------------------------------------------------

        internal void StartReport(ReportMode mode, string name)
        {
            if (_reportOpen) EndReport();
            ClosePackage();
            ErrorNo = ErrorNo.None;
            ErrorMessage = "";
            _docName = name ?? "";
            _reportOpen = true;
        }

        internal void OpenTemplate()
        {
            if (!_reportOpen)
            {
                RaiseError(ErrorNo.NotStarted, "Report.Start が呼ばれていません。");
                return;
            }
            ClosePackage();
            var path = ResolvePath(FileName);
            if (path == null)
            {
                RaiseError(ErrorNo.FileNotFound, "テンプレートファイルが見つかりません。(" + FileName + ")");
                return;
            }
            try
            {
                var package = new ExcelPackage();
                using (var fs = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                    package.Load(fs);
                _package = package;
                foreach (var ws in _package.Workbook.Worksheets) _templateNames.Add(ws.Name);
            }
            catch (Exception ex)
            {
                ClosePackage();
                RaiseError(ErrorNo.FileOpenError, "テンプレートファイルを開けません。(" + FileName + ") " + ex.Message);
            }
        }

        internal void EndReport()
        {
            if (!_reportOpen) return;
            _reportOpen = false;
            ClosePage();
            if (_package == null) return;
            try
            {
                var doc = BuildDocument();
                _documents[_docName] = doc;
                // The latest documents are kept for GetDocument; older ones are let go.
                _documentOrder.Remove(_docName);
                _documentOrder.Add(_docName);
                while (_documentOrder.Count > KeptDocuments)
                {
                    _documents.Remove(_documentOrder[0]);
                    _documentOrder.RemoveAt(0);
                }
            }
            catch (Exception ex)
            {
                ClosePackage();
                RaiseError(ErrorNo.SaveError, "帳票を作成できません。(" + _docName + ") " + ex.Message);
                return;
            }
            ClosePackage();
        }

        internal void SavePdf(string path)
        {
            if (_reportOpen) EndReport();
            if (!_documents.TryGetValue(_docName ?? "", out var doc))
            {
                RaiseError(ErrorNo.NotStarted, "保存する帳票がありません。");
                return;
            }
            try
            {
                doc.SavePdf(path);
            }
            catch (Exception ex)
            {
                RaiseError(ErrorNo.SaveError, "PDF を保存できません。(" + path + ") " + ex.Message);
            }
        }

        private ReportDocument BuildDocument()
        {
            var wb = _package.Workbook;
            if (_outSheets.Count == 0)
            {
                // Nothing was printed: the workbook still needs one sheet.
                var empty = wb.Worksheets.Add(UniqueSheetName(SheetSafe(_docName, "Sheet1")));
                empty.Cells[1, 1].Value = null;
            }
            var printColumns = new Dictionary<OutSheet, int[]>();
            foreach (var s in _outSheets)
            {
                printColumns[s] = PrintColumns(s.Template);
                FinishSheet(s);
            }

            foreach (var name in _templateNames)
            {
                foreach (var n in wb.Names.ToList())
                    if (RefersTo(n, name)) wb.Names.Remove(n.Name);
                wb.Worksheets.Delete(name);
            }

            // Now that the template sheets are gone the pages take their sheets' names.
            var pages = new List<ReportDocument.PageInfo>();
            foreach (var s in _outSheets)
            {
                var wanted = SheetSafe(s.WantedName ?? s.TemplateName, "Sheet");
                s.Ws.Name = UniqueSheetName(wanted, s.Ws);
                var cols = printColumns[s];
                if (cols != null)
                    s.Ws.PrinterSettings.PrintArea = s.Ws.Cells[1, cols[0], Math.Max(1, s.NextTop - 1), cols[1]];
                int lastCol = s.Ws.Dimension?.End.Column ?? 1;
                foreach (var p in s.Pages) pages.Add(new ReportDocument.PageInfo(s.Ws.Name, p[0], p[1], Math.Max(p[2], lastCol)));
            }
            if (wb.Worksheets.Count > 0) wb.Worksheets.First().Select();

            using (var ms = new MemoryStream())
            {
                _package.SaveAs(ms);
                return new ReportDocument(_docName, ms.ToArray(), pages, OutputFolder());
            }
        }

        private static bool RefersTo(ExcelNamedRange n, string sheetName)
        {
            try { return n.Worksheet != null && n.Worksheet.Name == sheetName; }
            catch { return false; }
        }

        private void FinishSheet(OutSheet s)
        {
            var ws = s.Ws;
            if (ws.Dimension != null)
            {
                // Marker texts that no value replaced are cleared.
                foreach (var cell in ws.Cells[ws.Dimension.Address])
                {
                    if (cell.Value is string t && t.StartsWith("**", StringComparison.Ordinal) &&
                        !s.Written.Contains(Key(cell.Start.Row, cell.Start.Column)))
                        cell.Value = null;
                }
            }
            if (OverFit)
            {
                ws.PrinterSettings.FitToPage = true;
                ws.PrinterSettings.FitToWidth = 1;
                ws.PrinterSettings.FitToHeight = 0;
            }
            // Names copied with the template sheet (print area, print titles) point at the template;
            // the print area is set again once the sheet has its final name.
            foreach (var n in ws.Names.ToList()) ws.Names.Remove(n.Name);
        }

        private static int[] PrintColumns(ExcelWorksheet template)
        {
            try
            {
                var area = template.PrinterSettings.PrintArea;
                return area == null ? null : new[] { area.Start.Column, area.End.Column };
            }
            catch (Exception)
            {
                // A template without a usable print area prints the used range.
                return null;
            }
        }

        private void ClosePackage()
        {
            _page = null;
            _lastSheet = null;
            _copiedColumn = -1;
            _outSheets.Clear();
            _templateNames.Clear();
            _markers.Clear();
            _package?.Dispose();
            _package = null;
        }

        internal string OutputFolder()
        {
            var dir = TemporaryPath;
            if (!string.IsNullOrEmpty(dir))
            {
                var d = NormalizeSeparators(dir);
                if (Directory.Exists(d)) return d;
            }
            return Path.GetTempPath();
        }

        // ---- pages --------------------------------------------------------------------------

        internal void StartPage(string sheetName, string pageNo)
        {
            if (!_reportOpen)
            {
                RaiseError(ErrorNo.NotStarted, "Report.Start が呼ばれていません。");
                return;
            }
            if (_package == null) OpenTemplate();
            if (_package == null) return;
            ClosePage();
            var template = _package.Workbook.Worksheets.FirstOrDefault(w =>
                _templateNames.Contains(w.Name) && string.Equals(w.Name, sheetName, StringComparison.OrdinalIgnoreCase));
            if (template == null)
            {
                RaiseError(ErrorNo.SheetNotFound, "シート \"" + sheetName + "\" がテンプレートにありません。(" + FileName + ")");
                return;
            }
            var sheet = _outSheets.FirstOrDefault(s => s.Template == template);
            if (sheet == null)
            {
                sheet = new OutSheet(template);
                _outSheets.Add(sheet);
            }
            NewPage(sheet);
        }

        internal void NextPage()
        {
            var sheet = _page?.Sheet ?? _lastSheet;
            if (!_reportOpen || sheet == null)
            {
                RaiseError(ErrorNo.NotStarted, "Page.Start が呼ばれていません。");
                return;
            }
            ClosePage();
            NewPage(sheet);
        }

        internal void RepeatRows(int first, int last)
        {
            var page = _page;
            if (page == null)
            {
                RaiseError(ErrorNo.NotStarted, "Page.Start が呼ばれていません。");
                return;
            }
            int end = TemplateLastRow(page.Sheet.Template);
            if (first < 1) first = 1;
            if (last < first) last = Math.Max(first, end);
            page.Sheet.First = first;
            page.Sheet.Last = last;
            if (!page.Materialized)
            {
                page.First = first;
                page.Last = last;
                Materialize(page);
            }
            else if (page.Top == 1 && first == page.First && last < page.Last)
            {
                // The first page of a sheet was made whole; it now keeps only its rows.
                page.Sheet.Ws.DeleteRow(page.Top + last - first + 1, page.Last - last);
                page.Last = last;
                page.Sheet.NextTop = page.Top + last - first + 1;
                page.Sheet.Pages[page.Sheet.Pages.Count - 1][1] = page.Sheet.NextTop - 1;
            }
        }

        internal void ClosePage()
        {
            if (_page != null && !_page.Materialized) Materialize(_page);
            if (_page != null) _lastSheet = _page.Sheet;
            _page = null;
            _copiedColumn = -1;
        }

        internal string PageName
        {
            get
            {
                var s = _page?.Sheet ?? _lastSheet;
                return s == null ? "" : (s.WantedName ?? s.TemplateName);
            }
            set
            {
                var s = _page?.Sheet ?? _lastSheet;
                if (s == null)
                {
                    RaiseError(ErrorNo.NotStarted, "Page.Start が呼ばれていません。");
                    return;
                }
                s.WantedName = value;
            }
        }

        private void NewPage(OutSheet sheet)
        {
            _page = new PageState(sheet, sheet.First, sheet.Last > 0 ? sheet.Last : TemplateLastRow(sheet.Template));
            _lastSheet = sheet;
        }

        private PageState CurrentPage(string what)
        {
            if (_page == null)
            {
                RaiseError(ErrorNo.NotStarted, "ページが開始されていません。(" + what + ")");
                return null;
            }
            if (!_page.Materialized) Materialize(_page);
            return _page;
        }

        private void Materialize(PageState page)
        {
            var s = page.Sheet;
            int len = page.Last - page.First + 1;
            if (s.Ws == null)
            {
                // First page of this template sheet: a whole copy of the sheet (widths, heights,
                // merges, print settings, pictures), cut down to the page's rows.
                s.Ws = _package.Workbook.Worksheets.Add("~vbr" + (++_pictureNo), s.Template);
                int end = s.Ws.Dimension?.End.Row ?? 0;
                if (end > page.Last) s.Ws.DeleteRow(page.Last + 1, end - page.Last);
                if (page.First > 1) s.Ws.DeleteRow(1, page.First - 1);
                page.Top = 1;
            }
            else
            {
                // A further page: the template rows are copied below the last page.
                page.Top = s.NextTop;
                var t = s.Template;
                int cols = LastColumn(t);
                t.Cells[page.First, 1, page.Last, cols].Copy(s.Ws.Cells[page.Top, 1]);
                for (int i = 0; i < len; i++)
                {
                    var from = t.Row(page.First + i);
                    var to = s.Ws.Row(page.Top + i);
                    to.Height = from.Height;
                    to.CustomHeight = from.CustomHeight;
                    to.Hidden = from.Hidden;
                }
                s.Ws.Row(page.Top - 1).PageBreak = true;
            }
            page.RowOffset = page.Top - page.First;
            s.NextTop = page.Top + len;
            s.Pages.Add(new[] { page.Top, page.Top + len - 1, LastColumn(s.Template) });
            page.Materialized = true;
        }

        /// <summary>The last column that holds a value or a merge.</summary>
        private static int LastColumn(ExcelWorksheet template)
        {
            int last = template.Dimension?.End.Column ?? 1;
            foreach (var m in template.MergedCells)
                if (m != null) last = Math.Max(last, new ExcelAddressBase(m).End.Column);
            return Math.Max(1, last);
        }

        private static int TemplateLastRow(ExcelWorksheet template)
        {
            return Math.Max(1, template.Dimension?.End.Row ?? 1);
        }

        // ---- cells --------------------------------------------------------------------------

        private ReportCell MakeRange(PageState page, int tRow1, int col1, int tRow2, int col2)
        {
            int r1 = tRow1 + page.RowOffset, r2 = tRow2 + page.RowOffset;
            if (r1 < 1 || col1 < 1 || r2 > ExcelPackage.MaxRows || col2 > ExcelPackage.MaxColumns || r2 < r1 || col2 < col1)
            {
                RaiseError(ErrorNo.InvalidAddress, "セル位置がシートの外です。(" + col1 + "," + tRow1 + ")");
                return ReportCell.Nothing(this);
            }
            return new ReportCell(this, page.Sheet, r1, col1, r2, col2);
        }

        private int[] FindMarker(ExcelWorksheet template, string marker)
        {
            if (!_markers.TryGetValue(template.Name, out var map))
            {
                map = new Dictionary<string, int[]>(StringComparer.Ordinal);
                if (template.Dimension != null)
                {
                    // Row by row, left to right: the first cell that holds a marker text wins.
                    for (int r = template.Dimension.Start.Row; r <= template.Dimension.End.Row; r++)
                        for (int c = template.Dimension.Start.Column; c <= template.Dimension.End.Column; c++)
                        {
                            if (template.Cells[r, c].Value is string t && t.StartsWith("**", StringComparison.Ordinal))
                            {
                                var key = t.Trim();
                                if (!map.ContainsKey(key)) map[key] = new[] { r, c };
                            }
                        }
                }
                _markers[template.Name] = map;
            }
            if (map.TryGetValue(marker.Trim(), out var pos)) return pos;

            // A defined name (without the asterisks) on the sheet or the workbook.
            var bare = marker.TrimStart('*').Trim();
            ExcelNamedRange named = null;
            if (template.Names.ContainsKey(bare)) named = template.Names[bare];
            else if (_package.Workbook.Names.ContainsKey(bare)) named = _package.Workbook.Names[bare];
            if (named != null && named.Worksheet == template) return new[] { named.Start.Row, named.Start.Column };
            return null;
        }

        private bool TryParseAddress(ExcelWorksheet template, string address, out int r1, out int c1, out int r2, out int c2)
        {
            r1 = c1 = r2 = c2 = 0;
            var a = address.Trim().Replace("$", "");
            if (!ExcelCellBase.IsValidAddress(a))
            {
                var named = template.Names.ContainsKey(a) ? template.Names[a]
                          : _package.Workbook.Names.ContainsKey(a) ? _package.Workbook.Names[a] : null;
                if (named == null || named.Worksheet != template) return false;
                r1 = named.Start.Row; c1 = named.Start.Column; r2 = named.End.Row; c2 = named.End.Column;
                return true;
            }
            var ea = new ExcelAddressBase(a);
            r1 = ea.Start.Row; c1 = ea.Start.Column; r2 = ea.End.Row; c2 = ea.End.Column;
            return r1 > 0 && c1 > 0;
        }

        internal static long Key(int row, int col)
        {
            return ((long)row << 20) | (uint)col;
        }

        internal string NextPictureName()
        {
            return "vbrImage" + (++_pictureNo);
        }

        // ---- names and paths ----------------------------------------------------------------

        private string UniqueSheetName(string wanted, ExcelWorksheet self = null)
        {
            var names = new HashSet<string>(_package.Workbook.Worksheets.Where(w => w != self).Select(w => w.Name),
                                             StringComparer.OrdinalIgnoreCase);
            if (!names.Contains(wanted)) return wanted;
            for (int i = 2; ; i++)
            {
                var suffix = " (" + i + ")";
                var n = (wanted.Length + suffix.Length > 31 ? wanted.Substring(0, 31 - suffix.Length) : wanted) + suffix;
                if (!names.Contains(n)) return n;
            }
        }

        private static string SheetSafe(string name, string fallback)
        {
            var s = new string((name ?? "").Select(ch => "[]:*?/\\".IndexOf(ch) >= 0 ? '_' : ch).ToArray()).Trim('\'').Trim();
            if (s.Length == 0) s = fallback;
            return s.Length > 31 ? s.Substring(0, 31) : s;
        }

        internal static string NormalizeSeparators(string path)
        {
            if (path == null) return null;
            return Path.DirectorySeparatorChar == '/' ? path.Replace('\\', '/') : path;
        }

        /// <summary>The existing file a path names (backslashes and letter case forgiven), or null.</summary>
        internal static string ResolvePath(string path)
        {
            if (string.IsNullOrEmpty(path)) return null;
            if (File.Exists(path)) return path;
            var p = NormalizeSeparators(path);
            if (File.Exists(p)) return p;
            try
            {
                var dir = Path.GetDirectoryName(p);
                var name = Path.GetFileName(p);
                if (!string.IsNullOrEmpty(dir) && Directory.Exists(dir))
                    return Directory.GetFiles(dir).FirstOrDefault(f =>
                        string.Equals(Path.GetFileName(f), name, StringComparison.OrdinalIgnoreCase));
            }
            catch (Exception)
            {
                // An unreadable folder is the same as a missing file.
            }
            return null;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) ClosePackage();
            base.Dispose(disposing);
        }

        // ---- state --------------------------------------------------------------------------

        internal sealed class OutSheet
        {
            public OutSheet(ExcelWorksheet template)
            {
                Template = template;
                TemplateName = template.Name;
            }

            public readonly ExcelWorksheet Template;
            public readonly string TemplateName;
            public ExcelWorksheet Ws;
            public string WantedName;
            public int First = 1;
            public int Last;
            public int NextTop = 1;
            public readonly HashSet<long> Written = new HashSet<long>();
            public readonly List<int[]> Pages = new List<int[]>();   // top, bottom, last column
        }

        private sealed class PageState
        {
            public PageState(OutSheet sheet, int first, int last)
            {
                Sheet = sheet;
                First = first;
                Last = last;
            }

            public readonly OutSheet Sheet;
            public int First;
            public int Last;
            public int Top;
            public int RowOffset;
            public bool Materialized;
        }
    }

    /// <summary>CellReport.Pdf: PDF settings. The stand-in's PDF uses the reader's Japanese font, so EmbedFonts is kept only.</summary>
    public class ReportPdfSettings
    {
        public string[] EmbedFonts { get; set; } = new string[0];
    }

    /// <summary>CellReport.Report: the document as a whole.</summary>
    public class ReportControl
    {
        private readonly CellReport _owner;

        internal ReportControl(CellReport owner)
        {
            _owner = owner;
        }

        /// <summary>Starts the document that GetDocument(name) returns after End.</summary>
        public void Start(string name)
        {
            _owner.StartReport(ReportMode.Normal, name);
        }

        public void Start(ReportMode mode, string name)
        {
            _owner.StartReport(mode, name);
        }

        /// <summary>Opens the template that CellReport.FileName names.</summary>
        public void File()
        {
            _owner.OpenTemplate();
        }

        /// <summary>Closes the document. Ending a closed document does nothing.</summary>
        public void End()
        {
            _owner.EndReport();
        }

        /// <summary>Writes the last document as a PDF (text of each page) to path.</summary>
        public void SavePdf(string path)
        {
            _owner.SavePdf(path);
        }
    }

    /// <summary>CellReport.Page: the current page.</summary>
    public class PageControl
    {
        private readonly CellReport _owner;

        internal PageControl(CellReport owner)
        {
            _owner = owner;
        }

        /// <summary>Starts a page from the template sheet sheetName.</summary>
        public void Start(string sheetName, string pageNo)
        {
            _owner.StartPage(sheetName, pageNo);
        }

        /// <summary>Starts the next page from the current sheet.</summary>
        public void Next()
        {
            _owner.NextPage();
        }

        public void Next(bool pageBreak)
        {
            _owner.NextPage();
        }

        /// <summary>The page is template rows first to the sheet's last used row.</summary>
        public void Repeat(int first)
        {
            _owner.RepeatRows(first, 0);
        }

        /// <summary>The page is template rows first..last (1-based).</summary>
        public void Repeat(int first, int last)
        {
            _owner.RepeatRows(first, last);
        }

        /// <summary>Closes the page. Ending a closed page does nothing.</summary>
        public void End()
        {
            _owner.ClosePage();
        }

        /// <summary>Name of the result sheet that holds the current page.</summary>
        public string Name
        {
            get => _owner.PageName;
            set => _owner.PageName = value;
        }
    }
}
