// Stand-in for Janus.Windows.GridEX.GridEXPrintDocument: prints the visible columns and the rows of a grid, page by
// page, under a page header and over a page footer.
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
        public string PageHeaderCenter { get; set; } = "";
        public string PageFooterLeft { get; set; } = "";
        public string PageFooterCenter { get; set; } = "";
        public string PageFooterRight { get; set; } = "";
        public GridEXFormatStyle PageHeaderFormatStyle { get; } = new GridEXFormatStyle();
        public bool RepeatHeaders { get; set; }
        public FitColumnsMode FitColumns { get; set; }
        /// <summary>Number of the page being printed, from 1.</summary>
        public int Page { get; private set; }
        public int TotalPages { get; private set; }

        private Font BaseFont => GridEX?.Font ?? SystemFonts.DefaultFont;
        private float HeaderHeight(Graphics g) =>
            g.MeasureString(PageHeaderCenter.Length > 0 ? PageHeaderCenter : " ", PageHeaderFormatStyle.FontOver(BaseFont)).Height + 6;
        private float RowHeight(Graphics g) => BaseFont.GetHeight(g) + 4;

        /// <summary>Rows that fit on one page below the header and the column headings and above the footer.</summary>
        private int RowsPerPage(Graphics g, RectangleF m) =>
            Math.Max(1, (int)((m.Height - HeaderHeight(g) - (RepeatHeaders ? RowHeight(g) : 0) - RowHeight(g)) / RowHeight(g)));

        protected override void OnBeginPrint(PrintEventArgs e)
        {
            nextRow = 0; Page = 0;
            var s = DefaultPageSettings;
            var m = new RectangleF(0, 0, (s.Landscape ? s.PaperSize.Height : s.PaperSize.Width) - s.Margins.Left - s.Margins.Right,
                (s.Landscape ? s.PaperSize.Width : s.PaperSize.Height) - s.Margins.Top - s.Margins.Bottom);
            using (var bmp = new Bitmap(1, 1))
            using (var g = Graphics.FromImage(bmp))
            {
                int perPage = RowsPerPage(g, m);
                TotalPages = Math.Max(1, ((GridEX?.RowCount ?? 0) + perPage - 1) / perPage);
            }
            base.OnBeginPrint(e);
        }

        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            Page++;
            base.OnPrintPage(e); // the caller sets the page texts here
            var g = e.Graphics; var m = e.MarginBounds;
            var cols = GridEX == null ? new GridEXColumn[0] : GridEX.RootTable.Columns.Where(c => c.Visible).OrderBy(c => c.Position).ToArray();
            float total = cols.Sum(c => (float)c.Width);
            float scale = FitColumns != FitColumnsMode.NoFit && total > 0 ? m.Width / total : 1f;
            float y = m.Top, rh = RowHeight(g);
            var center = new StringFormat { Alignment = StringAlignment.Center };
            // All text is drawn in black with the grid's font, bold for headings and group rows.
            // Cell format styles, format conditions and images are not printed, unlike Janus,
            // which prints the grid with its formatting.
            g.DrawString(PageHeaderCenter, PageHeaderFormatStyle.FontOver(BaseFont), Brushes.Black, new RectangleF(m.Left, y, m.Width, HeaderHeight(g)), center);
            y += HeaderHeight(g);
            using (var bold = new Font(BaseFont, FontStyle.Bold))
            {
                if (RepeatHeaders || Page == 1)
                {
                    float x = m.Left;
                    foreach (var c in cols) { g.DrawString(c.Caption, bold, Brushes.Black, new RectangleF(x, y, c.Width * scale, rh)); x += c.Width * scale; }
                    g.DrawLine(Pens.Black, m.Left, y + rh, m.Right, y + rh);
                    y += rh;
                }
                for (int n = RowsPerPage(g, m); n > 0 && GridEX != null && nextRow < GridEX.RowCount; n--, nextRow++)
                {
                    var row = GridEX.GetRow(nextRow);
                    float x = m.Left;
                    if (row.RowType == RowType.GroupHeader) g.DrawString(row.GroupCaption, bold, Brushes.Black, m.Left, y);
                    else foreach (var c in cols) { g.DrawString(row.Cells[c].Text, BaseFont, Brushes.Black, new RectangleF(x, y, c.Width * scale, rh)); x += c.Width * scale; }
                    y += rh;
                }
            }
            var footer = new RectangleF(m.Left, m.Bottom - rh, m.Width, rh);
            g.DrawString(PageFooterLeft, BaseFont, Brushes.Black, footer, new StringFormat { Alignment = StringAlignment.Near });
            g.DrawString(PageFooterCenter, BaseFont, Brushes.Black, footer, center);
            g.DrawString(PageFooterRight, BaseFont, Brushes.Black, footer, new StringFormat { Alignment = StringAlignment.Far });
            e.HasMorePages = GridEX != null && nextRow < GridEX.RowCount;
        }
    }
}
