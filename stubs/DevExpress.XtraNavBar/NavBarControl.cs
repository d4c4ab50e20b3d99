// Stands in for the navigation bar of the XtraNavBar UI library (DevExpress.XtraNavBar, with the
// DevExpress.Utils styles it takes): NavBarControl, NavBarGroup, NavBarItem, NavBarItemLink and
// LinkClicked. The bar is a WinForms panel listing each group's header button and, under an
// expanded group, a button for each of its item links (large image over caption); a click on a
// link raises its item's LinkClicked.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    public enum HorzAlignment { Default, Near, Center, Far }
    public enum VertAlignment { Default, Top, Center, Bottom }

    public class ViewStyleEx
    {
        /// <summary>
        /// Only font, fore colour and back colour are kept, and ApplyStyle uses only the first two;
        /// the library's style also keeps the name, alignment, background image, second colour and
        /// gradient given here.
        /// </summary>
        public ViewStyleEx(string name, string parentName, Font font, string backImageName, bool useFont, bool useForeColor,
            bool useBackColor, HorzAlignment hAlignment, VertAlignment vAlignment, Image backImage, Color backColor,
            Color foreColor, Color backColor2, LinearGradientMode gradientMode)
        {
            Font = font;
            ForeColor = foreColor;
            BackColor = backColor;
        }

        public Font Font { get; }
        public Color ForeColor { get; }
        public Color BackColor { get; }
    }

    public class StyleCollection : Dictionary<string, ViewStyleEx>
    {
        public void AddReplace(string name, ViewStyleEx style) { this[name] = style; }
    }
}

namespace DevExpress.XtraNavBar.ViewInfo
{
    /// <summary>The look the bar is drawn in; the stand-in has one look.</summary>
    public class XP2ViewInfoRegistrator { }
}

namespace DevExpress.XtraNavBar
{
    using DevExpress.Utils;

    public enum NavBarGroupStyle { Default, LargeIconsText, SmallIconsText }

    public delegate void NavBarLinkEventHandler(object sender, NavBarLinkEventArgs e);

    public class NavBarLinkEventArgs : EventArgs
    {
        public NavBarLinkEventArgs(NavBarItemLink link) { Link = link; }
        public NavBarItemLink Link { get; }
    }

    public class NavBarItem : Component
    {
        internal readonly List<Button> Shown = new List<Button>();
        private string caption = "";
        private bool enabled = true;

        public string Name { get; set; } = "";
        public Image LargeImage { get; set; }

        public string Caption
        {
            get { return caption; }
            set { caption = value ?? ""; foreach (Button b in Shown) b.Text = caption; }
        }

        public bool Enabled
        {
            get { return enabled; }
            set { enabled = value; foreach (Button b in Shown) b.Enabled = value; }
        }

        public event NavBarLinkEventHandler LinkClicked;

        internal void OnLinkClicked(NavBarItemLink link)
        {
            LinkClicked?.Invoke(this, new NavBarLinkEventArgs(link));
        }
    }

    public class NavBarItemLink
    {
        public NavBarItemLink(NavBarItem item) { Item = item; }
        public NavBarItem Item { get; }
        public string Caption { get { return Item.Caption; } }
    }

    public class NavBarItemLinkCollection : Collection<NavBarItemLink>
    {
        public void AddRange(NavBarItemLink[] links) { foreach (NavBarItemLink l in links) Add(l); }
    }

    public class NavBarGroup : Component
    {
        private bool expanded;
        internal NavBarControl NavBar;

        public string Name { get; set; } = "";
        public string Caption { get; set; } = "";
        public Image LargeImage { get; set; }
        /// <summary>
        /// Stored but never read in this stub: ShowGroups draws every link's large image above its
        /// caption for any style, where the library shows small icons for SmallIconsText.
        /// </summary>
        public NavBarGroupStyle GroupStyle { get; set; }
        public NavBarItemLinkCollection ItemLinks { get; } = new NavBarItemLinkCollection();

        public bool Expanded
        {
            get { return expanded; }
            set { expanded = value; NavBar?.ShowGroups(); }
        }
    }

    public class NavBarGroupCollection : Collection<NavBarGroup>
    {
        private readonly NavBarControl owner;
        internal NavBarGroupCollection(NavBarControl owner) { this.owner = owner; }
        public void AddRange(NavBarGroup[] groups) { foreach (NavBarGroup g in groups) Add(g); }

        protected override void InsertItem(int index, NavBarGroup item)
        {
            base.InsertItem(index, item);
            item.NavBar = owner;
        }
    }

    public class NavBarItemCollection : Collection<NavBarItem>
    {
        public void AddRange(NavBarItem[] items) { foreach (NavBarItem i in items) Add(i); }
    }

    public class NavBarControl : Panel, ISupportInitialize
    {
        private readonly FlowLayoutPanel list = new FlowLayoutPanel
        {
            Dock = DockStyle.Fill,
            FlowDirection = FlowDirection.TopDown,
            WrapContents = false,
            AutoScroll = true
        };
        private bool initializing;

        public NavBarControl()
        {
            Groups = new NavBarGroupCollection(this);
            Controls.Add(list);
        }

        public NavBarGroupCollection Groups { get; }
        public NavBarItemCollection Items { get; } = new NavBarItemCollection();
        public StyleCollection Styles { get; } = new StyleCollection();
        public NavBarGroup ActiveGroup { get; set; }
        /// <summary>
        /// Stored only; in this stub the bar has one look, while the library's View chooses how the
        /// bar is painted.
        /// </summary>
        public object View { get; set; }

        public void BeginInit() { initializing = true; }

        public void EndInit()
        {
            initializing = false;
            ShowGroups();
        }

        internal void ShowGroups()
        {
            if (initializing) return;
            list.SuspendLayout();
            foreach (NavBarItem item in Items) item.Shown.Clear();
            foreach (Control c in list.Controls) c.Dispose();
            list.Controls.Clear();
            int width = Math.Max(40, ClientSize.Width - SystemInformation.VerticalScrollBarWidth - 6);
            foreach (NavBarGroup group in Groups)
            {
                var header = new Button { Text = group.Caption, Width = width, Height = 24, FlatStyle = FlatStyle.Flat };
                ApplyStyle(header, "GroupHeader");
                header.Click += (s, e) => group.Expanded = !group.Expanded;
                list.Controls.Add(header);
                if (!group.Expanded) continue;
                foreach (NavBarItemLink link in group.ItemLinks)
                {
                    NavBarItemLink shownLink = link;
                    var button = new Button
                    {
                        Text = link.Caption,
                        Image = link.Item.LargeImage,
                        TextImageRelation = TextImageRelation.ImageAboveText,
                        Enabled = link.Item.Enabled,
                        FlatStyle = FlatStyle.Flat,
                        Width = width,
                        Height = link.Item.LargeImage == null ? 28 : link.Item.LargeImage.Height + 28
                    };
                    button.FlatAppearance.BorderSize = 0;
                    ApplyStyle(button, "Item");
                    button.Click += (s, e) => shownLink.Item.OnLinkClicked(shownLink);
                    link.Item.Shown.Add(button);
                    list.Controls.Add(button);
                }
            }
            list.ResumeLayout();
        }

        private void ApplyStyle(Control control, string name)
        {
            ViewStyleEx style;
            if (!Styles.TryGetValue(name, out style)) return;
            if (style.Font != null) control.Font = style.Font;
            if (!style.ForeColor.IsEmpty) control.ForeColor = style.ForeColor;
        }

        protected override void OnSizeChanged(EventArgs e)
        {
            base.OnSizeChanged(e);
            int width = Math.Max(40, ClientSize.Width - SystemInformation.VerticalScrollBarWidth - 6);
            foreach (Control c in list.Controls) c.Width = width;
        }
    }
}
