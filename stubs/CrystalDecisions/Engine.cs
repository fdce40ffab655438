// Stand-in for the Crystal Reports engine (CrystalDecisions.CrystalReports.Engine, CrystalDecisions.Shared,
// CrystalDecisions.ReportSource). The report definitions (.rpt) are not here, so no layout is drawn: a report
// keeps the data source it is given and its sections, and exports or prints the rows of its tables as plain
// text pages (a PDF for PortableDocFormat). Only the members the program calls are here.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using CrystalDecisions.Shared;

namespace CrystalDecisions.Shared
{
    /// <summary>
    /// The library's enum has many more formats, such as Excel and WordForWindows; this one has
    /// only PDF, and ExportToDisk writes a PDF whatever value it is given.
    /// </summary>
    public enum ExportFormatType { PortableDocFormat = 5 }
    public enum ExportDestinationType { DiskFile = 1 }

    public class ExportOptions
    {
        public ExportFormatType ExportFormatType { get; set; }
        public ExportDestinationType ExportDestinationType { get; set; }
    }

    public interface IParameterField { }
}

namespace CrystalDecisions.ReportSource
{
    using CrystalDecisions.CrystalReports.Engine;

    public class RequestContext { }

    public static class CachedReportConstants
    {
        public static readonly TimeSpan DEFAULT_TIMEOUT = TimeSpan.FromHours(6);
    }

    public interface ICachedReport
    {
        bool IsCacheable { get; set; }
        bool ShareDBLogonInfo { get; set; }
        TimeSpan CacheTimeOut { get; set; }
        ReportDocument CreateReport();
        string GetCustomizedCacheKey(RequestContext request);
    }
}

namespace CrystalDecisions.CrystalReports.Engine
{
    public class EngineException : Exception
    {
        public EngineException(string message, int errorID) : base(message) { ErrorID = errorID; }
        public int ErrorID { get; }
    }
    public class LogOnException : EngineException { public LogOnException(string m) : base(m, 6144) { } }
    public class DataSourceException : EngineException { public DataSourceException(string m) : base(m, 5888) { } }
    public class PrintException : EngineException { public PrintException(string m) : base(m, 4864) { } }

    public class Section { }

    /// <summary>A list that makes an entry the first time an index is asked for: the layout that would say how
    /// many there are is missing.</summary>
    public class GrowingList<T> where T : new()
    {
        private readonly List<T> items = new List<T>();
        /// <summary>
        /// Any non-negative index is filled with new entries up to that index, so no index is out
        /// of range here, unlike the library's collections, which hold only what the report
        /// defines; a negative index still throws from List.
        /// </summary>
        public T this[int index] { get { while (items.Count <= index) items.Add(new T()); return items[index]; } }
    }

    public class ReportDefinition
    {
        public GrowingList<Section> Sections { get; } = new GrowingList<Section>();
    }

    public class ParameterFieldDefinition : IParameterField { }

    public class DataDefinition
    {
        public GrowingList<ParameterFieldDefinition> ParameterFields { get; } = new GrowingList<ParameterFieldDefinition>();
    }

    public class ReportDocument : Component
    {
        /// <summary>The tables of the data source given to SetDataSource, in order.</summary>
        internal readonly List<DataTable> Tables = new List<DataTable>();
        internal string FileName = "";
        public ExportOptions ExportOptions { get; } = new ExportOptions();
        public ReportDefinition ReportDefinition { get; } = new ReportDefinition();
        public DataDefinition DataDefinition { get; } = new DataDefinition();

        /// <summary>Takes the report file's name; the layout in it is not read.</summary>
        public void Load(string filename) { FileName = filename; }

        /// <summary>Lets go of the loaded report and its data.</summary>
        public void Close() { Tables.Clear(); FileName = ""; }

        public void SetDataSource(object dataSet)
        {
            Tables.Clear();
            if (dataSet is DataSet ds) Tables.AddRange(ds.Tables.Cast<DataTable>());
            else if (dataSet is DataTable dt) Tables.Add(dt);
            else if (dataSet is DataView dv) Tables.Add(dv.ToTable());
            else throw new DataSourceException("Invalid data source type.");
        }

        internal string Title => Path.GetFileNameWithoutExtension(FileName.Replace('\\', '/')) is var n && n != "" ? n : GetType().Name;

        /// <summary>The report as text lines: its name, then for each table its name, column names and rows.</summary>
        internal IEnumerable<string> TextLines()
        {
            yield return Title;
            foreach (var t in Tables)
            {
                yield return "";
                yield return t.TableName;
                yield return string.Join("\t", t.Columns.Cast<DataColumn>().Select(c => c.ColumnName));
                foreach (DataRow r in t.Rows)
                    if (r.RowState != DataRowState.Deleted)
                        yield return string.Join("\t", r.ItemArray.Select(v => Convert.ToString(v, CultureInfo.CurrentCulture)));
            }
        }

        /// <summary>
        /// The format argument is ignored: every export is a PDF of the text lines, where the
        /// library writes the format it is asked for.
        /// </summary>
        public void ExportToDisk(ExportFormatType formatType, string fileName)
        {
            try { File.WriteAllBytes(fileName, Pdf.Write(TextLines().ToList())); }
            catch (IOException ex) { throw new EngineException("Error in File " + fileName + ": " + ex.Message, 4097); }
            catch (UnauthorizedAccessException ex) { throw new EngineException("Error in File " + fileName + ": " + ex.Message, 4097); }
        }

        /// <summary>Prints the text lines on the default printer; pages from startPageN to endPageN (0 and 0: all).</summary>
        public void PrintToPrinter(int nCopies, bool collated, int startPageN, int endPageN)
        {
            var lines = TextLines().ToList();
            var doc = new PrintDocument();
            doc.PrinterSettings.Copies = (short)nCopies;
            doc.PrinterSettings.Collate = collated;
            if (startPageN > 0) { doc.PrinterSettings.PrintRange = PrintRange.SomePages; doc.PrinterSettings.FromPage = startPageN; doc.PrinterSettings.ToPage = endPageN; }
            int next = 0;
            using (var font = new Font(FontFamily.GenericMonospace, 9))
            {
                doc.PrintPage += (s, e) =>
                {
                    float y = e.MarginBounds.Top, h = font.GetHeight(e.Graphics);
                    while (next < lines.Count && y + h <= e.MarginBounds.Bottom) { e.Graphics.DrawString(lines[next++].Replace("\t", "  "), font, Brushes.Black, e.MarginBounds.Left, y); y += h; }
                    e.HasMorePages = next < lines.Count;
                };
                try { doc.Print(); }
                catch (Exception ex) when (!(ex is EngineException)) { throw new PrintException("Printing failed: " + ex.Message); }
            }
        }
    }

    public class ReportClass : ReportDocument
    {
        /// <summary>
        /// Nothing reads this here, so a report class is never loaded from the embedded report it
        /// names, as the library's ReportClass is; with no file loaded, Title falls back to the
        /// class's name.
        /// </summary>
        public virtual string ResourceName { get; set; }
    }

    /// <summary>Writes text lines as a plain PDF: Courier 9 pt, 70 lines to an A4 page.</summary>
    internal static class Pdf
    {
        internal static byte[] Write(IList<string> lines)
        {
            const int perPage = 70;
            var pages = new List<IList<string>>();
            for (int i = 0; i < Math.Max(lines.Count, 1); i += perPage) pages.Add(lines.Skip(i).Take(perPage).ToList());
            var objects = new List<string> { "<< /Type /Catalog /Pages 2 0 R >>", null, "<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>" };
            var kids = new List<int>();
            foreach (var page in pages)
            {
                var content = new StringBuilder("BT /F1 9 Tf 11 TL 36 806 Td\n");
                foreach (var l in page) content.Append('(').Append(Escape(l.Replace("\t", "  "))).Append(") '\n");
                content.Append("ET");
                objects.Add("<< /Length " + Latin1.GetByteCount(content.ToString()) + " >>\nstream\n" + content + "\nendstream");
                objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " + objects.Count + " 0 R >>");
                kids.Add(objects.Count);
            }
            objects[1] = "<< /Type /Pages /Kids [" + string.Join(" ", kids.Select(k => k + " 0 R")) + "] /Count " + kids.Count + " >>";

            var ms = new MemoryStream();
            void Put(string s) { var b = Latin1.GetBytes(s); ms.Write(b, 0, b.Length); }
            Put("%PDF-1.4\n");
            var offsets = new List<long>();
            for (int i = 0; i < objects.Count; i++) { offsets.Add(ms.Position); Put((i + 1) + " 0 obj\n" + objects[i] + "\nendobj\n"); }
            long xref = ms.Position;
            Put("xref\n0 " + (objects.Count + 1) + "\n0000000000 65535 f \n");
            foreach (var o in offsets) Put(o.ToString("D10") + " 00000 n \n");
            Put("trailer\n<< /Size " + (objects.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            return ms.ToArray();
        }

        private static readonly Encoding Latin1 = Encoding.GetEncoding("iso-8859-1");
        private static string Escape(string s) => s.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)").Replace("\r", "").Replace("\n", " ");
    }
}
