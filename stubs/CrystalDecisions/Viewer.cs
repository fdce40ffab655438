// Stand-in for the Crystal Reports Windows Forms viewer (CrystalDecisions.Windows.Forms.CrystalReportViewer).
// With no report layout to draw, it shows each table of the report's data source in a grid, one tab a table.
using System;
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;

namespace CrystalDecisions.Windows.Forms
{
    public class ExceptionEventArgs : EventArgs
    {
        public ExceptionEventArgs(Exception exception) { Exception = exception; }
        public Exception Exception { get; }
        public bool Handled { get; set; }
    }

    public delegate void ExceptionEventHandler(object source, ExceptionEventArgs e);

    public class CrystalReportViewer : UserControl
    {
        private readonly TabControl tabs = new TabControl { Dock = DockStyle.Fill };
        private object reportSource;
        private int zoom = 100;

        public CrystalReportViewer() { Controls.Add(tabs); }

        public event ExceptionEventHandler HandleException;

        public int ActiveViewIndex { get; set; }
        public bool DisplayGroupTree { get; set; }
        public bool ShowGroupTreeButton { get; set; }
        public bool ShowExportButton { get; set; }
        public bool ShowRefreshButton { get; set; }

        /// <summary>The report shown: a ReportDocument, whose tables fill the tabs.</summary>
        public object ReportSource
        {
            get => reportSource;
            set
            {
                reportSource = value;
                tabs.TabPages.Clear();
                if (value == null) return;
                if (!(value is ReportDocument report))
                {
                    var args = new ExceptionEventArgs(new EngineException("Invalid report source.", 4096));
                    HandleException?.Invoke(this, args);
                    if (!args.Handled) throw args.Exception;
                    return;
                }
                foreach (var table in report.Tables)
                {
                    var grid = new DataGridView { Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, DataSource = table };
                    var page = new TabPage(table.TableName);
                    page.Controls.Add(grid);
                    tabs.TabPages.Add(page);
                }
                Zoom(zoom);
            }
        }

        /// <summary>Sets the grids' font to the given percentage of the control's font.</summary>
        public void Zoom(int zoomLevel)
        {
            zoom = zoomLevel;
            foreach (TabPage p in tabs.TabPages)
                foreach (Control c in p.Controls) c.Font = new System.Drawing.Font(Font.FontFamily, Font.Size * zoomLevel / 100f);
        }
    }
}
