// Stand-in for Crystal Reports' CrystalDecisions.Windows.Forms viewer (not served by any
// registry): shows each table of the report's data source, one tab a table, in a grid.
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;

namespace CrystalDecisions.Windows.Forms
{
    public class CrystalReportViewer : UserControl
    {
        private readonly TabControl tabs = new TabControl();
        private object reportSource;

        public CrystalReportViewer()
        {
            tabs.Dock = DockStyle.Fill;
            Controls.Add(tabs);
        }

        /// <summary>Kept for the callers; there is no group tree beside the rows.</summary>
        public bool DisplayGroupTree { get; set; }

        public object ReportSource
        {
            get { return reportSource; }
            set
            {
                reportSource = value;
                tabs.TabPages.Clear();
                var report = value as ReportDocument;
                if (report == null)
                    return;
                foreach (var table in report.DataTables())
                {
                    var page = new TabPage(table.TableName);
                    page.Controls.Add(new DataGridView
                    {
                        Dock = DockStyle.Fill,
                        ReadOnly = true,
                        AllowUserToAddRows = false,
                        DataSource = table
                    });
                    tabs.TabPages.Add(page);
                }
            }
        }
    }
}
