// Stands in for the ActiveX report viewer of the report engine, version 10
// (AxCrystalActiveXReportViewerLib10.AxCrystalActiveXReportViewer): a WinForms control; ViewReport
// shows the text of the report set as ReportSource (the report engine's Report renders itself as
// its text), a page of fifty lines at a time through ShowNextPage, at the zoom asked. The toolbar
// and group tree switches are kept as set.
using System.Drawing;
using System.Windows.Forms;

namespace AxCrystalActiveXReportViewerLib10
{
    public class AxCrystalActiveXReportViewer : UserControl
    {
        private const int PageLines = 50;
        private const float BaseSize = 8.25f;
        private readonly TextBox text = new TextBox
        {
            Multiline = true,
            ReadOnly = true,
            ScrollBars = ScrollBars.Both,
            WordWrap = false,
            Dock = DockStyle.Fill,
            Font = new Font(FontFamily.GenericMonospace, BaseSize)
        };
        private int page;

        public AxCrystalActiveXReportViewer() { Controls.Add(text); }

        public object ReportSource { get; set; }
        public bool IsBusy { get { return false; } }
        public bool DisplayGroupTree { get; set; }
        public bool DisplayToolbar { get; set; }
        public bool EnableAnimationCtrl { get; set; }
        public bool EnableCloseButton { get; set; }
        public bool EnableDrillDown { get; set; }
        public bool EnableExportButton { get; set; }
        public bool EnableGroupTree { get; set; }
        public bool EnableNavigationControls { get; set; }
        public bool EnablePopupMenu { get; set; }
        public bool EnablePrintButton { get; set; }
        public bool EnableProgressControl { get; set; }
        public bool EnableRefreshButton { get; set; }
        public bool EnableSearchControl { get; set; }
        public bool EnableSearchExpertButton { get; set; }
        public bool EnableStopButton { get; set; }
        public bool EnableToolbar { get; set; }
        public bool EnableZoomControl { get; set; }

        public void Zoom(int percent)
        {
            if (percent > 0) text.Font = new Font(FontFamily.GenericMonospace, BaseSize * percent / 100f);
        }

        public void ViewReport()
        {
            page = 0;
            text.Text = ReportSource == null ? "" : ReportSource.ToString();
        }

        public void ShowNextPage()
        {
            if (text.Lines.Length <= (page + 1) * PageLines) return;
            page++;
            text.SelectionStart = text.GetFirstCharIndexFromLine(page * PageLines);
            text.ScrollToCaret();
        }
    }
}
