namespace Zennelia.Components
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Drawing;
    using System.IO;
    using System.Windows.Forms;
    using Zennelia.Common;

    /// <summary>
    /// Saves and restores the layout of the controls registered with it: bounds (and a form's window
    /// state), list view column widths, and the values of IPersistent controls. It restores when its
    /// parent loads and saves when the parent form closes (another parent: when its window goes), into
    /// the profile: the file Path/FileName when they are set, else Shared.Profile. The static Save
    /// collects the layout of all managers whose parent lives and writes the file.
    /// </summary>
    [ProvideProperty("RestoreLocation", typeof(Control))]
    [ProvideProperty("RestoreSpecific", typeof(Control))]
    [ProvideProperty("RestoreColumnsWidth", typeof(Control))]
    public class LayoutManager : Component, ISupportInitialize, IExtenderProvider
    {
        private static Profile _profile;
        private static string _path;
        private static string _fileName;
        private static string _version = "1";
        private static readonly List<LayoutManager> _managers = new List<LayoutManager>();

        private Control _parent;
        private readonly List<Control> _location = new List<Control>();
        private readonly List<Control> _specific = new List<Control>();
        private readonly List<Control> _columns = new List<Control>();

        public LayoutManager()
        {
            lock (_managers)
                _managers.Add(this);
        }

        public LayoutManager(IContainer container)
            : this()
        {
            container.Add(this);
        }

        protected override void Dispose(bool disposing)
        {
            lock (_managers)
                _managers.Remove(this);
            base.Dispose(disposing);
        }

        #region Static settings
        /// <summary>Folder of the layout file (with FileName), else Shared.Profile is used.</summary>
        public static string Path { get { return _path; } set { _path = value; _profile = null; } }
        public static string FileName { get { return _fileName; } set { _fileName = value; _profile = null; } }
        public static string Version { get { return _version; } set { _version = value; _profile = null; } }
        /// <summary>Write the file at each save of a parent (else only by Save()).</summary>
        public static bool SaveAllways { get; set; } = true;

        public static Profile Profile
        {
            get
            {
                if (_profile == null)
                    _profile = (_path != null && _fileName != null)
                        ? new Profile(System.IO.Path.Combine(_path, _fileName), _version) : Shared.Profile;
                return _profile;
            }
        }

        /// <summary>Collects the layout of every living manager's controls and writes the layout file.</summary>
        public static void Save()
        {
            lock (_managers)
                foreach (LayoutManager manager in _managers)
                    if (manager._parent == null || !manager._parent.IsDisposed)
                        manager.Collect();
            Profile.Save();
        }
        #endregion

        public Control Parent
        {
            get { return _parent; }
            set { _parent = value; }
        }

        public bool CanExtend(object extendee) { return extendee is Control; }
        public bool GetRestoreLocation(Control c) { return _location.Contains(c); }
        public bool GetRestoreSpecific(Control c) { return _specific.Contains(c); }
        public bool GetRestoreColumnsWidth(Control c) { return _columns.Contains(c); }
        public void SetRestoreLocation(Control c, bool value) { Register(_location, c, value); }
        public void SetRestoreSpecific(Control c, bool value) { Register(_specific, c, value); }
        public void SetRestoreColumnsWidth(Control c, bool value) { Register(_columns, c, value); }

        private static void Register(List<Control> list, Control c, bool value)
        {
            list.Remove(c);
            if (value)
                list.Add(c);
        }

        public void BeginInit() { }

        /// <summary>Hooks the parent after its own handlers, so that it is filled before it is restored.</summary>
        public void EndInit()
        {
            if (_parent == null)
                return;
            Form form = _parent as Form;
            if (form != null)
            {
                form.Load += delegate { Restore(); };
                form.FormClosing += delegate { Store(); };
            }
            else
            {
                UserControl user = _parent as UserControl;
                if (user != null)
                    user.Load += delegate { Restore(); };
                else
                    _parent.HandleCreated += delegate { Restore(); };
                _parent.HandleDestroyed += delegate { Store(); };
            }
        }

        // Section of a control's values: <parent name>/<control name or Self>/<part>
        private XmlSection Section(Control c, string part)
        {
            string parent = _parent != null && _parent.Name.Length > 0 ? _parent.Name : "Layout";
            string name = c == _parent ? "Self" : (c.Name.Length > 0 ? c.Name : "Control");
            return Profile.AssureSection(parent).AssureChild(name).AssureChild(part);
        }

        /// <summary>Restores the registered controls from the profile.</summary>
        public void Restore()
        {
            foreach (Control c in _location)
            {
                XmlSection s = Section(c, "Location");
                Rectangle r = c.Bounds;
                if (!s.ChildRectangle("Bounds", ref r))
                    continue;
                Form form = c as Form;
                if (form != null)
                {
                    form.StartPosition = FormStartPosition.Manual;
                    if (!SystemInformation.VirtualScreen.IntersectsWith(r))
                        continue;
                }
                c.Bounds = r;
                if (form != null)
                    form.WindowState = (FormWindowState)Enum.Parse(typeof(FormWindowState), s.ChildString("WindowState", form.WindowState.ToString()));
            }
            foreach (Control c in _columns)
            {
                ListView list = c as ListView;
                XmlSection s = Section(c, "Columns");
                for (int i = 0; list != null && i < list.Columns.Count; i++)
                    list.Columns[i].Width = s.ChildInt("Column" + i, list.Columns[i].Width);
            }
            foreach (Control c in _specific)
            {
                IPersistent persistent = c as IPersistent;
                if (persistent != null)
                    persistent.OnLayoutState(Section(c, "Specific"), EnumStateAction.Restore);
            }
        }

        /// <summary>Saves the registered controls into the profile (and the file, when SaveAllways).</summary>
        public void Store()
        {
            if (SaveAllways)
                Save();
            else
                Collect();
        }

        // Puts the layout of the registered controls into the profile.
        private void Collect()
        {
            foreach (Control c in _location)
            {
                XmlSection s = Section(c, "Location");
                Form form = c as Form;
                Rectangle r = form != null && form.WindowState != FormWindowState.Normal ? form.RestoreBounds : c.Bounds;
                s.RemoveAll();
                s.AppendChild("Bounds", r);
                if (form != null)
                    s.AppendChild("WindowState", form.WindowState == FormWindowState.Minimized ? FormWindowState.Normal : form.WindowState);
            }
            foreach (Control c in _columns)
            {
                ListView list = c as ListView;
                XmlSection s = Section(c, "Columns");
                s.RemoveAll();
                for (int i = 0; list != null && i < list.Columns.Count; i++)
                    s.AppendChild("Column" + i, list.Columns[i].Width);
            }
            foreach (Control c in _specific)
            {
                IPersistent persistent = c as IPersistent;
                if (persistent == null)
                    continue;
                XmlSection s = Section(c, "Specific");
                s.RemoveAll();
                persistent.OnLayoutState(s, EnumStateAction.Save);
            }
        }
    }
}
