// Stand-in for AxAcroPDFLib.AxAcroPDF, the Windows Forms wrapper (made by aximp) around the Adobe Reader ActiveX
// control of AcroPDF.dll. That control is Adobe's, Windows-only, and ActiveX can't be hosted under Mono, so it
// can't be had here. This is a plain control with only what DVS calls (the marking screens' designers and code):
// it keeps the PDF path given in src, takes OcxState (null included) and ISupportInitialize so the designers
// run, and shows no document.
using System.ComponentModel;
using System.Windows.Forms;

namespace AxAcroPDFLib
{
    public class AxAcroPDF : Control, ISupportInitialize
    {
        /// <summary>The path of the PDF file to show; null until one is given.</summary>
        public string src { get; set; }

        /// <summary>The ActiveX control's saved state from the designer's resources; kept, never read.</summary>
        public AxHost.State OcxState { get; set; }

        /// <summary>Nothing to do: this stand-in draws no toolbar.</summary>
        public void setShowToolbar(bool On) { }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
