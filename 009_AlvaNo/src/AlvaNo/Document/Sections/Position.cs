/*
 * Represents one position in a project: a section backed by a DB.Position record, held through a
 * processor object, and by an XML file named after its ident in the project folder. CreateFromXml
 * and Refresh read the file's session tree, create a Zennelia content item for each content
 * element, and mirror the node and content hierarchy into the section manager's tree grid. Before
 * rendering, ParseContent loads the file again and binds each content item to its XML node.
 * CreatePrintPages then drives the project's shared position builder. The loaded XmlDocument is
 * cached in _xmlDocument and cleared after a render, so each render reads the file again.
 */
using System;
using System.IO;
using System.Xml;

using Zennelia.Common;
using Zennelia.Printing;
using AlvaNo.Common.Processor;
using AlvaNo.Document.Page;
using AlvaNo.Document.Sections;
using AlvaNo.Document.Sections.Content;
using DB = Zennelia.DB;

namespace AlvaNo.Document.Sections
{
    public class Position : Folder
	{
		/// <summary>
		/// Shared by every instance; each position created without a DB record takes the current
		/// value as its ident and decrements it, so the first gets "-1" and the second "-2".
		/// </summary>
		protected static int _emtyID = -1;

		public enum State { All, Part, None };

		const string PROGRAMKEY		= "ProgramKey";
		const string POSITIONID		= "PositionID";
        const string SPECIALHEADER  = "SpecialHeader";
        const string LAYOUT         = "Layout";
        const string SPECIALLAYOUT  = "SpecialLayout";
        const string FILETIME       = "FileTime";
        const string POSITION		= "Position";

		private string _programVersion;
        private string _headerSpecial;
        private Layout _layout;
        private Layout _layoutSpecial;
		private DateTime _fileTime;

		/// <summary>
		/// Holds the DB record; DBPosition reads through it, and Name, Archiv, Locked, Description
		/// and ProgramKey all depend on it.
		/// </summary>
		private AlvaNo.Common.Processor.Position _processor;
		/// <summary>
		/// Set by Refresh from the session element's Id and handed to each Zennelia item that
		/// ReadNextChildNodes creates.
		/// </summary>
		private string _sessionID;
		private C1.Win.C1FlexGrid.C1FlexGrid _treeControl;

        public Position(Project project)
              : base(project, null, _emtyID.ToString())
        {
			_emtyID--;
            Initilize(null);
        }

		public Position(Project project, DB.Position dbPosition)
			  : base(project, dbPosition.Name, dbPosition.FileIdent)
		{
            Initilize(dbPosition);
		}

		/// <summary>
		/// Also called from CreateFromXml once a DB record is found; this resets both layouts and
		/// the times and replaces the processor, and a non-null record marks the position valid and
		/// active.
		/// </summary>
		protected void Initilize(DB.Position dbPosition)
		{
			_treeControl = _project.SectionManager.TreeControl;

            _layout = null;
            _layoutSpecial = null;

            _format |= EnumFormat.Macro;

			_fileTime = DateTime.MinValue;
            _changeTime = DateTime.MinValue;

			_processor = new AlvaNo.Common.Processor.Position(dbPosition);

			if (dbPosition != null)
			{
                _valid = true;
				_active = true;
            }
			else
			{
				_programVersion = null;
			}
		}

		/// <summary>
		/// Builds an ident from the program name and the numeric position ID; program "ABC" with ID
		/// 12 gives "ABC12". Returns null when the program list has no entry for the key.
		/// </summary>
		static public string IdentFromDB_(DB.Position dbPosition)
		{
			FLProgram dbProgram = MainFrame.ProgramList[dbPosition.PrgKey];
			if (dbProgram != null)
			{
				return dbProgram.Name+dbPosition.ID.ToString();;
			}
            return null;
		}

        public override bool Load(XmlSection positionSection)
        {
			if (base.Load(positionSection))
			{
				// A missing program key reads as 0.
				int prgKey			= positionSection.ChildInt(PROGRAMKEY,0);
                string posID		= positionSection.ChildString(POSITIONID);
				_headerSpecial		= positionSection.ChildString(SPECIALHEADER);

                string layoutName   = positionSection.ChildString(LAYOUT);
                if (layoutName != null)
                {
                    _layout = _project.Controller.ViewManager.LayoutCollection[layoutName];
                }
                layoutName   = positionSection.ChildString(SPECIALLAYOUT);
                if (layoutName != null)
                {
                    _layoutSpecial = _project.Controller.ViewManager.LayoutCollection[layoutName];
                }

				// The DB record is looked up by the ident combined from position ID and program
				// key; without a stored position ID the processor keeps its current record.
				if (posID != null)
				{
					ulong ident = DB.Position.CreateIdent(UInt16.Parse(posID), (UInt16)prgKey);
					_processor.DBPosition = (DB.Position)_project.DBProject.Positions[ident];
				}
				if (Contents.Count == 0)
				{
					Active = false;
				}
				if (DBPosition == null)
				{
					_valid = false;
				}
                else
                {               
                    DBPosition.Archiv = false;
                    // Once a record is known, the ident is replaced by the record's FileIdent so
                    // XmlFileName points at its file. Active is then reassigned its own value so
                    // its setter runs.
                    _ident = DBPosition.FileIdent;
					DBPosition.SetVisible(_visible);
                    this.Active = _active; 
                }
                return true;
            }
			return false;
		}
        
		public override void Save(XmlSection section)
		{
			// Reads DBPosition.ID, so a DB record must be present.
			base.Save (section);
			if (section != null)
			{
                section.AppendChild(PROGRAMKEY, this.ProgramKey); 
				section.AppendChild(POSITIONID, (int)DBPosition.ID);
				section.AppendChild(SPECIALHEADER, _headerSpecial);
                if (_layout != null)
                {
                    section.AppendChild(LAYOUT, _layout.Name);
                }
                if (_layoutSpecial != null)
                {
                    section.AppendChild(SPECIALLAYOUT, _layoutSpecial.Name);
                }
            }
		}

        /// <summary>
        /// Acts only while the project folder exists: it drops the cached XML when a DB record is
        /// present and passes OnDelete to every content item.
        /// </summary>
        public override bool OnDelete()
        {
            if (Directory.Exists(_project.FilePath))
            {
				if (DBPosition != null && _xmlDocument != null)
				{			
					_xmlDocument.RemoveAll();
					_xmlDocument = null;
				}
				for (int i=0; i<Contents.Count; i++)
                {
					Base contetnet = Contents.GetByIndex(i);
					contetnet.OnDelete();
				}
            }
			return true;
        }

        public override bool OnRemove()
        {
 			// Removing only archives the DB record; Load clears the flag again.
 			DBPosition.Archiv = true;
			return true;
        }

        protected override CymeRa CreatePrintPages()
        {
            // Rendering happens only when the position is active and ParseContent binds every
            // content element; otherwise null is returned.
            _dirty = false;
            if (Active && ParseContent())
            {
                Render.Position documentBuilder = _project.PositionsBuilder;
                _documentBuilder = documentBuilder;

                documentBuilder.Section         = this; 
                documentBuilder.LockedPage      = PagesLocked; 
                documentBuilder.SetLayout(this.Layout);
                documentBuilder.PositionName    = this.Name; 
                documentBuilder.DescriptionName = this.Description; 
                documentBuilder.ChapterIndex    = _project.SectionManager.ChapterIndex(this); 
                documentBuilder.SetAllowFormfeed(AllowFormfeed); 
                                
                documentBuilder.RenderStart(); 

                // The program version text has "%B" removed and is trimmed, so " 4.2%B" becomes
                // "4.2".
                System.Xml.XmlNode infoNode = _xmlDocument.SelectSingleNode("position/info/program"); 
                string version = infoNode.InnerText; 
                if (version != null)
                { version = version.Replace("%B", ""); 
                    documentBuilder.Version = version.Trim(); }
                
                // The section manager renders the contents between RenderStart and RenderEnd
                // through the builder configured above.
                _project.SectionManager.Render(this); 

                documentBuilder.RenderEnd(); 
                
                // The builder is shared by the project, so its version and this back-reference are
                // reset, and the cached XML is dropped so the next render reads the file again.
                documentBuilder.Version     = null;    
                _documentBuilder = null;
                _xmlDocument                = null;  

                return documentBuilder.PrintDocument;            
            }
			return null;
        }

		protected bool ParseContent()
		{
			// Locks the same object as Refresh and CreateFromXml, so parsing does not overlap a
			// rebuild.
			lock(this)
			{
				if (_xmlDocument == null)
				{
					string progName = MainFrame.ProgramList[this.ProgramKey].Name; 
					string xmlFile = this.XmlFileName;
					if (!File.Exists(xmlFile)) 
					{
						return false;
					}

					XmlDocument xmlDocument = new XmlDocument(); 
					try
					{ 					
						// With no resolver, the document does not fetch external resources while
						// loading.
						xmlDocument.XmlResolver = null;
						xmlDocument.PreserveWhitespace = false; 
						xmlDocument.Load(xmlFile);
					}
					catch (Exception)
					{                       
						Active = false; 
						return false;
                    }

					XmlNode positionNode = xmlDocument.SelectSingleNode("position"); 
                    XmlNodeList contentNodes = positionNode.SelectNodes("descendant::content"); 
                                      
                    // Every content element must match a Zennelia item by Id; the first that does
                    // not deactivates the position, and the document is not cached.
                    foreach (XmlNode contentNode in contentNodes) 
                    {         
						XmlNode attribNode = contentNode.Attributes.GetNamedItem("Id");
						AlvaNo.Document.Sections.Content.Zennelia zennelia = Contents[attribNode.Value] as AlvaNo.Document.Sections.Content.Zennelia;  
                        if (zennelia != null) 
                        {          
                            zennelia.XmlReferenz = contentNode; 
                        }
						else
						{
							Active = false; 
							return false;
						}
                    }
					_xmlDocument = xmlDocument;
				}
				// Also reached with a cached document, so the result is just the current Active
				// state.
				return this.Active;
			}
		}


        public override void Update(bool silent)
        {
            base.Update(silent);
			string xmlFile = _project.FilePath+this._ident+".XML";
            Refresh(xmlFile); 
        }


		public bool Refresh(string xmlFile)
		{
			if (!File.Exists(xmlFile))
			{
				return false;
			}

			// An empty position is built from scratch by CreateFromXml; otherwise the existing
			// contents are merged in place.
			if (this.Empty)
			{  
				this.Modified = true; 
				return CreateFromXml(xmlFile, true); 
			}
			else
			{ 
				lock(this)
				{
					try
					{
						int row                 = _project.SectionManager.RowFromSection(this); 
        
						XmlDocument xmlDocument = new XmlDocument(); 
						xmlDocument.XmlResolver = null;
						xmlDocument.Load(xmlFile); 
						XmlNode sessionNode     = xmlDocument.SelectSingleNode("position/session"); 
			
						XmlNode attribNode      = sessionNode.Attributes.GetNamedItem("Id");
						this._sessionID           = attribNode.Value;
            
						// Falls back to "Default" when the Id value is null.
						if (_sessionID == null) { _sessionID = "Default"; } 
                   		 
						this.Modified           = true; 
						this.Dirty              = true; 

						// Mark and sweep: every Zennelia item is flagged missing,
						// ReadNextChildNodes flags those it finds, and the second loop removes
						// those still missing.
						for (int i=0; i< Contents.Count; i++)
						{ 
							AlvaNo.Document.Sections.Content.Zennelia zennelia = Contents.GetByIndex(i) as AlvaNo.Document.Sections.Content.Zennelia; 
							if (zennelia != null)
							{ 
								zennelia.Exist = false; 
							}
						}

						// A row above 0 means the position is already in the tree, so items that
						// already exist are not added to it again.
						bool existInTree = this._project.SectionManager.RowFromSection(this) > 0;  
						ReadNextChildNodes(sessionNode, row, existInTree); 

						// i advances only when an item is kept.
						for (int i=0; i< Contents.Count; )
						{ 
							Base content = Contents.GetByIndex(i); 
							if (!content.Exist)
							{ 
								_project.SectionManager.Remove(content); 
							}
							else
							{ 
								i++;
							}
						}

						_active = true; 

						_changeTime = DBPosition.ChangeTime;
						// The project's change date only moves forward to this position's record
						// time.
						if (_project.DateChanged < _changeTime)
						{
							_project.DateChanged = _changeTime; 
						}

						_fileTime           = File.GetLastWriteTime(xmlFile);
						this._xmlDocument     = xmlDocument; 
						_project.TaskManager.Render(this, true, true); 
						return true; 
					}
					catch (Exception)
					{ 
						// Any failure while reading or merging marks the position invalid.
						this.Valid = false; 
						return false; 
					} 
				}
			}
		}


		/// <summary>
		/// Walks the session tree recursively. Each "node" element becomes a grouping row under row
		/// and is walked in turn. Each "content" element with an Id is matched to a Zennelia item,
		/// or gets a new one. frameName holds the name of the last row handled at this level and is
		/// passed to AssureNodeInLevel with the next one.
		/// </summary>
		private void ReadNextChildNodes(XmlNode chapterNode, int row, bool existInTree)
		{
			Manager sectionManager = _project.SectionManager;  

			XmlNodeList childNodes = chapterNode.ChildNodes; 
			int parentRow = row; 
			string frameName = null; 

			foreach(XmlNode childNode in childNodes) 
			{ 
				if (childNode.Name == "node")
				{ 
					XmlNode nameNode = childNode.Attributes.GetNamedItem("Name"); 
						
					parentRow = sectionManager.AssureNodeInLevel(row, frameName, nameNode.Value, 1, null); 				
					frameName = nameNode.Value; 

					ReadNextChildNodes(childNode, parentRow, existInTree);
				}
				else if (childNode.Name == "content")
				{ 

					XmlNode identNode = childNode.Attributes.GetNamedItem("Id"); 
					if (identNode != null)
					{ 
						AlvaNo.Document.Sections.Content.Zennelia zennelia = Contents[identNode.Value] as AlvaNo.Document.Sections.Content.Zennelia;
						if (zennelia == null)
						{
							// New items get no DB object, the element's Id and the session ID; the
							// Name attribute gives the name, or the Ident does when it is missing.
							zennelia = new AlvaNo.Document.Sections.Content.Zennelia(this, null, identNode.Value, _sessionID);

							XmlNode nameNode = childNode.Attributes.GetNamedItem("Name");
							if (nameNode != null)
							{ zennelia.Name = nameNode.Value; }
							else
							{ zennelia.Name = zennelia.Ident; }

							Contents.Add(zennelia);
                            parentRow = sectionManager.AssureNodeInLevel(row, frameName, zennelia.Name, 1, zennelia); 
						}
						else if (!existInTree)
						{
                            parentRow = sectionManager.AssureNodeInLevel(row, frameName, zennelia.Name, 1, zennelia); 
						}
						zennelia.Exist = true; 
						zennelia.XmlReferenz = childNode; 

						// A content element with children activates its item, and SetState runs
						// only when the item was inactive and hidden. An element without children
						// deactivates its item, hiding it first when visible.
						if (childNode.HasChildNodes)
						{
							bool changed = !zennelia.Active && !zennelia.Visible; 
							zennelia.Active = true;				
							if (changed) { sectionManager.SetState(zennelia, !zennelia.Visible);  }
						}
						else
						{
							if (zennelia.Visible)
							{ sectionManager.SetState(zennelia, false);  }

							zennelia.Active = false;
						}
						frameName = zennelia.Name; 
					} 
				}	
			}	
		}

		public override bool Reload()
		{ 
            string xmlFile = _project.FilePath+this._ident+".XML";
				

			// Rebuilds from the same file path as XmlFileName, replacing the existing tree rows.
			return CreateFromXml(xmlFile, true); 
		}


        private delegate bool CreateFromXmlDelegate(string xmlFile, bool reload); 
		public bool CreateFromXml(string xmlFile, bool reload)
        {
			if (!File.Exists(xmlFile))
			{
				return false;
			}
            
//          delegation: threading
			if (this._treeControl.InvokeRequired)
			{
				// Off the grid's thread, the whole call runs again synchronously on that thread,
				// and its result is returned.
				CreateFromXmlDelegate cd = new CreateFromXmlDelegate(this.CreateFromXml); 
				return (bool)this._treeControl.Invoke(cd, new object[] { xmlFile, reload }); 
			}         

            lock(this)
            {
                try
                {
					Manager sectionManager = _project.SectionManager;

				    XmlDocument xmlDocument = new XmlDocument(); 
					xmlDocument.XmlResolver = null;
  					    xmlDocument.Load(xmlFile); 

					// A position without a DB record finds one by the file's info name and
					// program_short. Either being absent returns false. Otherwise it adopts the
					// record's FileIdent and reinitialises.
					if (this.DBPosition == null)
					{
						XmlSection infoSection = new XmlSection(xmlDocument.SelectSingleNode("position/info")); 
						string progNane = infoSection.ChildString("program_short");  
						if (progNane == null)
						{
							return false;
						}

						string posName = infoSection.ChildString("name"); 
						System.Collections.SortedList positions = _project.DBProject.Positions;
						DB.Position position = _project.DBProject.Position(posName, (UInt16)MainFrame.ProgramList[progNane].Key);   
						if (position == null)
						{
							return false;
						}

						this._ident = position.FileIdent;
						Initilize(position);
					}

					int row = _project.SectionManager.RowFromSection(this);
                    // The page start is the tree row when present, else the project's next page.
                    if (row > 0) {
                        _pageStart = row;
                    } else {
                        _pageStart = _project.PageNext;
                    }

					// A negative row means the position is not in the tree yet, so it is appended;
					// on reload an existing row first loses all its child rows.
					if (row < 0)
				    {							
					    row = sectionManager.Append(this); 				
				    }
				    else if (reload)
				    {
                        C1.Win.C1FlexGrid.Node rowNode = _treeControl.Rows[row].Node;       

					    C1.Win.C1FlexGrid.Node child; 
					    while((child = rowNode.GetNode(C1.Win.C1FlexGrid.NodeTypeEnum.FirstChild)) != null)
					    {
						    child.RemoveNode(); 
					    }
				    }

                    XmlNode sessionNode = xmlDocument.SelectSingleNode("position/session"); 
                    ReadNextChildNodes(sessionNode, row, false); 

					
					// Each RTF item naming a sibling is reinserted at that sibling's row, or one
					// below when NextSibling is set: sibling row 7 gives row 8.
					if (reload) 					
					{ 
						for (int i=0; i< Contents.Count; i++)
						{ 
							AlvaNo.Document.Sections.Content.RTF rtf = Contents.GetByIndex(i) as AlvaNo.Document.Sections.Content.RTF; 
							if (rtf != null && rtf.Sibling != null)
							{ 
								Base sibling = Contents[rtf.Sibling];  
								if (sibling != null)
								{
									int sblRow = sectionManager.RowFromContent(sibling); 
									if (rtf.NextSibling) { sblRow++; } 
									sectionManager.Insert(rtf, rtf.Name, sblRow);
								}
							}
						}
						sectionManager.ReflowState(this);  
					}
					_treeControl.Rows[row].Node.Collapsed = true; 
					_treeControl.Invalidate(true); 
                    
                    _modified = true; 
                    // The position is active only when it has any content.
                    Active = (Contents.Count != 0);
                    _xmlDocument = xmlDocument; 
					
					_project.SectionManager.ReflowPages(); 
					
					_project.TaskManager.Render(this, true, true); 
                    
                    _changeTime = DBPosition.ChangeTime; 
					_fileTime = File.GetLastWriteTime(xmlFile); 

					return true;
                }
                finally
				{
                    if (this.Empty)
                    {
                        _xmlDocument = null;
                    }
                }
            }
        }

		public override string Name
		{
			get 
			{ 
				// Returns an empty name while no DB record exists.
				if (DBPosition == null)
				{ return ""; }
				else
				{ return DBPosition.Name; }
			}
		}

        public int ProgramKey
        {
            get {            
				return DBPosition.PrgKey;
            } 
        }

        public bool Archiv
        {
            get {
				return DBPosition.Archiv; 
            } 
			set 
			{
				DBPosition.Archiv = value; 
			}
        }

 		public override string Description
		{
			get 
			{ 
				return DBPosition.Record.Extend.Description; 
			}
			// The setter ignores the value; the description comes only from the DB record.
			set 
			{ 
			}
		}

		public override bool Childless
		{
			get 
			{ 
				return false; 
			}
		}

		public string ProgramVersion
		{
			get 
			{ 
				return _programVersion; 
			}
			set 
			{ 
				_programVersion = value; 
			}
		}

        public string SpecialHeader
        {
            get 
            {
                return _headerSpecial; 
            }
            set 
            {                
                _headerSpecial = value;
            }
        }

        public string LayoutName 
        { 
            get 
            { 
                // Without its own layout, the position uses the project's layout; the special
                // layout properties below fall back the same way.
                return (_layout != null) ? _layout.Name : _project.LayoutName;  
            }
        }

        public override string Synopsis
        {
            get { return DBPosition.Synopsis; }
        }

		public Layout Layout 
        { 
            get 
            { 
                return (_layout != null) ? _layout : _project.Layout; 
            } 
            set 
            { 
                _layout = value;
            }
        }

        public string SpecialLayoutName
        {
            get
            {
                return (_layoutSpecial != null) ? _layoutSpecial.Name : _project.SpecialLayoutName;
            }
        }

        public Layout SpecialLayout
        {
            get 
            { 
                return (_layoutSpecial != null) ? _layoutSpecial : _project.SpecialLayout;
            } 
            set 
            { 
                _layoutSpecial = value; 
            }
        }
        
        public override bool Locked
        {
            get
            {
                return DBPosition.Lock;
            }
            set
            {
                DBPosition.SetLock(value, false);
            }
        }


		public string XmlFileName 
		{ 
			get {  return _project.FilePath+this._ident+".XML"; } 
		}

		
		public DB.Position DBPosition 
		{ 
			get 
			{ 
				return _processor.DBPosition; 
			} 
		}

		public override bool Visible 
		{ 
			set 
			{ 
				// The DB record is written only when it exists and its value differs; the local
				// flag is always stored.
				if (DBPosition != null)
				{
					if (DBPosition.Visible != value)
					{
						DBPosition.SetVisible(value); 
					}
				}
                _visible = value;
			}
		}
	}
}
