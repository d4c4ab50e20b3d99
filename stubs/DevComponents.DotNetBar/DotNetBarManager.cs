// Stands in for the DotNetBarManager of the DotNetBar UI library (DevComponents.DotNetBar): it
// builds a form's menus, toolbars and context menus from the definition file the form names
// (DefinitionName), docks the bars into the form's dock sites, finds items by name and raises
// ItemClick with the clicked item as sender.
//
// Definition file: plain XML, looked for beside the form's program, then in the program's folder.
//   <dotnetbar>
//     <bar name="..." text="..." dock="top|bottom|left|right" menubar="true" width="170" visible="false">
//       items...
//     </bar>
//     <contextmenu name="...">items...</contextmenu>      (ContextMenus.Item(name), SetContextMenuEx)
//   </dotnetbar>
// Items: <button>, <label>, <progress>, <textbox>, each with the attributes name, text and,
// where wanted, enabled="false", visible="false", checked="true", begingroup="true" (a separator
// before it), optiongroup="..."; a <button> holding items opens them as its menu. A click on an
// item holding no items raises ItemClick.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;

namespace DevComponents.DotNetBar
{
    public class DotNetBarManager : Component
    {
        private readonly List<Bar> bars = new List<Bar>();
        private Form parentForm;
        private bool loaded;

        public DotNetBarManager() { }
        public DotNetBarManager(IContainer container) { container?.Add(this); }

        public List<eShortcut> AutoDispatchShortcuts { get; } = new List<eShortcut>();
        public DockSite TopDockSite { get; set; }
        public DockSite BottomDockSite { get; set; }
        public DockSite LeftDockSite { get; set; }
        public DockSite RightDockSite { get; set; }
        public string DefinitionName { get; set; } = "";
        public bool ShowCustomizeContextMenu { get; set; } = true;
        public eDotNetBarStyle Style { get; set; }

        public Form ParentForm
        {
            get { return parentForm; }
            set
            {
                if (parentForm != null) parentForm.Load -= ParentForm_Load;
                parentForm = value;
                if (parentForm != null) parentForm.Load += ParentForm_Load;
            }
        }

        private readonly SubItemsCollection contextMenus = new SubItemsCollection(null);

        public SubItemsCollection ContextMenus
        {
            get { EnsureLoaded(); return contextMenus; }
        }

        public event EventHandler ItemClick;
        public event EventHandler ItemAdded;

        internal void OnItemClick(BaseItem item)
        {
            ItemClick?.Invoke(item, EventArgs.Empty);
        }

        private void ParentForm_Load(object sender, EventArgs e)
        {
            EnsureLoaded();
        }

        public BaseItem GetItem(string ItemName)
        {
            return GetItem(ItemName, true);
        }

        public BaseItem GetItem(string ItemName, bool FullSearch)
        {
            EnsureLoaded();
            return AllItems().FirstOrDefault(i => string.Equals(i.Name, ItemName, StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>The bar that holds an item, at any depth of its menus.</summary>
        public Bar GetItemBar(BaseItem item)
        {
            EnsureLoaded();
            while (item?.Parent != null) item = item.Parent;
            return bars.FirstOrDefault(b => b.Items.Contains(item));
        }

        /// <summary>Opens the named context menu when the control is clicked with the right button.</summary>
        public void SetContextMenuEx(Control control, string menuName)
        {
            control.MouseUp += (s, e) =>
            {
                if (e.Button != MouseButtons.Right) return;
                ButtonItem menu = ContextMenus[menuName] as ButtonItem;
                menu?.PopupMenu(Control.MousePosition);
            };
        }

        private IEnumerable<BaseItem> AllItems()
        {
            var pending = new Stack<BaseItem>(bars.SelectMany(b => b.Items).Concat(contextMenus).Reverse());
            while (pending.Count > 0)
            {
                BaseItem item = pending.Pop();
                yield return item;
                foreach (BaseItem sub in item.SubItems.Reverse()) pending.Push(sub);
            }
        }

        private void EnsureLoaded()
        {
            if (loaded || string.IsNullOrEmpty(DefinitionName)) return;
            loaded = true;
            XElement root = XDocument.Load(FindDefinition()).Root;
            foreach (XElement e in root.Elements())
            {
                if (e.Name.LocalName == "contextmenu")
                {
                    var menu = new ButtonItem(Attr(e, "name", ""), Attr(e, "text", ""));
                    menu.Manager = this;
                    contextMenus.Add(menu);
                    AddItems(menu.SubItems, e);
                    continue;
                }
                var bar = new Bar(Attr(e, "menubar", "false") == "true") { Name = Attr(e, "name", ""), Text = Attr(e, "text", "") };
                bar.PaneWidth = int.Parse(Attr(e, "width", "170"));
                AddItems(bar.Items, e);
                bars.Add(bar);
                DockSite site;
                switch (Attr(e, "dock", "top"))
                {
                    case "bottom": site = BottomDockSite; break;
                    case "left": site = LeftDockSite; break;
                    case "right": site = RightDockSite; break;
                    default: site = TopDockSite; break;
                }
                site?.AddBar(bar);
                bar.Visible = Attr(e, "visible", "true") != "false";
            }
        }

        private string FindDefinition()
        {
            var folders = new List<string>();
            if (parentForm != null) folders.Add(Path.GetDirectoryName(parentForm.GetType().Assembly.Location));
            folders.Add(AppDomain.CurrentDomain.BaseDirectory);
            folders.Add(Application.StartupPath);
            foreach (string folder in folders)
            {
                string path = Path.Combine(folder ?? "", DefinitionName);
                if (File.Exists(path)) return path;
            }
            throw new FileNotFoundException("The bar definition file was not found.", DefinitionName);
        }

        private void AddItems(SubItemsCollection items, XElement parent)
        {
            foreach (XElement e in parent.Elements())
            {
                BaseItem item;
                switch (e.Name.LocalName)
                {
                    case "label": item = new LabelItem(); break;
                    case "progress": item = new ProgressBarItem(); break;
                    case "textbox": item = new TextBoxItem(); break;
                    default:
                        var button = new ButtonItem();
                        button.Checked = Attr(e, "checked", "false") == "true";
                        button.OptionGroup = Attr(e, "optiongroup", "");
                        item = button;
                        break;
                }
                item.Name = Attr(e, "name", "");
                item.Text = Attr(e, "text", "");
                item.BeginGroup = Attr(e, "begingroup", "false") == "true";
                item.Manager = this;
                items.Add(item);
                item.Enabled = Attr(e, "enabled", "true") != "false";
                item.Visible = Attr(e, "visible", "true") != "false";
                AddItems(item.SubItems, e);
                ItemAdded?.Invoke(item, EventArgs.Empty);
            }
        }

        private static string Attr(XElement e, string name, string otherwise)
        {
            return (string)e.Attribute(name) ?? otherwise;
        }
    }
}
