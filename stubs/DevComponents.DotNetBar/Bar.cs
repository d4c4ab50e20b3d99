// Stands in for the bars and dock sites of the DotNetBar UI library (DevComponents.DotNetBar): a
// Bar is a WinForms ToolStrip (a MenuStrip for a menu bar) holding its items; a DockSite is the
// panel at one edge of the form that holds the bars docked there and takes their size.
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    public class Bar : Component
    {
        internal readonly ToolStrip Strip;
        internal DockSite DockedIn;
        internal int PaneWidth = 170;
        private bool visible = true;

        public Bar() : this(false) { }

        internal Bar(bool menuBar)
        {
            Strip = menuBar ? new MenuStrip() : new ToolStrip();
            Strip.GripStyle = ToolStripGripStyle.Hidden;
            Strip.Tag = this;
            Items = new SubItemsCollection(null);
            Items.Inserted = (i, item) => SubItemsCollection.Place(Strip.Items, Items, item);
            Items.Removed = item => Strip.Items.Remove(item.Host);
        }

        public string Name { get; set; } = "";
        public string Text { get { return Strip.Text; } set { Strip.Text = value; } }
        public SubItemsCollection Items { get; }

        public bool Visible
        {
            get { return visible; }
            set
            {
                visible = value;
                Strip.Visible = value;
                DockedIn?.Relayout();
            }
        }
    }

    public class DockSite : Panel
    {
        public byte BackgroundImageAlpha { get; set; } = 255;

        internal void AddBar(Bar bar)
        {
            bar.DockedIn = this;
            bool across = Dock == DockStyle.Top || Dock == DockStyle.Bottom;
            if (!across)
            {
                bar.Strip.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow;
                bar.Strip.Dock = DockStyle.Fill;
            }
            else bar.Strip.Dock = DockStyle.Top;
            Controls.Add(bar.Strip);
            // Docking runs from the last control to the first: the first bar of a site docks first.
            bar.Strip.BringToFront();
            Relayout();
        }

        /// <summary>Sizes the site to the bars shown in it (none shown: no room taken).</summary>
        internal void Relayout()
        {
            var shown = Controls.OfType<ToolStrip>().Select(s => (Bar)s.Tag).Where(b => b.Visible).ToList();
            if (Dock == DockStyle.Top || Dock == DockStyle.Bottom)
                Height = shown.Sum(b => b.Strip.PreferredSize.Height);
            else
                Width = shown.Count == 0 ? 0 : shown.Max(b => b.PaneWidth);
        }
    }
}
