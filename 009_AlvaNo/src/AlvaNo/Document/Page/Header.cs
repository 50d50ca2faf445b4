/*
 * Holds a page header: a bounded rectangle with an optional border, a macro set and an ordered
 * list of header entities (text and box items) that it owns. Entities are added through AddText,
 * AddBox or AddItem, stored with Save and Load in an XmlSection, and cloned with the new header as
 * their owner. When a render builder is attached, the header takes the builder's print document
 * and resizes itself and every entity to the document's print area width. RenderAll then draws the
 * border and each entity, and the builder calls it for every new page.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Printing ;

using Zennelia.Common;
using Zennelia.Printing;
using AlvaNo.Common;
using AlvaNo.Document.Sections.Render;
using System.ComponentModel;

namespace AlvaNo.Document.Page
{
	/// <summary>
	/// Summary description for Header.
	/// </summary>
	public class Header
	{
		#region Definitionen
		private const string DEFAULT    = "Default";
 		private const string ALIGNMENT  = "Alignment",
							 BOUNDS		= "Bounds",
							 BORDER		= "Border",
							 MACROS     = "Macros",
							 ENTITY		= "Entity";
		public  const string NAME       = "Name";

		public const string DEFAULT_NAME= "Im Dokument aktiv";

		#endregion

		#region Variablendeklaration
		private bool     _default;
		private Border   _border;
		
		private string   _name;
		public  Rectangle _bounds;                // Gesamt-Bounds vom Header
		
		private   ArrayList _entities;

		private   Macros   _macros;

        private bool       _isChangeTime;
        private bool       _isPrintTime;
		private DateTime    _currentDateTime;
		private DateTime    _printTime;

		private PageSettings _pageSettings;
		private CymeRa   _printDocument;
		private AlvaNo.Document.Sections.Render.Base _builder;
		private Style       _printStyle;
		#endregion Variablendeklaration

		#region Konstruktoren
		public Header( string  name )
		{
			_default        = false;
			_isPrintTime	= false;
			_isChangeTime	= false;
			_border 		= new Border( false );
			_name   		= name;
			_bounds 		= new Rectangle( 0, 0, 0, 0 );
			_entities       = new ArrayList();
			_pageSettings   = null;
			_printDocument  = null;
			_printStyle     = null;
			_builder		= null;
			_macros			= new Macros();
		}

		/// <summary>
		/// Border and macros are copied into new objects, and each entity is cloned with the new
		/// header as its owner, so editing the copy leaves the source untouched. Page settings are
		/// shared. The print document, builder and print style start null and must be set again
		/// through DocumentBuilder before rendering.
		/// </summary>
		public Header(Header header)
		{
			_default = header._default;
			_border = new Border(header._border );
			_name   = header._name;
			_bounds = header._bounds;
			_pageSettings = header._pageSettings;
			_isChangeTime = header._isChangeTime;
			_isPrintTime  = header._isPrintTime;
			_printDocument = null;
			_builder = null;
			_printStyle =  null;
			_macros = new Macros( header.Macros );
			 _entities = new ArrayList( header._entities.Count );
			foreach( HeaderEntity.BaseItem item in header._entities )
			{
				_entities.Add( item.Clone( this ));
			}
		}
		public virtual object Clone()
		{	
			return new Header( this );
		}
		#endregion

		#region Eigenschaften
		/// <summary>
		/// Setting the builder also calls PreparePrinting with the builder's print document, which
		/// replaces the print style and stretches the header to the print area width.
		/// </summary>
		public AlvaNo.Document.Sections.Render.Base DocumentBuilder
        {
            get{ return _builder;  }
			set{ _builder = value; 
				 PreparePrinting( _builder.PrintDocument );}
		}
		public Border Border
		{	get { return _border;}
			set { _border = value;}
		}		
		public Rectangle Bounds
        {
			get { return _bounds;}
			set { _bounds = value; }
		}

		/// <summary>
		/// The setter does not assign the width directly; it passes the difference to Adjust so
		/// every entity moves with it. Example: width 500 set to 600 gives a discrepancy of 100,
		/// each entity gets Adjust(100) and the bounds end at 600.
		/// </summary>
		public int Width
		{
			get{ return _bounds.Width;}
			set{ int discrepancy = value - _bounds.Width;
				Adjust( discrepancy); 
			}
		}

		public bool IsPrintTime
		{
			get{ return _isPrintTime;}
		}

		public DateTime PrintTime
		{
			get{ return _printTime;}
			set{ _printTime = value;}
		}

        public bool IsChangeTime
		{
			get{ return _isChangeTime;}
			set
				{ _isChangeTime     = value; }
		}

        public DateTime ChangeDateTime
		{
			get{ return _currentDateTime;}
			set{ _currentDateTime = value;}
		}
		
		public CymeRa PrintDocument
		{
			get{ return _printDocument; }
			set{ _printDocument = value;}
		}
		public ArrayList Entities
		{
			get{ return _entities;}
		}
		/// <summary>
		/// Null until PreparePrinting has run with a non-null print document; each such call
		/// creates a fresh Style.
		/// </summary>
		public Style DocStyle
		{
			get{ return _printStyle;}
		}
		public PageSettings PageSettings
		{
			get{ return _pageSettings;}
			set{
				  _pageSettings = value;
				}
		}
		[Browsable(false)]
		public bool Default
		{
			get{ return _default; }
			set{ _default= value; }
		}

		public Macros Macros
		{
			get{ return _macros; }
			set{ _macros = value; }
		}

		public string Name
		{
			get { return _name; }
			set { _name = value; }
		}

		public Border Rand
		{
			get { return _border; }
			set { _border = value; }
		}
		
		/// <summary>
		/// Changes only the height of the bounds; unlike Width, the entities are not adjusted.
		/// </summary>
		public int Height
		{
			get { return _bounds.Height; }
			set { _bounds.Height = value;}
		}
		#endregion
		#region Methode

		private void PreparePrinting( CymeRa printDocument)
		{
			_printDocument = printDocument;

			if( _printDocument != null )
			{
				_printStyle = new Style();
				// Anpassung des Headerlayouts eventuell vorhanden
				int change = (int) _printDocument.PrintArea.Size.Width - _bounds.Width;
				
				// The gap between the print area width and the current width is applied. Example:
				// a print area of 680 and bounds of 600 give 80, widening the header and its
				// entities to 680. Equal widths give 0 and change nothing.
				Adjust( change );
				
			} 
			else
			{
				// With no print document the style is dropped too, and RenderAll then draws
				// nothing.
				_printStyle    = null;
				_printDocument = null;
			}
		}

		/// <summary>
		/// Alle Objekte müssen zurückgesetzt werden
		/// </summary>
		private void Adjust( int adjust )
		{
			// A zero change is skipped. Otherwise each entity is shifted first, and then the
			// header's width grows or shrinks by the same amount, which may be negative.
			if( adjust != 0 )
			{
				for( int index = 0; index < _entities.Count;index++)
				{
				HeaderEntity.BaseItem item = (HeaderEntity.BaseItem)_entities[index];
				item.Adjust( adjust );
				}
				_bounds.Width    += adjust;

			}
		}

		private void ReleaseEntities()
		{}

		#endregion
		
		#region Allgemein

		/// <summary>
		/// Writes the name and default flag as attributes, the bounds and border as children, and
		/// the macros into a Macros child section. Each entity gets its own Entity child section,
		/// in list order, and Load reads them back in that same order.
		/// </summary>
		public void Save( XmlSection headerSection)
		{
			headerSection.AppendAttribute( Header.NAME, _name );
			headerSection.AppendAttribute( Header.DEFAULT   , this._default );
			headerSection.AppendChild( Header.BOUNDS  , this._bounds);

			_border.Save( headerSection, Header.BORDER );
			
			XmlSection macrosSection = headerSection.AppendChildSection( Header.MACROS );
			_macros.Save( macrosSection );
 
			// Wert für Entity aufnehmen bzw Attribut-Text 
			foreach( HeaderEntity.BaseItem item in _entities )
			{
				XmlSection itemSection = headerSection.AppendChildSection( ENTITY);
				item.Save( itemSection );
			}
	   }
		
		public bool Load( XmlSection headerSection )
		{
			// bool.Parse throws unless the attribute text is True or False (ignoring case), so a
			// section without this attribute makes Load fail here.
			_default       = bool.Parse( headerSection.Attribute( DEFAULT));

			headerSection.Attribute( ALIGNMENT );
			headerSection.ChildRectangle( BOUNDS, ref _bounds );

			_border.Load( headerSection, Header.BORDER);

			XmlSection macrosSection =  headerSection.ChildSection( MACROS ) ;
			
			// A missing Macros section is tolerated and leaves the current macros as they are.
			if( macrosSection != null )
				_macros.Load( macrosSection );
 			// CreateObject turns each Entity node into the matching item type, with this header as
 			// owner, and the item is then loaded. Items are appended to the existing list, so call
 			// Clear first to replace the entities rather than add to them.
 			System.Xml.XmlNodeList nodeList = headerSection.XmlNode.SelectNodes( ENTITY );

            foreach (System.Xml.XmlNode node in nodeList)
            {
                XmlSection entitySection = new XmlSection(node);
                HeaderEntity.BaseItem item = HeaderEntity.BaseItem.CreateObject(this, entitySection);
                item.Load(entitySection);
                _entities.Add(item);
            }
			
			return true;
		}

        /// <summary>
        /// Creates a text item owned by this header at the rectangle's location and size, appends
        /// it so it renders after the existing entities, and returns it for further setup.
        /// </summary>
        public HeaderEntity.TextItem AddText(Rectangle bounds)
		{
			HeaderEntity.TextItem item = new HeaderEntity.TextItem(this);
			item.Location = bounds.Location;
			item.Size = bounds.Size;
			_entities.Add (item);
			return item;
		}
		public void AddItem( HeaderEntity.BaseItem entity )
		{
			_entities.Add( entity );
		}
		
		public void RemoveItem( HeaderEntity.BaseItem entity )
		{
			_entities.Remove( entity );
		}
		
		public  void Clear()
		{
			_entities.Clear();
		}

		public HeaderEntity.BoxItem AddBox( Rectangle bounds )
        {
            HeaderEntity.BoxItem item = new HeaderEntity.BoxItem(this);
            item.Location = bounds.Location;
            item.Size = bounds.Size;
            _entities.Add(item);
            return item;
        }

        public void RenderAll()
        {
            // The border is drawn only when a print document is attached and the border has at
            // least one side.
            if (_printDocument != null && _border.Side != EnumBorderSide.None)
            {
                _printDocument.RenderDirectRectangle(_bounds.Left, _bounds.Top, 
                                                     _bounds.Width, _bounds.Height, _border);
            }
             if (_printDocument != null)
            {
                foreach (HeaderEntity.BaseItem item in _entities)
                    item.Render();
            }
        }
		#endregion

	}
}
