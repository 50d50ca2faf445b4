/*
 * Holds the content items of one owning section, keyed by each item's Ident in a SortedList that
 * is created only when first needed. Items are kept in key order, so index positions and Default
 * follow that order. Load rebuilds the list from the ContentList child sections, creating each
 * item by reflection from its Type attribute, and Save writes the items back into a new
 * ContentList section.
 */
using System;
using System.Collections;
using Zennelia.Common;

using AlvaNo.Document.Sections;

namespace AlvaNo.Document.Sections.Content
{
	public class List
	{
		private const string CONTENTLIST	= "ContentList"; 
		private const string TYPE	        = "Type";
		/// <summary>
		/// Namespace prefix with a trailing dot; Load appends only the last segment of each stored
		/// type name to it, so only types in Base's namespace can be created.
		/// </summary>
		private static string _nameSpace	= typeof(Base).Namespace+"."; 

		private Section   _owner; 
		/// <summary>
		/// Stays null until Add or Load creates it; while null, Count returns 0 and the indexer and
		/// GetByIndex return null.
		/// </summary>
		private SortedList _contents; 

		public List(Section owner)
		{
			_owner		  = owner;
			_contents     = null; 
		}
    

		public int Count 
		{ 
			get { return _contents == null ? 0 : _contents.Count; } 
		}

		public Base this[object ident] 
		{ 
			get { return (_contents == null ? null : _contents[ident]) as Base; } 
		}

		public Base Default 
		{ 
			// Index 0 is the smallest key because the SortedList orders by key; the setter
			// replaces that value but keeps its key, or adds the value when the list is empty.
			get { return Count == 0 ? null : GetByIndex(0); } 
			set { if (Count == 0) { Add(value); } else {_contents.SetByIndex(0, value); }} 
		}

        public void Save(XmlSection section)
		{
            // A list that was never filled writes no ContentList section, so a later Load leaves
            // _contents null.
            if (_contents == null)
            { return; }
            
            XmlSection contenSection = section.AppendChildSection(CONTENTLIST);
						
			for (int i=0; i< _contents.Count; i++)
			{ 
				Base content = _contents.GetByIndex(i) as Base; 
				content.Save(contenSection);
			}		
		}


        public bool Load(XmlSection section)
        {
            XmlSection listSection = section.ChildSection(CONTENTLIST);

			if (listSection != null)
			{                
                int selSub = 0;                            
                object[] trParameters = { _owner };

				XmlSection contentSection = listSection.ChildSection(selSub);
                
                _contents = new SortedList(3);

                while (contentSection != null) 
                {
				    string newType    = contentSection.Attribute(TYPE);
					// A stored type "X.Y.Text" becomes "Text"; a name with no dot, or only a
					// leading one, is used whole.
					int index         = newType.LastIndexOf('.'); 
					if (index > 0) 
					{ 
						newType = newType.Substring(index+1); 
					}
					Type contentType  = System.Type.GetType(_nameSpace+newType); 
					
					Base content = System.Activator.CreateInstance(contentType, trParameters) as Base; 
                    content.Load(contentSection); 

					// Assigning through the indexer lets a later item with the same Ident replace
					// an earlier one instead of throwing as Add would.
					_contents[content.Ident] = content; 
								
					// Children are read by increasing position until ChildSection returns null.
					contentSection	  = listSection.ChildSection(++selSub);
                }
            }
			
			return true;
		}


		public void Add(Base content)
		{
			if (_contents == null)
			{
				_contents = new SortedList(3); 
			}
			_contents.Add(content.Ident, content);
		}


		public bool Remove(object ident)
		{
			bool success = true; 
			if (_contents != null && _contents.Contains(ident))
			{
				_contents.Remove(ident);
			}
			else
			{
				success = false; 
			}
			return success;
		}

		public Base GetByIndex(int index)
		{
			return (_contents == null ? null : _contents.GetByIndex(index)) as Base;
		}
	}
}
