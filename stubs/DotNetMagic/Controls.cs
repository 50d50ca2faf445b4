// Stand-in for Crownwood DotNetMagic (tab control and wizard): written from the suite's callers only,
// over Windows Forms. A tab control is a strip of tab buttons over a panel that shows the selected
// page; a wizard shows one page at a time between a header and a row of buttons.
using System;
using System.Collections;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Crownwood.DotNetMagic.Common;

namespace Crownwood.DotNetMagic.Common
{
    public enum VisualStyle { IDE, Office2003 }
}

namespace Crownwood.DotNetMagic.Controls
{
    public enum Status { Default, Yes, No }

    public delegate void SelectTabHandler(TabControl sender, TabPage oldPage, TabPage newPage);

    /// <summary>A page of a tab control or wizard: a panel with a title.</summary>
    [ToolboxItem(false)]
    public class TabPage : Panel
    {
        private string _title = "";

        public TabPage() { Dock = DockStyle.Fill; }

        internal event EventHandler TitleChanged;

        public string Title
        {
            get { return _title; }
            set { _title = value ?? ""; if (TitleChanged != null) TitleChanged(this, EventArgs.Empty); }
        }

        internal bool IsSelected;
        internal TabControl Owner;

        public int ImageIndex { get; set; } = -1;

        /// <summary>Setting it selects the page in its tab control, as a click on its tab does.</summary>
        public bool Selected
        {
            get { return IsSelected; }
            set
            {
                IsSelected = value;
                if (value && Owner != null) Owner.SelectedTab = this;
            }
        }
        public Color SelectBackColor { get; set; }
        public Color SelectTextColor { get; set; }
        public Color SelectTextBackColor { get; set; }
        public Color InactiveBackColor { get; set; }
        public Color InactiveTextColor { get; set; }
        public Color InactiveTextBackColor { get; set; }
    }

    /// <summary>The pages of a tab control or wizard; the owner is told of each change.</summary>
    public class PageCollection<T> : Collection<T> where T : TabPage
    {
        internal event EventHandler Changed;

        public void AddRange(T[] pages)
        {
            foreach (T p in pages) Items.Add(p);
            OnChanged();
        }

        protected override void InsertItem(int index, T item) { base.InsertItem(index, item); OnChanged(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); OnChanged(); }
        protected override void ClearItems() { base.ClearItems(); OnChanged(); }

        private void OnChanged() { if (Changed != null) Changed(this, EventArgs.Empty); }
    }

    public class TabPageCollection : PageCollection<TabPage> { }

    public class TabControl : Control
    {
        private readonly TabPageCollection _pages = new TabPageCollection();
        private readonly ToolStrip _strip = new ToolStrip();
        private readonly Panel _body = new Panel();
        private int _selected = -1;

        public TabControl()
        {
            _strip.GripStyle = ToolStripGripStyle.Hidden;
            _strip.Dock = DockStyle.Top;
            _body.Dock = DockStyle.Fill;
            Controls.Add(_body);
            Controls.Add(_strip);
            _pages.Changed += delegate { Rebuild(); };
        }

        public TabPageCollection TabPages { get { return _pages; } }
        public VisualStyle Style { get; set; }
        public bool IDEPixelBorder { get; set; }
        public bool BoldSelectedPage { get; set; }
        public bool ShrinkPagesToFit { get; set; }
        public bool OfficeDockSides { get; set; }
        public int MaximumHeaderWidth { get; set; }
        public bool TextTips { get; set; }

        public ImageList ImageList
        {
            get { return _strip.ImageList; }
            set { _strip.ImageList = value; Rebuild(); }
        }

        /// <summary>Tabs along the top (true) or the bottom.</summary>
        public bool PositionTop
        {
            get { return _strip.Dock == DockStyle.Top; }
            set { _strip.Dock = value ? DockStyle.Top : DockStyle.Bottom; }
        }

        public event SelectTabHandler SelectionChanged;

        public int SelectedIndex
        {
            get { return _selected; }
            set
            {
                if (value < -1 || value >= _pages.Count || value == _selected) return;
                TabPage old = SelectedTab;
                _selected = value;
                ShowSelected();
                if (SelectionChanged != null) SelectionChanged(this, old, SelectedTab);
            }
        }

        public TabPage SelectedTab
        {
            get { return _selected >= 0 && _selected < _pages.Count ? _pages[_selected] : null; }
            set { SelectedIndex = _pages.IndexOf(value); }
        }

        private void Rebuild()
        {
            _strip.Items.Clear();
            foreach (TabPage page in _pages)
            {
                TabPage p = page;
                var button = new ToolStripButton(p.Title) { ImageIndex = p.ImageIndex, Tag = p };
                button.Click += delegate { SelectedTab = p; };
                p.Owner = this;
                p.TitleChanged -= OnTitleChanged;
                p.TitleChanged += OnTitleChanged;
                _strip.Items.Add(button);
            }
            if (_selected < 0 || _selected >= _pages.Count)
            {
                int wanted = 0;
                for (int i = 0; i < _pages.Count; i++) if (_pages[i].IsSelected) wanted = i;
                _selected = _pages.Count == 0 ? -1 : wanted;
            }
            ShowSelected();
        }

        private void OnTitleChanged(object sender, EventArgs e)
        {
            foreach (ToolStripItem item in _strip.Items) if (item.Tag == sender) item.Text = ((TabPage)sender).Title;
        }

        private void ShowSelected()
        {
            TabPage current = SelectedTab;
            foreach (TabPage p in _pages)
            {
                p.IsSelected = p == current;
                if (p == current && p.Parent != _body) _body.Controls.Add(p);
                p.Visible = p == current;
            }
            foreach (ToolStripItem item in _strip.Items)
            {
                var button = (ToolStripButton)item;
                button.Checked = item.Tag == current;
                button.Font = BoldSelectedPage && button.Checked ? new Font(Font, FontStyle.Bold) : Font;
            }
        }
    }

    /// <summary>A page of a wizard, with the texts its header shows.</summary>
    public class WizardPage : TabPage
    {
        public string CaptionTitle { get; set; }
        public string SubTitle { get; set; }
        public string ToolTip { get; set; }
        /// <summary>The page covers header and body.</summary>
        public bool FullPage { get; set; }
    }

    public class WizardPageCollection : PageCollection<WizardPage> { }

    /// <summary>Steps through its pages with Back and Next, and ends with Finish or Cancel.</summary>
    public class WizardControl : UserControl
    {
        public delegate void WizardPageHandler(WizardPage wp, WizardControl wc);

        private readonly WizardPageCollection _pages = new WizardPageCollection();
        private readonly Panel _header = new Panel(), _trailer = new Panel(), _body = new Panel();
        private readonly Label _title = new Label(), _subTitle = new Label();
        private readonly PictureBox _picture = new PictureBox();
        private readonly Button _back = new Button(), _next = new Button(), _finish = new Button(), _cancel = new Button();
        private int _selected = -1;
        private Status _enableNext = Status.Default, _enableFinish = Status.Default;
        private string _wizardTitle = "";

        public WizardControl()
        {
            _header.Dock = DockStyle.Top;
            _header.Height = 64;
            _header.BackColor = SystemColors.Window;
            _picture.Dock = DockStyle.Right;
            _picture.Width = 64;
            _picture.SizeMode = PictureBoxSizeMode.CenterImage;
            _title.SetBounds(12, 8, 400, 20);
            _title.Font = new Font(Font, FontStyle.Bold);
            _subTitle.SetBounds(24, 30, 400, 30);
            _header.Controls.AddRange(new Control[] { _title, _subTitle, _picture });
            _trailer.Dock = DockStyle.Bottom;
            _trailer.Height = 44;
            _body.Dock = DockStyle.Fill;
            Controls.Add(_body);
            Controls.Add(_header);
            Controls.Add(_trailer);
            _back.Text = "< Zurück";
            _next.Text = "Weiter >";
            _finish.Text = "Fertig stellen";
            _cancel.Text = "Abbrechen";
            foreach (Button b in new[] { _cancel, _finish, _next, _back })
            {
                b.Size = new Size(96, 26);
                _trailer.Controls.Add(b);
            }
            // placed at each layout, so that also a form's scaling keeps them at the right edge
            _trailer.Layout += delegate { PlaceButtons(); };
            _back.Click += delegate { Step(-1); };
            _next.Click += delegate { Step(1); };
            _finish.Click += delegate { if (FinishClick != null) FinishClick(this, EventArgs.Empty); };
            _cancel.Click += delegate { if (CancelClick != null) CancelClick(this, EventArgs.Empty); };
            _pages.Changed += delegate { if (_selected < 0 && _pages.Count > 0) SelectedIndex = 0; else UpdateState(); };
            PlaceButtons();
        }

        public WizardPageCollection WizardPages { get { return _pages; } }
        public Panel HeaderPanel { get { return _header; } }
        public Panel TrailerPanel { get { return _trailer; } }
        public Button NextButton { get { return _next; } }
        public Button FinishButton { get { return _finish; } }
        public bool AssignDefaultButton { get; set; }

        public string Title
        {
            get { return _wizardTitle; }
            set { _wizardTitle = value ?? ""; UpdateState(); }
        }

        public Image Picture { get { return _picture.Image; } set { _picture.Image = value; } }

        public string ButtonBackText { get { return _back.Text; } set { _back.Text = value; } }
        public string ButtonNextText { get { return _next.Text; } set { _next.Text = value; } }
        public string ButtonFinishText { get { return _finish.Text; } set { _finish.Text = value; } }
        public string ButtonCancelText { get { return _cancel.Text; } set { _cancel.Text = value; } }
        public string ButtonCloseText { get; set; }
        public string ButtonHelpText { get; set; }
        public string ButtonUpdateText { get; set; }

        public Status EnableNextButton { get { return _enableNext; } set { _enableNext = value; UpdateState(); } }
        public Status EnableFinishButton { get { return _enableFinish; } set { _enableFinish = value; UpdateState(); } }

        public event WizardPageHandler WizardPageEnter;
        public event WizardPageHandler WizardPageLeave;
        public event EventHandler FinishClick;
        public event EventHandler CancelClick;

        public int SelectedIndex
        {
            get { return _selected; }
            set
            {
                if (value < 0 || value >= _pages.Count || value == _selected) return;
                // the old page is left with SelectedIndex already at the new one (ConvertWizard's
                // WizardPageLeave prepares the page it goes to by that index)
                WizardPage old = _selected >= 0 && _selected < _pages.Count ? _pages[_selected] : null;
                _selected = value;
                if (old != null && WizardPageLeave != null) WizardPageLeave(old, this);
                WizardPage page = _pages[value];
                foreach (WizardPage p in _pages)
                {
                    if (p == page && p.Parent != _body) _body.Controls.Add(p);
                    p.Visible = p == page;
                    p.IsSelected = p == page;
                }
                UpdateState();
                if (WizardPageEnter != null) WizardPageEnter(page, this);
            }
        }

        private void Step(int delta) { SelectedIndex = _selected + delta; }

        /// <summary>The page texts are set after the pages are added: show them when the wizard shows.</summary>
        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);
            UpdateState();
        }

        private void UpdateState()
        {
            WizardPage page = _selected >= 0 && _selected < _pages.Count ? _pages[_selected] : null;
            _header.Visible = page == null || !page.FullPage;
            _title.Text = page != null && !string.IsNullOrEmpty(page.Title) ? page.Title : _wizardTitle;
            _subTitle.Text = page != null ? page.SubTitle : "";
            bool last = _selected >= _pages.Count - 1;
            _back.Enabled = _selected > 0;
            _next.Enabled = _enableNext == Status.Yes || _enableNext == Status.Default && !last;
            _finish.Enabled = _enableFinish == Status.Yes || _enableFinish == Status.Default && last;
            if (AssignDefaultButton && FindForm() != null)
                FindForm().AcceptButton = _next.Enabled ? _next : _finish;
        }

        private void PlaceButtons()
        {
            int x = _trailer.ClientSize.Width - 8;
            foreach (Button b in new[] { _cancel, _finish, _next, _back })
            {
                x -= b.Width;
                b.Location = new Point(x, (_trailer.ClientSize.Height - b.Height) / 2);
                x -= b == _next ? 2 : 8;
            }
        }
    }
}
