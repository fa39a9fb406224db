// TEMPORARY shells so that the DVS build passes its declaration phase; the stubs issue replaces this file.
namespace AxAcroPDFLib { public class AxAcroPDF : System.Windows.Forms.Control, System.ComponentModel.ISupportInitialize { public void BeginInit() { } public void EndInit() { } } }
namespace Infragistics.Win.UltraWinGrid { public class UltraGrid : System.Windows.Forms.Control, System.ComponentModel.ISupportInitialize { public void BeginInit() { } public void EndInit() { } } }
namespace CrystalDecisions.Windows.Forms { public class CrystalReportViewer : System.Windows.Forms.Control { } }
namespace CrystalDecisions.CrystalReports.Engine { public class ReportDocument { } }
