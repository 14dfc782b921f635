// Stands in for the ribbon control library used by the designer's main window (Ribbon, RibbonTab,
// RibbonPanel, RibbonButton, ... in namespace System.Windows.Forms). The ribbon paints its quick access
// row and its tab strip, switches the active tab on click, and lays out the active tab's panels as
// ordinary child controls (buttons, text boxes, labels).
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;

namespace System.Windows.Forms
{
    public enum RibbonArrowDirection { Up, Down, Left, Right }

    public enum RibbonElementSizeMode { Compact, Medium, Large }

    /// <summary>
    /// Only Normal exists here; the library also has drop-down and split styles, which decide how a
    /// click opens DropDownItems.
    /// </summary>
    public enum RibbonButtonStyle { Normal }

    /// <summary>
    /// The library's ribbon draws its buttons and panels itself through its renderer instead of
    /// hosting them as child controls, as this one does.
    /// </summary>
    public class Ribbon : Control
    {
        internal const int QuickAccessHeight = 26;
        internal const int TabStripHeight = 22;
        internal const int CaptionHeight = 16;

        private readonly RibbonTabCollection _tabs;
        private readonly RibbonQuickAccessToolbar _quickAccess;
        private readonly RibbonOrbDropDown _orbDropDown = new RibbonOrbDropDown();
        private readonly RibbonProfessionalRenderer _renderer;
        private readonly ToolTip _toolTip = new ToolTip();
        private RibbonTab _activeTab;
        private Image _orbImage;
        private int _tabSpacing = 6;
        private bool _rebuildPending;
        private int _builtHeight;

        public Ribbon()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint, true);
            _tabs = new RibbonTabCollection(this);
            _quickAccess = new RibbonQuickAccessToolbar(this);
            _renderer = new RibbonProfessionalRenderer(this);
            Size = new Size(200, 138);
        }

        public RibbonTabCollection Tabs
        {
            get { return _tabs; }
        }

        // Kept only; the ribbon always shows its panels.
        public bool Minimized { get; set; }

        public int TabSpacing
        {
            get { return _tabSpacing; }
            set { _tabSpacing = value; Invalidate(); }
        }

        public Image OrbImage
        {
            get { return _orbImage; }
            set { _orbImage = value; Invalidate(); }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RibbonOrbDropDown OrbDropDown
        {
            get { return _orbDropDown; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RibbonQuickAccessToolbar QuickAcessToolbar
        {
            get { return _quickAccess; }
        }

        public RibbonRenderer Renderer
        {
            get { return _renderer; }
        }

        // Setting the active tab raises ActiveChanged on the tab that loses it and on the tab that gets it.
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public RibbonTab ActiveTab
        {
            get { return _activeTab; }
            set
            {
                if (value == _activeTab) return;
                RibbonTab old = _activeTab;
                _activeTab = value;
                RequestRebuild();
                Invalidate();
                if (old != null) old.OnActiveChanged(EventArgs.Empty);
                if (value != null) value.OnActiveChanged(EventArgs.Empty);
            }
        }

        // Activates the tab after the active one (the first tab when none is active).
        public void ActivateNextTab()
        {
            int i = _activeTab == null ? -1 : _tabs.IndexOf(_activeTab);
            if (i + 1 < _tabs.Count) ActiveTab = _tabs[i + 1];
        }

        internal RibbonProfesionalRendererColorTable ColorTable
        {
            get { return _renderer.ColorTable; }
        }

        // A tab joins the ribbon: the first tab of a ribbon without an active tab becomes active.
        internal void TabAdded(RibbonTab tab)
        {
            tab.Owner = this;
            Invalidate();
            if (_activeTab == null) ActiveTab = tab;
        }

        // The active tab leaving the ribbon leaves the ribbon without an active tab.
        internal void TabRemoved(RibbonTab tab)
        {
            Invalidate();
            if (tab == _activeTab) ActiveTab = null;
        }

        // Without a handle nothing is on show yet: OnHandleCreated builds the controls.
        internal void RequestRebuild()
        {
            if (!IsHandleCreated || _rebuildPending) return;
            _rebuildPending = true;
            // Deferred, so a button whose Click changes the ribbon is not removed while it is being clicked.
            BeginInvoke(new MethodInvoker(Rebuild));
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            Rebuild();
        }

        // Rebuilds the child controls: the quick access buttons and the active tab's panels.
        private void Rebuild()
        {
            _rebuildPending = false;
            if (IsDisposed) return;
            _builtHeight = Height;
            SuspendLayout();
            Control[] old = new Control[Controls.Count];
            Controls.CopyTo(old, 0);
            Controls.Clear();
            foreach (Control c in old) c.Dispose();
            ClearViews(_quickAccess.Items);
            foreach (RibbonTab t in _tabs)
                foreach (RibbonPanel p in t.Panels)
                {
                    p.View = null;
                    ClearViews(p.Items);
                }

            int x = _orbImage != null ? QuickAccessHeight + 4 : 4;
            foreach (RibbonItem item in _quickAccess.Items)
            {
                Control c = item.CreateView(RibbonElementSizeMode.Compact);
                c.Location = new Point(x, 2);
                Controls.Add(c);
                x += c.Width + 2;
            }

            if (_activeTab != null)
            {
                x = 4;
                int top = QuickAccessHeight + TabStripHeight;
                int height = Math.Max(CaptionHeight + 30, Height - top - 2);
                foreach (RibbonPanel p in _activeTab.Panels)
                {
                    Control c = p.CreateView(height);
                    c.Location = new Point(x, top);
                    Controls.Add(c);
                    x += c.Width + 2;
                }
            }
            ResumeLayout();
            Invalidate();
        }

        private static void ClearViews(Collection<RibbonItem> items)
        {
            foreach (RibbonItem i in items)
            {
                i.View = null;
                RibbonItemGroup g = i as RibbonItemGroup;
                if (g != null) ClearViews(g.Items);
            }
        }

        internal void SetToolTip(Control c, RibbonItem item)
        {
            string tip = item.ToolTip;
            if (!string.IsNullOrEmpty(item.ToolTipTitle))
                tip = string.IsNullOrEmpty(tip) ? item.ToolTipTitle : item.ToolTipTitle + Environment.NewLine + tip;
            _toolTip.SetToolTip(c, tip);
        }

        private Rectangle TabBounds(Graphics g, int index)
        {
            int x = 8;
            for (int i = 0; ; i++)
            {
                int w = TextRenderer.MeasureText(g, _tabs[i].Text ?? string.Empty, Font).Width + 16;
                if (i == index) return new Rectangle(x, QuickAccessHeight, w, TabStripHeight);
                x += w + _tabSpacing;
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            RibbonProfesionalRendererColorTable ct = ColorTable;
            Graphics g = e.Graphics;
            g.Clear(ct.RibbonBackground);
            if (_orbImage != null)
                g.DrawImage(_orbImage, new Rectangle(2, 1, QuickAccessHeight - 2, QuickAccessHeight - 2));

            int top = QuickAccessHeight + TabStripHeight;
            Rectangle area = new Rectangle(0, top, Width - 1, Height - top - 1);
            using (Brush b = new SolidBrush(ct.PanelBackground)) g.FillRectangle(b, area);
            using (Pen p = new Pen(ct.Border)) g.DrawRectangle(p, area);

            for (int i = 0; i < _tabs.Count; i++)
            {
                RibbonTab t = _tabs[i];
                Rectangle r = TabBounds(g, i);
                if (t == _activeTab)
                {
                    using (Brush b = new SolidBrush(ct.PanelBackground)) g.FillRectangle(b, r.X, r.Y, r.Width, r.Height + 1);
                    using (Pen p = new Pen(ct.Border))
                    {
                        g.DrawLine(p, r.Left, r.Bottom, r.Left, r.Top);
                        g.DrawLine(p, r.Left, r.Top, r.Right, r.Top);
                        g.DrawLine(p, r.Right, r.Top, r.Right, r.Bottom);
                    }
                }
                TextRenderer.DrawText(g, t.Text ?? string.Empty, Font, r, t == _activeTab ? ct.ActiveTabText : ct.TabText,
                    TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine);
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.Button != MouseButtons.Left) return;
            using (Graphics g = CreateGraphics())
                for (int i = 0; i < _tabs.Count; i++)
                    if (TabBounds(g, i).Contains(e.Location))
                    {
                        ActiveTab = _tabs[i];
                        return;
                    }
        }

        // The panels take the ribbon's height, so a new height lays them out again.
        protected override void OnSizeChanged(EventArgs e)
        {
            base.OnSizeChanged(e);
            if (Height != _builtHeight) RequestRebuild();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) _toolTip.Dispose();
            base.Dispose(disposing);
        }
    }

    public class RibbonTabCollection : Collection<RibbonTab>
    {
        private readonly Ribbon _owner;

        internal RibbonTabCollection(Ribbon owner)
        {
            _owner = owner;
        }

        public void RemoveRange(int index, int count)
        {
            for (int i = 0; i < count; i++) RemoveAt(index);
        }

        protected override void InsertItem(int index, RibbonTab item)
        {
            base.InsertItem(index, item);
            _owner.TabAdded(item);
        }

        protected override void RemoveItem(int index)
        {
            RibbonTab t = this[index];
            base.RemoveItem(index);
            _owner.TabRemoved(t);
        }

        protected override void ClearItems()
        {
            while (Count > 0) RemoveAt(Count - 1);
        }

        protected override void SetItem(int index, RibbonTab item)
        {
            RemoveAt(index);
            Insert(index, item);
        }
    }

    public class RibbonTab
    {
        private readonly RibbonPanelCollection _panels;
        private string _text;

        public RibbonTab()
        {
            _panels = new RibbonPanelCollection(this);
        }

        public event EventHandler ActiveChanged;

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RibbonPanelCollection Panels
        {
            get { return _panels; }
        }

        public object Tag { get; set; }

        public string Text
        {
            get { return _text; }
            set
            {
                _text = value;
                if (Owner != null) Owner.Invalidate();
            }
        }

        [Browsable(false)]
        public bool Active
        {
            get { return Owner != null && Owner.ActiveTab == this; }
        }

        internal Ribbon Owner { get; set; }

        internal void OnActiveChanged(EventArgs e)
        {
            EventHandler h = ActiveChanged;
            if (h != null) h(this, e);
        }

        // Rebuilds the ribbon when this tab is on show.
        internal void Changed()
        {
            if (Owner != null && Owner.ActiveTab == this) Owner.RequestRebuild();
        }
    }

    public class RibbonPanelCollection : Collection<RibbonPanel>
    {
        private readonly RibbonTab _owner;

        internal RibbonPanelCollection(RibbonTab owner)
        {
            _owner = owner;
        }

        protected override void InsertItem(int index, RibbonPanel item)
        {
            base.InsertItem(index, item);
            item.OwnerTab = _owner;
            _owner.Changed();
        }

        // The panel keeps its OwnerTab, so it can be put back in its tab later.
        protected override void RemoveItem(int index)
        {
            base.RemoveItem(index);
            _owner.Changed();
        }

        protected override void ClearItems()
        {
            base.ClearItems();
            _owner.Changed();
        }

        protected override void SetItem(int index, RibbonPanel item)
        {
            base.SetItem(index, item);
            item.OwnerTab = _owner;
            _owner.Changed();
        }
    }

    public class RibbonPanel
    {
        private readonly RibbonItemCollection _items;
        private string _text;
        private bool _enabled = true;

        public RibbonPanel()
        {
            _items = new RibbonItemCollection(this);
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RibbonItemCollection Items
        {
            get { return _items; }
        }

        public object Tag { get; set; }

        public string Text
        {
            get { return _text; }
            set { _text = value; Changed(); }
        }

        public bool Enabled
        {
            get { return _enabled; }
            set
            {
                _enabled = value;
                if (View != null) View.Enabled = value;
            }
        }

        [Browsable(false)]
        public RibbonTab OwnerTab { get; internal set; }

        internal Control View { get; set; }

        internal Ribbon Ribbon
        {
            get { return OwnerTab != null && OwnerTab.Panels.Contains(this) ? OwnerTab.Owner : null; }
        }

        internal void Changed()
        {
            if (View != null && Ribbon != null) Ribbon.RequestRebuild();
        }

        // The panel's box: its items in columns (large buttons take a whole column, other items stack
        // three to a column), and its text at the bottom.
        internal Control CreateView(int height)
        {
            Ribbon ribbon = Ribbon;
            RibbonProfesionalRendererColorTable ct = ribbon.ColorTable;
            Panel box = new Panel();
            box.BackColor = ct.PanelBackground;
            box.ForeColor = ct.PanelText;
            box.Height = height;

            int itemsHeight = height - Ribbon.CaptionHeight;
            int x = 4, colWidth = 0, row = 0;
            const int rowHeight = 24;
            foreach (RibbonItem item in _items)
            {
                RibbonButton button = item as RibbonButton;
                bool large = item is RibbonSeparator || (button != null && button.MaxSizeMode == RibbonElementSizeMode.Large);
                if (large || row == 3)
                {
                    x += colWidth > 0 ? colWidth + 2 : 0;
                    colWidth = 0;
                    row = 0;
                }
                Control c;
                if (item is RibbonSeparator)
                {
                    c = item.CreateView(RibbonElementSizeMode.Large);
                    c.Bounds = new Rectangle(x + 2, 4, 2, itemsHeight - 8);
                    x += 8;
                }
                else if (large)
                {
                    c = item.CreateView(RibbonElementSizeMode.Large);
                    c.Bounds = new Rectangle(x, 2, c.Width, itemsHeight - 4);
                    x += c.Width + 2;
                }
                else
                {
                    c = item.CreateView(button != null ? button.MaxSizeMode : RibbonElementSizeMode.Medium);
                    c.Location = new Point(x, 2 + row * rowHeight);
                    colWidth = Math.Max(colWidth, c.Width);
                    row++;
                }
                box.Controls.Add(c);
            }
            x += colWidth + 4;

            string caption = _text ?? string.Empty;
            // The width stays whatever the items need. When a panel does not fit, the library
            // collapses it into a single button that drops its items down.
            box.Width = Math.Max(x, TextRenderer.MeasureText(caption, ribbon.Font).Width + 12);
            box.Paint += (s, e) =>
            {
                Rectangle r = new Rectangle(0, itemsHeight, box.Width, Ribbon.CaptionHeight);
                TextRenderer.DrawText(e.Graphics, caption, box.Font, r, box.Enabled ? ct.PanelText : SystemColors.GrayText,
                    TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine);
                using (Pen p = new Pen(ct.Border))
                    e.Graphics.DrawLine(p, box.Width - 1, 3, box.Width - 1, box.Height - 4);
            };
            box.Enabled = _enabled;
            View = box;
            return box;
        }
    }

    public class RibbonItemCollection : Collection<RibbonItem>
    {
        private readonly object _owner;

        internal RibbonItemCollection(object owner)
        {
            _owner = owner;
        }

        protected override void InsertItem(int index, RibbonItem item)
        {
            base.InsertItem(index, item);
            item.Parent = _owner;
            item.Changed();
        }

        protected override void RemoveItem(int index)
        {
            RibbonItem item = this[index];
            base.RemoveItem(index);
            item.Changed();
            item.Parent = null;
        }

        protected override void SetItem(int index, RibbonItem item)
        {
            RemoveAt(index);
            Insert(index, item);
        }
    }

    // What every ribbon item has. Enabled, Checked and the tool tip are applied to the item's control on
    // the spot; other changes rebuild the ribbon when the item is on show.
    public abstract class RibbonItem
    {
        private string _text;
        private Image _image;
        private bool _enabled = true;
        private bool _checked;
        private string _toolTip;
        private string _toolTipTitle;

        public string AltKey { get; set; }
        public object Tag { get; set; }
        /// <summary>
        /// Only stored, so tool tips here show text alone; the library draws this image in the tip.
        /// </summary>
        public Image ToolTipImage { get; set; }

        public string Text
        {
            get { return _text; }
            set { _text = value; Changed(); }
        }

        public Image Image
        {
            get { return _image; }
            set { _image = value; Changed(); }
        }

        public string ToolTip
        {
            get { return _toolTip; }
            set { _toolTip = value; UpdateToolTip(); }
        }

        public string ToolTipTitle
        {
            get { return _toolTipTitle; }
            set { _toolTipTitle = value; UpdateToolTip(); }
        }

        public bool Enabled
        {
            get { return _enabled; }
            set
            {
                _enabled = value;
                if (View != null) View.Enabled = value;
            }
        }

        public bool Checked
        {
            get { return _checked; }
            set
            {
                _checked = value;
                CheckBox c = View as CheckBox;
                if (c != null) c.Checked = value;
            }
        }

        internal object Parent { get; set; }

        internal Control View { get; set; }

        internal Ribbon Ribbon
        {
            get
            {
                object p = Parent;
                while (p is RibbonItem) p = ((RibbonItem)p).Parent;
                if (p is RibbonPanel) return ((RibbonPanel)p).Ribbon;
                if (p is RibbonQuickAccessToolbar) return ((RibbonQuickAccessToolbar)p).Owner;
                return null;
            }
        }

        // Rebuilds the ribbon when the item, or the panel or group that holds it, is on show.
        internal void Changed()
        {
            Ribbon r = Ribbon;
            if (r == null) return;
            bool onShow = View != null || Parent is RibbonQuickAccessToolbar
                || (Parent is RibbonPanel && ((RibbonPanel)Parent).View != null)
                || (Parent is RibbonItem && ((RibbonItem)Parent).View != null);
            if (onShow) r.RequestRebuild();
        }

        private void UpdateToolTip()
        {
            Ribbon r = Ribbon;
            if (View != null && r != null) r.SetToolTip(View, this);
        }

        // Builds the item's control for the given size.
        internal abstract Control CreateView(RibbonElementSizeMode size);

        internal Control Finish(Control c)
        {
            c.Enabled = _enabled;
            Ribbon r = Ribbon;
            if (r != null) r.SetToolTip(c, this);
            View = c;
            return c;
        }
    }

    public class RibbonButton : RibbonItem
    {
        private readonly RibbonItemCollection _dropDownItems;
        private Image _smallImage;
        private RibbonElementSizeMode _maxSizeMode = RibbonElementSizeMode.Large;

        public RibbonButton()
        {
            _dropDownItems = new RibbonItemCollection(this);
        }

        public event EventHandler Click;

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RibbonItemCollection DropDownItems
        {
            get { return _dropDownItems; }
        }

        /// <summary>
        /// All three are stored only, and no arrow is drawn here; the library draws the drop-down
        /// arrow with this direction and size.
        /// </summary>
        public RibbonArrowDirection DropDownArrowDirection { get; set; }
        public Size DropDownArrowSize { get; set; }
        public RibbonButtonStyle Style { get; set; }

        public RibbonElementSizeMode MaxSizeMode
        {
            get { return _maxSizeMode; }
            set { _maxSizeMode = value; Changed(); }
        }

        public Image SmallImage
        {
            get { return _smallImage; }
            set { _smallImage = value; Changed(); }
        }

        protected virtual void OnClick(EventArgs e)
        {
            EventHandler h = Click;
            if (h != null) h(this, e);
        }

        // A push-like check box: Checked draws it pressed. Large buttons show the image above the text,
        // medium ones the small image before the text, compact ones the small image alone (the text when
        // there is no image). Drop-down items are offered by a context menu.
        internal override Control CreateView(RibbonElementSizeMode size)
        {
            if (size > _maxSizeMode) size = _maxSizeMode;
            CheckBox c = new CheckBox();
            c.Appearance = Appearance.Button;
            c.AutoCheck = false;
            // Checked buttons are drawn pressed and highlighted.
            c.CheckedChanged += (s, e) => c.BackColor = c.Checked ? Color.FromArgb(255, 214, 130) : SystemColors.Control;
            c.Checked = Checked;
            c.BackColor = Checked ? Color.FromArgb(255, 214, 130) : SystemColors.Control;
            c.ForeColor = SystemColors.ControlText;
            c.UseVisualStyleBackColor = false;
            string text = Text ?? string.Empty;
            Size textSize = TextRenderer.MeasureText(text, c.Font);
            if (size == RibbonElementSizeMode.Large)
            {
                c.Image = Image ?? _smallImage;
                c.Text = text;
                c.TextImageRelation = TextImageRelation.ImageAboveText;
                c.ImageAlign = ContentAlignment.TopCenter;
                c.TextAlign = ContentAlignment.BottomCenter;
                c.Width = Math.Max(44, textSize.Width + 12);
            }
            else
            {
                Image img = _smallImage ?? Image;
                if (img != null)
                    img = new Bitmap(img, 16, 16);
                c.Image = img;
                c.Height = 22;
                if (size == RibbonElementSizeMode.Compact && img != null)
                {
                    c.Width = 24;
                }
                else
                {
                    c.Text = text;
                    c.TextImageRelation = TextImageRelation.ImageBeforeText;
                    c.ImageAlign = ContentAlignment.MiddleLeft;
                    c.TextAlign = ContentAlignment.MiddleLeft;
                    c.Width = textSize.Width + (img != null ? 30 : 12);
                }
            }
            c.Click += (s, e) => OnClick(EventArgs.Empty);
            if (_dropDownItems.Count > 0)
            {
                ContextMenuStrip menu = new ContextMenuStrip();
                AddMenuItems(menu.Items, _dropDownItems);
                // Because of this, drop-down items open only on a right-click, whereas the library
                // opens them from the button itself.
                c.ContextMenuStrip = menu;
                c.Disposed += (s, e) => menu.Dispose();
            }
            return Finish(c);
        }

        private static void AddMenuItems(ToolStripItemCollection menu, Collection<RibbonItem> items)
        {
            foreach (RibbonItem item in items)
            {
                RibbonButton b = item as RibbonButton;
                if (b != null)
                {
                    ToolStripMenuItem mi = new ToolStripMenuItem(b.Text, b.SmallImage ?? b.Image);
                    mi.Enabled = b.Enabled;
                    mi.Click += (s, e) => b.OnClick(EventArgs.Empty);
                    menu.Add(mi);
                }
                else if (item is RibbonItemGroup)
                {
                    AddMenuItems(menu, ((RibbonItemGroup)item).Items);
                }
            }
        }
    }

    // A list of buttons; it holds no buttons here and shows as an empty slot.
    public class RibbonButtonList : RibbonItem
    {
        public RibbonElementSizeMode ButtonsSizeMode { get; set; }
        public bool FlowToBottom { get; set; }
        public Size ItemsSizeInDropwDownMode { get; set; }

        internal override Control CreateView(RibbonElementSizeMode size)
        {
            Label c = new Label();
            c.Size = new Size(24, 22);
            return Finish(c);
        }
    }

    // Items shown side by side, each in its compact form.
    public class RibbonItemGroup : RibbonItem
    {
        private readonly RibbonItemCollection _items;

        public RibbonItemGroup()
        {
            _items = new RibbonItemCollection(this);
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RibbonItemCollection Items
        {
            get { return _items; }
        }

        internal override Control CreateView(RibbonElementSizeMode size)
        {
            Panel c = new Panel();
            int x = 0;
            foreach (RibbonItem item in _items)
            {
                Control v = item.CreateView(RibbonElementSizeMode.Compact);
                v.Location = new Point(x, 0);
                c.Controls.Add(v);
                x += v.Width;
            }
            c.Size = new Size(Math.Max(x, 4), 22);
            return Finish(c);
        }
    }

    public class RibbonSeparator : RibbonItem
    {
        internal override Control CreateView(RibbonElementSizeMode size)
        {
            Label c = new Label();
            c.BorderStyle = BorderStyle.Fixed3D;
            c.Size = new Size(2, 22);
            return Finish(c);
        }
    }

    // A caption and a real text box; TextBoxText follows what is typed.
    public class RibbonTextBox : RibbonItem
    {
        private string _textBoxText;
        private int _textBoxWidth = 100;
        private TextBox _box;

        public string TextBoxText
        {
            get { return _textBoxText; }
            set
            {
                _textBoxText = value;
                if (_box != null && !_box.IsDisposed) _box.Text = value ?? string.Empty;
            }
        }

        public int TextBoxWidth
        {
            get { return _textBoxWidth; }
            set { _textBoxWidth = value; Changed(); }
        }

        internal override Control CreateView(RibbonElementSizeMode size)
        {
            Panel c = new Panel();
            Label caption = new Label();
            caption.AutoSize = true;
            caption.Text = Text ?? string.Empty;
            caption.Location = new Point(0, 4);
            int captionWidth = TextRenderer.MeasureText(caption.Text, c.Font).Width + 4;
            TextBox box = new TextBox();
            box.Text = _textBoxText ?? string.Empty;
            box.Bounds = new Rectangle(captionWidth, 0, _textBoxWidth, 20);
            box.TextChanged += (s, e) => _textBoxText = box.Text;
            c.Controls.Add(caption);
            c.Controls.Add(box);
            c.Size = new Size(captionWidth + _textBoxWidth, 22);
            _box = box;
            return Finish(c);
        }
    }

    // The buttons in the top row of the ribbon.
    public class RibbonQuickAccessToolbar : RibbonItem
    {
        private readonly RibbonItemCollection _items;

        internal RibbonQuickAccessToolbar(Ribbon owner)
        {
            Owner = owner;
            _items = new RibbonItemCollection(this);
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RibbonItemCollection Items
        {
            get { return _items; }
        }

        internal Ribbon Owner { get; private set; }

        internal override Control CreateView(RibbonElementSizeMode size)
        {
            throw new NotSupportedException();
        }
    }

    // Settings of the orb's menu; kept only, the orb opens no menu.
    public class RibbonOrbDropDown
    {
        public int BorderRoundness { get; set; }
        public Point Location { get; set; }
        public string Name { get; set; }
        public Size Size { get; set; }
        public int TabIndex { get; set; }
    }

    /// <summary>
    /// Empty here; the library's renderer holds the drawing code for each ribbon part, while this
    /// ribbon paints in Ribbon.OnPaint and in the panel boxes.
    /// </summary>
    public abstract class RibbonRenderer
    {
    }

    public class RibbonProfessionalRenderer : RibbonRenderer
    {
        private readonly Ribbon _owner;
        private RibbonProfesionalRendererColorTable _colorTable = new RibbonProfesionalRendererColorTable();

        internal RibbonProfessionalRenderer(Ribbon owner)
        {
            _owner = owner;
        }

        public RibbonProfesionalRendererColorTable ColorTable
        {
            get { return _colorTable; }
            set
            {
                _colorTable = value ?? new RibbonProfesionalRendererColorTable();
                if (_owner != null)
                {
                    _owner.RequestRebuild();
                    _owner.Invalidate();
                }
            }
        }
    }

    // The colours the ribbon paints with (a light blue set).
    public class RibbonProfesionalRendererColorTable
    {
        /// <summary>
        /// Six colours only; the library's table holds many more, one for each part and state of
        /// the ribbon.
        /// </summary>
        public RibbonProfesionalRendererColorTable()
        {
            RibbonBackground = Color.FromArgb(191, 219, 255);
            PanelBackground = Color.FromArgb(223, 236, 252);
            Border = Color.FromArgb(141, 178, 227);
            TabText = Color.FromArgb(21, 66, 139);
            ActiveTabText = Color.FromArgb(21, 66, 139);
            PanelText = Color.FromArgb(21, 66, 139);
        }

        public Color RibbonBackground { get; set; }
        public Color PanelBackground { get; set; }
        public Color Border { get; set; }
        public Color TabText { get; set; }
        public Color ActiveTabText { get; set; }
        public Color PanelText { get; set; }
    }

    // The dark colour set.
    public class RibbonProfesionalRendererColorTableBlack : RibbonProfesionalRendererColorTable
    {
        public RibbonProfesionalRendererColorTableBlack()
        {
            RibbonBackground = Color.FromArgb(37, 37, 37);
            PanelBackground = Color.FromArgb(83, 83, 83);
            Border = Color.FromArgb(120, 120, 120);
            TabText = Color.White;
            ActiveTabText = Color.White;
            PanelText = Color.FromArgb(230, 230, 230);
        }
    }
}
