// Stands in for the navigation pane of the DotNetBar UI library (DevComponents.DotNetBar):
// NavigationPane, NavigationPanePanel, its title PanelEx and the ItemStyle/ColorEx style objects
// the designer code fills. The pane shows its buttons in a strip at its foot; checking a button
// (a click, or Checked set by code) shows the panel whose ParentItem it is and puts its text in
// the title.
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    public class ColorEx
    {
        public eColorSchemePart ColorSchemePart { get; set; }
        public Color Color { get; set; } = Color.Empty;
    }

    public class ItemStyle
    {
        public ColorEx BackColor1 { get; } = new ColorEx();
        public ColorEx BackColor2 { get; } = new ColorEx();
        public ColorEx BorderColor { get; } = new ColorEx();
        public ColorEx ForeColor { get; } = new ColorEx();
        public eBorderType Border { get; set; }
        public int GradientAngle { get; set; }
        public int MarginLeft { get; set; }
        public StringAlignment Alignment { get; set; }
        public eBackgroundImagePosition BackgroundImagePosition { get; set; }
    }

    /// <summary>A panel that shows its text, as the pane's title.</summary>
    public class PanelEx : Label
    {
        public PanelEx()
        {
            TextAlign = ContentAlignment.MiddleLeft;
            BorderStyle = BorderStyle.FixedSingle;
        }

        public ItemStyle Style { get; } = new ItemStyle();
    }

    public class NavigationPanePanel : Panel
    {
        private ButtonItem parentItem;

        public ItemStyle Style { get; } = new ItemStyle();

        public ButtonItem ParentItem
        {
            get { return parentItem; }
            set
            {
                parentItem = value;
                (Parent as NavigationPane)?.ShowChecked();
            }
        }
    }

    public class NavigationPane : Panel
    {
        private readonly ToolStrip buttons = new ToolStrip
        {
            Dock = DockStyle.Bottom,
            LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow,
            GripStyle = ToolStripGripStyle.Hidden,
            AutoSize = false,
            Height = 115
        };

        public NavigationPane()
        {
            Items = new SubItemsCollection(null);
            Items.Inserted = (i, item) =>
            {
                SubItemsCollection.Place(buttons.Items, Items, item);
                var button = item as ButtonItem;
                if (button != null) button.CheckedChanged += (s, e) => ShowChecked();
                ShowChecked();
            };
            Items.Removed = item => buttons.Items.Remove(item.Host);
            Controls.Add(buttons);
        }

        public SubItemsCollection Items { get; }
        public PanelEx TitlePanel { get; } = new PanelEx();
        public int ItemPaddingTop { get; set; }
        public int ItemPaddingBottom { get; set; }

        public int NavigationBarHeight
        {
            get { return buttons.Height; }
            set { buttons.Height = value; }
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            // The button strip docks first (it is last in the list), then the title, then the panels.
            buttons.SendToBack();
            ShowChecked();
        }

        internal void ShowChecked()
        {
            ButtonItem current = Items.OfType<ButtonItem>().FirstOrDefault(b => b.Checked);
            foreach (NavigationPanePanel panel in Controls.OfType<NavigationPanePanel>())
                panel.Visible = current != null && panel.ParentItem == current;
            if (current != null && current.Text.Length > 0) TitlePanel.Text = current.Text;
        }
    }
}
