// Stands in for the Balloon (alert window) of the DotNetBar UI library (DevComponents.DotNetBar): a
// borderless top-most form that draws its caption at the top and, with AutoClose, closes itself
// after AutoCloseTimeOut seconds.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    public class Balloon : Form
    {
        private readonly Timer closeTimer = new Timer();

        public Balloon()
        {
            FormBorderStyle = FormBorderStyle.None;
            StartPosition = FormStartPosition.Manual;
            ShowInTaskbar = false;
            TopMost = true;
            closeTimer.Tick += (s, e) => { closeTimer.Stop(); Close(); };
        }

        public Color BackColor2 { get; set; }
        public Font CaptionFont { get; set; } = new Font("Tahoma", 8.25f, FontStyle.Bold);
        public Image CaptionImage { get; set; }
        public string CaptionText { get; set; } = "";
        public eBallonStyle Style { get; set; }
        public bool AutoClose { get; set; }
        public int AutoCloseTimeOut { get; set; }
        /// <summary>
        /// AlertAnimation and AlertAnimationDuration are kept but never read in this stub, so the
        /// window appears at once, where the library slides an alert in.
        /// </summary>
        public eAlertAnimation AlertAnimation { get; set; }
        public int AlertAnimationDuration { get; set; }

        public void Show(bool focus)
        {
            Show();
            if (focus) Activate();
            if (AutoClose && AutoCloseTimeOut > 0)
            {
                closeTimer.Interval = AutoCloseTimeOut * 1000;
                closeTimer.Start();
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int left = 4;
            if (CaptionImage != null)
            {
                e.Graphics.DrawImage(CaptionImage, 4, 4, 16, 16);
                left = 24;
            }
            TextRenderer.DrawText(e.Graphics, CaptionText, CaptionFont, new Point(left, 6), ForeColor);
            ControlPaint.DrawBorder(e.Graphics, ClientRectangle, ForeColor, ButtonBorderStyle.Solid);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) closeTimer.Dispose();
            base.Dispose(disposing);
        }
    }
}
