// Stand-in for the Excel object model (Microsoft.Office.Interop.Excel): workbooks whose cells are
// read from and written to .xlsx/.xltx files through DocumentFormat.OpenXml, cell search (Find),
// values and formulas, and PDF output through the plain text renderer (PDFsharp). Window state and
// visibility only keep their values: there is no screen and no printer.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using S = DocumentFormat.OpenXml.Spreadsheet;
using OfficeStandIn;

namespace Microsoft.Office.Interop.Excel
{
    public enum XlLookAt { xlWhole = 1, xlPart = 2 }
    public enum XlSearchOrder { xlByRows = 1, xlByColumns = 2 }
    public enum XlSearchDirection { xlNext = 1, xlPrevious = 2 }
    public enum XlWindowState { xlMaximized = -4137, xlMinimized = -4140, xlNormal = -4143 }
    public enum XlFileFormat { xlCSV = 6, xlTemplate = 17, xlOpenXMLWorkbook = 51, xlOpenXMLTemplate = 54, xlExcel8 = 56, xlWorkbookDefault = 51, xlWorkbookNormal = -4143 }
    public enum XlFixedFormatType { xlTypePDF = 0, xlTypeXPS = 1 }

    [ComVisible(true), ProgId("Excel.Application")]
    public class Application : HostApplication<Application>
    {
        internal const string ProgIdName = "Excel.Application";
        private Range activeCell;

        public Application()
        {
            Workbooks = new Workbooks(this);
            RunningObjects.Register(ProgIdName, this);
        }

        /// <summary>
        /// A fixed value in this stub, while Excel reports the version that is installed.
        /// </summary>
        public string Version => "16.0";
        public Workbooks Workbooks { get; }
        public bool Visible { get; set; }
        public bool DisplayAlerts { get; set; } = true;
        public bool ScreenUpdating { get; set; } = true;
        public XlWindowState WindowState { get; set; } = XlWindowState.xlNormal;
        public string ActivePrinter { get; set; } = "";

        public Workbook ActiveWorkbook => Workbooks.active;
        public Worksheet ActiveSheet => ActiveWorkbook?.ActiveSheet;
        public Range Cells => Sheet().Cells;

        public Range ActiveCell
        {
            get
            {
                var sheet = Sheet();
                if (activeCell == null || activeCell.sheet != sheet) activeCell = new Range(sheet, 1, 1, 1, 1);
                return activeCell;
            }
            internal set { activeCell = value; }
        }

        public Range Range(object Cell1, object Cell2 = null) => Sheet().Range(Cell1, Cell2);

        private Worksheet Sheet()
        {
            return ActiveSheet ?? throw StandIn.Error(91, "No workbook is open.");
        }

        public void Quit()
        {
            // Every open workbook is closed with its changes discarded and no prompt, whatever
            // DisplayAlerts holds; Excel prompts for unsaved workbooks when alerts are on.
            foreach (var book in Workbooks.list.ToList()) book.Close(false);
            RunningObjects.Revoke(ProgIdName, this);
        }
    }

    public class Workbooks : IEnumerable
    {
        private readonly Application app;
        internal readonly List<Workbook> list = new List<Workbook>();
        internal Workbook active;
        private int untitled;

        internal Workbooks(Application app) { this.app = app; }

        public int Count => list.Count;
        public Workbook this[object Index] => Index is string name ? list.First(b => string.Equals(b.Name, name, StringComparison.OrdinalIgnoreCase)) : list[Convert.ToInt32(Index) - 1];
        public IEnumerator GetEnumerator() => list.GetEnumerator();

        /// <summary>A new workbook with one sheet, or a copy of the template's sheets.</summary>
        public Workbook Add(object Template = null)
        {
            var template = StandIn.Text(Template);
            var book = string.IsNullOrEmpty(template) ? Workbook.Blank(app) : Workbook.Load(app, StandIn.LocalPath(template));
            book.template = false;
            book.Name = "Book" + (++untitled);
            book.FullName = "";
            return Track(book);
        }

        public Workbook Open(string Filename, object UpdateLinks = null, object ReadOnly = null, object Format = null, object Password = null,
            object WriteResPassword = null, object IgnoreReadOnlyRecommended = null, object Origin = null, object Delimiter = null,
            object Editable = null, object Notify = null, object Converter = null, object AddToMru = null, object Local = null, object CorruptLoad = null)
        {
            var path = StandIn.LocalPath(Filename);
            if (!File.Exists(path)) throw StandIn.Error(1004, "'" + Filename + "' could not be found.");
            // Password, ReadOnly recommendations, Format, Delimiter and the other options are
            // ignored here, apart from ReadOnly, which is only recorded.
            var book = Workbook.Load(app, path);
            book.Name = Path.GetFileName(path);
            book.FullName = Path.GetFullPath(path);
            book.ReadOnly = StandIn.Flag(ReadOnly, false);
            return Track(book);
        }

        private Workbook Track(Workbook book)
        {
            list.Add(book);
            active = book;
            return book;
        }

        internal void Remove(Workbook book)
        {
            list.Remove(book);
            if (active == book) active = list.LastOrDefault();
        }
    }

    public class Workbook
    {
        private readonly Application app;
        internal readonly List<Worksheet> sheets = new List<Worksheet>();
        internal bool template;
        private byte[] raw;      // a file that is no Open XML package (.xls): kept as it was read

        private Workbook(Application app)
        {
            this.app = app;
            Sheets = new Sheets(this);
        }

        public Application Application => app;
        public string Name { get; internal set; }
        public string FullName { get; internal set; } = "";
        public string Path => string.IsNullOrEmpty(FullName) ? "" : System.IO.Path.GetDirectoryName(FullName);
        public bool ReadOnly { get; internal set; }
        public bool Saved { get; set; }
        public Sheets Sheets { get; }
        public Sheets Worksheets => Sheets;
        internal Worksheet activeSheet;
        public Worksheet ActiveSheet => activeSheet ?? sheets.FirstOrDefault();

        internal static Workbook Blank(Application app)
        {
            var book = new Workbook(app);
            book.sheets.Add(new Worksheet(book, "Sheet1"));
            return book;
        }

        internal static Workbook Load(Application app, string path)
        {
            var book = new Workbook(app);
            var bytes = File.ReadAllBytes(path);
            try
            {
                using (var stream = new MemoryStream(bytes))
                using (var package = SpreadsheetDocument.Open(stream, false))
                {
                    book.template = package.DocumentType == SpreadsheetDocumentType.Template || package.DocumentType == SpreadsheetDocumentType.MacroEnabledTemplate;
                    var wbPart = package.WorkbookPart;
                    var shared = wbPart.SharedStringTablePart?.SharedStringTable.Elements<S.SharedStringItem>().Select(i => i.InnerText).ToList() ?? new List<string>();
                    foreach (var s in wbPart.Workbook.Sheets.Elements<S.Sheet>())
                    {
                        var sheet = new Worksheet(book, s.Name);
                        book.sheets.Add(sheet);
                        if (!(wbPart.GetPartById(s.Id) is WorksheetPart part)) continue;
                        foreach (var cell in part.Worksheet.Descendants<S.Cell>())
                        {
                            if (cell.CellReference == null) continue;
                            var (row, col) = CellNames.Parse(cell.CellReference);
                            if (cell.CellFormula != null) { sheet.cells[(row, col)] = "=" + cell.CellFormula.Text; continue; }
                            var text = cell.CellValue?.Text;
                            var type = cell.DataType?.Value;
                            object value;
                            if (type == S.CellValues.SharedString) value = shared[int.Parse(text, CultureInfo.InvariantCulture)];
                            else if (type == S.CellValues.InlineString) value = cell.InlineString?.InnerText;
                            else if (type == S.CellValues.Boolean) value = text == "1";
                            else if (type == S.CellValues.String || type == S.CellValues.Error) value = text;
                            else if (text != null && double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, out var d)) value = d;
                            else value = text;
                            if (value != null) sheet.cells[(row, col)] = value;
                        }
                    }
                }
            }
            catch (Exception ex) when (ex is OpenXmlPackageException || ex is InvalidDataException || ex is FileFormatException || ex is IOException)
            {
                book.raw = bytes;
                book.sheets.Add(new Worksheet(book, "Sheet1"));
            }
            return book;
        }

        public void Activate()
        {
            app.Workbooks.active = this;
        }

        public void Save()
        {
            if (string.IsNullOrEmpty(FullName)) throw StandIn.Error(1004, "The workbook has no file name yet; use SaveAs.");
            Write(FullName, template);
            Saved = true;
        }

        public void SaveAs(object Filename = null, object FileFormat = null, object Password = null, object WriteResPassword = null,
            object ReadOnlyRecommended = null, object CreateBackup = null, object AccessMode = null, object ConflictResolution = null,
            object AddToMru = null, object TextCodepage = null, object TextVisualLayout = null, object Local = null)
        {
            var path = StandIn.LocalPath(StandIn.Text(Filename) ?? FullName);
            bool asTemplate;
            if (StandIn.IsMissing(FileFormat))
            {
                var ext = System.IO.Path.GetExtension(path).ToLowerInvariant();
                asTemplate = ext == ".xlt" || ext == ".xltx" || (ext == "" && template);
            }
            else
            {
                var format = (XlFileFormat)Convert.ToInt32(FileFormat);
                asTemplate = format == XlFileFormat.xlTemplate || format == XlFileFormat.xlOpenXMLTemplate;
            }
            // Templates are written as Open XML templates (.xltx), workbooks as .xlsx.
            path = StandIn.WithExtension(path, asTemplate ? ".xltx" : ".xlsx");
            // Whatever FileFormat names, the output is Open XML workbook or template content, or
            // the bytes of a file that was not an Open XML package; Excel converts to formats such
            // as xlCSV or xlExcel8.
            Write(path, asTemplate);
            template = asTemplate;
            FullName = System.IO.Path.GetFullPath(path);
            Name = System.IO.Path.GetFileName(path);
            ReadOnly = false;
            Saved = true;
        }

        private void Write(string path, bool asTemplate)
        {
            Directory.CreateDirectory(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(path)));
            if (raw != null)
            {
                File.WriteAllBytes(path, raw);
                return;
            }
            using (var stream = new MemoryStream())
            {
                using (var package = SpreadsheetDocument.Create(stream, asTemplate ? SpreadsheetDocumentType.Template : SpreadsheetDocumentType.Workbook))
                {
                    var wbPart = package.AddWorkbookPart();
                    wbPart.Workbook = new S.Workbook(new S.Sheets());
                    uint id = 1;
                    foreach (var sheet in sheets)
                    {
                        var part = wbPart.AddNewPart<WorksheetPart>();
                        part.Worksheet = new S.Worksheet(sheet.SheetData());
                        wbPart.Workbook.Sheets.AppendChild(new S.Sheet { Id = wbPart.GetIdOfPart(part), SheetId = id++, Name = sheet.Name });
                    }
                    wbPart.Workbook.Save();
                }
                File.WriteAllBytes(path, stream.ToArray());
            }
        }

        public void Close(object SaveChanges = null, object Filename = null, object RouteWorkbook = null)
        {
            if (StandIn.Flag(SaveChanges, false))
            {
                var name = StandIn.Text(Filename);
                if (!string.IsNullOrEmpty(name)) SaveAs(name);
                else if (!string.IsNullOrEmpty(FullName)) Save();
            }
            app.Workbooks.Remove(this);
        }

        internal List<string> TextLines()
        {
            if (raw != null) throw StandIn.Error(1004, "This file format cannot be rendered here: " + Name);
            var lines = new List<string>();
            foreach (var sheet in sheets)
            {
                if (sheets.Count > 1) lines.Add(sheet.Name);
                if (sheet.cells.Count == 0) continue;
                int rows = sheet.cells.Keys.Max(k => k.row), cols = sheet.cells.Keys.Max(k => k.col);
                for (int r = 1; r <= rows; r++)
                    lines.Add(string.Join("\t", Enumerable.Range(1, cols).Select(c => sheet.cells.TryGetValue((r, c), out var v) ? Convert.ToString(v, CultureInfo.CurrentCulture) : "")).TrimEnd('\t'));
                lines.Add("");
            }
            return lines;
        }

        public void ExportAsFixedFormat(XlFixedFormatType Type, object Filename = null, object Quality = null, object IncludeDocProperties = null,
            object IgnorePrintAreas = null, object From = null, object To = null, object OpenAfterPublish = null, object FixedFormatExtClassPtr = null)
        {
            // Excel can also write XPS; this stub throws NotSupportedException for it.
            if (Type != XlFixedFormatType.xlTypePDF) throw new NotSupportedException("Only PDF output is made here.");
            var name = StandIn.Text(Filename) ?? System.IO.Path.ChangeExtension(FullName, null);
            PdfOut.Write(StandIn.WithExtension(name, ".pdf"), Name, TextLines());
        }

        /// <summary>There is no printer: output to a file (PrintToFile) is the workbook rendered as PDF.</summary>
        public void PrintOut(object From = null, object To = null, object Copies = null, object Preview = null, object ActivePrinter = null,
            object PrintToFile = null, object Collate = null, object PrToFileName = null, object IgnorePrintAreas = null)
        {
            var target = StandIn.Text(PrToFileName);
            // Nothing is printed unless PrintToFile is set with a file name, and that file is then
            // a PDF of the cell text rather than printer output as in Excel.
            if (StandIn.Flag(PrintToFile, false) && !string.IsNullOrEmpty(target)) PdfOut.Write(target, Name, TextLines());
        }
    }

    public class Sheets : IEnumerable
    {
        private readonly Workbook book;
        internal Sheets(Workbook book) { this.book = book; }

        public int Count => book.sheets.Count;
        public object this[object Index] => Index is string name ? book.sheets.First(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase)) : book.sheets[Convert.ToInt32(Index) - 1];
        public IEnumerator GetEnumerator() => book.sheets.GetEnumerator();

        public Worksheet Add(object Before = null, object After = null, object Count = null, object Type = null)
        {
            // Before, After, Count and Type are ignored: one sheet is appended at the end and
            // named from the sheet count, while Excel inserts before the active sheet by default
            // and picks an unused name.
            var sheet = new Worksheet(book, "Sheet" + (book.sheets.Count + 1));
            book.sheets.Add(sheet);
            book.activeSheet = sheet;
            return sheet;
        }
    }

    public interface _Worksheet
    {
        string Name { get; set; }
        Range Cells { get; }
        Range Range(object Cell1, object Cell2 = null);
        void Activate();
        void SaveAs(string Filename, object FileFormat = null, object Password = null, object WriteResPassword = null, object ReadOnlyRecommended = null,
            object CreateBackup = null, object AddToMru = null, object TextCodepage = null, object TextVisualLayout = null, object Local = null);
    }

    public class Worksheet : _Worksheet
    {
        internal readonly Workbook book;
        internal readonly Dictionary<(int row, int col), object> cells = new Dictionary<(int row, int col), object>();

        internal Worksheet(Workbook book, string name)
        {
            this.book = book;
            Name = name;
        }

        public string Name { get; set; }
        public Workbook Parent => book;
        public Range Cells => new Range(this, 1, 1, 1048576, 16384);
        public Range UsedRange => cells.Count == 0 ? new Range(this, 1, 1, 1, 1) : new Range(this, cells.Keys.Min(k => k.row), cells.Keys.Min(k => k.col), cells.Keys.Max(k => k.row), cells.Keys.Max(k => k.col));

        public Range Range(object Cell1, object Cell2 = null)
        {
            var first = CellNames.Area(this, Cell1);
            if (StandIn.IsMissing(Cell2)) return first;
            var second = CellNames.Area(this, Cell2);
            return new Range(this, Math.Min(first.Row, second.Row), Math.Min(first.Column, second.Column), Math.Max(first.lastRow, second.lastRow), Math.Max(first.lastCol, second.lastCol));
        }

        public void Activate()
        {
            book.Activate();
            book.activeSheet = this;
        }

        public void Select(object Replace = null) => Activate();

        /// <summary>Saves the workbook the sheet belongs to.</summary>
        public void SaveAs(string Filename, object FileFormat = null, object Password = null, object WriteResPassword = null, object ReadOnlyRecommended = null,
            object CreateBackup = null, object AddToMru = null, object TextCodepage = null, object TextVisualLayout = null, object Local = null)
        {
            book.SaveAs(Filename, FileFormat);
        }

        internal S.SheetData SheetData()
        {
            var data = new S.SheetData();
            foreach (var rowGroup in cells.Where(c => c.Value != null).GroupBy(c => c.Key.row).OrderBy(g => g.Key))
            {
                var row = new S.Row { RowIndex = (uint)rowGroup.Key };
                foreach (var c in rowGroup.OrderBy(c => c.Key.col))
                {
                    var cell = new S.Cell { CellReference = CellNames.Name(c.Key.row, c.Key.col) };
                    var v = c.Value;
                    if (v is string s && s.StartsWith("=") && s.Length > 1)
                    {
                        cell.CellFormula = new S.CellFormula(s.Substring(1));
                    }
                    else if (v is bool b)
                    {
                        cell.DataType = S.CellValues.Boolean;
                        cell.CellValue = new S.CellValue(b ? "1" : "0");
                    }
                    else if (v is byte || v is short || v is int || v is long || v is float || v is double || v is decimal)
                    {
                        cell.CellValue = new S.CellValue(Convert.ToDouble(v).ToString("R", CultureInfo.InvariantCulture));
                    }
                    else
                    {
                        var text = v is DateTime dt ? dt.ToString(CultureInfo.CurrentCulture) : Convert.ToString(v, CultureInfo.CurrentCulture);
                        cell.DataType = S.CellValues.InlineString;
                        cell.InlineString = new S.InlineString(new S.Text(text) { Space = SpaceProcessingModeValues.Preserve });
                    }
                    row.AppendChild(cell);
                }
                data.AppendChild(row);
            }
            return data;
        }
    }

    /// <summary>A rectangle of cells of one sheet (Row, Column to lastRow, lastCol).</summary>
    public class Range : IEnumerable
    {
        internal readonly Worksheet sheet;
        internal readonly int lastRow, lastCol;

        internal Range(Worksheet sheet, int row, int col, int lastRow, int lastCol)
        {
            this.sheet = sheet;
            Row = row;
            Column = col;
            this.lastRow = lastRow;
            this.lastCol = lastCol;
        }

        public int Row { get; }
        public int Column { get; }
        public Worksheet Worksheet => sheet;
        public string Address => CellNames.Name(Row, Column) + (lastRow != Row || lastCol != Column ? ":" + CellNames.Name(lastRow, lastCol) : "");
        public int Count => (int)Math.Min(int.MaxValue, (long)(lastRow - Row + 1) * (lastCol - Column + 1));

        /// <summary>The cell at (RowIndex, ColumnIndex) counted from the range's top left corner; set: its value.</summary>
        public object this[object RowIndex, object ColumnIndex = null]
        {
            get => Cell(RowIndex, ColumnIndex);
            set
            {
                var cell = Cell(RowIndex, ColumnIndex);
                cell.Value = value is Range r ? r.Value : value;
            }
        }

        private Range Cell(object rowIndex, object columnIndex)
        {
            if (rowIndex is string address && StandIn.IsMissing(columnIndex)) return CellNames.Area(sheet, address);
            int r = Convert.ToInt32(rowIndex), c = StandIn.IsMissing(columnIndex) ? 1 : Convert.ToInt32(columnIndex);
            return new Range(sheet, Row + r - 1, Column + c - 1, Row + r - 1, Column + c - 1);
        }

        public object Value
        {
            get
            {
                // Only the top-left cell is read, even for a multi-cell range, where Excel returns
                // a two-dimensional array.
                sheet.cells.TryGetValue((Row, Column), out var v);
                // A stored formula comes back as its text, such as "=A1+1", where Excel returns
                // the calculated result.
                return v is string s && s.StartsWith("=") ? CellNames.Evaluate(sheet, s) : v;
            }
            set
            {
                // Above 65536 cells a range can only be cleared here, while Excel can fill a range
                // of any size.
                if (Count > 65536)
                {
                    // Clearing a large range clears the cells that hold a value; filling one is not done here.
                    if (!StandIn.IsMissing(value) && !(value is string e && e.Length == 0)) throw StandIn.Error(1004, "The range is too large to fill.");
                    foreach (var k in sheet.cells.Keys.Where(k => k.row >= Row && k.row <= lastRow && k.col >= Column && k.col <= lastCol).ToList()) sheet.cells.Remove(k);
                    return;
                }
                // Each cell receives the whole value; an array is stored unchanged in every cell,
                // where Excel spreads its elements across the range.
                for (int r = Row; r <= lastRow; r++)
                    for (int c = Column; c <= lastCol; c++)
                    {
                        if (StandIn.IsMissing(value) || (value is string s && s.Length == 0)) sheet.cells.Remove((r, c));
                        else sheet.cells[(r, c)] = value;
                    }
            }
        }

        public object Value2 { get => Value; set => Value = value; }

        public object Formula
        {
            get { sheet.cells.TryGetValue((Row, Column), out var v); return v ?? ""; }
            set => Value = value;
        }

        public object FormulaR1C1 { get => Formula; set => Value = value; }

        /// <summary>
        /// The plain string form of the value in the current culture, without the number formats
        /// Excel applies to its displayed text.
        /// </summary>
        public string Text => Convert.ToString(Value, CultureInfo.CurrentCulture) ?? "";

        public Range Cells => this;

        /// <summary>Each cell of the range, by rows; of a large range (such as Cells), the cells that hold a value.</summary>
        public IEnumerator GetEnumerator()
        {
            if (Count > 65536)
            {
                foreach (var k in sheet.cells.Keys.Where(k => k.row >= Row && k.row <= lastRow && k.col >= Column && k.col <= lastCol).OrderBy(k => k.row).ThenBy(k => k.col).ToList())
                    yield return new Range(sheet, k.row, k.col, k.row, k.col);
                yield break;
            }
            for (int r = Row; r <= lastRow; r++)
                for (int c = Column; c <= lastCol; c++)
                    yield return new Range(sheet, r, c, r, c);
        }

        public object Activate()
        {
            sheet.Activate();
            sheet.book.Application.ActiveCell = new Range(sheet, Row, Column, Row, Column);
            return true;
        }

        public object Select() => Activate();

        /// <summary>The first cell after After (by rows or columns, wrapping) whose text matches What; Nothing when none does.</summary>
        public Range Find(object What, object After = null, object LookIn = null, object LookAt = null, object SearchOrder = null,
            object SearchDirection = null, object MatchCase = null, object MatchByte = null, object SearchFormat = null)
        {
            var what = Convert.ToString(What, CultureInfo.CurrentCulture) ?? "";
            // LookIn, MatchByte and SearchFormat are ignored, and an omitted LookAt, SearchOrder
            // or MatchCase falls back to a fixed default; Excel instead reuses the settings of its
            // last search.
            var whole = !StandIn.IsMissing(LookAt) && Convert.ToInt32(LookAt) == (int)XlLookAt.xlWhole;
            var byColumns = !StandIn.IsMissing(SearchOrder) && Convert.ToInt32(SearchOrder) == (int)XlSearchOrder.xlByColumns;
            var previous = !StandIn.IsMissing(SearchDirection) && Convert.ToInt32(SearchDirection) == (int)XlSearchDirection.xlPrevious;
            var comparison = StandIn.Flag(MatchCase, false) ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase;
            var candidates = sheet.cells
                .Where(c => c.Key.row >= Row && c.Key.row <= lastRow && c.Key.col >= Column && c.Key.col <= lastCol)
                .Where(c =>
                {
                    var text = Convert.ToString(c.Value, CultureInfo.CurrentCulture) ?? "";
                    return whole ? string.Equals(text, what, comparison) : text.IndexOf(what, comparison) >= 0;
                })
                .Select(c => c.Key)
                .OrderBy(k => byColumns ? k.col : k.row).ThenBy(k => byColumns ? k.row : k.col)
                .ToList();
            if (candidates.Count == 0) return null;
            if (previous) candidates.Reverse();
            var after = After as Range ?? new Range(sheet, Row, Column, Row, Column);
            Func<(int row, int col), bool> isAfter = k =>
            {
                var a = byColumns ? (k.col, k.row) : (k.row, k.col);
                var b = byColumns ? (after.Column, after.Row) : (after.Row, after.Column);
                var cmp = a.Item1 != b.Item1 ? a.Item1.CompareTo(b.Item1) : a.Item2.CompareTo(b.Item2);
                return previous ? cmp < 0 : cmp > 0;
            };
            var hit = candidates.Where(isAfter).Cast<(int row, int col)?>().FirstOrDefault() ?? candidates[0];
            return new Range(sheet, hit.row, hit.col, hit.row, hit.col);
        }

        /// <summary>
        /// Only values are removed; Excel's Clear also removes formats, which this stub does not
        /// keep.
        /// </summary>
        public void Clear() => Value = null;
        public void ClearContents() => Value = null;
    }

    /// <summary>Cell names ("B3" and "A1:C4") and the little formula arithmetic the stand-in reads back.</summary>
    internal static class CellNames
    {
        internal static (int row, int col) Parse(string reference)
        {
            int i = 0, col = 0;
            reference = reference.Replace("$", "").ToUpperInvariant();
            while (i < reference.Length && char.IsLetter(reference[i])) col = col * 26 + (reference[i++] - 'A' + 1);
            int row = int.Parse(reference.Substring(i), CultureInfo.InvariantCulture);
            return (row, col);
        }

        internal static string Name(int row, int col)
        {
            var letters = "";
            for (int c = col; c > 0; c = (c - 1) / 26) letters = (char)('A' + (c - 1) % 26) + letters;
            return letters + row.ToString(CultureInfo.InvariantCulture);
        }

        internal static Range Area(Worksheet sheet, object cell)
        {
            if (cell is Range r) return r;
            var text = Convert.ToString(cell, CultureInfo.InvariantCulture);
            var parts = text.Split(':');
            var a = Parse(parts[0]);
            var b = parts.Length > 1 ? Parse(parts[1]) : a;
            return new Range(sheet, a.row, a.col, b.row, b.col);
        }

        /// <summary>A formula is kept as written; its value is the formula text (there is no calculation engine).</summary>
        internal static object Evaluate(Worksheet sheet, string formula) => formula;
    }
}
