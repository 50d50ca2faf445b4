// Stand-in for ComponentOne C1.Win.C1Command (command holder, main menu, tool bars, dock, docking
// tab): written from the suite's callers only, over MenuStrip, ToolStrip, Panel and TabControl.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace C1.Win.C1Command
{
    [Flags]
    public enum CustomizeOptionsFlags { None = 0 }

    public enum ButtonLayoutEnum { LayoutHorizontal }

    /// <summary>
    /// Only two styles exist here, whereas ComponentOne defines many more visual styles.
    /// </summary>
    public enum VisualStyle { Custom, Office2007Blue }

    public enum TabStyleEnum { Office2007, OneNote }

    public enum TabSizeModeEnum { Normal, FillLength }

    /// <summary>Keeps the commands of a form or control, their images, and runs their shortcuts.</summary>
    public class C1CommandHolder : Component, ISupportInitialize
    {
        private readonly CommandCollection _commands;
        private Control _owner;

        public C1CommandHolder()
        {
            _commands = new CommandCollection(this);
            UIStrings = new UIStringsHolder();
        }

        public CommandCollection Commands { get { return _commands; } }
        private ImageList _imageList;

        /// <summary>The images of the commands (by ImageIndex); the views refresh when it is set.</summary>
        public ImageList ImageList
        {
            get { return _imageList; }
            set
            {
                _imageList = value;
                foreach (C1Command cmd in _commands) cmd.OnChanged();
            }
        }
        public bool SmoothImages { get; set; }
        public UIStringsHolder UIStrings { get; private set; }

        /// <summary>The form or control the commands belong to; a form's keys reach the shortcuts.</summary>
        public Control Owner
        {
            get { return _owner; }
            set
            {
                var oldForm = _owner as Form;
                if (oldForm != null) oldForm.KeyDown -= OnOwnerKeyDown;
                _owner = value;
                var form = _owner as Form;
                if (form != null)
                {
                    form.KeyPreview = true;
                    form.KeyDown += OnOwnerKeyDown;
                }
            }
        }

        public C1Command FindCommand(Shortcut shortcut)
        {
            if (shortcut == Shortcut.None) return null;
            foreach (C1Command cmd in _commands)
                if (cmd.Shortcut == shortcut) return cmd;
            return null;
        }

        /// <summary>Shows the menu when the control is clicked with the right mouse button.</summary>
        public void SetC1ContextMenu(Control control, C1ContextMenu menu)
        {
            control.MouseUp += delegate(object sender, MouseEventArgs e)
            {
                if (e.Button == MouseButtons.Right) menu.ShowContextMenu(control, e.Location);
            };
        }

        private void OnOwnerKeyDown(object sender, KeyEventArgs e)
        {
            C1Command cmd = FindCommand((Shortcut)e.KeyData);
            if (cmd == null || !cmd.Enabled) return;
            cmd.Invoke(null, ClickSourceEnum.Shortcut);
            e.Handled = true;
            e.SuppressKeyPress = true;
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }

        public class CommandCollection : Collection<C1Command>
        {
            private readonly C1CommandHolder _holder;
            internal CommandCollection(C1CommandHolder holder) { _holder = holder; }

            public void AddRange(object[] commands)
            {
                foreach (object cmd in commands) Add((C1Command)cmd);
            }

            protected override void InsertItem(int index, C1Command item)
            {
                item.Holder = _holder;
                base.InsertItem(index, item);
                item.OnChanged();
            }
        }

        /// <summary>Texts of the customisation dialog, kept as the resources give them.</summary>
        public class UIStringsHolder
        {
            public string[] Content { get; set; }
        }
    }

    /// <summary>The main menu of a form: one drop-down per link.</summary>
    public class C1MainMenu : MenuStrip
    {
        private readonly C1CommandLinks _links = new C1CommandLinks();

        public C1MainMenu()
        {
            _links.Changed += delegate { LinkViews.Fill(Items, _links, true); };
        }

        public C1CommandHolder CommandHolder { get; set; }
        public C1CommandLinks CommandLinks { get { return _links; } }
    }

    /// <summary>A tool bar showing one button per link; it sits in a C1CommandDock.</summary>
    public class C1ToolBar : ToolStrip
    {
        private readonly C1CommandLinks _links = new C1CommandLinks();
        private int _minButtonSize;

        public C1ToolBar()
        {
            Dock = DockStyle.None;
            AutoSize = true;
            GripStyle = ToolStripGripStyle.Hidden;
            _links.Changed += delegate { Rebuild(); };
        }

        public C1CommandHolder CommandHolder { get; set; }
        public C1CommandLinks CommandLinks { get { return _links; } }
        /// <summary>
        /// CustomizeOptions and Movable are only stored in this stub, so bars can't be customised
        /// or dragged, unlike the ComponentOne tool bar.
        /// </summary>
        public CustomizeOptionsFlags CustomizeOptions { get; set; }
        public bool Movable { get; set; }
        public ButtonLookFlags ButtonLookHorz { get; set; }
        public bool ButtonLookEnforceVert { get; set; }
        public ButtonLayoutEnum ButtonLayoutHorz { get; set; }
        /// <summary>Tool bars stay docked here.</summary>
        public bool Floating { get { return false; } }

        public int MinButtonSize
        {
            get { return _minButtonSize; }
            set { _minButtonSize = value; Rebuild(); }
        }

        private void Rebuild()
        {
            LinkViews.Fill(Items, _links, false);
            foreach (ToolStripItem item in Items)
                if (!(item is ToolStripSeparator))
                    item.AutoSize = true;
            if (_minButtonSize > 0) MinimumSize = new Size(0, _minButtonSize);
        }
    }

    /// <summary>The strip along a form's edge that holds tool bars side by side.</summary>
    public class C1CommandDock : Panel, ISupportInitialize
    {
        public C1CommandDock()
        {
            Dock = DockStyle.Top;
            Height = 28;
        }

        public int Id { get; set; }

        /// <summary>As high as its highest tool bar; no height when all its bars are moved out.</summary>
        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            int h = 0;
            foreach (Control c in Controls) if (c.Visible) h = Math.Max(h, c.Bottom);
            if ((h > 0 || Controls.Count == 0) && (Dock == DockStyle.Top || Dock == DockStyle.Bottom) && Height != h) Height = h;
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>A tab control; Padding is given as a point (horizontal, vertical).</summary>
    public class C1DockingTab : TabControl, ISupportInitialize
    {
        private bool _showSingleTab = true;
        private readonly C1DockingTabPageCollection _pages;

        public C1DockingTab() { _pages = new C1DockingTabPageCollection(this); }

        public new C1DockingTabPageCollection TabPages { get { return _pages; } }

        public new Point Padding
        {
            get { return base.Padding; }
            set { base.Padding = value; }
        }

        /// <summary>An index past the last page is ignored.</summary>
        public new int SelectedIndex
        {
            get { return base.SelectedIndex; }
            set { if (value < TabCount) base.SelectedIndex = value; }
        }

        public new C1DockingTabPage SelectedTab
        {
            get { return (C1DockingTabPage)base.SelectedTab; }
            set { base.SelectedTab = value; }
        }

        /// <summary>
        /// These appearance properties, down to TabLayout, are only stored in this stub and change
        /// nothing drawn, unlike ComponentOne, whose tab draws by them.
        /// </summary>
        public int Indent { get; set; }
        public int SplitterWidth { get; set; }
        public bool TabAreaBorder { get; set; }
        public int TabAreaSpacing { get; set; }
        public int TabsSpacing { get; set; }
        public TabStyleEnum TabStyle { get; set; }
        public VisualStyle VisualStyle { get; set; }
        public VisualStyle VisualStyleBase { get; set; }
        public BorderStyle BorderStyle { get; set; }
        public ButtonLookFlags TabLook { get; set; }
        public ButtonLayoutEnum TabLayout { get; set; }

        public TabSizeModeEnum TabSizeMode
        {
            get { return SizeMode == System.Windows.Forms.TabSizeMode.FillToRight ? TabSizeModeEnum.FillLength : TabSizeModeEnum.Normal; }
            set { SizeMode = value == TabSizeModeEnum.FillLength ? System.Windows.Forms.TabSizeMode.FillToRight : System.Windows.Forms.TabSizeMode.Normal; }
        }

        /// <summary>
        /// Only stored: the tab strip shows even for a single page, whereas ComponentOne hides the
        /// tab of a lone page when this is false.
        /// </summary>
        public bool ShowSingleTab
        {
            get { return _showSingleTab; }
            set { _showSingleTab = value; }
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class C1DockingTabPageCollection : TabControl.TabPageCollection
    {
        internal C1DockingTabPageCollection(C1DockingTab owner) : base(owner) { }

        public void RemoveRange(int index, int count)
        {
            for (int i = 0; i < count; i++) RemoveAt(index);
        }
    }

    public class C1DockingTabPage : TabPage
    {
        private Color _tabBackColor = Color.Empty;

        public Color TabBackColor
        {
            get { return _tabBackColor; }
            set { _tabBackColor = value; if (!value.IsEmpty) BackColor = value; }
        }

        /// <summary>
        /// Only stored: the selected tab isn't coloured by it in this stub, unlike ComponentOne.
        /// </summary>
        public Color TabBackColorSelected { get; set; }
    }
}
