/*
 * Keeps named page layouts in a SortedList, reads them lazily from FileNames.LayoutFile, writes
 * them back, and tracks which layout is the default. Load runs once per instance and is also
 * called by the Default getter; Save writes nothing until Load has run. The indexer setter, Add,
 * Remove and the Default setter set Modify, while Load and Save clear it.
 */
namespace AlvaNo.Document.Page
{
	using System;
	using System.Collections;
	using System.Drawing.Printing;
	using System.Xml;

	using Zennelia.Common;

	/// <summary>
	/// Die gespeicherten Seitenlayouts (nach Namen), eines davon ist das Standardlayout.
	/// Sie stehen in FileNames.LayoutFile und werden beim ersten Zugriff geladen.
	/// </summary>
	public class LayoutCollection : SortedList
	{
		private const string LAYOUTLIST = "LayoutList";
		private const string LAYOUT = "Layout";
		private const string VERSION = "Version";
		private const string VERSIONNUMBER = "1.0.0.1";
		private const string DEFAULTNAME = "Standard";

		private static PageSettings _defaultPageSettings;

		private bool _load;
		private bool _modify;
		private Layout _default;

		public LayoutCollection()
		{
			_load = false;
			_modify = false;
		}

		/// <summary>
		/// die Seiteneinstellungen des Standarddruckers
		/// </summary>
		public static PageSettings DefaultPageSettings
		{
			get
			{
				// Queried from the default printer on first use and then shared by all instances.
				if (_defaultPageSettings == null)
					_defaultPageSettings = new PrinterSettings().DefaultPageSettings;
				return _defaultPageSettings;
			}
		}

		public Layout this[string name]
		{
			get { return (Layout)base[name]; }
			set { base[name] = value; _modify = true; }
		}

		public override void Add(object key, object value)
		{
			base.Add(key, value);
			_modify = true;
		}

		public override void Remove(object key)
		{
			base.Remove(key);
			_modify = true;
		}

		public bool Modify
		{
			get { return _modify; }
			set { _modify = value; }
		}

		public Layout Default
		{
			get
			{
				Load();
				return _default;
			}
			set
			{
				// The previous default's flag is cleared so only the new layout carries it; value
				// must not be null.
				if (_default != null)
					_default.Default = false;
				value.Default = true;
				_default = value;
				_modify = true;
			}
		}

		public bool Load()
		{
			if (_load)
				return true;
			_load = true;

			string fileName = FileNames.LayoutFile;
			if (System.IO.File.Exists(fileName))
			{
				XmlDocument xmlDocument = new XmlDocument();
				// With no resolver, loading does not fetch external resources such as DTDs.
				xmlDocument.XmlResolver = null;
				xmlDocument.Load(fileName);

				XmlSection main = new XmlSection(xmlDocument);
				XmlSection layoutList = main.ChildSection(LAYOUTLIST);
				// A missing list, or any version other than exactly VERSIONNUMBER, means no
				// layouts are read and the fallback below applies.
				if (layoutList != null && String.Compare(layoutList.Attribute(VERSION), VERSIONNUMBER) == 0)
				{
					foreach (XmlNode node in layoutList.XmlNode.SelectNodes(LAYOUT))
					{
						XmlSection layoutSection = new XmlSection(node);
						string name = layoutSection.Attribute(Layout.NAME);
						Layout layout = new Layout(name, false);
						layout.Load(layoutSection);
						// Goes through base so reading does not set Modify; a repeated name
						// replaces the earlier layout.
						base[name] = layout;
						if (layout.Default)
							_default = layout;
					}
				}
			}

			if (this.Count == 0)
			{
				Layout layout = new Layout(DEFAULTNAME, true);
				base[layout.Name] = layout;
				_default = layout;
			}
			// When no stored layout is flagged default, the first one in sort order becomes the
			// default: stored "A4" and "Brief" with no flags make "A4" the default.
			if (_default == null)
			{
				_default = (Layout)GetByIndex(0);
				_default.Default = true;
			}
			_modify = false;
			return true;
		}

		public bool Save()
		{
			// Without a prior Load the collection does not hold the stored layouts, and writing
			// would replace the file without them.
			if (!_load)
				return false;

			XmlDocument xmlDocument = new XmlDocument();
			XmlSection main = new XmlSection(xmlDocument);
			XmlSection layoutList = main.AssureChild(LAYOUTLIST);
			layoutList.AssureAttribute(VERSION, VERSIONNUMBER);

			for (int i = 0; i < this.Count; i++)
			{
				Layout layout = (Layout)this.GetByIndex(i);
				layout.Save(layoutList.AppendChildSection(LAYOUT));
			}
			xmlDocument.Save(FileNames.LayoutFile);
			_modify = false;
			return true;
		}
	}
}
