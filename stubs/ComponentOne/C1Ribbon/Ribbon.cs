// Stand-in for ComponentOne C1.Win.C1Ribbon: written from the suite's callers only. The ribbon is a
// ToolStrip along the top (application menu, quick-access items, configuration items), the status
// bar a StatusStrip; each ribbon item makes one ToolStrip item for every place that shows it.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace C1.Win.C1Ribbon
{
    public enum VisualStyle { Office2007Blue, Office2007Black, Office2007Silver }

    /// <summary>A form with a ribbon; its visual style picks the background colour.</summary>
    public class C1RibbonForm : Form
    {
        private VisualStyle _visualStyle = VisualStyle.Office2007Blue;

        public VisualStyle VisualStyle
        {
            get { return _visualStyle; }
            set { _visualStyle = value; BackgroundColor = StyleColors.Back(value); }
        }

        public Color BackgroundColor
        {
            get { return BackColor; }
            set { BackColor = value; }
        }
    }

    internal static class StyleColors
    {
        public static Color Back(VisualStyle style)
        {
            switch (style)
            {
                case VisualStyle.Office2007Black: return Color.FromArgb(222, 222, 222);
                case VisualStyle.Office2007Silver: return Color.FromArgb(208, 212, 221);
                default: return Color.FromArgb(191, 219, 255);
            }
        }
    }

    /// <summary>Base of the ribbon items: the state that every view of the item shows.</summary>
    [ToolboxItem(false)]
    public class RibbonItem : Component
    {
        private string _text = "", _toolTip;
        private bool _enabled = true, _visible = true;
        private Image _smallImage, _largeImage;
        internal readonly List<ToolStripItem> Views = new List<ToolStripItem>();

        private string _id;

        public string Name { get; set; }

        /// <summary>The item's identifier: its Name unless one was set.</summary>
        public string ID { get { return _id ?? Name; } set { _id = value; } }
        public object Tag { get; set; }

        public string Text { get { return _text; } set { _text = value ?? ""; Refresh(); } }
        public string ToolTip { get { return _toolTip; } set { _toolTip = value; Refresh(); } }
        public bool Enabled { get { return _enabled; } set { _enabled = value; Refresh(); } }
        public bool Visible { get { return _visible; } set { _visible = value; Refresh(); } }
        public Image SmallImage { get { return _smallImage; } set { _smallImage = value; Refresh(); } }
        public Image LargeImage { get { return _largeImage; } set { _largeImage = value; Refresh(); } }

        /// <summary>The control (ribbon or status bar) that shows the item first.</summary>
        public Control OwnerControl { get; internal set; }

        public event EventHandler Click;

        protected virtual void OnClick(EventArgs e)
        {
            if (Click != null) Click(this, e);
        }

        /// <summary>Clicks the item as the user would.</summary>
        public void PerformClick()
        {
            if (_enabled) OnClick(EventArgs.Empty);
        }

        /// <summary>Makes a new view of the item, for a tool strip or (inMenu) a drop-down.</summary>
        internal ToolStripItem CreateView(bool inMenu, Control owner)
        {
            if (OwnerControl == null) OwnerControl = owner;
            ToolStripItem view = MakeView(inMenu);
            Views.Add(view);
            UpdateView(view);
            return view;
        }

        internal virtual ToolStripItem MakeView(bool inMenu)
        {
            ToolStripItem view = inMenu ? (ToolStripItem)new ToolStripMenuItem() : new ToolStripButton();
            view.Click += delegate { PerformClick(); };
            return view;
        }

        internal virtual void UpdateView(ToolStripItem view)
        {
            view.Text = _text;
            view.Enabled = _enabled;
            view.Visible = _visible;
            view.ToolTipText = _toolTip;
            view.Image = _smallImage ?? _largeImage;
            view.DisplayStyle = view.Image == null ? ToolStripItemDisplayStyle.Text
                : _text.Length == 0 ? ToolStripItemDisplayStyle.Image : ToolStripItemDisplayStyle.ImageAndText;
        }

        internal void Refresh()
        {
            foreach (ToolStripItem view in Views) UpdateView(view);
        }
    }

    public class RibbonButton : RibbonItem
    {
    }

    public class RibbonToggleButton : RibbonItem
    {
        private bool _pressed;
        internal RibbonToggleGroup Group;

        public bool Pressed
        {
            get { return _pressed; }
            set
            {
                if (_pressed == value) return;
                _pressed = value;
                if (value && Group != null) Group.OnPressed(this);
                Refresh();
                if (PressedChanged != null) PressedChanged(this, EventArgs.Empty);
            }
        }

        public event EventHandler PressedChanged;

        protected override void OnClick(EventArgs e)
        {
            Pressed = Group == null || !_pressed ? !_pressed : true;
            base.OnClick(e);
        }

        internal override void UpdateView(ToolStripItem view)
        {
            base.UpdateView(view);
            if (view is ToolStripButton) ((ToolStripButton)view).Checked = _pressed;
            if (view is ToolStripMenuItem) ((ToolStripMenuItem)view).Checked = _pressed;
        }
    }

    /// <summary>Toggle buttons of which one at most is pressed.</summary>
    public class RibbonToggleGroup : RibbonItem
    {
        private readonly ToggleItems _items;

        public RibbonToggleGroup() { _items = new ToggleItems(this); }

        public Collection<RibbonToggleButton> Items { get { return _items; } }

        public RibbonToggleButton PressedButton
        {
            get
            {
                foreach (RibbonToggleButton b in _items) if (b.Pressed) return b;
                return null;
            }
            set
            {
                if (value != null) value.Pressed = true;
                else foreach (RibbonToggleButton b in _items) b.Pressed = false;
            }
        }

        internal void OnPressed(RibbonToggleButton pressed)
        {
            foreach (RibbonToggleButton b in _items) if (b != pressed) b.Pressed = false;
        }

        private class ToggleItems : Collection<RibbonToggleButton>
        {
            private readonly RibbonToggleGroup _group;
            public ToggleItems(RibbonToggleGroup group) { _group = group; }
            protected override void InsertItem(int index, RibbonToggleButton item)
            {
                item.Group = _group;
                base.InsertItem(index, item);
            }
        }
    }

    /// <summary>A button with a drop-down list of items.</summary>
    public class RibbonSplitButton : RibbonItem
    {
        private readonly RibbonItemCollection _items = new RibbonItemCollection();

        public RibbonItemCollection DropDownItems { get { return _items; } }

        public event EventHandler DropDown;

        internal override ToolStripItem MakeView(bool inMenu)
        {
            ToolStripDropDownItem view = inMenu ? (ToolStripDropDownItem)new ToolStripMenuItem() : new ToolStripSplitButton();
            view.DropDownItems.Add(new ToolStripSeparator());
            view.DropDownOpening += delegate
            {
                if (DropDown != null) DropDown(this, EventArgs.Empty);
                _items.Fill(view.DropDownItems, true, OwnerControl);
            };
            if (view is ToolStripSplitButton)
                ((ToolStripSplitButton)view).ButtonClick += delegate { PerformClick(); };
            return view;
        }
    }

    public class RibbonComboBox : RibbonItem
    {
        private readonly ComboItems _items;
        private int _selectedIndex = -1;

        public RibbonComboBox() { _items = new ComboItems(this); }

        public ComboItems Items { get { return _items; } }

        /// <summary>The item picked, or the one whose text is the box's Text.</summary>
        public int SelectedIndex
        {
            get
            {
                if (_selectedIndex >= 0 && _selectedIndex < _items.Count && _items[_selectedIndex].Text == Text) return _selectedIndex;
                for (int i = 0; i < _items.Count; i++) if (_items[i].Text == Text) return i;
                return -1;
            }
            set
            {
                if (_selectedIndex == value) return;
                _selectedIndex = value;
                if (value >= 0 && value < _items.Count) Text = _items[value].Text;
                Refresh();
                if (SelectedIndexChanged != null) SelectedIndexChanged(this, EventArgs.Empty);
            }
        }

        public event EventHandler SelectedIndexChanged;

        internal override ToolStripItem MakeView(bool inMenu)
        {
            var box = new ToolStripComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
            box.SelectedIndexChanged += delegate { if (!_updating && box.SelectedIndex >= 0) SelectedIndex = box.SelectedIndex; };
            return box;
        }

        private bool _updating;

        /// <summary>Shows the items and the current one; only a pick by the user raises SelectedIndexChanged.</summary>
        internal override void UpdateView(ToolStripItem view)
        {
            var box = (ToolStripComboBox)view;
            _updating = true;
            try
            {
                box.Enabled = Enabled;
                box.Visible = Visible;
                if (box.Items.Count != _items.Count)
                {
                    box.Items.Clear();
                    foreach (RibbonButton item in _items) box.Items.Add(item.Text);
                }
                if (_selectedIndex < 0 || _selectedIndex >= _items.Count || _items[_selectedIndex].Text != Text)
                {
                    _selectedIndex = -1;
                    for (int i = 0; i < _items.Count; i++) if (_items[i].Text == Text) _selectedIndex = i;
                }
                if (box.SelectedIndex != _selectedIndex && _selectedIndex < box.Items.Count) box.SelectedIndex = _selectedIndex;
            }
            finally { _updating = false; }
        }

        public class ComboItems : Collection<RibbonButton>
        {
            private readonly RibbonComboBox _owner;
            internal ComboItems(RibbonComboBox owner) { _owner = owner; }

            public RibbonButton Add(string text)
            {
                var item = new RibbonButton { Text = text };
                Add(item);
                return item;
            }

            protected override void InsertItem(int index, RibbonButton item)
            {
                base.InsertItem(index, item);
                _owner.Refresh();
            }
        }
    }

    public class RibbonLabel : RibbonItem
    {
        internal override ToolStripItem MakeView(bool inMenu) { return new ToolStripLabel(); }
    }

    public class RibbonSeparator : RibbonItem
    {
        internal override ToolStripItem MakeView(bool inMenu) { return new ToolStripSeparator(); }

        internal override void UpdateView(ToolStripItem view) { view.Visible = Visible; }
    }

    public class RibbonProgressBar : RibbonItem
    {
        private int _min, _max = 100, _value, _width = 100;

        public int Minimum { get { return _min; } set { _min = value; Refresh(); } }
        public int Maximum { get { return _max; } set { _max = value; Refresh(); } }
        public int Width { get { return _width; } set { _width = value; Refresh(); } }

        /// <summary>The position, kept between Minimum and Maximum.</summary>
        public int Value
        {
            get { return _value; }
            set { _value = Math.Max(_min, Math.Min(_max, value)); Refresh(); }
        }

        internal override ToolStripItem MakeView(bool inMenu) { return new ToolStripProgressBar(); }

        internal override void UpdateView(ToolStripItem view)
        {
            var bar = (ToolStripProgressBar)view;
            bar.Visible = Visible;
            bar.Enabled = Enabled;
            bar.Size = new Size(_width, bar.Height);
            bar.Minimum = Math.Min(_min, _max);
            bar.Maximum = Math.Max(_min, _max);
            bar.Value = Math.Max(bar.Minimum, Math.Min(bar.Maximum, _value));
        }
    }

    /// <summary>A list of ribbon items; the place that shows them is told of each change.</summary>
    public class RibbonItemCollection : Collection<RibbonItem>
    {
        private Control _owner;

        internal event EventHandler Changed;

        /// <summary>The control that shows the items; each item knows it from when it is added.</summary>
        internal Control Owner
        {
            set
            {
                _owner = value;
                foreach (RibbonItem item in this) if (item.OwnerControl == null) item.OwnerControl = value;
            }
        }

        protected override void InsertItem(int index, RibbonItem item)
        {
            if (item.OwnerControl == null) item.OwnerControl = _owner;
            base.InsertItem(index, item);
            OnChanged();
        }
        protected override void RemoveItem(int index) { base.RemoveItem(index); OnChanged(); }
        protected override void SetItem(int index, RibbonItem item) { base.SetItem(index, item); OnChanged(); }
        protected override void ClearItems() { base.ClearItems(); OnChanged(); }

        private void OnChanged() { if (Changed != null) Changed(this, EventArgs.Empty); }

        /// <summary>Puts a fresh view of each item into a ToolStrip item list.</summary>
        internal void Fill(ToolStripItemCollection target, bool inMenu, Control owner)
        {
            foreach (ToolStripItem view in target)
                if (view.Tag is RibbonItem) ((RibbonItem)view.Tag).Views.Remove(view);
            target.Clear();
            foreach (RibbonItem item in this) target.Add(Tagged(item, item.CreateView(inMenu, owner)));
        }

        internal static ToolStripItem Tagged(RibbonItem item, ToolStripItem view)
        {
            view.Tag = item;
            return view;
        }
    }

    [ToolboxItem(false)]
    public class RibbonApplicationMenu : RibbonItem
    {
        public RibbonApplicationMenu()
        {
            LeftPaneItems = new RibbonItemCollection();
            BottomPaneItems = new RibbonItemCollection();
        }

        public RibbonItemCollection LeftPaneItems { get; private set; }
        public RibbonItemCollection BottomPaneItems { get; private set; }

        /// <summary>A button that drops down the left pane, then the bottom pane.</summary>
        internal override ToolStripItem MakeView(bool inMenu)
        {
            var menu = new ToolStripDropDownButton { ShowDropDownArrow = false };
            menu.DropDownItems.Add(new ToolStripSeparator());
            menu.DropDownOpening += delegate
            {
                LeftPaneItems.Fill(menu.DropDownItems, true, OwnerControl);
                if (BottomPaneItems.Count == 0) return;
                menu.DropDownItems.Add(new ToolStripSeparator());
                foreach (RibbonItem item in BottomPaneItems)
                    menu.DropDownItems.Add(RibbonItemCollection.Tagged(item, item.CreateView(true, OwnerControl)));
            };
            return menu;
        }
    }

    [ToolboxItem(false)]
    public class RibbonConfigToolBar : RibbonItem
    {
        public RibbonConfigToolBar() { Items = new RibbonItemCollection(); }
        public RibbonItemCollection Items { get; private set; }
    }

    [ToolboxItem(false)]
    public class RibbonQat : RibbonItem
    {
        public RibbonQat()
        {
            ItemLinks = new RibbonItemCollection();
            HotItemLinks = new RibbonItemCollection();
        }

        public RibbonItemCollection ItemLinks { get; private set; }
        public RibbonItemCollection HotItemLinks { get; private set; }
    }

    /// <summary>The ribbon: application menu button, quick-access items and, on the right, the
    /// configuration tool bar, in one strip along the top of the form.</summary>
    public class C1Ribbon : ToolStrip, ISupportInitialize
    {
        private RibbonApplicationMenu _appMenu;
        private RibbonConfigToolBar _configBar;
        private RibbonQat _qat;
        private bool _initializing;

        public C1Ribbon()
        {
            Dock = DockStyle.Top;
            GripStyle = ToolStripGripStyle.Hidden;
            ImageScalingSize = new Size(16, 16);
        }

        public RibbonApplicationMenu ApplicationMenuHolder
        {
            get { return _appMenu; }
            set { _appMenu = value; Hook(value == null ? null : new[] { value.LeftPaneItems, value.BottomPaneItems }); }
        }

        public RibbonConfigToolBar ConfigToolBarHolder
        {
            get { return _configBar; }
            set { _configBar = value; Hook(value == null ? null : new[] { value.Items }); }
        }

        public RibbonQat QatHolder
        {
            get { return _qat; }
            set { _qat = value; Hook(value == null ? null : new[] { value.ItemLinks }); }
        }

        private void Hook(RibbonItemCollection[] lists)
        {
            if (lists != null)
                foreach (RibbonItemCollection list in lists)
                {
                    list.Owner = this;
                    list.Changed += delegate { Rebuild(); };
                }
            Rebuild();
        }

        private void Rebuild()
        {
            if (_initializing) return;
            foreach (ToolStripItem view in Items)
                if (view.Tag is RibbonItem) ((RibbonItem)view.Tag).Views.Remove(view);
            Items.Clear();
            if (_appMenu != null) Items.Add(RibbonItemCollection.Tagged(_appMenu, _appMenu.CreateView(false, this)));
            if (_qat != null && _qat.Visible)
                foreach (RibbonItem item in _qat.ItemLinks)
                    Items.Add(RibbonItemCollection.Tagged(item, item.CreateView(false, this)));
            if (_configBar != null)
                for (int i = _configBar.Items.Count - 1; i >= 0; i--)
                {
                    ToolStripItem view = RibbonItemCollection.Tagged(_configBar.Items[i], _configBar.Items[i].CreateView(false, this));
                    view.Alignment = ToolStripItemAlignment.Right;
                    Items.Add(view);
                }
        }

        void ISupportInitialize.BeginInit() { _initializing = true; }
        void ISupportInitialize.EndInit() { _initializing = false; Rebuild(); }
    }

    /// <summary>A status bar with items on the left and on the right.</summary>
    public class C1StatusBar : StatusStrip, ISupportInitialize
    {
        private bool _initializing;

        public C1StatusBar()
        {
            LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow;
            LeftPaneItems = new RibbonItemCollection();
            RightPaneItems = new RibbonItemCollection();
            LeftPaneItems.Owner = this;
            RightPaneItems.Owner = this;
            LeftPaneItems.Changed += delegate { Rebuild(); };
            RightPaneItems.Changed += delegate { Rebuild(); };
        }

        public RibbonItemCollection LeftPaneItems { get; private set; }
        public RibbonItemCollection RightPaneItems { get; private set; }
        /// <summary>
        /// This VisualStyle is stored but never applied, so the status bar keeps the default
        /// StatusStrip look in this stub, unlike ComponentOne, where the style changes how the bar
        /// is drawn.
        /// </summary>
        public VisualStyle VisualStyle { get; set; }

        private void Rebuild()
        {
            if (_initializing) return;
            foreach (ToolStripItem view in Items)
                if (view.Tag is RibbonItem) ((RibbonItem)view.Tag).Views.Remove(view);
            Items.Clear();
            foreach (RibbonItem item in LeftPaneItems)
                Items.Add(RibbonItemCollection.Tagged(item, item.CreateView(false, this)));
            for (int i = RightPaneItems.Count - 1; i >= 0; i--)
            {
                ToolStripItem view = RibbonItemCollection.Tagged(RightPaneItems[i], RightPaneItems[i].CreateView(false, this));
                view.Alignment = ToolStripItemAlignment.Right;
                Items.Add(view);
            }
        }

        void ISupportInitialize.BeginInit() { _initializing = true; }
        void ISupportInitialize.EndInit() { _initializing = false; Rebuild(); }
    }
}
