// Stand-in for the TD.SandDock docking library (not available from any registry): the members the project calls, on plain WinForms controls.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;

namespace TD.SandDock
{
    public enum DockingManager { Whidbey }

    public enum DockLocation { Right, Document, Floating }

    /// <summary>Knows the owner form and the dock containers that name it as their manager.</summary>
    public class SandDockManager : Component
    {
        internal static readonly List<SandDockManager> All = new List<SandDockManager>();
        internal readonly List<DockContainer> Containers = new List<DockContainer>();

        public SandDockManager() { All.Add(this); }

        protected override void Dispose(bool disposing) { All.Remove(this); base.Dispose(disposing); }

        public DockingManager DockingManager { get; set; }
        public Form OwnerForm { get; set; }

        internal DockContainer ContainerAt(DockStyle side)
        {
            var c = Containers.FirstOrDefault(x => x.Dock == side && !x.IsDisposed);
            if (c == null && OwnerForm != null)
            {
                c = new DockContainer { Dock = side, Size = new Size(250, 250), Manager = this };
                OwnerForm.Controls.Add(c);
                c.SendToBack();
            }
            return c;
        }

        internal DocumentContainer DocumentArea()
        {
            return OwnerForm == null ? null : OwnerForm.Controls.OfType<DocumentContainer>().FirstOrDefault();
        }

        private IEnumerable<DockControl> AllDockControls()
        {
            var seen = new HashSet<DockControl>();
            var stack = new Stack<Control>();
            if (OwnerForm != null) stack.Push(OwnerForm);
            foreach (var f in DockControl.Floats) stack.Push(f);
            foreach (var c in Containers) stack.Push(c);
            while (stack.Count > 0)
            {
                var c = stack.Pop();
                foreach (Control child in c.Controls) stack.Push(child);
                var dc = c as DockControl;
                if (dc != null && seen.Add(dc)) yield return dc;
            }
            foreach (var c in Containers)
                if (c.LayoutSystem != null)
                    foreach (var dc in c.LayoutSystem.AllControls()) if (seen.Add(dc)) yield return dc;
        }

        /// <summary>Writes which dock windows are open, where, and the container sizes, as XML.</summary>
        public string GetLayout()
        {
            var root = new XElement("layout");
            foreach (var c in Containers.Where(x => x.Guid != Guid.Empty))
                root.Add(new XElement("container", new XAttribute("guid", c.Guid), new XAttribute("width", c.Width), new XAttribute("height", c.Height)));
            foreach (var dc in AllDockControls().Where(x => x.Guid != Guid.Empty))
            {
                var e = new XElement("window", new XAttribute("guid", dc.Guid), new XAttribute("open", dc.IsOpen), new XAttribute("floating", dc.IsFloating));
                var home = dc.Parent as DockContainer ?? dc.Home;
                if (home != null && home.Guid != Guid.Empty) e.Add(new XAttribute("container", home.Guid));
                var b = dc.FloatBounds;
                e.Add(new XAttribute("bounds", string.Format("{0},{1},{2},{3}", b.X, b.Y, b.Width, b.Height)));
                root.Add(e);
            }
            return root.ToString();
        }

        /// <summary>Puts back a layout written by GetLayout; windows and containers are matched by Guid.</summary>
        public void SetLayout(string layout)
        {
            var root = XElement.Parse(layout);
            foreach (var e in root.Elements("container"))
            {
                var c = Containers.FirstOrDefault(x => x.Guid == (Guid)e.Attribute("guid"));
                if (c != null) c.Size = new Size((int)e.Attribute("width"), (int)e.Attribute("height"));
            }
            var windows = AllDockControls().Where(x => x.Guid != Guid.Empty).ToList();
            foreach (var e in root.Elements("window"))
            {
                var dc = windows.FirstOrDefault(x => x.Guid == (Guid)e.Attribute("guid"));
                if (dc == null) continue;
                var b = ((string)e.Attribute("bounds")).Split(',').Select(int.Parse).ToArray();
                var bounds = new Rectangle(b[0], b[1], b[2], b[3]);
                var ca = e.Attribute("container");
                var home = ca == null ? null : Containers.FirstOrDefault(x => x.Guid == (Guid)ca);
                if (home != null) dc.Home = home;
                if (!(bool)e.Attribute("open")) dc.Close();
                else if ((bool)e.Attribute("floating")) { if (!dc.IsFloating) dc.Float(bounds); }
                else if (home != null && dc.Parent != home) dc.PerformDock(home.OwnGroup());
                else dc.Open();
            }
        }
    }

    public abstract class LayoutSystemBase
    {
        internal Size Size;
        internal DockContainer Container;
        protected LayoutSystemBase(int width, int height) { Size = new Size(width, height); }
        internal abstract IEnumerable<DockControl> AllControls();
        internal abstract IEnumerable<ControlLayoutSystem> Groups();
    }

    public class SplitLayoutSystem : LayoutSystemBase
    {
        internal readonly List<LayoutSystemBase> Children = new List<LayoutSystemBase>();
        public SplitLayoutSystem(int width, int height) : base(width, height) { }
        public SplitLayoutSystem(int width, int height, Orientation orientation, LayoutSystemBase[] children) : base(width, height)
        {
            Orientation = orientation;
            Children.AddRange(children);
        }
        /// <summary>
        /// Orientation is stored but never used in this stub. A container shows only its first tab
        /// group, because OwnGroup and the LayoutSystem setter both take the first group, so
        /// further child systems are never laid out. SandDock's split layout instead places its
        /// children side by side along the orientation.
        /// </summary>
        public Orientation Orientation { get; set; }
        internal override IEnumerable<DockControl> AllControls() { return Children.SelectMany(c => c.AllControls()); }
        internal override IEnumerable<ControlLayoutSystem> Groups() { return Children.SelectMany(c => c.Groups()); }
    }

    /// <summary>A group of dock windows shown as tabs of one container.</summary>
    public class ControlLayoutSystem : LayoutSystemBase
    {
        internal readonly List<DockControl> Controls = new List<DockControl>();
        internal DockControl Selected;
        public ControlLayoutSystem(int width, int height, DockControl[] controls, DockControl selectedControl) : base(width, height)
        {
            Controls.AddRange(controls);
            Selected = selectedControl;
        }
        internal override IEnumerable<DockControl> AllControls() { return Controls; }
        internal override IEnumerable<ControlLayoutSystem> Groups() { yield return this; }
    }

    public class DocumentLayoutSystem : ControlLayoutSystem
    {
        public DocumentLayoutSystem(int width, int height, DockControl[] controls, DockControl selectedControl)
            : base(width, height, controls, selectedControl) { }
    }

    /// <summary>
    /// A docked strip of the owner form holding dock windows as tabs: a caption with a close button on
    /// top, tabs below when more than one window is open, and a drag edge to resize.
    /// </summary>
    public class DockContainer : Control
    {
        protected const int CaptionHeight = 20, TabHeight = 22, Edge = 5;
        private LayoutSystemBase _layout;
        private SandDockManager _manager;
        private DockControl _active;
        private Point? _dragFrom;
        private Padding _insets;
        private readonly List<KeyValuePair<Rectangle, DockControl>> _tabs = new List<KeyValuePair<Rectangle, DockControl>>();

        public DockContainer()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint, true);
            BackColor = SystemColors.Control;
            Visible = false;
            UpdatePadding();
        }

        public Guid Guid { get; set; }

        public SandDockManager Manager
        {
            get { return _manager; }
            set
            {
                if (_manager != null) _manager.Containers.Remove(this);
                _manager = value;
                if (value != null && !value.Containers.Contains(this)) value.Containers.Add(this);
            }
        }

        public LayoutSystemBase LayoutSystem
        {
            get { return _layout; }
            set
            {
                _layout = value;
                if (value == null) return;
                value.Container = this;
                var groups = value.Groups().ToList();
                foreach (var g in groups)
                {
                    g.Container = this;
                    foreach (var dc in g.Controls) { dc.Group = g; dc.Home = this; }
                }
                var first = groups.FirstOrDefault();
                Size = first != null ? first.Size : value.Size;
                if (first != null && first.Selected != null && Controls.Contains(first.Selected)) ShowWindow(first.Selected);
            }
        }

        internal ControlLayoutSystem OwnGroup()
        {
            var g = _layout == null ? null : _layout.Groups().FirstOrDefault();
            if (g == null)
            {
                g = new ControlLayoutSystem(Width, Height, new DockControl[0], null) { Container = this };
                if (_layout == null) _layout = g;
                else if (_layout is SplitLayoutSystem) ((SplitLayoutSystem)_layout).Children.Add(g);
            }
            return g;
        }

        internal IEnumerable<DockControl> OpenWindows { get { return Controls.OfType<DockControl>(); } }

        internal DockControl ActiveWindow { get { return _active; } }

        internal void ShowWindow(DockControl dc)
        {
            _active = dc;
            foreach (var w in OpenWindows) w.Visible = w == dc;
            if (dc != null && OwnGroup().Controls.Contains(dc)) OwnGroup().Selected = dc;
            Invalidate();
        }

        protected virtual bool IsDocumentArea { get { return false; } }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            var dc = e.Control as DockControl;
            if (dc == null) return;
            dc.Dock = DockStyle.Fill;
            dc.Home = this;
            var g = dc.Group;
            if (g == null || g.Container != this)
            {
                if (g != null) g.Controls.Remove(dc);
                g = OwnGroup();
                if (!g.Controls.Contains(dc)) g.Controls.Add(dc);
                dc.Group = g;
            }
            if (_active == null || !Controls.Contains(_active) || (g.Selected == dc)) ShowWindow(dc);
            else dc.Visible = false;
            UpdatePadding();
            if (!IsDocumentArea) Visible = true;
        }

        protected override void OnControlRemoved(ControlEventArgs e)
        {
            base.OnControlRemoved(e);
            if (e.Control == _active) ShowWindow(OpenWindows.FirstOrDefault());
            UpdatePadding();
            if (!IsDocumentArea && !OpenWindows.Any()) Visible = false;
            Invalidate();
        }

        public override Rectangle DisplayRectangle
        {
            get
            {
                var r = ClientRectangle;
                return Rectangle.FromLTRB(r.Left + _insets.Left, r.Top + _insets.Top, Math.Max(r.Left + _insets.Left, r.Right - _insets.Right), Math.Max(r.Top + _insets.Top, r.Bottom - _insets.Bottom));
            }
        }

        protected override void OnDockChanged(EventArgs e) { base.OnDockChanged(e); UpdatePadding(); }

        internal void UpdatePadding()
        {
            int n = OpenWindows.Count();
            if (IsDocumentArea) { _insets = new Padding(0, n > 0 ? TabHeight : 0, 0, 0); PerformLayout(); Invalidate(); return; }
            var p = new Padding(0, CaptionHeight, 0, n > 1 ? TabHeight : 0);
            switch (Dock)
            {
                case DockStyle.Left: p.Right += Edge; break;
                case DockStyle.Right: p.Left += Edge; break;
                case DockStyle.Top: p.Bottom += Edge; break;
                case DockStyle.Bottom: p.Top += Edge; break;
            }
            _insets = p;
            PerformLayout();
            Invalidate();
        }

        private Rectangle CaptionRect
        {
            get
            {
                int top = Dock == DockStyle.Bottom ? Edge : 0;
                int left = Dock == DockStyle.Right ? Edge : 0;
                int right = Dock == DockStyle.Left ? Edge : 0;
                return IsDocumentArea ? new Rectangle(0, 0, Width, TabHeight) : new Rectangle(left, top, Width - left - right, CaptionHeight);
            }
        }

        private Rectangle CloseRect { get { var c = CaptionRect; return new Rectangle(c.Right - 18, c.Top + (c.Height - 14) / 2, 14, 14); } }

        private Rectangle EdgeRect
        {
            get
            {
                switch (Dock)
                {
                    case DockStyle.Left: return new Rectangle(Width - Edge, 0, Edge, Height);
                    case DockStyle.Right: return new Rectangle(0, 0, Edge, Height);
                    case DockStyle.Top: return new Rectangle(0, Height - Edge, Width, Edge);
                    case DockStyle.Bottom: return new Rectangle(0, 0, Width, Edge);
                }
                return Rectangle.Empty;
            }
        }

        private static string Caption(DockControl dc) { return string.IsNullOrEmpty(dc.TabText) ? dc.Name : dc.TabText; }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            _tabs.Clear();
            var windows = OpenWindows.ToList();
            if (IsDocumentArea)
            {
                if (windows.Count == 0) return;
                DrawTabs(g, windows, 2);
            }
            else if (_active != null)
            {
                var cap = CaptionRect;
                using (var b = new SolidBrush(Focused || ContainsFocus ? SystemColors.ActiveCaption : SystemColors.InactiveCaption))
                    g.FillRectangle(b, cap);
                TextRenderer.DrawText(g, Caption(_active), Font, new Rectangle(cap.X + 4, cap.Y, cap.Width - 26, cap.Height), SystemColors.ActiveCaptionText, TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.Left);
                if (windows.Count > 1)
                {
                    DrawTabs(g, windows, Height - _insets.Bottom);
                }
            }
            // Only a close box is drawn in this stub. There is no pin or position button, so a
            // window can't be collapsed to an auto-hide edge, unlike SandDock, where docked
            // windows can be collapsed that way.
            if (_active != null) DrawClose(g, CloseRect);
        }

        private void DrawTabs(Graphics g, List<DockControl> windows, int y)
        {
            var widths = windows.Select(w => TextRenderer.MeasureText(Caption(w), Font).Width + 12).ToList();
            int room = Width - (IsDocumentArea ? 26 : 4), total = widths.Sum() + widths.Count;
            int x = 2;
            for (int i = 0; i < windows.Count; i++)
            {
                int width = total > room ? Math.Max(24, room / windows.Count - 1) : widths[i];
                var r = new Rectangle(x, y, width, TabHeight - 2);
                g.FillRectangle(windows[i] == _active ? SystemBrushes.Window : SystemBrushes.ControlLight, r);
                g.DrawRectangle(SystemPens.ControlDark, r);
                TextRenderer.DrawText(g, Caption(windows[i]), Font, r, SystemColors.ControlText, TextFormatFlags.VerticalCenter | TextFormatFlags.HorizontalCenter | TextFormatFlags.EndEllipsis);
                _tabs.Add(new KeyValuePair<Rectangle, DockControl>(r, windows[i]));
                x += width + 1;
            }
        }

        private static void DrawClose(Graphics g, Rectangle r)
        {
            g.DrawLine(SystemPens.ControlText, r.Left + 3, r.Top + 3, r.Right - 3, r.Bottom - 3);
            g.DrawLine(SystemPens.ControlText, r.Right - 3, r.Top + 3, r.Left + 3, r.Bottom - 3);
        }

        /// <summary>
        /// A press on the caption starts no drag in this stub: only the close box, the tabs and the
        /// resize edge react. A window can't be dragged by the mouse to another side or torn off to
        /// float, as it can in SandDock.
        /// </summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.Button != MouseButtons.Left) return;
            if (_active != null && CloseRect.Contains(e.Location)) { _active.Close(); return; }
            foreach (var t in _tabs) if (t.Key.Contains(e.Location)) { t.Value.Activate(); return; }
            if (EdgeRect.Contains(e.Location)) _dragFrom = e.Location;
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            bool horizontal = Dock == DockStyle.Left || Dock == DockStyle.Right;
            Cursor = _dragFrom != null || EdgeRect.Contains(e.Location) ? (horizontal ? Cursors.VSplit : Cursors.HSplit) : Cursors.Default;
            if (_dragFrom == null) return;
            int dx = e.X - _dragFrom.Value.X, dy = e.Y - _dragFrom.Value.Y;
            switch (Dock)
            {
                case DockStyle.Left: Width = Math.Max(40, Width + dx); _dragFrom = new Point(e.X, e.Y); break;
                case DockStyle.Right: Width = Math.Max(40, Width - dx); break;
                case DockStyle.Top: Height = Math.Max(40, Height + dy); _dragFrom = new Point(e.X, e.Y); break;
                case DockStyle.Bottom: Height = Math.Max(40, Height - dy); break;
            }
        }

        protected override void OnMouseUp(MouseEventArgs e) { base.OnMouseUp(e); _dragFrom = null; }

        protected override void OnEnter(EventArgs e) { base.OnEnter(e); Invalidate(); }

        protected override void OnLeave(EventArgs e) { base.OnLeave(e); Invalidate(); }
    }

    /// <summary>The tabbed document area: every open window is a tab along the top.</summary>
    public class DocumentContainer : DockContainer
    {
        public DocumentContainer() { Dock = DockStyle.Fill; Visible = true; UpdatePadding(); }

        protected override bool IsDocumentArea { get { return true; } }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            var form = Parent as Form;
            if (form == null || !form.IsMdiContainer) return;
            BeginInvoke((Action)(() =>
            {
                form.SuspendLayout();
                SendToBack();
                BringToFront();
                form.ResumeLayout();
            }));
        }

        public DockControl[] Documents { get { return OpenWindows.ToArray(); } }

        public void AddDocument(DockControl control)
        {
            if (control.IsFloating) control.LeaveFloat();
            Controls.Add(control);
            ShowWindow(control);
        }
    }

    /// <summary>A dock window: sits as a tab in a container, floats in its own window, or is closed (kept, not disposed).</summary>
    public class DockControl : UserControl
    {
        internal static readonly List<Form> Floats = new List<Form>();
        private string _tabText;
        private Form _float;
        internal DockContainer Home;
        internal ControlLayoutSystem Group;
        internal Rectangle FloatBounds;

        public DockControl() { }

        public DockControl(Control control, string text) : this()
        {
            control.Dock = DockStyle.Fill;
            Controls.Add(control);
            Text = text;
        }

        public event CancelEventHandler Closing;
        public event EventHandler Closed;

        public Guid Guid { get; set; }
        /// <summary>
        /// TabImage is kept but never drawn in this stub, unlike SandDock, which shows it on the
        /// window's tab.
        /// </summary>
        public Image TabImage { get; set; }

        public string TabText
        {
            get { return string.IsNullOrEmpty(_tabText) ? Text : _tabText; }
            set { _tabText = value; if (Parent != null) Parent.Invalidate(); }
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            if (_float != null) _float.Text = TabText;
            if (Parent != null) Parent.Invalidate();
        }

        public bool IsOpen { get { return Parent is DockContainer || (_float != null && _float.Visible && Parent == _float); } }

        public bool IsFloating { get { return _float != null && Parent == _float; } }

        public ControlLayoutSystem LayoutSystem
        {
            get
            {
                if (Group == null || Group.Container == null)
                {
                    var c = Parent as DockContainer ?? Home;
                    if (c != null) { Group = c.OwnGroup(); if (!Group.Controls.Contains(this)) Group.Controls.Add(this); }
                }
                return Group;
            }
        }

        private SandDockManager Manager
        {
            get
            {
                var c = Parent as DockContainer ?? Home;
                while (c != null && c.Manager == null) c = c.Parent as DockContainer ?? (c.Parent is DockControl ? ((DockControl)c.Parent).Parent as DockContainer : null);
                if (c != null) return c.Manager;
                var form = FindForm();
                return SandDockManager.All.FirstOrDefault(m => m.OwnerForm != null && m.OwnerForm == form);
            }
        }

        public void Open()
        {
            if (IsOpen) { Activate(); return; }
            if (_float != null && Parent == _float) { _float.Show(); Activate(); return; }
            var home = Home;
            if (home == null || home.IsDisposed)
            {
                var m = Manager;
                home = m == null ? null : (DockContainer)m.DocumentArea() ?? m.ContainerAt(DockStyle.Right);
            }
            if (home == null) return;
            if (home is DocumentContainer) ((DocumentContainer)home).AddDocument(this); else home.Controls.Add(this);
            Activate();
        }

        public void Open(DockLocation location)
        {
            if (IsOpen) { Activate(); return; }
            var m = Manager;
            switch (location)
            {
                case DockLocation.Floating:
                    Float(FloatBounds);
                    break;
                case DockLocation.Document:
                    var doc = m == null ? null : m.DocumentArea();
                    if (doc == null) { Open(); return; }
                    doc.AddDocument(this);
                    break;
                case DockLocation.Right:
                    var right = m == null ? null : m.ContainerAt(DockStyle.Right);
                    if (right == null) { Open(); return; }
                    right.Controls.Add(this);
                    break;
            }
            Activate();
        }

        public void Activate()
        {
            if (!IsOpen) { Open(); return; }
            var c = Parent as DockContainer;
            if (c != null)
            {
                c.ShowWindow(this);
                c.Visible = true;
                var outer = c.Parent as DockControl;
                if (outer != null && outer != this) outer.Activate();
            }
            else if (_float != null) { _float.Show(); _float.Activate(); }
            Visible = true;
            Select();
        }

        public void Close()
        {
            if (!IsOpen) return;
            var e = new CancelEventArgs();
            if (Closing != null) Closing(this, e);
            if (e.Cancel) return;
            if (IsFloating) { FloatBounds = _float.Bounds; _float.Hide(); }
            else if (Parent != null) Parent.Controls.Remove(this);
            if (Closed != null) Closed(this, EventArgs.Empty);
        }

        public void Float(Rectangle bounds)
        {
            var owner = Manager != null && Manager.OwnerForm != null ? Manager.OwnerForm : FindForm();
            if (_float == null || _float.IsDisposed)
            {
                _float = new Form { FormBorderStyle = FormBorderStyle.SizableToolWindow, ShowInTaskbar = false, StartPosition = FormStartPosition.Manual };
                _float.FormClosing += (s, e) =>
                {
                    if (e.CloseReason != CloseReason.UserClosing || Parent != _float) return;
                    e.Cancel = true;
                    Close();
                };
                Floats.Add(_float);
            }
            if (bounds.Width <= 0 || bounds.Height <= 0)
            {
                var size = Width > 100 && Height > 100 ? Size : new Size(400, 450);
                var o = owner != null ? owner.Bounds : Screen.PrimaryScreen.WorkingArea;
                bounds = new Rectangle(o.X + (o.Width - size.Width) / 2, o.Y + (o.Height - size.Height) / 2, size.Width, size.Height + 24);
            }
            if (Parent != null && Parent != _float) Parent.Controls.Remove(this);
            _float.Text = TabText;
            _float.Bounds = bounds;
            FloatBounds = bounds;
            if (owner != null && owner != _float && _float.Owner != owner) _float.Owner = owner;
            if (Parent != _float) { Dock = DockStyle.Fill; _float.Controls.Add(this); }
            Visible = true;
            _float.Show();
        }

        internal void LeaveFloat()
        {
            if (_float == null || Parent != _float) return;
            FloatBounds = _float.Bounds;
            _float.Controls.Remove(this);
            _float.Hide();
        }

        public void PerformDock(LayoutSystemBase layoutSystem)
        {
            var target = layoutSystem == null ? null : layoutSystem.Container;
            if (target == null) return;
            if (Parent != target)
            {
                LeaveFloat();
                if (Parent != null) Parent.Controls.Remove(this);
                var g = layoutSystem as ControlLayoutSystem ?? target.OwnGroup();
                if (Group != null && Group != g) Group.Controls.Remove(this);
                Group = g;
                if (!g.Controls.Contains(this)) g.Controls.Add(this);
                target.Controls.Add(this);
            }
            Activate();
        }
    }
}
