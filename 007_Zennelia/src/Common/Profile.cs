/*
 * Keeps profile data in an in-memory XML document whose Profile element has three children,
 * Layout, RecentFiles and Settings, each wrapped in an XmlSection. The constructor loads the file
 * when present and falls back to an empty profile on any failure; nothing reaches disk until Save.
 * Settings values are addressed by backslash-separated paths below Settings, control layouts are
 * found below Layout through the control's parent chain and Name, and RecentFiles holds a
 * newest-first list capped by its MaxCount attribute.
 */
using System;
using System.IO;
using System.Text;
using System.Xml;
using System.Windows.Forms;

namespace Zennelia.Common
{
    /// <summary>
    /// Zugriff auf die Profildaten.
    /// </summary>
    public class Profile
    {

        // ** Felder **
        #region Interne Felder

        // XML-Dokument.
        private XmlDocument     _xmlDocument;

        // Flag ob das Profil existiert.
        private bool            _exist;

        // XML-Bereiche
        private XmlSection      _rootSection;
        /// <summary>
        /// Both constructor branches set these three sections, creating the elements when they are
        /// missing.
        /// </summary>
        private XmlSection      _layout;
        private XmlSection      _recentFile;
        private XmlSection      _settings;

        // MaxCount an RecentFiles.
        private Int32           _maxRecent;


        // Pfad
        private string          _filePath;

        // LayoutVersion
        private string _layoutVersion;

        #endregion

        // ** Konstruktoren **
        #region Konstruktoren

        /// <summary>
        /// Konstruktor
        /// </summary>
        /// <param name="filePath">Pfad der Profildatei.</param>
        /// <param name="version">Layoutversion.</param>
        public Profile(string filePath, string version)
        {
            try
            {
                _layoutVersion = version;

                _filePath = filePath;

                // Neues XML-Dokument erstellen.
                _xmlDocument = new XmlDocument();
                // With XmlResolver set to null, loading does not fetch external resources such as
                // DTDs.
                _xmlDocument.XmlResolver = null;

                // Pfad setzen.
                if (File.Exists(filePath))
                {
                    _xmlDocument.Load(filePath);

                    // XML-Struktur prüfen
                    XmlNode profile = _xmlDocument.SelectSingleNode("Profile");
                    // A file whose document element is not Profile is emptied so the steps below
                    // build a fresh structure; it still counts as existing.
                    if (profile == null)
                        _xmlDocument.RemoveAll();

                    _exist = true;
                }
                else
                    _exist = false;


                // For a document without a root the wrapper first adds an XML declaration;
                // AssureChild then finds or creates each element, so a new or emptied profile ends
                // up as Profile with three empty children.
                _rootSection = new XmlSection(_xmlDocument);
                _rootSection = _rootSection.AssureChild("Profile");

                _layout = _rootSection.AssureChild("Layout");
                _recentFile = _rootSection.AssureChild("RecentFiles");
                _settings = _rootSection.AssureChild("Settings");

                // Only a RecentFiles element with no attributes at all gets MaxCount 5; otherwise
                // MaxCount is parsed, and a non-numeric value throws into the catch below.
                if (_recentFile.XmlNode.Attributes.Count == 0)
                {
                    _recentFile.AppendAttribute("MaxCount", "5");
                    _maxRecent = 5;
                }
                else
                    _maxRecent = Convert.ToInt32(_recentFile.XmlNode.Attributes.GetNamedItem("MaxCount").Value);
            }
            catch (Exception ex)
            {
                string ss = ex.Message;

                // Bei fehlerhafter Profildatei mit leerem Profil weiterarbeiten.
                _xmlDocument = new XmlDocument();
                _xmlDocument.XmlResolver = null;
                // Any load or parse failure ends here: the file's content is dropped and the same
                // empty structure is built, so the next Save overwrites the file.
                _exist = false;

                _rootSection = new XmlSection(_xmlDocument);
                _rootSection = _rootSection.AssureChild("Profile");

                _layout = _rootSection.AssureChild("Layout");
                _recentFile = _rootSection.AssureChild("RecentFiles");
                _settings = _rootSection.AssureChild("Settings");

                _recentFile.AppendAttribute("MaxCount", "5");
                _maxRecent = 5;
            }
        }

        #endregion

        // ** Eigenschaften **
        #region Eigenschaften

        /// <summary>
        /// Profilversion.
        /// </summary>
        public string Version
        {
            get { return _layoutVersion; }
        }

        /// <summary>
        /// Profilpfad.
        /// </summary>
        public string FilePath
        {
            get 
            { 
                return _filePath; 
            }
        }
        #endregion

        /// <summary>
        /// Profil speichern.
        /// </summary>
        public void Save()
        {
            // The whole in-memory document is written to the path given at construction.
            _xmlDocument.Save(_filePath); 
        }

        /// <summary>
        /// Profildatei löschen.
        /// </summary>
        public void Delete()
        {
            // Only the file is removed; the in-memory document keeps its data, so a later Save
            // writes it again.
            if (_filePath != null && File.Exists(_filePath))
                File.Delete(_filePath);
        }

        /// <summary>
        /// Fügt einen Abschnitt im Layout.
        /// </summary>
        /// <param name="section">Abschnitt/Schlüssel.</param>
        public XmlSection AssureSection(string section)
        {
            // Unlike Select, this looks directly below the Profile element rather than below
            // Settings, and creates the child if it is missing.
            return _rootSection.AssureChild(section);
        }

        /// <summary>
        /// Lesen der Liste mit den zuletzt geöffneten Dateien.
        /// </summary>
        /// <returns>Lieferet einen String-Array mit allem Dateipfaden zurück.</returns>
        public string[] RecentFiles
        {
            get
            {
                if (_recentFile == null) 
                    return new string[0];

                // Paths come back in document order, which AppendRecentFile keeps newest first.
                XmlNodeList recentList = _recentFile.XmlNode.SelectNodes("File");
                if (recentList != null)
                {
                    string[] files = new string[recentList.Count];

                    for (int counter = 0; counter < files.Length; counter++)
                        files[counter] = recentList[counter].InnerText;

                    return files;
                }

                return null;
            }
        }

        /// <summary>
        /// Hinzufügen eines Pfads zu den zuletzt geöffneten Dateien.
        /// </summary>
        /// <param name="path">Pfad der hinzugefügt werden soll.</param>
        public void AppendRecentFile(string path)
        {
            XmlNodeList recentList = _recentFile.XmlNode.SelectNodes("File");

            // Both sides are lowercased, so the same path in different case is treated as one
            // entry and moved to the top rather than listed twice.
            string lowerPath = path.ToLower();
            XmlNode existNode = null;

            for (int counter = 0; counter < recentList.Count; counter++)
            {
                if (lowerPath == recentList[counter].InnerText.ToLower())
                { existNode = recentList[counter]; break; }
            }

            if (existNode != null)
                _recentFile.XmlNode.RemoveChild(existNode);

            // Oldest entries are dropped from the end until one slot is free: with MaxCount 5 and
            // five entries, one is removed and the new path brings the count back to 5. Every
            // child node counts, not only File elements.
            while (_recentFile.XmlNode.ChildNodes.Count >= _maxRecent)
                _recentFile.XmlNode.RemoveChild(_recentFile.XmlNode.LastChild);

            XmlNode element = _xmlDocument.CreateElement("File");
            XmlText xmlText = _xmlDocument.CreateTextNode(path);

            element.AppendChild(xmlText);
            // Inserting before FirstChild puts the newest path first; on an empty list FirstChild
            // is null and InsertBefore appends instead.
            _recentFile.XmlNode.InsertBefore(element, _recentFile.XmlNode.FirstChild);
        }

        /// <summary>
        /// Liefert einen XML-Pfad des speziellen Bereichs.
        /// </summary>
        /// <param name="xmlPath">XML-Pfad.</param>
        public XmlSection Select(string xmlPath)
        {
            // Each backslash-separated part becomes one level below Settings, created when
            // missing: Window\Main resolves to Settings/Window/Main.
            string[] nodes = xmlPath.Split('\\');
            XmlSection section = _settings;

            foreach (string item in nodes)
                section = section.AssureChild(item);

            return section;
        }

        /// <summary>
        /// Läd einen Wert aus dem Profil.
        /// </summary>
        /// <param name="xmlPath">XML-Pfad.</param>
        /// <param name="name">Name</param>
        public string Load(string xmlPath, string name, string preset)
        {
            XmlSection section = Select(xmlPath);
            // Returns the text of the first child node of the named element, or preset when the
            // element is missing or empty.
            return section.ChildString(name, preset);
        }

        /// <summary>
        /// Speichern eines Wert im Profil.
        /// </summary>
        /// <param name="xmlPath">XML-Pfad.</param>
        /// <param name="name">Name</param>
        public void Save(string xmlPath, string name, string data, bool clear)
        {
            // With clear set, all children and attributes of the target section are removed first,
            // so the written value is the only entry left.
            XmlSection section = Select(xmlPath);
            
            // Altes löschen.
            if (clear)
                section.XmlNode.RemoveAll();

            // The element's text is replaced unless one of its child nodes already holds exactly
            // data.
            section.AssureChild(name, data);
        }

        /// <summary>
        /// Lesen/Setzen MaxCount für RecentListe
        /// </summary>
        public int MaxRecent
        {
            get { return _maxRecent; }
            set 
            { 
                // Only the limit and the MaxCount attribute change here; existing entries are
                // trimmed on the next AppendRecentFile.
                _maxRecent = value;
                XmlNode maxCount = _recentFile.XmlNode.Attributes.GetNamedItem("MaxCount");
                maxCount.Value = _maxRecent.ToString();
            }
        }

        /// <summary>
        /// Speichern eines Layouts mit Integerwerten.
        /// </summary>
        public bool SaveInteger(Control control, string key, int[] data)
        {
            // SelectControl only finds an existing Control element, so false comes back when the
            // control has no entry in the layout yet.
            XmlNode node = SelectControl(control);
            if (node == null)
                return false;

            // Alte Werte löschen.
            XmlNodeList oldList = node.SelectNodes(key);
            // Old key elements are removed back to front, then one element per value is appended
            // in array order, so a reload returns exactly data.
            for (int counter = oldList.Count - 1; counter >= 0; counter--)
                oldList[counter].ParentNode.RemoveChild(oldList[counter]);

            XmlSection section = new XmlSection(node);
            foreach (int value in data)
                section.AppendChild(key, value.ToString());

            return true;
        }

        /// <summary>
        /// Laden eines Layouts mit Integerwerten.
        /// </summary>
        public int[] LoadInteger(Control control, string key)
        {
            if (_layout == null) return null;

            XmlNode node = SelectControl(control);
            if (node == null)
                return null;

            XmlNodeList list = node.SelectNodes(key);
            if (list != null)
            {
                int[] data = new int[list.Count];

                // Each element's text goes through Convert.ToInt32, which throws on non-numeric
                // text.
                for (int counter = 0; counter < list.Count; counter++)
                    data[counter] = Convert.ToInt32(list[counter].InnerText);

                return data;
            }

            return null;
        }

        /// <summary>
        /// Speichern eines Layouts mit Zeichenketten.
        /// </summary>
        public bool SaveString(Control control, string key, string[] data)
        {
            XmlNode node = SelectControl(control);
            if (node == null)
                return false;

            // No old key elements are removed here, so repeated calls add to what is stored and
            // LoadString returns all of them.
            XmlSection section = new XmlSection(node);
            foreach (string value in data)
                section.AppendChild(key, value);

            return true;
        }

        /// <summary>
        /// Speichern eines Layouts.
        /// </summary>
        /// <param name="control">Das Steuerelement.</param>
        /// <param name="key">Bezeichner</param>
        /// <param name="data">Wert</param>
        public void Save(Control control, string key, string data)
        {
            XmlNode node = SelectControl(control);
            XmlSection section = new XmlSection(node);
            section.AssureChild(key, data);
        }

        /// <summary>
        /// Laden eines Layouts mit Zeichenketten.
        /// </summary>
        public string[] LoadString(Control control, string key)
        {
            if (_layout == null) return null; 

            XmlNode node = SelectControl(control);

            if (node == null)
                return null;

            // Values come back in document order, one per key element; a control with no such
            // elements yields an empty array.
            XmlNodeList list = node.SelectNodes(key);

            if (list != null)
            {
                string[] data = new string[list.Count];

                for (int counter = 0; counter < list.Count; counter++)
                    data[counter] = list[counter].InnerText;

                return data;
            }

            return null;
        }

        /// <summary>
        /// Läd ein Layout.
        /// </summary>
        public string Load(Control control, string key, string preset)
        {

            XmlNode node = SelectControl(control);
            XmlSection section = new XmlSection(node);

            // preset is returned when the control's key element is missing or empty.
            return section.ChildString(key, preset);
        }


        // Liefert den Knotensuchpfad zu einem Control.
        private XmlNode SelectControl(Control control)
        {
            // Parent names are listed outermost first, each followed by a slash: a control ok in
            // panel p on form Main gives Forms/Main/p/Control, and the first such element below
            // Layout whose Name child reads ok is returned. A control without a parent gives
            // Forms/Control.
            Control parent = control.Parent;

            StringBuilder path = new StringBuilder("", 100);
            while (parent != null)
            {
                path.Insert(0, "/");
                path.Insert(0, parent.Name);
                parent = parent.Parent;
            }

            string searchPath = "Forms/" + path.ToString() + "Control";
            return _layout.Select(searchPath, "Name", control.Name);

        }




    }
}
