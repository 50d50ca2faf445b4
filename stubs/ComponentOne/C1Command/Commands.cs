// Stand-in for ComponentOne C1.Win.C1Command (commands, links, menus): written from the suite's
// callers only. A command is shown through ToolStrip items that its links create; menus build
// their items when they open, so links changed at run time show at once.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace C1.Win.C1Command
{
    /// <summary>
    /// Keeps command state in plain fields and passes every change through Changed events from
    /// command to link to the LinkView that owns each ToolStrip item, which then re-runs UpdateItem
    /// on its item. Menus refill their items each time they open. Of what ComponentOne's commands
    /// do, only clicks, check toggling, drop-down clicks, pop-up and close events and the state
    /// query before a menu shows are carried out here.
    /// </summary>
    public enum ClickSourceEnum { Mouse, Shortcut, Code }

    [Flags]
    public enum ButtonLookFlags { Default = 0, Text = 1, Image = 2 }

    public enum MergeTypeEnum { Add }

    public delegate void ClickEventHandler(object sender, ClickEventArgs e);
    public delegate void CheckedChangedEventHandler(object sender, CheckedChangedEventArgs e);
    public delegate void CommandStateQueryEventHandler(object sender, CommandStateQueryEventArgs e);
    public delegate void DropDownEventHandler(object sender, DropDownEventArgs e);

    public class ClickEventArgs : EventArgs
    {
        internal ClickEventArgs(C1CommandLink callerLink, ClickSourceEnum clickSource)
        {
            CallerLink = callerLink;
            ClickSource = clickSource;
        }
        public C1CommandLink CallerLink { get; private set; }
        public ClickSourceEnum ClickSource { get; private set; }
    }

    public class CheckedChangedEventArgs : EventArgs
    {
    }

    /// <summary>Asked before a command is shown in a menu.</summary>
    public class CommandStateQueryEventArgs : EventArgs
    {
    }

    public class DropDownEventArgs : EventArgs
    {
        internal DropDownEventArgs(Rectangle linkRect) { LinkRect = linkRect; }
        /// <summary>The link's button in screen coordinates.</summary>
        public Rectangle LinkRect { get; private set; }
    }

    /// <summary>A command: text, image, shortcut and state, shown by every link that points at it.</summary>
    [ToolboxItem(false)]
    public class C1Command : Component
    {
        private string _text = "";
        private bool _enabled = true, _visible = true, _checked, _pressed;
        private int _imageIndex = -1;
        internal C1CommandHolder Holder;

        /// <summary>Raised when anything shown changes, so that the views refresh.</summary>
        internal event EventHandler Changed;

        public string Name { get; set; }
        public string Category { get; set; }
        public string ToolTipText { get; set; }
        public object UserData { get; set; }
        public bool CheckAutoToggle { get; set; }
        /// <summary>
        /// Only shown as text beside menu items in this stub. No key handler reads it, so pressing
        /// the keys does nothing, and ClickSourceEnum.Shortcut is never passed to Click. In
        /// ComponentOne the shortcut invokes the command.
        /// </summary>
        public Shortcut Shortcut { get; set; }
        public bool DropDown { get; set; }

        public string Text { get { return _text; } set { _text = value ?? ""; OnChanged(); } }
        public bool Enabled { get { return _enabled; } set { if (_enabled != value) { _enabled = value; OnChanged(); } } }
        public bool Visible { get { return _visible; } set { if (_visible != value) { _visible = value; OnChanged(); } } }
        public int ImageIndex { get { return _imageIndex; } set { _imageIndex = value; OnChanged(); } }
        public bool Pressed { get { return _pressed; } set { if (_pressed != value) { _pressed = value; OnChanged(); } } }

        public bool Checked
        {
            get { return _checked; }
            set
            {
                if (_checked == value) return;
                _checked = value;
                OnChanged();
                if (CheckedChanged != null) CheckedChanged(this, new CheckedChangedEventArgs());
            }
        }

        public event ClickEventHandler Click;
        public event CheckedChangedEventHandler CheckedChanged;
        public event CommandStateQueryEventHandler CommandStateQuery;
        public event DropDownEventHandler DropDownClicked;

        public void PerformClick() { Invoke(null, ClickSourceEnum.Code); }

        internal void Invoke(C1CommandLink link, ClickSourceEnum source)
        {
            if (!_enabled) return;
            if (CheckAutoToggle) Checked = !Checked;
            if (Click != null) Click(this, new ClickEventArgs(link, source));
        }

        internal void OnDropDownClicked(Rectangle rect)
        {
            if (DropDownClicked != null) DropDownClicked(this, new DropDownEventArgs(rect));
        }

        /// <summary>Lets the handlers set the state before the command is shown.</summary>
        internal void QueryState()
        {
            if (CommandStateQuery != null) CommandStateQuery(this, new CommandStateQueryEventArgs());
        }

        internal Image ShownImage
        {
            get
            {
                ImageList list = Holder != null ? Holder.ImageList : null;
                if (list != null && _imageIndex >= 0 && _imageIndex < list.Images.Count) return list.Images[_imageIndex];
                return null;
            }
        }

        internal void OnChanged() { if (Changed != null) Changed(this, EventArgs.Empty); }

        /// <summary>Makes the item that shows this command through the given link.</summary>
        internal virtual ToolStripItem CreateItem(C1CommandLink link, bool inMenu)
        {
            ToolStripItem item;
            if (inMenu)
                item = new ToolStripMenuItem();
            else if (DropDown)
            {
                var split = new ToolStripSplitButton();
                split.DropDownOpening += delegate
                {
                    Rectangle r = split.Owner != null ? split.Owner.RectangleToScreen(split.Bounds) : split.Bounds;
                    OnDropDownClicked(r);
                };
                split.ButtonClick += delegate { Invoke(link, ClickSourceEnum.Mouse); };
                item = split;
            }
            else
                item = new ToolStripButton();
            if (!(item is ToolStripSplitButton))
                item.Click += delegate { Invoke(link, ClickSourceEnum.Mouse); };
            return item;
        }

        internal virtual void UpdateItem(C1CommandLink link, ToolStripItem item, bool inMenu)
        {
            string text = string.IsNullOrEmpty(link.Text) ? _text : link.Text;
            item.Enabled = _enabled;
            item.Visible = _visible;
            item.ToolTipText = link.ToolTipText ?? ToolTipText;
            Image img = ShownImage;
            ButtonLookFlags look = link.ButtonLook;
            if (inMenu || look == ButtonLookFlags.Default)
                look = inMenu || img == null ? ButtonLookFlags.Text | ButtonLookFlags.Image : ButtonLookFlags.Image;
            item.Text = (look & ButtonLookFlags.Text) != 0 ? text : "";
            item.Image = (look & ButtonLookFlags.Image) != 0 ? img : null;
            item.DisplayStyle = item.Image == null ? ToolStripItemDisplayStyle.Text
                : item.Text.Length == 0 ? ToolStripItemDisplayStyle.Image : ToolStripItemDisplayStyle.ImageAndText;
            if (!inMenu && item.DisplayStyle == ToolStripItemDisplayStyle.Image && string.IsNullOrEmpty(item.ToolTipText))
                item.ToolTipText = text;
            var menuItem = item as ToolStripMenuItem;
            if (menuItem != null)
            {
                menuItem.Checked = _checked || _pressed;
                menuItem.ShortcutKeyDisplayString = Shortcut != Shortcut.None
                    ? TypeDescriptor.GetConverter(typeof(Keys)).ConvertToString((Keys)Shortcut) : null;
            }
            var button = item as ToolStripButton;
            if (button != null) button.Checked = _checked || _pressed;
        }
    }

    /// <summary>A command that shows a control (in a tool bar).</summary>
    public class C1CommandControl : C1Command
    {
        private Control _control;
        public Control Control { get { return _control; } set { _control = value; OnChanged(); } }

        internal override ToolStripItem CreateItem(C1CommandLink link, bool inMenu)
        {
            if (_control == null || inMenu) return base.CreateItem(link, inMenu);
            return new ToolStripControlHost(_control);
        }

        internal override void UpdateItem(C1CommandLink link, ToolStripItem item, bool inMenu)
        {
            if (item is ToolStripControlHost)
            {
                item.Enabled = Enabled;
                item.Visible = Visible;
            }
            else base.UpdateItem(link, item, inMenu);
        }
    }

    /// <summary>A command with a drop-down list of links (a menu or sub-menu).</summary>
    public class C1CommandMenu : C1Command
    {
        private readonly C1CommandLinks _links;

        public C1CommandMenu()
        {
            _links = new C1CommandLinks();
            _links.Changed += delegate { OnChanged(); };
        }

        public C1CommandLinks CommandLinks { get { return _links; } }
        /// <summary>
        /// Stored only. LinkViews.Fill shows every link, whereas ComponentOne hides links not used
        /// recently until the menu is expanded.
        /// </summary>
        public bool HideNonRecentLinks { get; set; }
        public Font Font { get; set; }

        public event EventHandler Popup;
        public event EventHandler Closed;

        internal void OnPopup()
        {
            if (Popup != null) Popup(this, EventArgs.Empty);
        }

        internal void OnClosed()
        {
            if (Closed != null) Closed(this, EventArgs.Empty);
        }

        internal override ToolStripItem CreateItem(C1CommandLink link, bool inMenu)
        {
            ToolStripDropDownItem item = inMenu ? (ToolStripDropDownItem)new ToolStripMenuItem() : new ToolStripDropDownButton();
            item.DropDownItems.Add(new ToolStripSeparator());  // so that the arrow and the opening show
            item.DropDownOpening += delegate
            {
                OnPopup();
                LinkViews.Fill(item.DropDownItems, _links, true);
            };
            item.DropDownClosed += delegate { OnClosed(); };
            item.Click += delegate { Invoke(link, ClickSourceEnum.Mouse); };
            return item;
        }

        internal override void UpdateItem(C1CommandLink link, ToolStripItem item, bool inMenu)
        {
            base.UpdateItem(link, item, inMenu);
            if (Font != null) ((ToolStripDropDownItem)item).DropDown.Font = Font;
        }
    }

    /// <summary>A pop-up menu of links shown at a point of a control.</summary>
    public class C1ContextMenu : C1CommandMenu
    {
        private ContextMenuStrip _strip;

        public void ShowContextMenu(Control control, Point pos)
        {
            OnPopup();
            if (_strip == null)
            {
                _strip = new ContextMenuStrip();
                _strip.Closed += delegate { OnClosed(); };
            }
            if (Font != null) _strip.Font = Font;
            LinkViews.Fill(_strip.Items, CommandLinks, true);
            _strip.Show(control, pos);
        }
    }

    /// <summary>One appearance of a command in a menu or tool bar.</summary>
    [ToolboxItem(false)]
    public class C1CommandLink : Component
    {
        private C1Command _command;
        private string _text, _toolTip;
        private bool _delimiter;
        private ButtonLookFlags _look;

        internal event EventHandler Changed;
        /// <summary>Raised when the link gets another command, so that its menu or tool bar is built anew.</summary>
        internal event EventHandler CommandChanged;

        public C1CommandLink() { }
        public C1CommandLink(C1Command command) { Command = command; }

        public C1Command Command
        {
            get { return _command; }
            set
            {
                if (_command != null) _command.Changed -= OnCommandChanged;
                _command = value;
                if (_command != null) _command.Changed += OnCommandChanged;
                OnChanged();
                if (CommandChanged != null) CommandChanged(this, EventArgs.Empty);
            }
        }

        public string Text { get { return _text; } set { _text = value; OnChanged(); } }
        public string ToolTipText { get { return _toolTip; } set { _toolTip = value; OnChanged(); } }
        public bool Delimiter { get { return _delimiter; } set { _delimiter = value; OnChanged(); } }
        public ButtonLookFlags ButtonLook { get { return _look; } set { _look = value; OnChanged(); } }
        public int SortOrder { get; set; }
        /// <summary>
        /// MergeType and MergeOrder are stored only. Nothing here merges menus, unlike
        /// ComponentOne, which uses them when merging an MDI child's menus into the parent's.
        /// </summary>
        public MergeTypeEnum MergeType { get; set; }
        public int MergeOrder { get; set; }

        private void OnCommandChanged(object sender, EventArgs e) { OnChanged(); }
        private void OnChanged() { if (Changed != null) Changed(this, EventArgs.Empty); }
    }

    /// <summary>The links of a menu or tool bar; a change is reported to the owner.</summary>
    public class C1CommandLinks : Collection<C1CommandLink>
    {
        internal event EventHandler Changed;

        public void AddRange(C1CommandLink[] links)
        {
            foreach (C1CommandLink link in links) Items.Add(Watch(link));
            OnChanged();
        }

        public void RemoveRange(int index, int count)
        {
            for (int i = 0; i < count; i++)
            {
                Unwatch(Items[index]);
                Items.RemoveAt(index);
            }
            OnChanged();
        }

        protected override void InsertItem(int index, C1CommandLink item) { base.InsertItem(index, Watch(item)); OnChanged(); }
        protected override void RemoveItem(int index) { Unwatch(this[index]); base.RemoveItem(index); OnChanged(); }
        protected override void SetItem(int index, C1CommandLink item) { Unwatch(this[index]); base.SetItem(index, Watch(item)); OnChanged(); }

        protected override void ClearItems()
        {
            foreach (C1CommandLink link in this) Unwatch(link);
            base.ClearItems();
            OnChanged();
        }

        private C1CommandLink Watch(C1CommandLink link)
        {
            link.CommandChanged += OnLinkCommandChanged;
            return link;
        }

        private void Unwatch(C1CommandLink link) { link.CommandChanged -= OnLinkCommandChanged; }

        private void OnLinkCommandChanged(object sender, EventArgs e) { OnChanged(); }

        private void OnChanged() { if (Changed != null) Changed(this, EventArgs.Empty); }
    }

    /// <summary>Builds and refreshes the ToolStrip items that show a list of links.</summary>
    internal static class LinkViews
    {
        public static void Fill(ToolStripItemCollection items, C1CommandLinks links, bool inMenu)
        {
            foreach (ToolStripItem old in new ArrayList(items))
                if (old.Tag is LinkView) ((LinkView)old.Tag).Detach();
            items.Clear();
            bool first = true;
            foreach (C1CommandLink link in links)
            {
                if (link.Command == null) continue;
                if (inMenu) link.Command.QueryState();
                if (inMenu && !link.Command.Visible) continue;
                if (link.Delimiter && !first) items.Add(new ToolStripSeparator());
                items.Add(new LinkView(link, inMenu).Item);
                first = false;
            }
        }
    }

    internal class LinkView
    {
        public readonly ToolStripItem Item;
        private readonly C1CommandLink _link;
        private readonly bool _inMenu;

        public LinkView(C1CommandLink link, bool inMenu)
        {
            _link = link;
            _inMenu = inMenu;
            Item = link.Command.CreateItem(link, inMenu);
            Item.Tag = this;
            Refresh(null, EventArgs.Empty);
            link.Changed += Refresh;
        }

        public void Detach() { _link.Changed -= Refresh; }

        private void Refresh(object sender, EventArgs e)
        {
            if (_link.Command != null) _link.Command.UpdateItem(_link, Item, _inMenu);
        }
    }
}
