// Stands in for the ActiveX report viewer of the report engine, version 9 (AxCRVIEWER9Lib.AxCRViewer9):
// a WinForms control the form places and configures (OcxState); ViewReport shows the text of the
// report set as ReportSource (the report engine's Report renders itself as its text), a page of
// fifty lines at a time through ShowNextPage.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace AxCRVIEWER9Lib
{
    public class AxCRViewer9 : UserControl, ISupportInitialize
    {
        private const int PageLines = 50;
        private readonly TextBox text = new TextBox
        {
            Multiline = true,
            ReadOnly = true,
            ScrollBars = ScrollBars.Both,
            WordWrap = false,
            Dock = DockStyle.Fill,
            Font = new Font(FontFamily.GenericMonospace, 8.25f)
        };
        private int page;

        public AxCRViewer9() { Controls.Add(text); }

        public AxHost.State OcxState { get; set; }
        public void BeginInit() { }
        public void EndInit() { }

        public object ReportSource { get; set; }
        public bool IsBusy { get { return false; } }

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
