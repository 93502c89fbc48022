// Stand-in for the TD.SandBar menu/toolbar library (not available from any registry): the members the project calls, on WinForms MenuStrip/ToolStrip/StatusStrip.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace TD.SandBar
{
    public enum ToolBarLayout { Horizontal }

    public class SandBarManager : Component
    {
        public SandBarManager() { }
        public SandBarManager(IContainer container) { if (container != null) container.Add(this); }
        public Form OwnerForm { get; set; }
    }

    /// <summary>Holds menu bars and toolbars along one edge of a form, stacked in the order they were added.</summary>
    public class ToolBarContainer : Panel
    {
        public ToolBarContainer() { Dock = DockStyle.Top; Height = 0; }
        public Guid Guid { get; set; }
        public SandBarManager Manager { get; set; }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            e.Control.BringToFront();
            e.Control.Dock = Dock == DockStyle.Left || Dock == DockStyle.Right ? DockStyle.Left : DockStyle.Top;
        }

        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            bool vertical = Dock == DockStyle.Left || Dock == DockStyle.Right;
            int extent = 0;
            foreach (Control c in Controls)
                if (c.Visible) extent += vertical ? c.Width : c.Height;
            if (vertical && Width != extent) Width = extent;
            else if (!vertical && Height != extent) Height = extent;
        }
    }

    public class ContainerBar : Control
    {
        public int DockLine { get; set; }
        public ToolBarLayout Flow { get; set; }
        public Guid Guid { get; set; }
    }

    public class ContainerBarClientPanel : Panel { }

    /// <summary>Base of all bar items; each item shows through one WinForms ToolStripItem and raises Activate when clicked.</summary>
    public abstract class ToolbarItemBase : Component
    {
        internal readonly ToolStripItem Strip;
        internal ToolbarItemBaseCollection Owner;
        private bool _visible = true, _beginGroup;

        protected ToolbarItemBase(ToolStripItem strip)
        {
            Strip = strip;
            Strip.Click += (s, e) => { if (RaisesActivate) OnActivate(EventArgs.Empty); };
        }

        internal virtual bool RaisesActivate { get { return true; } }

        public event EventHandler Activate;
        protected virtual void OnActivate(EventArgs e) { if (Activate != null) Activate(this, e); }

        public string Text { get { return Strip.Text; } set { Strip.Text = value; } }
        public string ToolTipText { get { return Strip.ToolTipText; } set { Strip.ToolTipText = value; } }
        private bool _enabled = true;
        public bool Enabled { get { return _enabled; } set { _enabled = value; Strip.Enabled = value; } }
        public int ImageIndex { get { return Strip.ImageIndex; } set { Strip.ImageIndex = value; } }

        public bool Visible
        {
            get { return _visible; }
            set { _visible = value; Strip.Available = value; if (Owner != null) Owner.Rebuild(); }
        }

        public bool BeginGroup
        {
            get { return _beginGroup; }
            set { _beginGroup = value; if (Owner != null) Owner.Rebuild(); }
        }

        public override string ToString() { return Text; }
    }

    public class ToolbarItemBaseCollection : IEnumerable
    {
        private readonly List<ToolbarItemBase> _items = new List<ToolbarItemBase>();
        private readonly Func<ToolStripItemCollection> _target;

        internal ToolbarItemBaseCollection(Func<ToolStripItemCollection> target) { _target = target; }

        public int Count { get { return _items.Count; } }
        public ToolbarItemBase this[int index] { get { return _items[index]; } }
        public void Add(ToolbarItemBase item) { Attach(item); _items.Add(item); Rebuild(); }
        public void AddRange(ToolbarItemBase[] items) { foreach (var i in items) { Attach(i); _items.Add(i); } Rebuild(); }
        public void Insert(int index, ToolbarItemBase item) { Attach(item); _items.Insert(index, item); Rebuild(); }
        public void Remove(ToolbarItemBase item) { _items.Remove(item); item.Owner = null; Rebuild(); }
        public void Clear() { foreach (var i in _items) i.Owner = null; _items.Clear(); Rebuild(); }
        public bool Contains(ToolbarItemBase item) { return _items.Contains(item); }
        public int IndexOf(ToolbarItemBase item) { return _items.IndexOf(item); }
        public IEnumerator GetEnumerator() { return _items.GetEnumerator(); }

        private void Attach(ToolbarItemBase item)
        {
            if (item.Owner != null && item.Owner != this) item.Owner.Remove(item);
            item.Owner = this;
        }

        internal void Rebuild()
        {
            var target = _target();
            target.Clear();
            bool anyShown = false;
            foreach (var item in _items)
            {
                if (item.BeginGroup && anyShown && item.Visible) target.Add(new ToolStripSeparator());
                target.Add(item.Strip);
                anyShown |= item.Visible;
            }
        }
    }

    /// <summary>An item that can hold sub-items (a menu); it raises Activate only when it has none.</summary>
    public abstract class MenuItemBase : ToolbarItemBase
    {
        private readonly ToolbarItemBaseCollection _items;
        private bool _checked;

        protected MenuItemBase() : this(new ToolStripMenuItem()) { }
        internal MenuItemBase(ToolStripMenuItem strip) : base(strip)
        {
            _items = new ToolbarItemBaseCollection(() => ((ToolStripMenuItem)Strip).DropDownItems);
            strip.DropDownOpening += (s, e) => ShareImages(strip);
        }

        internal override bool RaisesActivate { get { return _items.Count == 0; } }
        public ToolbarItemBaseCollection Items { get { return _items; } }
        public bool Checked { get { return _checked; } set { _checked = value; ((ToolStripMenuItem)Strip).Checked = value; } }

        internal static void ShareImages(ToolStripMenuItem strip)
        {
            ToolStrip root = strip.Owner;
            while (root is ToolStripDropDown && ((ToolStripDropDown)root).OwnerItem != null) root = ((ToolStripDropDown)root).OwnerItem.Owner;
            if (root != null && root.ImageList != null) strip.DropDown.ImageList = root.ImageList;
        }
    }

    public class MenuBarItem : MenuItemBase
    {
        public MenuBarItem() { }
        public MenuBarItem(string text) { Text = text; }
    }

    public class MenuButtonItem : MenuItemBase
    {
        public MenuButtonItem() { }
        public MenuButtonItem(string text) { Text = text; }
        public MenuButtonItem(string text, EventHandler activateHandler) { Text = text; Activate += activateHandler; }
    }

    /// <summary>A menu that is not shown on its bar but pops up over the controls given to MenuBar.SetSandBarMenu.</summary>
    public class ContextMenuBarItem : MenuItemBase
    {
        private readonly ToolbarItemBaseCollection _menuItems;
        internal readonly ContextMenuStrip Menu = new ContextMenuStrip();

        public ContextMenuBarItem()
        {
            Visible = false;
            _menuItems = new ToolbarItemBaseCollection(() => Menu.Items);
            Menu.Opening += (s, e) => { if (Strip.Owner != null) Menu.ImageList = Strip.Owner.ImageList; };
        }

        /// <summary>
        /// This hides the inherited Items, so code that holds this item as a MenuItemBase adds to
        /// the drop-down of the hidden bar item, not to the context menu that pops up.
        /// </summary>
        public new ToolbarItemBaseCollection Items { get { return _menuItems; } }
    }

    public class ButtonItem : ToolbarItemBase
    {
        public ButtonItem() : base(new ToolStripButton { DisplayStyle = ToolStripItemDisplayStyle.Image }) { }
        public ButtonItem(string text) : this() { Text = text; }
    }

    public class MenuBar : MenuStrip
    {
        private readonly ToolbarItemBaseCollection _items;
        public MenuBar() { _items = new ToolbarItemBaseCollection(() => base.Items); }
        /// <summary>
        /// This hides MenuStrip.Items. Code that reaches this bar through a MenuStrip or ToolStrip
        /// reference gets the WinForms collection instead, and the next Rebuild clears whatever was
        /// added there.
        /// </summary>
        public new ToolbarItemBaseCollection Items { get { return _items; } }
        public Guid Guid { get; set; }
        public Form OwnerForm { get; set; }

        public void SetSandBarMenu(Control control, ContextMenuBarItem menu)
        {
            control.ContextMenuStrip = menu == null ? null : menu.Menu;
        }
    }

    public class ToolBar : ToolStrip
    {
        private readonly ToolbarItemBaseCollection _items;
        public ToolBar() { _items = new ToolbarItemBaseCollection(() => base.Items); }
        /// <summary>
        /// As with MenuBar.Items, items added through a ToolStrip reference bypass this collection,
        /// and the next Rebuild removes them.
        /// </summary>
        public new ToolbarItemBaseCollection Items { get { return _items; } }
        public Guid Guid { get; set; }
        public int DockLine { get; set; }
        public bool DrawActionsButton { get; set; }
    }

    public class StatusBar : StatusStrip { }

    public class StatusBarItem : ToolStripStatusLabel
    {
        public StatusBarItem() { Spring = true; TextAlign = ContentAlignment.MiddleLeft; }
        public StatusBarItem(string text) : this() { Text = text; }
    }
}
