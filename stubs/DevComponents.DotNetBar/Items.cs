// Stands in for the items of the DotNetBar UI library (DevComponents.DotNetBar): BaseItem,
// ButtonItem, LabelItem, ProgressBarItem, TextBoxItem and their SubItems collection. Each item is
// shown through a WinForms ToolStrip item, so what the code sets (text, checked, enabled, visible,
// value) shows on screen; a click raises the item's Click and its manager's ItemClick.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    public abstract class BaseItem : Component
    {
        internal readonly ToolStripItem Host;
        internal DotNetBarManager Manager;
        internal bool BeginGroup;
        private string text = "";
        private bool visible = true;

        protected BaseItem(ToolStripItem host)
        {
            Host = host;
            Host.Tag = this;
            SubItems = new SubItemsCollection(this);
            Host.Click += (s, e) => OnClick();
        }

        public string Name { get; set; } = "";
        public BaseItem Parent { get; internal set; }
        internal SubItemsCollection Owner { get; set; }
        public SubItemsCollection SubItems { get; }
        public bool Displayed { get; set; }

        public virtual string Text
        {
            get { return text; }
            set { text = value ?? ""; Host.Text = text; }
        }

        public bool Visible
        {
            get { return visible; }
            set { visible = value; Host.Available = value; }
        }

        public bool Enabled
        {
            get { return Host.Enabled; }
            set { Host.Enabled = value; }
        }

        public event EventHandler Click;

        internal virtual void InsertHost(int index, BaseItem item) { }
        internal virtual void RemoveHost(BaseItem item) { }

        protected virtual void OnClick()
        {
            Click?.Invoke(this, EventArgs.Empty);
            if (SubItems.Count == 0 && Manager != null) Manager.OnItemClick(this);
        }
    }

    /// <summary>The items of a bar, a menu or a navigation pane, found by index or by name.</summary>
    public class SubItemsCollection : Collection<BaseItem>
    {
        private readonly BaseItem parent;
        internal Action<int, BaseItem> Inserted;
        internal Action<BaseItem> Removed;

        internal SubItemsCollection(BaseItem parent)
        {
            this.parent = parent;
            if (parent != null)
            {
                Inserted = parent.InsertHost;
                Removed = parent.RemoveHost;
            }
        }

        public BaseItem this[string name]
        {
            get { return this.FirstOrDefault(i => string.Equals(i.Name, name, StringComparison.OrdinalIgnoreCase)); }
        }

        public void AddRange(BaseItem[] items)
        {
            foreach (BaseItem item in items) Add(item);
        }

        protected override void InsertItem(int index, BaseItem item)
        {
            base.InsertItem(index, item);
            item.Parent = parent;
            item.Owner = this;
            Inserted?.Invoke(index, item);
        }

        protected override void RemoveItem(int index)
        {
            BaseItem item = this[index];
            base.RemoveItem(index);
            item.Parent = null;
            item.Owner = null;
            Removed?.Invoke(item);
        }

        /// <summary>Puts an item's host into a ToolStrip item list at the place of the item.</summary>
        internal static void Place(ToolStripItemCollection hosts, SubItemsCollection items, BaseItem item)
        {
            int at = 0;
            foreach (BaseItem before in items)
            {
                if (before == item) break;
                at = hosts.IndexOf(before.Host) + 1;
            }
            if (item.BeginGroup && at > 0) hosts.Insert(at++, new ToolStripSeparator());
            hosts.Insert(at, item.Host);
        }
    }

    public class ButtonItem : BaseItem
    {
        private ToolStripMenuItem MenuHost { get { return (ToolStripMenuItem)Host; } }

        public ButtonItem() : base(new ToolStripMenuItem()) { }

        public ButtonItem(string name, string text) : this()
        {
            Name = name;
            Text = text;
        }

        internal event EventHandler CheckedChanged;

        public bool Checked
        {
            get { return MenuHost.Checked; }
            set
            {
                if (MenuHost.Checked == value) return;
                MenuHost.Checked = value;
                CheckedChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public Image Image
        {
            get { return Host.Image; }
            set { Host.Image = value; }
        }

        /// <summary>
        /// ButtonStyle is stored but never read in this stub, so the button shows whatever text and
        /// image it holds; in the library it chooses between text only and image with text.
        /// </summary>
        public eButtonStyle ButtonStyle { get; set; }
        /// <summary>
        /// Stored only; in this stub the button is drawn the same whatever style is set.
        /// </summary>
        public eDotNetBarStyle Style { get; set; }

        /// <summary>Buttons of one option group beside each other: a click checks this one and
        /// unchecks the others.</summary>
        public string OptionGroup { get; set; } = "";

        /// <summary>Shows the button's sub items as a popup menu at a screen point.</summary>
        public void PopupMenu(Point p)
        {
            MenuHost.DropDown.Show(p);
        }

        internal override void InsertHost(int index, BaseItem item)
        {
            SubItemsCollection.Place(MenuHost.DropDownItems, SubItems, item);
        }

        internal override void RemoveHost(BaseItem item)
        {
            MenuHost.DropDownItems.Remove(item.Host);
        }

        protected override void OnClick()
        {
            if (OptionGroup.Length > 0)
            {
                if (Owner != null)
                    foreach (ButtonItem other in Owner.OfType<ButtonItem>())
                        if (other != this && other.OptionGroup == OptionGroup) other.Checked = false;
                Checked = true;
            }
            base.OnClick();
        }
    }

    public class LabelItem : BaseItem
    {
        public LabelItem() : base(new ToolStripLabel()) { }
    }

    public class ProgressBarItem : BaseItem
    {
        public ProgressBarItem() : base(new ToolStripProgressBar { Minimum = 0, Maximum = 100 }) { }

        public int Value
        {
            get { return ((ToolStripProgressBar)Host).Value; }
            set
            {
                ToolStripProgressBar bar = (ToolStripProgressBar)Host;
                bar.Value = Math.Max(bar.Minimum, Math.Min(bar.Maximum, value));
            }
        }
    }

    public delegate void TextBoxItemChangeEventHandler(object sender);

    public class TextBoxItem : BaseItem
    {
        public TextBoxItem() : base(new ToolStripTextBox())
        {
            Host.TextChanged += (s, e) => InputTextChanged?.Invoke(this);
        }

        /// <summary>The text typed into the box (Text is the item's caption).</summary>
        public string ControlText
        {
            get { return ((ToolStripTextBox)Host).TextBox.Text; }
            set { ((ToolStripTextBox)Host).TextBox.Text = value ?? ""; }
        }

        public override string Text { get; set; } = "";

        public event TextBoxItemChangeEventHandler InputTextChanged;
    }

    /// <summary>A tab's caption and colour; the forms keep it as a component only.</summary>
    public class TabItem : Component
    {
        public TabItem() { }
        public TabItem(IContainer container) { container?.Add(this); }
        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public eTabItemColor PredefinedColor { get; set; }
    }
}
