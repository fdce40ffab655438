// Stand-in for Janus.Windows.GridEX.GridEXPrintDocument: prints the visible columns and the rows of a grid, page by
// page, with page header and footer texts.
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Linq;

namespace Janus.Windows.GridEX
{
    public class GridEXPrintDocument : PrintDocument
    {
        private int nextRow;
        public GridEX GridEX { get; set; }
        public string PageHeaderLeft { get; set; } = "";
        public string PageHeaderCenter { get; set; } = "";
        public string PageHeaderRight { get; set; } = "";
        public string PageFooterLeft { get; set; } = "";
        public string PageFooterCenter { get; set; } = "";
        public string PageFooterRight { get; set; } = "";
        public GridEXFormatStyle PageHeaderFormatStyle { get; set; } = new GridEXFormatStyle();
        public GridEXFormatStyle PageFooterFormatStyle { get; set; } = new GridEXFormatStyle();
        public bool RepeatHeaders { get; set; } = true;
        public FitColumnsMode FitColumns { get; set; }
        /// <summary>Number of the page being printed, from 1.</summary>
        public int Page { get; private set; }
        public int TotalPages { get; private set; }

        private Font BaseFont => GridEX?.Font ?? SystemFonts.DefaultFont;
        private static Font StyleFont(GridEXFormatStyle s, Font b)
        {
            var f = s.Font ?? b;
            if (s.FontSize > 0) f = new Font(f.FontFamily, s.FontSize, f.Style);
            return s.FontBold == TriState.True ? new Font(f, f.Style | FontStyle.Bold) : f;
        }
        private float HeaderHeight(Graphics g) => g.MeasureString(PageHeaderLeft + "\n" + PageHeaderCenter + "\n" + PageHeaderRight, StyleFont(PageHeaderFormatStyle, BaseFont)).Height / 3f
            * Math.Max(1, new[] { PageHeaderLeft, PageHeaderCenter, PageHeaderRight }.Max(t => t.Split('\n').Length)) + 6;
        private float RowHeight(Graphics g) => BaseFont.GetHeight(g) + 4;

        /// <summary>Rows that fit on one page below the header, the column headings and above the footer.</summary>
        private int RowsPerPage(Graphics g, Rectangle m)
        {
            float h = m.Height - HeaderHeight(g) - (RepeatHeaders ? RowHeight(g) : 0) - StyleFont(PageFooterFormatStyle, BaseFont).GetHeight(g) - 6;
            return Math.Max(1, (int)(h / RowHeight(g)));
        }

        protected override void OnBeginPrint(PrintEventArgs e)
        {
            nextRow = 0; Page = 0;
            int rows = GridEX?.RowCount ?? 0;
            using (var bmp = new Bitmap(1, 1))
            using (var g = Graphics.FromImage(bmp))
            {
                var s = DefaultPageSettings;
                var m = new Rectangle(s.Margins.Left, s.Margins.Top,
                    (s.Landscape ? s.PaperSize.Height : s.PaperSize.Width) - s.Margins.Left - s.Margins.Right,
                    (s.Landscape ? s.PaperSize.Width : s.PaperSize.Height) - s.Margins.Top - s.Margins.Bottom);
                TotalPages = Math.Max(1, (rows + RowsPerPage(g, m) - 1) / RowsPerPage(g, m));
            }
            base.OnBeginPrint(e);
        }

        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            Page++;
            base.OnPrintPage(e); // callers set the page texts here
            var g = e.Graphics; var m = e.MarginBounds;
            var cols = GridEX == null ? new GridEXColumn[0] : GridEX.RootTable.Columns.Where(c => c.Visible).OrderBy(c => c.Position).ToArray();
            float total = cols.Sum(c => (float)c.Width);
            float scale = FitColumns != FitColumnsMode.NoFit && total > 0 ? m.Width / total : 1f;
            var hf = StyleFont(PageHeaderFormatStyle, BaseFont);
            float y = m.Top;
            DrawThree(g, PageHeaderLeft, PageHeaderCenter, PageHeaderRight, hf, m, y);
            y += HeaderHeight(g);
            float rh = RowHeight(g);
            var bold = new Font(BaseFont, FontStyle.Bold);
            if (RepeatHeaders || Page == 1)
            {
                float x = m.Left;
                foreach (var c in cols) { g.DrawString(c.Caption, bold, Brushes.Black, new RectangleF(x, y, c.Width * scale, rh)); x += c.Width * scale; }
                g.DrawLine(Pens.Black, m.Left, y + rh, m.Right, y + rh);
                y += rh;
            }
            int perPage = RowsPerPage(g, m);
            for (int n = 0; n < perPage && GridEX != null && nextRow < GridEX.RowCount; n++, nextRow++)
            {
                var row = GridEX.GetRow(nextRow);
                float x = m.Left;
                if (row.RowType == RowType.GroupHeader) g.DrawString(row.GroupCaption, bold, Brushes.Black, m.Left, y);
                else foreach (var c in cols) { g.DrawString(row.Cells[c].Text, BaseFont, Brushes.Black, new RectangleF(x, y, c.Width * scale, rh)); x += c.Width * scale; }
                y += rh;
            }
            var ff = StyleFont(PageFooterFormatStyle, BaseFont);
            DrawThree(g, PageFooterLeft, PageFooterCenter, PageFooterRight, ff, m, m.Bottom - ff.GetHeight(g));
            e.HasMorePages = GridEX != null && nextRow < GridEX.RowCount;
        }

        private static void DrawThree(Graphics g, string left, string center, string right, Font f, Rectangle m, float y)
        {
            var r = new RectangleF(m.Left, y, m.Width, m.Bottom - y);
            g.DrawString(left, f, Brushes.Black, r, new StringFormat { Alignment = StringAlignment.Near });
            g.DrawString(center, f, Brushes.Black, r, new StringFormat { Alignment = StringAlignment.Center });
            g.DrawString(right, f, Brushes.Black, r, new StringFormat { Alignment = StringAlignment.Far });
        }
    }
}
