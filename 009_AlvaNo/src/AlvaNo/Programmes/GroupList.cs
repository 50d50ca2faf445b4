using System;
using System.Xml;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Collections;

using Zennelia.Common;

namespace AlvaNo.Programmes
{
	/// <summary>
	/// Programmgruppen
	/// </summary>
	/// 
	public class GroupList
	{
		
		
		// dimensions for the Zennelia group which is identical to the programmelists
		private const string GROUPLIST = "GroupList";
		private const string GROUP = "Group";
		private const string PROGRAM = "Program";
		/// <summary>
		/// the list of programs of all programs, sorted by zennelia groups
		/// </summary>
		private const string PROGRAMLIST = "ProgramList";

		private string[] _groupIDs = { "Allgemein", "Stabwerke", "Stahlbeton", "Stahlbau", "Hausdächer", "Holzbau", "Grundbau", "Platten und Scheiben", "Verbundbau", "Mauerwerk" };

		private const string FLGROUP = "FLGroup";
		private Group _defaultGroup;

		private ArrayList _groupList = new ArrayList( );

		private System.Windows.Forms.TreeNodeCollection _treeNodes;
		private System.Windows.Forms.TreeNode _nodeRoot;

		[DllImport("user32.dll", CharSet=CharSet.Auto)]
		public static extern IntPtr LoadImage( IntPtr hInst, string name, uint uType, 
			int cxDesired, int cyDesired, uint fuLoad );


		public GroupList(System.Windows.Forms.TreeNodeCollection nodes)
		{
			_treeNodes = nodes;
		}

		public void Read(string xmlFilePath)
		{
			AlvaNo.Common.Persistent thePers = new AlvaNo.Common.Persistent(xmlFilePath, FLGROUP, true);
			// Programmliste auslesen
			XmlSection toSection = thePers.Root.AssureChild(PROGRAMLIST);
			CreateRoot("Eigene Gruppen");
			if (toSection != null) 
			{
				XmlNodeList theNodeList = toSection.XmlNode.SelectNodes(PROGRAM);
				foreach (XmlNode theNode in theNodeList)
				{
					XmlSection theSection = new XmlSection(theNode);
					Program theProgram = new Program();
					theProgram.Read(theSection);
					theProgram.CreateIconID(MainFrame.ProgramList);
					_defaultGroup.ProgramList.Add(theProgram.Name.ToUpper(), theProgram);
				}
			}

			XmlSection theGroupList = thePers.Root.AssureChild(GROUPLIST);
			{
				XmlNodeList theNodeList = theGroupList.XmlNode.SelectNodes(GROUP);
				foreach (XmlNode theNode in theNodeList)
				{
					Group theGroup = new Group(this, null, false);
					XmlSection theSection = new XmlSection(theNode);
					theGroup.Read(theSection);
					System.Windows.Forms.TreeNode treeNode = _nodeRoot.Nodes.Add(theGroup.Name);
					treeNode.ImageIndex = 0;
					treeNode.SelectedImageIndex = 1;
					treeNode.Tag = theGroup;
					_groupList.Add(theGroup);
				}
			}
		}

		public void Write(string xmlFilePath)
		{
			AlvaNo.Common.Persistent thePers = new AlvaNo.Common.Persistent(xmlFilePath, FLGROUP, false);
			XmlSection theFSection = thePers.Root.AssureChild(PROGRAMLIST);
			if (_defaultGroup == null) return;
			SortedList thePList = _defaultGroup.ProgramList;
			for (int index = 0;index < thePList.Count;index++)
			{
				
				Zennelia.Common.FLProgram theProgram = (Zennelia.Common.FLProgram)thePList.GetByIndex(index);
				if (theProgram.Key < 0)
				{
					XmlSection theXmlSection = theFSection.AppendChildSection(PROGRAM);
					theProgram.Write(theXmlSection);
				}
			}

			XmlSection theGSection = thePers.Root.AssureChild(GROUPLIST);
			foreach (Group theGroup in _groupList)
			{
				XmlSection theSection = theGSection.AppendChildSection(GROUP);
				theGroup.Write(theSection);
			}
			thePers.Save();
			thePers = null;
		}

		public void CreateZennelia()
		{
			CreateRoot("Muster+Partner");
			SortedList progList = new SortedList(100);
			ICollection groups = MainFrame.ProgramList.Groups.Values;
			foreach (Zennelia.Common.PrgGroup prgGroup in groups)
			{
				if (!prgGroup.IsService)
				{
					SortedList pList = new SortedList(prgGroup.ProgramList);
					CreateGroup(prgGroup.Name,prgGroup.IconID,pList);
					foreach (Zennelia.Common.FLProgram fProg in pList.Values)
					{
						if (!progList.ContainsKey(fProg.Name.ToUpper()))
						{
							progList.Add(fProg.Name.ToUpper(),fProg);
						}
					}
				}
			}
			_defaultGroup.ProgramList = progList;
            /* Aufräumen der Gruppenliste, wenn keine Programme mehr in der
             * Gruppe existieren
             */
			for (int index = 1;index < _groupList.Count;index++)
			{
				Group fGroup = _groupList[index] as Group;
				if (fGroup.ProgramList.Count==0)
				{
					for (int i=0;i < _nodeRoot.Nodes.Count;i++)
					{
						if (_nodeRoot.Nodes[i].Tag==fGroup)
						{
							_nodeRoot.Nodes.RemoveAt(i);
						}
					}
				}
			}
		}

       

		/// <summary>
		/// baut aus allen Programmen unseres FlProgramms EINE Gruppe (ist obsolete)
		/// </summary>
		private void CreateZenneliaProgramList()
		{
			foreach (Zennelia.Common.FLProgram fltProg in MainFrame.ProgramList.Programms.Values)
			{
				// hier müssen wir aufpassen, dass die gruppierten Programme
				// auch da sind!!!
				string theName = fltProg.Name.ToUpper();
				if (!_defaultGroup.ProgramList.ContainsKey(theName))
				{
					_defaultGroup.ProgramList.Add(theName,fltProg);
				}
				else if (fltProg.Key>0) //eine Programm(beschreibung) aus dem Zennelia Programm gefunden
				{
					_defaultGroup.ProgramList.Remove(theName);
					_defaultGroup.ProgramList.Add(theName,fltProg);
				}
			}
		}

		/// <summary>
		/// erzeugt und haengt einen Knoten ein
		/// </summary>
		private void CreateRoot(string name)
		{
			// wir benötigen den RootNode in der _tree... 
			//  für alle Gruppen,
			_nodeRoot = _treeNodes.Add(name);
			_nodeRoot.ImageIndex = 0;
			_nodeRoot.SelectedImageIndex = 1;
            // und haengen die Gruppe de Knoten an
            _defaultGroup = new Group(this, name, true);
			_nodeRoot.Tag = _defaultGroup;
		}

		public Group FindGroup(string groupName)
		{
			for(int i=0;i<_groupList.Count;i++)
			{
                Group theGroup = (Group)_groupList[i];
				if (theGroup.Name==groupName)
				{
					return theGroup;
				}
			}
			return null;
		}

		
		/// <summary>
		/// legt eine neue Gruppe an, DIE NICHT GEFLUECHTET WERDEN DARF
		/// </summary>
		/// <returns>gibt die neue Gruppe zurueck</returns>
		public Group CreateGroup(string name, int index, SortedList programList)
		{
            Group newGroup = new Group(this, name, true);
			newGroup.ProgramList = programList;
			// einen NEUEN Knoten in der ProrammList erzeugen und in _node speichern
			TreeNode nodeNode = new TreeNode(newGroup.Name,index,index);
			_nodeRoot.Nodes.Add(nodeNode);
		    nodeNode.Tag = newGroup;
			_groupList.Add(newGroup);			
			return newGroup;
		}

        public Group CreateGroup(string groupName, int index, bool protect)
        {
            if (_nodeRoot == null)
            {
                // erzeugt einen ersten Gruppeneintrag für Programme, die 
                //    nicht in Zennelia Gruppe sind..
                CreateRoot("Eigene Gruppen");
            }

            Group newGroup = new Group(this, groupName, protect);
            // einen NEUEN Knoten in der ProrammList erzeugen und in _node speichern
            TreeNode nodeNode = new TreeNode(newGroup.Name, index, index);
            _nodeRoot.Nodes.Add(nodeNode);
            nodeNode.Tag = newGroup;
            _groupList.Add(newGroup);
            return newGroup;
        }

		public bool RemoveGroup(Group removeGroup)
		{
			bool result = true;
			if ((removeGroup!=_defaultGroup)&&(_groupList.Contains(removeGroup)))
			{
				_groupList.Remove(removeGroup);
			}
			else
			{
				result = false;
			}
			return result;
		}

		/// <summary>
		/// entfernt das FLProgram
		/// </summary>
		public void Remove(string name)
		{
			bool exist = false;
			foreach(Group group in _groupList)
			{
				SortedList progList =  group.ProgramList;
				if (progList.Contains(name))
				{
					exist = true;
					break;
				}
			}
			if (!exist)
			{
				_defaultGroup.ProgramList.Remove(name);
			}
		}

		public Group this[int index]
		{
			get
			{
                return (Group)_groupList[index];
			}
		}

		public Zennelia.Common.FLProgram Program(string name)
		{
			return (Zennelia.Common.FLProgram)_defaultGroup.ProgramList[name.ToUpper()];
		}

		public Group Default
		{
			get
			{
				return _defaultGroup;
			}
		}

		public int Count
		{
			get
			{
				return _groupList.Count;
			}
		}
		
		/// <summary>
		/// nimmt ein Programm auf
		/// </summary>
		public void Add(Zennelia.Common.FLProgram program)
		{
			string name = program.Name.ToUpper();
			if (!_defaultGroup.ProgramList.Contains(name))
			{
				_defaultGroup.ProgramList.Add(name,program);
			}
		}
	}
}
