// Stand-in for Crownwood DotNetMagic docking: written from the suite's callers only. Contents dock
// at a side of the container in one zone (a panel with a splitter), stacked, each with a caption
// bar and a close button; the layout is saved and loaded as text.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;
using Crownwood.DotNetMagic.Common;

namespace Crownwood.DotNetMagic.Docking
{
    public enum State { DockLeft }

    /// <summary>A control that can be docked, with its caption.</summary>
    public class Content
    {
        internal readonly Panel Frame = new Panel();
        private readonly Label _caption = new Label();
        private readonly Label _close = new Label();
        internal DockingManager Manager;
        /// <summary>Whether the content is to be shown (Frame.Visible is false too while a parent is hidden).</summary>
        internal bool Shown;

        internal Content(Control control, string title)
        {
            Control = control;
            Title = title;
            _caption.Text = title;
            _caption.Dock = DockStyle.Top;
            _caption.Height = 20;
            _caption.BackColor = SystemColors.ActiveCaption;
            _caption.ForeColor = SystemColors.ActiveCaptionText;
            _caption.TextAlign = ContentAlignment.MiddleLeft;
            _close.Text = "×";
            _close.TextAlign = ContentAlignment.MiddleCenter;
            _close.FlatStyle = FlatStyle.Flat;
            _close.Size = new Size(20, 18);
            _close.Dock = DockStyle.Right;
            _close.Click += delegate { if (Manager != null) Manager.HideContent(this); };
            _caption.Controls.Add(_close);
            control.Dock = DockStyle.Fill;
            Frame.Controls.Add(control);
            Frame.Controls.Add(_caption);
            DisplaySize = new Size(200, 200);
        }

        internal Control Control { get; private set; }
        internal string Title { get; private set; }
        public bool HideButton { get; set; }
        public Size DisplaySize { get; set; }
        public bool CloseButton
        {
            get { return _close.Visible; }
            set { _close.Visible = value; }
        }

        internal WindowContent ParentWindowContent;
    }

    public class ContentCollection : Collection<Content>
    {
        private readonly DockingManager _manager;
        internal ContentCollection(DockingManager manager) { _manager = manager; }

        public Content Add(Control control, string title)
        {
            var content = new Content(control, title) { Manager = _manager };
            Add(content);
            return content;
        }
    }

    /// <summary>A side area holding docked contents one above the other.</summary>
    public class Zone : Panel
    {
        internal readonly List<Content> Contents = new List<Content>();

        internal void Arrange()
        {
            Controls.Clear();
            var shown = Contents.FindAll(c => c.Shown);
            for (int i = shown.Count - 1; i >= 0; i--)
            {
                Content c = shown[i];
                c.Frame.Dock = i == shown.Count - 1 ? DockStyle.Fill : DockStyle.Top;
                if (i < shown.Count - 1)
                {
                    c.Frame.Height = Math.Max(60, ClientSize.Height / shown.Count);
                    Controls.Add(new Splitter { Dock = DockStyle.Top });
                }
                Controls.Add(c.Frame);
            }
            Visible = shown.Count > 0;
        }
    }

    public class WindowContent
    {
        internal WindowContent(Zone zone) { ParentZone = zone; }
        public Zone ParentZone { get; private set; }
    }

    /// <summary>Docks contents at the sides of a container, between the outer and inner controls.</summary>
    public class DockingManager
    {
        private readonly ContainerControl _container;
        private readonly ContentCollection _contents;
        private readonly Dictionary<State, Zone> _zones = new Dictionary<State, Zone>();

        public DockingManager(ContainerControl container, VisualStyle style)
        {
            _container = container;
            _contents = new ContentCollection(this);
        }

        public ContentCollection Contents { get { return _contents; } }
        /// <summary>The control that fills what the docked contents leave.</summary>
        public Control InnerControl { get; set; }
        /// <summary>Contents dock inside this control (a tool bar dock) rather than outside it.</summary>
        public Control OuterControl { get; set; }
        public bool AllowFloating { get; set; }
        public bool AutoResize { get; set; }

        public WindowContent AddContentWithState(Content content, State state)
        {
            Zone zone;
            if (!_zones.TryGetValue(state, out zone))
            {
                zone = new Zone();
                zone.Dock = DockStyle.Left;
                zone.Width = content.DisplaySize.Width;
                var splitter = new Splitter { Dock = DockStyle.Left };
                // the splitter and zone go before the inner control so that it fills the rest
                _container.Controls.Add(splitter);
                _container.Controls.Add(zone);
                if (InnerControl != null && InnerControl.Parent == _container) InnerControl.BringToFront();
                if (OuterControl != null && OuterControl.Parent == _container) OuterControl.SendToBack();
                _zones[state] = zone;
            }
            return AddContentToZone(content, zone, zone.Contents.Count);
        }

        public WindowContent AddContentToZone(Content content, Zone zone, int index)
        {
            zone.Contents.Insert(Math.Min(index, zone.Contents.Count), content);
            content.ParentWindowContent = new WindowContent(zone);
            content.Shown = content.Frame.Visible = true;
            zone.Arrange();
            return content.ParentWindowContent;
        }

        public void ShowContent(Content content) { SetShown(content, true); }
        public void HideContent(Content content) { SetShown(content, false); }

        private void SetShown(Content content, bool shown)
        {
            content.Shown = content.Frame.Visible = shown;
            if (content.ParentWindowContent != null) content.ParentWindowContent.ParentZone.Arrange();
        }

        /// <summary>Writes each content's title, whether it shows, and its zone's width, one line each.</summary>
        public void SaveConfigToStream(Stream stream, Encoding encoding)
        {
            var text = new StringBuilder();
            foreach (Content c in _contents)
            {
                Zone zone = c.ParentWindowContent != null ? c.ParentWindowContent.ParentZone : null;
                text.AppendFormat("{0}\t{1}\t{2}\n", c.Title, c.Shown ? 1 : 0, zone != null ? zone.Width : 0);
            }
            byte[] bytes = encoding.GetBytes(text.ToString());
            stream.Write(bytes, 0, bytes.Length);
        }

        public void LoadConfigFromStream(Stream stream)
        {
            string text = new StreamReader(stream).ReadToEnd();
            foreach (string line in text.Split('\n'))
            {
                string[] f = line.Split('\t');
                if (f.Length < 3) continue;
                Content c = _contents.FirstOrDefault(f[0]);
                if (c == null) continue;
                SetShown(c, f[1] == "1");
                int w;
                if (c.ParentWindowContent != null && int.TryParse(f[2], out w) && w > 20) c.ParentWindowContent.ParentZone.Width = w;
            }
        }
    }

    internal static class ContentLookup
    {
        public static Content FirstOrDefault(this ContentCollection contents, string title)
        {
            foreach (Content c in contents) if (c.Title == title) return c;
            return null;
        }
    }
}
