// Stand-in for SAP Crystal Reports for Visual Studio (CrystalDecisions.CrystalReports.Engine.ReportDocument and
// CrystalDecisions.Windows.Forms.CrystalReportViewer). That runtime is commercial, isn't served on NuGet and needs
// a native Windows engine, so it can't be had here, and .rpt files can't be rendered. This file holds only what
// DVS calls (FrmSummaryReport): the report document keeps its data source and its parameter values, and the viewer
// shows them plainly: the parameter values above the data source's rows.
using System.Collections.Specialized;
using System.Data;
using System.Windows.Forms;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument
    {
        internal DataTable DataSource;
        internal readonly OrderedDictionary ParameterValues =
            new OrderedDictionary(System.StringComparer.OrdinalIgnoreCase);

        /// <summary>Takes the report file; a newly loaded report has no data and no parameter values yet.</summary>
        public void Load(string filename)
        {
            DataSource = null;
            ParameterValues.Clear();
        }

        public void SetDataSource(DataTable dataTable) { DataSource = dataTable; }

        public void SetParameterValue(string name, object val) { ParameterValues[name] = val; }
    }
}

namespace CrystalDecisions.Windows.Forms
{
    using CrystalDecisions.CrystalReports.Engine;

    public class CrystalReportViewer : UserControl
    {
        private readonly Label parameters = new Label { Dock = DockStyle.Top, AutoSize = true };
        private readonly DataGridView rows = new DataGridView
        {
            Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
            RowHeadersVisible = false
        };
        private object reportSource;

        public CrystalReportViewer()
        {
            Controls.Add(rows);
            Controls.Add(parameters);
        }

        public int ActiveViewIndex { get; set; }
        public bool DisplayGroupTree { get; set; }
        public string SelectionFormula { get; set; }
        public string ViewTimeSelectionFormula { get; set; }

        /// <summary>The report to show (a ReportDocument), or null for none.</summary>
        public object ReportSource
        {
            get { return reportSource; }
            set
            {
                reportSource = value;
                var report = value as ReportDocument;
                var lines = new System.Text.StringBuilder();
                if (report != null)
                    foreach (System.Collections.DictionaryEntry p in report.ParameterValues)
                        lines.AppendLine(p.Key + ": " + p.Value);
                parameters.Text = lines.ToString();
                rows.DataSource = report == null ? null : report.DataSource;
            }
        }
    }
}
