// Stand-in for Microsoft Excel, reached by CreateObject("Excel.Application") and called late-bound. There is no
// Excel here: a workbook keeps its sheets' cells in memory, SaveAs writes them as an XML Spreadsheet 2003 file
// (SpreadsheetML, which Excel itself opens) or, for a .csv name, the active sheet as CSV; Open and Add(template)
// read either form back. Made visible, Excel shows its workbooks: each one not yet saved is saved into the folder
// Excel under the user's application-data folder, where the user opens it. Only the members the program calls are here.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace Microsoft.Office.Interop.Excel
{
    [ProgId("Excel.Application")]
    public class Application
    {
        public Application() { Workbooks = new Workbooks(this); }
        public string Name => "Microsoft Excel";
        private bool visible;
        public bool Visible { get => visible; set { visible = value; if (value) Workbooks.Show(); } }
        public Workbooks Workbooks { get; }
        public Workbook ActiveWorkbook => Workbooks.Active;
        public Worksheet ActiveSheet => ActiveWorkbook?.ActiveSheet;
        public Sheets Worksheets => ActiveWorkbook.Worksheets;
        public Range Range(object Cell1, object Cell2 = null) => ActiveSheet.Range(Cell1, Cell2);
        /// <summary>Ends Excel: its workbooks are let go unsaved and its window closes.</summary>
        public void Quit() { Workbooks.Close(); visible = false; }
    }

    public class Workbooks
    {
        private readonly Application app;
        private readonly List<Workbook> list = new List<Workbook>();
        internal Workbook Active;
        internal Workbooks(Application app) { this.app = app; }

        /// <summary>A new workbook: three empty sheets, or a copy of the template file's sheets.</summary>
        public Workbook Add(object Template = null)
        {
            var wb = new Workbook(this, "Book" + (list.Count + 1));
            if (Template is string path && path != "") wb.Read(path);
            else foreach (var n in new[] { "Sheet1", "Sheet2", "Sheet3" }) wb.Worksheets.Add(new Worksheet(wb, n));
            return Opened(wb);
        }

        public Workbook Open(string Filename, object UpdateLinks = null, object ReadOnly = null)
        {
            var wb = new Workbook(this, Path.GetFileName(Filename));
            wb.Read(Filename);
            wb.FullName = Filename;
            return Opened(wb);
        }

        public void Close() { list.Clear(); Active = null; }

        // Each workbook that has no file yet is saved as "<name> <time>.xml" in the Excel folder beside the Outlook store.
        internal void Show()
        {
            var dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Excel");
            Directory.CreateDirectory(dir);
            foreach (var wb in list.Where(w => w.FullName == null).ToList()) wb.SaveAs(Path.Combine(dir, wb.Name + DateTime.Now.ToString(" yyyy-MM-dd HH.mm.ss") + ".xml"));
        }

        private Workbook Opened(Workbook wb) { list.Add(wb); Active = wb; return wb; }
        internal void Closed(Workbook wb) { list.Remove(wb); if (Active == wb) Active = list.LastOrDefault(); }
    }

    public class Workbook
    {
        private readonly Workbooks owner;
        internal Workbook(Workbooks owner, string name) { this.owner = owner; Name = name; Worksheets = new Sheets(); }
        internal string Name, FullName;
        internal Sheets Worksheets { get; }
        public Sheets Sheets => Worksheets;
        public Worksheet ActiveSheet { get; internal set; }

        public void SaveAs(object Filename, object FileFormat = null)
        {
            // FileFormat is ignored: the format follows the extension alone, .csv giving CSV and
            // any other name SpreadsheetML, whereas Excel writes the format that FileFormat names.
            var path = Convert.ToString(Filename);
            if (string.Equals(Path.GetExtension(path), ".csv", StringComparison.OrdinalIgnoreCase))
                File.WriteAllText(path, Csv.Write(ActiveSheet));
            else
                SpreadsheetMl.Write(this).Save(path);
            FullName = path;
            Name = Path.GetFileName(path);
        }

        public void Close(object SaveChanges = null, object Filename = null)
        {
            if (SaveChanges is bool b && b) SaveAs(Filename ?? FullName);
            owner.Closed(this);
        }

        /// <summary>Prints every sheet's used cells, a row a line.</summary>
        public void PrintOut() => Printing.Print(Worksheets.List.SelectMany(ws => ws.TextLines()).ToList());

        internal void Read(string path)
        {
            if (!File.Exists(path)) throw new COMException("'" + path + "' could not be found.");
            var text = File.ReadAllText(path);
            if (text.TrimStart().StartsWith("<")) SpreadsheetMl.Read(this, XDocument.Parse(text));
            else Worksheets.Add(Csv.Read(this, Path.GetFileNameWithoutExtension(path), text));
            if (Worksheets.Count == 0) Worksheets.Add(new Worksheet(this, "Sheet1"));
        }
    }

    public class Sheets
    {
        internal readonly List<Worksheet> List = new List<Worksheet>();
        internal void Add(Worksheet ws) { List.Add(ws); if (ws.Parent.ActiveSheet == null) ws.Parent.ActiveSheet = ws; }
        public int Count => List.Count;
        /// <summary>1-based index or sheet name.</summary>
        public Worksheet this[object index] => index is string s ? List.First(w => string.Equals(w.Name, s, StringComparison.OrdinalIgnoreCase)) : List[Convert.ToInt32(index) - 1];
    }

    internal class Cell
    {
        public object Value;
        public object Bold, Underline, Color;
    }

    public class PageSetup
    {
        public string LeftHeader { get; set; } = "";
        public string CenterHeader { get; set; } = "";
        public string RightHeader { get; set; } = "";
        public string LeftFooter { get; set; } = "";
        public string CenterFooter { get; set; } = "";
        public string RightFooter { get; set; } = "";
        // Excel's defaults, in points.
        public double LeftMargin { get; set; } = 50.4;
        public double RightMargin { get; set; } = 50.4;
        public double TopMargin { get; set; } = 54;
        public double BottomMargin { get; set; } = 54;
        public int Orientation { get; set; } = 1;
    }

    public class Shape
    {
        internal string Name, FileName;
        internal double Left, Top, Width, Height;
    }

    public class Shapes
    {
        internal readonly List<Shape> List = new List<Shape>();
        public Shape AddPicture(string Filename, object LinkToFile, object SaveWithDocument, double Left, double Top, double Width, double Height)
        {
            if (!File.Exists(Filename)) throw new COMException("Unable to get the Insert property of the Picture class");
            var s = new Shape { Name = "Picture " + (List.Count + 1), FileName = Filename, Left = Left, Top = Top, Width = Width, Height = Height };
            List.Add(s);
            return s;
        }
    }

    public class Worksheet
    {
        internal readonly SortedDictionary<(int Row, int Col), Cell> Cells_ = new SortedDictionary<(int, int), Cell>();
        internal readonly Dictionary<int, double> ColumnWidths = new Dictionary<int, double>();
        internal Worksheet(Workbook parent, string name) { Parent = parent; Name = name; }

        internal Workbook Parent { get; }
        public string Name { get; set; }
        public PageSetup PageSetup { get; } = new PageSetup();
        public Shapes Shapes { get; } = new Shapes();

        public void Select() => Parent.ActiveSheet = this;

        public Range Cells => new Range(this, 1, 1, Excel.Range.MaxRow, Excel.Range.MaxCol);
        public Range Columns => new Range(this, 1, 1, Excel.Range.MaxRow, Excel.Range.MaxCol, Excel.Range.View.Columns);

        /// <summary>From the first to the last row and column holding a value (A1 when the sheet is empty).</summary>
        public Range UsedRange
        {
            get
            {
                var used = Cells_.Where(c => !Excel.Range.IsEmpty(c.Value.Value)).Select(c => c.Key).ToList();
                if (used.Count == 0) return new Range(this, 1, 1, 1, 1);
                return new Range(this, used.Min(k => k.Row), used.Min(k => k.Col), used.Max(k => k.Row), used.Max(k => k.Col));
            }
        }

        /// <summary>An address ("B3", "A1:C4", "A:A") or the two corner cells.</summary>
        public Range Range(object Cell1, object Cell2 = null)
        {
            var a = Cell1 as Range ?? Address(Convert.ToString(Cell1));
            if (Cell2 == null) return a;
            var b = Cell2 as Range ?? Address(Convert.ToString(Cell2));
            return new Range(this, Math.Min(a.R1, b.R1), Math.Min(a.C1, b.C1), Math.Max(a.R2, b.R2), Math.Max(a.C2, b.C2));
        }

        private static readonly Regex Ref = new Regex(@"^\$?([A-Za-z]*)\$?(\d*)$");
        internal Range Address(string address)
        {
            var parts = address.Split(':');
            var (r1, c1) = Corner(parts[0]);
            if (parts.Length == 1)
            {
                if (r1 == 0 || c1 == 0) throw new COMException("Exception from HRESULT: 0x800A03EC");
                return new Range(this, r1, c1, r1, c1);
            }
            // "A:C" are whole columns, "2:4" whole rows.
            var (r2, c2) = Corner(parts[1]);
            return new Range(this, r1 == 0 ? 1 : r1, c1 == 0 ? 1 : c1, r2 == 0 ? Excel.Range.MaxRow : r2, c2 == 0 ? Excel.Range.MaxCol : c2);
        }
        private static (int Row, int Col) Corner(string s)
        {
            var m = Ref.Match(s.Trim());
            if (!m.Success || (m.Groups[1].Value == "" && m.Groups[2].Value == "")) throw new COMException("Exception from HRESULT: 0x800A03EC");
            int col = 0;
            foreach (var ch in m.Groups[1].Value.ToUpperInvariant()) col = col * 26 + (ch - 'A' + 1);
            return (m.Groups[2].Value == "" ? 0 : int.Parse(m.Groups[2].Value), col);
        }

        internal Cell CellAt(int row, int col, bool create)
        {
            if (!Cells_.TryGetValue((row, col), out var c) && create) Cells_[(row, col)] = c = new Cell();
            return c;
        }

        internal IEnumerable<string> TextLines()
        {
            var used = UsedRange;
            for (int r = used.R1; r <= used.R2; r++)
                yield return string.Join("\t", Enumerable.Range(used.C1, used.C2 - used.C1 + 1).Select(c => Excel.Range.Display(CellAt(r, c, false)?.Value)));
        }
    }

    public class Font
    {
        private readonly Range range;
        internal Font(Range range) { this.range = range; }
        /// <summary>
        /// For a multi-cell range these getters give the first cell's setting, or the default when
        /// that cell has none; Excel gives null for Bold, Underline or Color when the cells of the
        /// range differ.
        /// </summary>
        public object Bold { get => range.First?.Bold ?? false; set => range.Each(c => c.Bold = value); }
        public object Underline { get => range.First?.Underline ?? -4142; set => range.Each(c => c.Underline = value); }
        public object Color { get => range.First?.Color ?? 0; set => range.Each(c => c.Color = value); }
    }

    public class Range
    {
        /// <summary>
        /// These limits are the older, smaller grid's; Excel's current sheets have 1,048,576 rows
        /// and 16,384 columns, so addresses past row 65536 or column IV resolve here but cover a
        /// smaller sheet.
        /// </summary>
        internal const int MaxRow = 65536, MaxCol = 256;
        internal enum View { Cells, Rows, Columns }
        internal readonly Worksheet Sheet;
        internal readonly int R1, C1, R2, C2;
        private readonly View view;
        internal Range(Worksheet sheet, int r1, int c1, int r2, int c2, View view = View.Cells) { Sheet = sheet; R1 = r1; C1 = c1; R2 = r2; C2 = c2; this.view = view; }

        internal Cell First => Sheet.CellAt(R1, C1, false);
        internal void Each(Action<Cell> a) { for (int r = R1; r <= R2; r++) for (int c = C1; c <= C2; c++) a(Sheet.CellAt(r, c, true)); }

        public int Row => R1;
        /// <summary>The absolute address, "$B$3" or "$A$1:$C$4".</summary>
        public string Address => Abs(R1, C1) + (R1 == R2 && C1 == C2 ? "" : ":" + Abs(R2, C2));
        private static string Abs(int r, int c) { var s = ""; for (; c > 0; c = (c - 1) / 26) s = (char)('A' + (c - 1) % 26) + s; return "$" + s + "$" + r; }
        public int Column => C1;
        public int Count => view == View.Rows ? R2 - R1 + 1 : view == View.Columns ? C2 - C1 + 1 : (R2 - R1 + 1) * (C2 - C1 + 1);
        public Range Rows => new Range(Sheet, R1, C1, R2, C2, View.Rows);
        public Range Columns => new Range(Sheet, R1, C1, R2, C2, View.Columns);
        public Font Font => new Font(this);
        // Standard column width and row height, in points.
        public double Left => (C1 - 1) * 48.0;
        public double Top => (R1 - 1) * 15.0;

        /// <summary>The first cell's value; setting it sets every cell of the range.</summary>
        public object Value
        {
            // Excel gives a two-dimensional array of values for a range of more than one cell;
            // this stub always gives the first cell's value alone.
            get => First?.Value;
            set => Each(c => c.Value = value is string s && s == "" ? null : value);
        }
        /// <summary>The first cell's value as shown.</summary>
        public string Text => Display(First?.Value);

        /// <summary>The cell at row and column relative to the range (1-based), a row or column of a Rows or
        /// Columns range, or the range at an address within the sheet.</summary>
        public Range this[object RowIndex, object ColumnIndex = null]
        {
            get
            {
                if (RowIndex is string address) return Sheet.Address(address);
                int i = Convert.ToInt32(RowIndex);
                if (ColumnIndex != null) { int r = R1 + i - 1, c = C1 + Convert.ToInt32(ColumnIndex) - 1; return new Range(Sheet, r, c, r, c); }
                if (view == View.Rows) return new Range(Sheet, R1 + i - 1, C1, R1 + i - 1, C2);
                if (view == View.Columns) return new Range(Sheet, R1, C1 + i - 1, R2, C1 + i - 1);
                int w = C2 - C1 + 1, rr = R1 + (i - 1) / w, cc = C1 + (i - 1) % w;
                return new Range(Sheet, rr, cc, rr, cc);
            }
        }

        /// <summary>Widens each column of the range to its longest shown value.</summary>
        public void AutoFit()
        {
            for (int c = C1; c <= C2; c++)
            {
                int len = Sheet.Cells_.Where(k => k.Key.Col == c && k.Key.Row >= R1 && k.Key.Row <= R2).Select(k => Display(k.Value.Value).Length).DefaultIfEmpty(0).Max();
                Sheet.ColumnWidths[c] = Math.Max(len, 8) * 6.0 + 6;
            }
        }

        private string findWhat; private int findLookAt, findOrder;
        private Regex findRegex;

        /// <summary>The next cell of the range, after After (its first cell by default) and wrapping round, whose
        /// shown value matches What (* and ? wildcards; LookAt 1 whole value, 2 part); SearchOrder 1 by rows,
        /// 2 by columns; SearchDirection 2 searches backwards. Nothing when no cell matches.</summary>
        public Range Find(object What, object After = null, object LookIn = null, object LookAt = null, object SearchOrder = null,
            object SearchDirection = null, object MatchCase = null, object MatchByte = null, object SearchFormat = null)
        {
            findWhat = Convert.ToString(What);
            // An omitted LookAt or SearchOrder falls back to part and by rows on every call,
            // whereas Excel reuses the setting from the previous Find; LookIn, MatchByte and
            // SearchFormat are ignored, and matching is always on the shown text.
            findLookAt = LookAt == null ? 2 : Convert.ToInt32(LookAt);
            findOrder = SearchOrder == null ? 1 : Convert.ToInt32(SearchOrder);
            var pattern = Regex.Replace(findWhat, @"~([*?~])|([*?])|([^*?~]+)", m => m.Groups[1].Success ? Regex.Escape(m.Groups[1].Value) : m.Groups[2].Success ? (m.Groups[2].Value == "*" ? ".*" : ".") : Regex.Escape(m.Groups[3].Value));
            findRegex = new Regex(findLookAt == 1 ? "^" + pattern + "$" : pattern, RegexOptions.Singleline | (MatchCase is bool mc && mc ? RegexOptions.None : RegexOptions.IgnoreCase));
            bool back = SearchDirection != null && Convert.ToInt32(SearchDirection) == 2;
            return Search(After as Range ?? new Range(Sheet, R1, C1, R1, C1), back);
        }

        public Range FindNext(object After = null) => findRegex == null ? null : Search(After as Range ?? new Range(Sheet, R1, C1, R1, C1), false);

        private Range Search(Range after, bool back)
        {
            Func<(int Row, int Col), (int, int)> key = k => findOrder == 2 ? (k.Col, k.Row) : (k.Row, k.Col);
            var hits = Sheet.Cells_.Where(k => k.Key.Row >= R1 && k.Key.Row <= R2 && k.Key.Col >= C1 && k.Key.Col <= C2 && !IsEmpty(k.Value.Value) && findRegex.IsMatch(Display(k.Value.Value)))
                .Select(k => k.Key).OrderBy(key).ToList();
            if (hits.Count == 0) return null;
            var start = key((after.R1, after.C1));
            var hit = back ? hits.LastOrDefault(h => key(h).CompareTo(start) < 0) : hits.FirstOrDefault(h => key(h).CompareTo(start) > 0);
            if (hit == default) hit = back ? hits.Last() : hits.First();
            var found = new Range(Sheet, hit.Row, hit.Col, hit.Row, hit.Col);
            found.findWhat = findWhat; found.findLookAt = findLookAt; found.findOrder = findOrder; found.findRegex = findRegex;
            return found;
        }

        internal static bool IsEmpty(object v) => v == null || v is string s && s == "";
        internal static string Display(object v) => v is DateTime d ? d.ToString(d.TimeOfDay == TimeSpan.Zero ? "d" : "g", CultureInfo.CurrentCulture) : Convert.ToString(v, CultureInfo.CurrentCulture) ?? "";
    }

    /// <summary>Comma-separated values, quoted where a value holds a comma, quote or line break.</summary>
    internal static class Csv
    {
        internal static string Write(Worksheet ws)
        {
            var used = ws.UsedRange;
            var sb = new StringBuilder();
            for (int r = 1; r <= used.R2; r++)
                sb.Append(string.Join(",", Enumerable.Range(1, used.C2).Select(c => Quote(Range.Display(ws.CellAt(r, c, false)?.Value))))).Append("\r\n");
            return sb.ToString();
        }
        private static string Quote(string s) => s.IndexOfAny(new[] { ',', '"', '\r', '\n' }) < 0 ? s : "\"" + s.Replace("\"", "\"\"") + "\"";

        internal static Worksheet Read(Workbook wb, string name, string text)
        {
            var ws = new Worksheet(wb, name);
            int row = 1, col = 1, i = 0;
            var field = new StringBuilder();
            bool quoted = false, any = false;
            // Every field is kept as a string; Excel, opening a CSV, turns numeric and date fields
            // into numbers and dates.
            void Put() { if (field.Length > 0) ws.CellAt(row, col, true).Value = field.ToString(); field.Clear(); any = true; }
            while (i < text.Length)
            {
                char ch = text[i++];
                if (quoted)
                {
                    if (ch == '"' && i < text.Length && text[i] == '"') { field.Append('"'); i++; }
                    else if (ch == '"') quoted = false;
                    else field.Append(ch);
                }
                else if (ch == '"') quoted = true;
                else if (ch == ',') { Put(); col++; }
                else if (ch == '\r' || ch == '\n') { if (ch == '\r' && i < text.Length && text[i] == '\n') i++; Put(); row++; col = 1; any = false; }
                else field.Append(ch);
            }
            if (field.Length > 0 || any) Put();
            return ws;
        }
    }

    /// <summary>The XML Spreadsheet 2003 format: sheets, cells with their type, bold/underline/colour styles,
    /// column widths and page headers and footers.</summary>
    internal static class SpreadsheetMl
    {
        private static readonly XNamespace Ss = "urn:schemas-microsoft-com:office:spreadsheet", X = "urn:schemas-microsoft-com:office:excel";

        internal static XDocument Write(Workbook wb)
        {
            var styles = new List<(object, object, object)>();
            string Style(Cell c)
            {
                if (c.Bold == null && c.Underline == null && c.Color == null) return null;
                var k = (c.Bold, c.Underline, c.Color);
                if (!styles.Contains(k)) styles.Add(k);
                return "s" + (styles.IndexOf(k) + 1);
            }
            var sheets = wb.Worksheets.List.Select(ws => new XElement(Ss + "Worksheet", new XAttribute(Ss + "Name", ws.Name),
                new XElement(Ss + "Table",
                    ws.ColumnWidths.OrderBy(w => w.Key).Select(w => new XElement(Ss + "Column", new XAttribute(Ss + "Index", w.Key), new XAttribute(Ss + "Width", w.Value))),
                    ws.Cells_.Where(c => !Range.IsEmpty(c.Value.Value) || Style(c.Value) != null).GroupBy(c => c.Key.Row).Select(g => new XElement(Ss + "Row", new XAttribute(Ss + "Index", g.Key),
                        g.Select(c => new XElement(Ss + "Cell", new XAttribute(Ss + "Index", c.Key.Col), Style(c.Value) is string s ? new XAttribute(Ss + "StyleID", s) : null,
                            Range.IsEmpty(c.Value.Value) ? null : new XElement(Ss + "Data", new XAttribute(Ss + "Type", TypeOf(c.Value.Value)), ToText(c.Value.Value))))))),
                new XElement(X + "WorksheetOptions", new XElement(X + "PageSetup",
                    new XElement(X + "Header", new XAttribute(X + "Data", "&L" + ws.PageSetup.LeftHeader + "&C" + ws.PageSetup.CenterHeader + "&R" + ws.PageSetup.RightHeader)),
                    new XElement(X + "Footer", new XAttribute(X + "Data", "&L" + ws.PageSetup.LeftFooter + "&C" + ws.PageSetup.CenterFooter + "&R" + ws.PageSetup.RightFooter)))))).ToList();
            return new XDocument(new XProcessingInstruction("mso-application", "progid=\"Excel.Sheet\""),
                new XElement(Ss + "Workbook", new XAttribute("xmlns", Ss.NamespaceName), new XAttribute(XNamespace.Xmlns + "ss", Ss.NamespaceName), new XAttribute(XNamespace.Xmlns + "x", X.NamespaceName),
                    new XElement(Ss + "Styles", styles.Select((k, i) => new XElement(Ss + "Style", new XAttribute(Ss + "ID", "s" + (i + 1)),
                        new XElement(Ss + "Font", Convert.ToBoolean(k.Item1 ?? false) ? new XAttribute(Ss + "Bold", 1) : null,
                            k.Item2 != null && !(k.Item2 is bool ub && !ub) && Convert.ToInt32(k.Item2) != -4142 ? new XAttribute(Ss + "Underline", "Single") : null,
                            k.Item3 != null ? new XAttribute(Ss + "Color", ColorText(Convert.ToInt32(k.Item3))) : null)))),
                    sheets));
        }

        internal static void Read(Workbook wb, XDocument doc)
        {
            var styles = doc.Descendants(Ss + "Style").ToDictionary(s => (string)s.Attribute(Ss + "ID"), s => s.Element(Ss + "Font"));
            foreach (var w in doc.Descendants(Ss + "Worksheet"))
            {
                var ws = new Worksheet(wb, (string)w.Attribute(Ss + "Name"));
                int row = 0;
                foreach (var col in w.Descendants(Ss + "Column"))
                    if ((int?)col.Attribute(Ss + "Index") is int ci && (double?)col.Attribute(Ss + "Width") is double cw) ws.ColumnWidths[ci] = cw;
                foreach (var r in w.Descendants(Ss + "Row"))
                {
                    row = (int?)r.Attribute(Ss + "Index") ?? row + 1;
                    int col = 0;
                    foreach (var c in r.Elements(Ss + "Cell"))
                    {
                        col = (int?)c.Attribute(Ss + "Index") ?? col + 1;
                        var cell = ws.CellAt(row, col, true);
                        var data = c.Element(Ss + "Data");
                        if (data != null) cell.Value = FromText((string)data.Attribute(Ss + "Type"), data.Value);
                        if ((string)c.Attribute(Ss + "StyleID") is string sid && styles.TryGetValue(sid, out var f) && f != null)
                        {
                            if ((string)f.Attribute(Ss + "Bold") == "1") cell.Bold = true;
                            if (f.Attribute(Ss + "Underline") != null) cell.Underline = 2;
                            if ((string)f.Attribute(Ss + "Color") is string color) cell.Color = ColorValue(color);
                        }
                    }
                }
                var ps = w.Descendants(X + "PageSetup").FirstOrDefault();
                var (lh, ch, rh) = Parts((string)ps?.Element(X + "Header")?.Attribute(X + "Data"));
                var (lf, cf, rf) = Parts((string)ps?.Element(X + "Footer")?.Attribute(X + "Data"));
                ws.PageSetup.LeftHeader = lh; ws.PageSetup.CenterHeader = ch; ws.PageSetup.RightHeader = rh;
                ws.PageSetup.LeftFooter = lf; ws.PageSetup.CenterFooter = cf; ws.PageSetup.RightFooter = rf;
                wb.Worksheets.Add(ws);
            }
        }

        // "&Lleft&Ccentre&Rright"; text before any section code is centred, as in Excel.
        private static (string, string, string) Parts(string data)
        {
            var p = new Dictionary<char, string> { ['L'] = "", ['C'] = "", ['R'] = "" };
            char at = 'C';
            foreach (var piece in Regex.Split(data ?? "", "(?=&[LCR])"))
            {
                var text = piece;
                if (text.Length >= 2 && text[0] == '&' && "LCR".IndexOf(text[1]) >= 0) { at = text[1]; text = text.Substring(2); }
                p[at] += text;
            }
            return (p['L'], p['C'], p['R']);
        }

        private static string TypeOf(object v) => v is DateTime ? "DateTime" : v is bool ? "Boolean" : v is string || !(v is IConvertible) ? "String" : "Number";
        private static string ToText(object v) => v is DateTime d ? d.ToString("yyyy-MM-ddTHH:mm:ss.fff") : v is bool b ? (b ? "1" : "0") : Convert.ToString(v, CultureInfo.InvariantCulture);
        private static object FromText(string type, string text)
        {
            switch (type)
            {
                case "Number": return double.Parse(text, CultureInfo.InvariantCulture);
                case "DateTime": return DateTime.Parse(text, CultureInfo.InvariantCulture);
                case "Boolean": return text == "1";
                default: return text;
            }
        }
        // Excel colours are 0xBBGGRR; the file holds #RRGGBB.
        private static string ColorText(int bgr) => "#" + (bgr & 0xFF).ToString("X2") + ((bgr >> 8) & 0xFF).ToString("X2") + ((bgr >> 16) & 0xFF).ToString("X2");
        private static int ColorValue(string rgb) { int v = Convert.ToInt32(rgb.TrimStart('#'), 16); return ((v & 0xFF) << 16) | (v & 0xFF00) | ((v >> 16) & 0xFF); }
    }
}

namespace Microsoft.Office.Interop
{
    /// <summary>Prints text lines on the default printer, for Excel's and Word's PrintOut.</summary>
    internal static class Printing
    {
        /// <summary>
        /// The lines are drawn in a fixed monospaced font within the PrintDocument's default
        /// margins; the sheets' PageSetup margins, headers, footers and orientation play no part,
        /// unlike Excel's PrintOut, which lays out each sheet by its page setup.
        /// </summary>
        internal static void Print(IList<string> lines)
        {
            var doc = new PrintDocument();
            int next = 0;
            using (var font = new Font(FontFamily.GenericMonospace, 10))
            {
                doc.PrintPage += (s, e) =>
                {
                    float y = e.MarginBounds.Top, h = font.GetHeight(e.Graphics);
                    while (next < lines.Count && y + h <= e.MarginBounds.Bottom) { e.Graphics.DrawString(lines[next++].Replace("\t", "  ").Replace("\f", ""), font, Brushes.Black, e.MarginBounds.Left, y); y += h; }
                    e.HasMorePages = next < lines.Count;
                };
                doc.Print();
            }
        }
    }
}
