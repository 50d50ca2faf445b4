/*
 * A named set of programs held in a SortedList keyed by the upper-cased program name, so entries
 * stay in alphabetical order and names differing only in case count as one. Add and Remove also
 * pass programs to the owning GroupList, Read and Write move the set to and from ProgramRef XML
 * entries, and ShowGroup lists the set in a ListView.
 */
namespace AlvaNo.Programmes
{
	using System;
	using System.Collections;
	using System.Windows.Forms;
	using System.Xml;
	using Zennelia.Common;

	/// <summary>
	/// Summary description for Group.
	/// </summary>
	public class Group
	{
		#region Konstanten
		/// <summary>
		/// Element and attribute names shared by Write and Read, so changing one breaks files
		/// already written.
		/// </summary>
		private const string NAME		= "Name";
		private const string ISFRILO	= "IsZennelia";
		private const string PROGRAMREF = "ProgramRef";
		#endregion

		#region Locale Variablen
		private bool _protected;
		private SortedList _programms;
		private GroupList _groups;
		private string _name;
		#endregion

		#region Konstruktoren
		public Group(GroupList groups, string name, bool protect)
		{
			_protected  = protect;
			_programms = new SortedList();
			_name       = name;
			_groups     = groups;
		}
		#endregion

		#region Public-Methoden

		/// <summary>
		/// Non-Zennelia programs are also handed to the owning GroupList before being stored here.
		/// </summary>
		public int Add(FLProgram program)
		{
			string name = program.Name.ToUpper();

			if (!program.IsZennelia)
			{
				_groups.Add(program);
			}

			// A second program with the same upper-cased name is ignored, so the first one stays.
			if (!_programms.ContainsKey(name))
			{
				_programms.Add(name, program);
			}

			// This is the entry count minus one, not the position of the program in the sorted
			// list; for example, adding "B" after "C" returns 1 although "B" sits at index 0.
			return (_programms.Count - 1);
		}

		/// <summary>
		/// Linear scan that needs both the key and an exact, case-sensitive name to match.
		/// </summary>
		public FLProgram FindProgram(int iKey, string name)
		{
			for (int i=0; i<_programms.Count; i++)
			{
				FLProgram program = _programms.GetByIndex(i) as FLProgram;

				if (program.Key == iKey)
				{
					if (program.Name == name)
					{
						return program;
					}
				}
			}

			return null;
		}

		public FLProgram FindProgram(string programName)
		{
			string name = programName.ToUpper();

			for (int i=0; i<_programms.Count; i++)
			{
				FLProgram fp = _programms.GetByIndex(i) as FLProgram;
				// Matches on the file name without its extension, so "C:\\x\\Calc.exe" is found by
				// "calc", whatever the Name key is.
				string str = System.IO.Path.GetFileNameWithoutExtension(fp.FileName);

				if (str.ToUpper() == name)
				{
					return fp;
				}
			}

			return null;
		}

		/// <summary>
		/// The GroupList entry is removed by the upper-cased name, the same form used as the key
		/// here, and the method returns false in every case.
		/// </summary>
		public bool Remove(FLProgram remove)
		{
			string name = remove.Name.ToUpper();

			if (_programms.Contains(name))
			{
				_programms.Remove(name);
				_groups.Remove(name);
			}
			
			return false;
		}

		/// <summary>
		/// Returns false only when the group has no name child, before any program is read.
		/// </summary>
		public bool Read(XmlSection groupSection)
		{
			_name = groupSection.ChildString(NAME);

			if (_name == null)
			{
				return false;
			}

			XmlNode node = groupSection.XmlNode;
			int key = 0;
			groupSection.ChildSection(key);
			XmlNodeList list = node.SelectNodes(PROGRAMREF);
			
			foreach (XmlNode n in list)
			{
				XmlNode name	 = n.Attributes.GetNamedItem(NAME);
				XmlNode isZennelia	 = n.Attributes.GetNamedItem(ISFRILO);
				bool    zennelia	 = false;
				
				// Only the exact text "True" marks a Zennelia program; a missing attribute or any
				// other text means false.
				if (isZennelia != null)
				if (isZennelia.InnerText == "True")
				{
					zennelia = true;
				}

				string str = name.InnerText;
				// Zennelia programs are looked up in the main program list, all others in the
				// owning GroupList; names found in neither are skipped.
				FLProgram program = zennelia ? MainFrame.ProgramList.FromName(str) : _groups.Program(name.InnerText);

				if (program != null)
				{
					// SortedList.Add throws on a duplicate key, so two references with the same
					// upper-cased name stop the read.
					_programms.Add(program.Name.ToUpper(), program);
				}
			}
			
			return true;
		}

		/// <summary>
		/// Writes the name, then one ProgramRef child per program in sorted order, with the two
		/// attributes that Read expects.
		/// </summary>
		public void Write(XmlSection groupSection)
		{
			groupSection.AppendChild(NAME, _name);

			for (int i=0; i<_programms.Count; i++)
			{
				FLProgram program = (FLProgram)_programms.GetByIndex(i);
				
				XmlSection section = groupSection.AppendChildSection(PROGRAMREF);
				
				section.AppendAttribute(NAME, program.Name);
				section.AppendAttribute(ISFRILO, program.IsZennelia);
			}
		}

		/// <summary>
		/// Clears the list first, then adds one row per shown program with columns short name,
		/// description, version, creation date and whether it exists.
		/// </summary>
		public void ShowGroup(ListView listView, bool showAll)
		{
			listView.Items.Clear();

			for (int i=0; i<_programms.Count; i++)
			{
				FLProgram program = (FLProgram)_programms.GetByIndex(i);

				// Programs that are not purchased appear only when showAll is true.
				if (program.Purchased || showAll)
				{
					ListViewItem item;
					item = listView.Items.Add(program.ShortName);

					string exist = program.Exist ? "Ja" : "Nein";

					item.ImageIndex = program.IconID;
					item.SubItems.Add(program.Description);
					item.SubItems.Add(program.Version);
					item.SubItems.Add(program.CreationTime.ToShortDateString());
					item.SubItems.Add(exist);

					// Only Zennelia programs get the extra purchased column, so other rows have
					// one sub-item fewer.
					if (program.IsZennelia)
					{
						string param = program.Purchased ? "Ja" : "Nein";
						item.SubItems.Add(param);
					}

					item.Tag = program;
				}
			}
		}
		#endregion

		#region Public-Eigenschaften
		public string Name
		{
			get
			{
				return _name;
			}
			set
			{
				_name = value;
			}
		}

		public bool Protected
		{
			get
			{
				return _protected;
			}
			set
			{
				_protected = value;
			}
		}

		/// <summary>
		/// The setter replaces the whole collection, and later lookups assume it holds FLProgram
		/// values keyed by upper-cased names.
		/// </summary>
		public SortedList ProgramList
		{
			get
			{
				return _programms;
			}
			set
			{
				_programms = value;
			}
		}
		#endregion
	}
}
