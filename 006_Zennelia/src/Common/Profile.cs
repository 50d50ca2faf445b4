/*
 * Keeps per-user settings in an XML document whose Profile root holds Layout, RecentFiles and
 * Settings, creating any that is missing. A file without a Profile root, or one that fails to
 * load, leaves an empty profile, so the section fields are set whatever the file holds; nothing
 * reaches disk until Save. Settings values are addressed by backslash-separated paths below
 * Settings, while control layout values live below Layout under a path built from the control's
 * parent names. Recent files are kept newest first, capped by the MaxCount attribute.
 */
using System;
using System.IO;
using System.Xml;
using System.Windows.Forms;
using System.Text;

namespace Zennelia.Common
{
	/// <summary>
	/// Profile
	/// </summary>
	public class Profile
	{
		private XmlDocument		_xmlDocument;
		private bool _exist;
		private XmlSection	_rootSection;
		private XmlSection	_layout = null;
		private XmlSection	_recentFile = null;
		private XmlSection	_settings = null;
		private int			_maxRecent = 0;
		private string	_file;
		private string _layoutVersion;

		// ****************************************
		public Profile(string file, string version)
		{
			try
			{
				_file = file;
				_xmlDocument = new XmlDocument();
				if (File.Exists(file))
				{
					_xmlDocument.Load(file);
					XmlNode node = _xmlDocument.SelectSingleNode("Profile");
					if (node == null)
					{
						//Bestehende Datei passt nicht zur genutzten Programmversion
						_xmlDocument.RemoveAll();
					}
					_exist = true;
				}
				else
				{
					_exist = false;
				}

				_rootSection = new XmlSection(_xmlDocument);
				_rootSection = _rootSection.AssureChild("Profile");
				_layout = _rootSection.AssureChild("Layout");
				_recentFile = _rootSection.AssureChild("RecentFiles");
				_settings = _rootSection.AssureChild("Settings");
				// A RecentFiles node without attributes gets MaxCount 5; one with attributes but
				// no MaxCount fails in the else branch and lands in the catch.
				if (_recentFile.XmlNode.Attributes.Count == 0)
				{
					_recentFile.AppendAttribute("MaxCount", "5");
					_maxRecent = 5;
				}
				else
				{
					_maxRecent = Convert.ToInt32(_recentFile.XmlNode.Attributes.GetNamedItem("MaxCount").Value);
				}
			}
			catch(Exception e)
			{
				// Everything loaded is discarded and the same empty structure is built as for a
				// new file.
				string s = e.Message;
				// fehlerhafte Profildatei: mit leerem Profil weiterarbeiten
				_xmlDocument = new XmlDocument();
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

		/// <summary>
		/// Only the file is removed; the document stays in memory and a later Save writes it again.
		/// </summary>
		public void Delete()
		{
			if (_file != null)
			{
				if (File.Exists(_file))
				{
					File.Delete(_file);
				}
			}
		}

		public void Save()
		{
			_xmlDocument.Save(_file);
		}

		public XmlSection AssureSection(string section)
		{
			XmlSection result = _rootSection.AssureChild(section);
			return result;
		}

		public string[] RecentFiles
		{
			get
			{
				int i;
				if (_recentFile == null) return new string[0];
				XmlNodeList items = _recentFile.XmlNode.SelectNodes("File");
				if (items != null)
				{
					string[] files = new string[items.Count];
					for(i = 0; i < files.Length; i ++)
					{
						files[i] = items[i].InnerText;
					}
					return files;
				}
				return null;
			}
		}

		public void AppendRecentFile(string path)
		{
			int i = 0;
			XmlNode newItem;
			//Immer wieder den gleichen XmlNode abfragen
			//sonst gibt es Probleme mit der internen Verwaltung!!!!!
			XmlNodeList items = _recentFile.XmlNode.SelectNodes("File");

			// Paths are compared case-insensitively; a match is removed and reinserted at the top
			// with the new spelling.
			string fileName = path.ToLower();
			XmlNode child = null;
			for(i = 0; i < items.Count; i ++)
			{
				if (fileName == items[i].InnerText.ToLower())
				{
					child = items[i];
					break;
				}
			}
			if (child != null)
			{
				//Eintrag bereits vorhanden: Löschen und ganz oben einfügen
				_recentFile.XmlNode.RemoveChild(child);
			}

			//Überzählige entfernen
			while (_recentFile.XmlNode.ChildNodes.Count >= _maxRecent)
			{
				// Drops entries from the end, the oldest, until one slot is free: with MaxCount 5
				// and five entries, one goes, so the list holds five after the insert. ChildNodes
				// counts every child node, not only File elements.
				_recentFile.XmlNode.RemoveChild(_recentFile.XmlNode.LastChild);
			}


			newItem = _xmlDocument.CreateElement("File");
			XmlText text = _xmlDocument.CreateTextNode(path);
			newItem.AppendChild(text);
			_recentFile.XmlNode.InsertBefore(newItem, _recentFile.XmlNode.FirstChild);
		}

		/// <summary>
		/// Selektiert die in einem xmlPath beschriebene Sektion
		/// </summary>
		/// <param name="xmlPath"></param>
		/// <returns>Liefert die Sektion</returns>
		/// <remarks>
		/// XmlPath: <br></br>
		/// Pfadangabe mit "\" getrennt
		/// </remarks>
		public XmlSection Select(string xmlPath)
		{
			// Each segment is created when missing, so even a read creates the path:
			// "Grid\Columns" yields Settings/Grid/Columns.
			XmlSection currentSection = _settings;
			string[] subPath = xmlPath.Split('\\');
			foreach (string item in subPath)
			{
				currentSection = currentSection.AssureChild(item);
			}
			return currentSection;
		}

		public string Load(string xmlPath, string name, string preset)
		{
			XmlSection currentSection = Select(xmlPath);
			return currentSection.ChildString(name, preset);
		}

		public void Save(string xmlPath, string name, string data, bool clear)
		{
			XmlSection section = Select(xmlPath);
			if (clear)
			{
				// RemoveAll drops the section's attributes as well as its children.
				section.XmlNode.RemoveAll();
			}
			section.AssureChildString(name, data);
		}

		public int MaxRecent
		{
			get
			{
				return _maxRecent;
			}
			set 
			{
				// Only the attribute changes; surplus entries are dropped on the next
				// AppendRecentFile.
				_maxRecent = value;
				XmlNode node = _recentFile.XmlNode.Attributes.GetNamedItem("MaxCount");
				node.Value = _maxRecent.ToString();
			}
		}

		//Form Layout
		public bool SaveInteger(Control control, string key, int[] data)
		{
			XmlNode node = SelectControl(control);
			if (node == null)
			{
				return false;
			}
			XmlNodeList old = node.SelectNodes(key);
			// Earlier values under key are removed from the end backwards, then one element is
			// appended per value.
			for (int i = old.Count - 1; i >= 0; i--)
			{
				node.RemoveChild(old[i]);
			}
			XmlSection section = new XmlSection(node);
			foreach (int i in data)
			{
				section.AppendChild(key, i.ToString());
			}
			return true;
		}
		public int[] LoadInteger(Control control, string key)
		{
			if (_layout == null) return null;
			XmlNode node = SelectControl(control);
			if (node == null)
			{
				return null;
			}
			XmlNodeList listNode = node.SelectNodes(key);
			if (listNode != null)
			{
				int[] data = new int[listNode.Count];
				for (int i = 0; i < listNode.Count; i ++)
				{
					// Convert.ToInt32 throws on text that is not a number.
					data[i] = Convert.ToInt32(listNode[i].InnerText);
				}
				return data;
			}
			return null;
		}

		public bool SaveString(Control control, string key, string[] data)
		{
			XmlNode node = SelectControl(control);
			if (node == null)
			{
				return false;
			}
			XmlSection section = new XmlSection(node);
			// Unlike SaveInteger, entries already under key are kept, so repeated calls add to
			// them.
			foreach (string s in data)
			{
				section.AppendChild(key, s);
			}
			return true;
		}
		public void Save(Control control, string key, string data)
		{
			XmlNode node = SelectControl(control);
			XmlSection section = new XmlSection(node);
			
			section.AssureChildString(key, data);
		}
		public string[] LoadString(Control control, string key)
		{
			if (_layout == null) return null;
			XmlNode node = SelectControl(control);
			if (node == null)
			{
				return null;
			}
			XmlNodeList listNode = node.SelectNodes(key);
			if (listNode != null)
			{
				string[] data = new string[listNode.Count];
				for (int i = 0; i < listNode.Count; i ++)
				{
					data[i] = listNode[i].InnerText;
				}
				return data;
			}
			return null;
		}
		public string Load(Control control, string key, string preset)
		{
			XmlNode node = SelectControl(control);
			XmlSection section = new XmlSection(node);
			return section.ChildString(key, preset);
		}

		private XmlNode SelectControl(Control control)
		{
			// Builds the path from the outermost parent inward: a control "ok" in panel "pnl" on
			// form "Main" gives "Forms/Main/pnl/Control", where the Control element with Name "ok"
			// is selected.
			Control go = control.Parent;
			StringBuilder path = new StringBuilder("", 100);
			while (go != null)
			{
				path.Insert(0, "/");
				path.Insert(0, go.Name);
				go = go.Parent;
			}
			string name = "Forms/" + path.ToString() + "Control";
			return _layout.Select(name, "Name", control.Name);
		}
	}
}
