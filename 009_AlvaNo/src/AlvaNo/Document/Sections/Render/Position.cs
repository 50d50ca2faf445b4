/*
 * Renders a position's XML content onto the shared print document. SetLayout must run first,
 * because it fills the style fields that GetStyle maps format codes to, and _layout is read when a
 * formfeed is met. RenderContent walks the XML through ParseContent, which sends each element by
 * name to a line, multi-part line, extra header, graphic or table renderer. Nodes of any other
 * name that have children are walked recursively. The renderer objects are created once in the
 * constructor and reused, so each render method clears them after use or before filling them. Two
 * page events record page numbers while RenderFlag is off.
 */
using System.Drawing.Printing;
using System.Xml;
using Zennelia.Printing;
using AlvaNo.Common;
using AlvaNo.Document.Page;
using AlvaNo.Document.Sections;
using AlvaNo.Document.Sections.Content;

namespace AlvaNo.Document.Sections.Render
{
	public class Position : Base
	{
		protected const int Greek     =  0x01000000;
		protected const int Underline =  0x02000000;
		protected const int Bold      =  0x04000000;
		protected const int Small     =  0x08000000;
		bool      _bZennelia;
		bool      _allowFormfeed = true;
		protected bool	_pageCorrection;
		int       _contentPage;
		protected RenderFLTable	  _renderDefaultTable;
		protected double          _tableBodyRowHeight;
		protected Position        _position;
		protected string          _dataPath;
		protected Style           _graphicHeaderStyle;
		protected Style           _styleTableHeader;
		protected Style	          _styleTableBody;
		protected Style           _styleTitle2;
		protected Style           _styleBold;
		protected Style           _styleWarning;
		protected Style           _styleSelected;
		protected Layout          _layout = null;
		protected RenderFLText		_renderStyle;
		protected RenderFLTable		_renderGrafic;
		protected RenderFLMultiStyle	_renderMultiText;
		protected RenderFLMultiStyle    _renderTableMultiText;
		protected RenderImage		_renderImage;
		protected double  _defaultWidth;

		 public Position(Header header, PageSettings settings) : base(header, settings)
		 {
			_renderStyle         = new RenderFLText(_printDocument);
			_renderMultiText     = new RenderFLMultiStyle(_printDocument);
			_renderTableMultiText = new RenderFLMultiStyle(_printDocument);
			_renderDefaultTable = new RenderFLTable(_printDocument);
			// One unit of left and right padding in the table cells of the default table.
			_renderDefaultTable.Style.Padding.Left = 1.0f;
			_renderDefaultTable.Style.Padding.Right= 1.0f;
			_renderImage      = new RenderImage(_printDocument, new Style());
			_renderGrafic     = new RenderFLTable(_printDocument);

			// Both handlers act only while RenderFlag is false.
			_printDocument.OnPageFinishing += new CymeRa.PageFinishing(OnPageFinishing);
			_printDocument.OnNewPageStarted += new CymeRa.NewPageStarted(NewPageStarted);
		}

		public override Section Section
		{
			set
			{
				// Copies position and project names, the project file path used to find images,
				// and the format from the new section.
				base.Section  = value;

				PositionName  = _section.Name;
				ProjectName   = _section.Project.Name;
				_dataPath     = _section.Project.FilePath;
				Format        = _section.Format;
			}
		}

		private void NewPageStarted(object sender, System.EventArgs e)
		{
			if( !_printDocument.RenderFlag )
			{
				// Sets _pageCorrection once, when the current page is one past the number
				// OnPageFinishing stored; nothing in this class resets it.
				if( !_pageCorrection && _contentPage == _printDocument.CurrentPage - 1 )
				{
					_pageCorrection = true;
				}
			}
		}

		public void SetLayout(Layout layout)
		{
			// Nothing is reapplied when the same layout object is passed again.
			if( _layout != layout )
			{
				_layout = layout;

				_printDocument.PageBorder = layout.PageBorder;
				SetDefaultStyle(layout[Layout.Standard]);
				SetTitleStyle(layout[Layout.Title]);
				SetSubTitleStyle(layout[Layout.Title2]);
				SetGraficStyle(layout[Layout.Grafic]);
				SetDefaultTableStyle(layout[Layout.TableHead], layout[Layout.TableBody]);

				_styleBold     = layout[Layout.Highlight] as Style;
				// Bold text gets the same padding as the default style, so highlighted lines line
				// up with normal ones.
				_styleBold.Padding = _defaultStyle.Padding;
				_styleSelected = layout[Layout.Selected] as Style;
				_styleTitle2   = layout[Layout.Title2] as Style;
				_styleWarning  = layout[Layout.Warning] as Style;
				
			}

		}

		public override void SetDefaultStyle(Style style)
		{
			base.SetDefaultStyle(style);
			_renderGrafic.Header.CellStyle.Font = style.Font;
			// _renderStyle is switched to the default renderer's style here; RenderDefaultLine
			// later replaces it with whatever style an F attribute selects.
			_renderStyle.Style = _renderDefault.Style;
		}

		public virtual void SetDefaultTableStyle(Style styleHead, Style styleBody)
		{
			RenderFLTable tbl = _renderDefaultTable;
			// Skipped entirely when both styles are unchanged. A changed header alone still sets
			// the body colours and font again from styleBody.
			if( styleHead != tbl.Header.Style   || styleBody != tbl.Body.Style )
			{
				// The table is as wide as 70 fixed-pitch characters in the header font.
				tbl.Width              = _printDocument.FixedPitchWidth(styleHead.Font) * 70.0f;
				tbl.Header.Style       = styleHead;

				// Top and bottom cell padding are 5% of the line spacing; for example, a spacing
				// of 4.0 gives 0.2 above and below.
				float pad              = styleHead.LineSpacing * 0.05f;
				tbl.Header.CellStyle.Padding.Top    = pad;
				tbl.Header.CellStyle.Padding.Bottom = pad;
			
				if( styleBody != tbl.Body.Style )
				{
					tbl.Body.Style       = styleBody;
					pad                      = styleBody.LineSpacing * 0.05f;
					tbl.Body.CellStyle.Padding.Top    = pad;
					tbl.Body.CellStyle.Padding.Bottom = pad;
				}

				tbl.Header.CellStyle.TextColor  = styleHead.TextColor;
				tbl.Header.CellStyle.Font       = styleHead.Font;
				tbl.Header.CellStyle.BackColor  = styleHead.BackColor;
			
				tbl.Body.CellStyle.TextColor  = styleBody.TextColor;
				tbl.Body.CellStyle.Font       = styleBody.Font;
				tbl.Body.CellStyle.BackColor  = styleBody.BackColor;

				tbl.Header.Style.Padding.Left = 1.0f;	
				tbl.Body.Style.Padding.Left   = 1.0f;	
			}
		}

		public virtual void SetGraficStyle(Style style)
		{
			_renderGrafic.Header.CellStyle  = style;
			_renderGrafic.Header.Style.Padding.Top     = 2.0f;
			_renderGrafic.Body.Style.Padding.Bottom    = 2.0f;
		}

		public void SetAllowFormfeed(bool allow)
		{
			_allowFormfeed = allow;
		}

		// return content-page for linking
		public int RenderContent(XmlNode content)
		{			
			// Returns the content page of the print document after rendering; the caller uses it
			// for links to this position.
			_printDocument.RestartContent();

			if(content != null)
			{
				// If less than five default line heights are left, the content starts on a new
				// page instead.
				double avaiblephyHeight = _printDocument.AvailablePrintHeight ;
				if(avaiblephyHeight < 5 * _renderDefault.Style.Height)
				{
					_printDocument.NewPage();
				}
				ParseContent(content.FirstChild, _defaultStyle);
			}
			
			return _printDocument.ContentPage;
		}

		/// <summary>
		/// Walks node and its following siblings. Element children of unknown elements are walked
		/// with the default style, whatever style was passed in.
		/// </summary>
		private void ParseContent(XmlNode node, Style style)
		{
			if( node == null )
				return;

			_renderDefault.Style     = style;
			_renderMultiText.Style   = style;

			XmlNode child = node;
			do 
			{
				if( child.Name == "line" )
				{
					RenderDefaultLine(child);
				}
				else if( child.Name == "build_line" )
				{
					_renderDefault.Style.Font       = _defaultStyle.Font;  
					RenderPartLine(child, _renderMultiText);
					_printDocument.Render(_renderMultiText);
				}
				else if( child.Name == "head_extra_no" )
				{
					RenderHeadExtra(child);
				}
				else if( child.Name == "head_position" )
				{
					// Inside a do-while, continue jumps to the loop condition, so this skips
					// head_position and moves on to the next sibling.
					continue;
				}
				else if( child.Name == "graphic" )
				{
					RenderGraphic(child);
				}
				else if( child.Name == "table" )
				{
					RenderDefaultTable(child);
				}
				else if( child.Name == "formfeed" )
				{
                    // A formfeed is rendered only when SetAllowFormfeed has not turned it off and
                    // the layout's FormFeed print option bit is clear.
                    if ((_allowFormfeed == true) && ((_layout.Options.Print & OptionsEnum.FormFeed) == 0))
                    {
                        _printDocument.RenderFormfeed();
                    }
				}
				else if( child.FirstChild != null )
				{
					ParseContent(child.FirstChild, _defaultStyle);
				}
					
			} while( (child = child.NextSibling ) != null );

		}

		private void OnPageFinishing(object sender, System.EventArgs e)
		{
			if( !_printDocument.RenderFlag )
			{
				// prepare content-page_number for position-links
				this._contentPage = _printDocument.CurrentPage +1;
			}
		}

		private void RenderDefaultLine(XmlNode node)
		{
			bool bFormat = false;

			// An empty line that no longer fits on the page is dropped rather than starting a new
			// page.
			if( node.FirstChild == null && _renderDefault.Height > _printDocument.AvailablePrintHeight )
			{
				return;
			}

			string s = NodeText(node);
			// A line that starts with eight dashes becomes a rule. Its width only ever grows to
			// the longest such line seen.
			if( s.StartsWith("--------") )
			{
				if( s.Length > _renderUnderline.CountChars )
					_renderUnderline.CountChars = s.Length;

				_printDocument.Render(_renderUnderline);
				return;
			}
			else if( node.Attributes.Count > 0 )
			{
				for( int i = 0; i < node.Attributes.Count; i++ )
				{
					string key = node.Attributes[i].Name;
					string val = node.Attributes[i].Value;
            
					// A B attribute gives a number of lines to keep together. For example, B="3"
					// with a style height of 5 needs 15 units, and a new page starts if less is
					// left.
					if( key[0] == 'B' )
					{
						int pageNo = int.Parse(val);
						if( pageNo > 0 )
						{
							float height = pageNo * _renderStyle.Height;
							if( height > _printDocument.AvailablePrintHeight )
							{
								_printDocument.NewPage();
							}
							
						}						
					}
					else if( key[0] == 'F' && val[0] == 'F' )
					{
						bFormat = true;
						_renderStyle.Style = GetStyle(val[1]);
					}
				}
			}
			
			if( bFormat )
			{
				_renderStyle.Text = s;
				_printDocument.Render(_renderStyle);
			}
			else
			{
				_renderDefault.Text = s;
				_printDocument.Render(_renderDefault);
			}

		}


		private void RenderPartLine(System.Xml.XmlNode partNode, RenderFLMultiStyle render)
		{
			// Each child is one fragment of the line, added in document order to the cleared
			// renderer.
			render.ClearText();
			XmlAttribute attribute;
			foreach( XmlNode child in partNode.ChildNodes )
			{
				Style      style    = null;
				RenderObject.EnumFormat format   = 0;
				string     nodeText = NodeText(child);
				if( child.Attributes.Count > 0 )
				{
					for( int i = 0; i < child.Attributes.Count; i++ )
					{
						attribute  = child.Attributes[i];
						if( attribute.Name == "Space" )
						{
							// A Space attribute replaces the fragment's text with that many
							// blanks; int.Parse throws on a non-numeric value.
							int size = int.Parse(attribute.Value);
							nodeText = new string(' ', size);
						}	
						else
						{
							// Codes are joined by '+', so "F3+Sb" selects the bold style and the
							// Bold format. S followed by anything but 'b' means Underline, G adds
							// Greek, and a later F code overrides an earlier one.
							string[] attrs = attribute.Value.Split('+');
							foreach( string attr in attrs )
							{
								if( attr[0] == 'F' )
								{
									style      = GetStyle(attr[1]);
								}
								else if( attr[0] == 'G' )
								{
									format   |= RenderObject.EnumFormat.Greek;
								}
								else if( attr[0] == 'S' )
								{
									if( attr[1] == 'b' ) 
										format |= RenderObject.EnumFormat.Bold;
									else
										format |= RenderObject.EnumFormat.Underline;
								}
							}
						}
					}
				}
				if( style != null )
				{
					render.AddText(nodeText, style, format);
				}
				else
				{
					render.AddText(nodeText, format);
				}
			}
		}

		private void RenderGraphic(System.Xml.XmlNode graphicNode)
		{	
			// table-head
			XmlNode NodeGraphicHead = graphicNode.SelectSingleNode("head_graphic");
			if( NodeGraphicHead != null )
			{
				XmlNodeList lines = NodeGraphicHead.ChildNodes;

				foreach( XmlNode line in lines )
				{
					// Header lines whose names start with 'l' go in as plain text; all others are
					// built from fragments.
					if( IsMultiText(line) )
					{
						RenderPartLine(line, _renderTableMultiText);
						_renderGrafic.Header.AddRow(_renderTableMultiText);
					}
					else if( line.Name[0] == 'l' )
					{
						XmlNode format = line.Attributes.GetNamedItem("Format");
						_renderGrafic.Header.AddRow(NodeText(line));
					}
				}
					// One blank row always ends the graphic header.
					_renderGrafic.Header.AddRow(" ");
			}

			// table-body
			XmlNode imageNode =	graphicNode.SelectSingleNode("image");
			if( imageNode != null )
			{
				if( imageNode.FirstChild != null )
				{
					// jpg oder bmp
					string fileName = imageNode.FirstChild.Value;
					// A name containing "img" is looked up in the data path, prefixed with the
					// section ident. For example, "pics/img01.jpg" in section P7 becomes data path
					// + "P7_img01.jpg". Other names are appended to the data path unchanged.
					int pos = fileName.IndexOf("img");
					string nodeText = _dataPath + (pos < 0 ? fileName : _section.Ident + "_" + fileName.Substring(pos));					

					if( System.IO.File.Exists(nodeText))
					{
						bool jpg = string.Compare(System.IO.Path.GetExtension(nodeText), ".JPG", true) == 0;
						System.Drawing.Image image = 
							jpg ? Zennelia.Common.Facilities.LoadBitmap(nodeText) : System.Drawing.Image.FromFile(nodeText, true);

						// Pixels divided by dpi give inches, and times 25.4 give millimetres. A
						// 600 px image at 300 dpi is 50.8 mm tall.
						float height = (float)image.Height / (float)image.VerticalResolution * 25.4f;
						if( height > _printDocument.AvailablePrintHeight )
						{
							_printDocument.NewPage();
						}
						_renderGrafic.Body.AddScaleImage(image);
					}
				}
			}
			// The table is rendered even without an image, then cleared so the shared renderer
			// starts empty next time.
			_printDocument.Render(_renderGrafic);

			_renderGrafic.Header.ClearText();
			_renderGrafic.Body.ClearText();
		}

		private void RenderDefaultTable(XmlNode tableNode)
		{
			FormatFL format = new FormatFL(System.Drawing.FontStyle.Regular, false, false, false);
			XmlNode tableHead = tableNode.SelectSingleNode("head_table");
			XmlNode tableData = tableNode.SelectSingleNode("data");

			TableSingleBand tblHead  = _renderDefaultTable.Header;
			TableSingleBand tblBody  = _renderDefaultTable.Body;

			tblHead.ClearText();
			tblBody.ClearText();

			XmlNodeList lines = null;
			int count, ii;
			if( tableHead != null )
			{
				lines = tableHead.ChildNodes;
				// Index of the last header line; a dashed line in that position adds no separator.
				count = lines.Count - 1;
				
				_renderTableMultiText.Style  = tblHead.CellStyle;
				for( ii = 0; ii < lines.Count; ii++ )
				{
					XmlNode line = lines[ii];
					if( IsMultiText(line) )
					{
						RenderPartLine(line, _renderTableMultiText);
						tblHead.AddRow(_renderTableMultiText);
					}
					else
					{
						string nodeText = NodeText(line);
						if( nodeText.StartsWith("--------") )
						{
							if( ii != count )
								tblHead.AddLine();
						}
						else if( line.Attributes.Count > 0 )
						{
							Style newStyle = GetTableStyle(line.Attributes, tblHead.Style);
							tblHead.AddRow(nodeText, newStyle);
						}
						else
						{
							tblHead.AddRow(nodeText);
						}
					}
				}
			}

			// If fewer than 2.5 body rows fit below the header, the table moves to a new page. A
			// further 1.1 cell heights are then held back as a margin.
			double availableFormHeight = _printDocument.AvailablePrintHeight - _renderDefaultTable.Header.Height;
			if( availableFormHeight < 2.5 * _renderDefaultTable.Body.Style.Height )
			{
				_printDocument.NewPage();
				availableFormHeight = _printDocument.AvailablePrintHeight - _renderDefaultTable.Header.Height;
			}
			availableFormHeight -= 1.1 * _renderDefaultTable.Body.CellStyle.Height;

			bool print = true;

			if( tableData != null )
			{	
				lines = tableData.ChildNodes;
				_renderTableMultiText.Style  = tblBody.CellStyle;
				foreach( XmlNode line in lines )
				{
					// When the next row would overflow, the rows gathered so far are rendered and
					// the body is cleared on a new page. The header is kept, so it is repeated
					// above the continued rows.
					if( availableFormHeight < tblBody.Height )
					{
						print = false;
						_printDocument.Render(_renderDefaultTable);
						_printDocument.NewPage();
						tblBody.ClearText();
						availableFormHeight = _printDocument.AvailablePrintHeight 
												- tblHead.Height - tblBody.Style.Height; 
					}

					if( IsMultiText(line) )
					{
						RenderPartLine(line, _renderTableMultiText);
						tblBody.AddRow(_renderTableMultiText);
					}
					else
					{
						tblBody.AddRow(NodeText(line));
					}
				}
			}
			// Renders the remaining rows, or the header alone when the table had no rows and never
			// split.
			if( tblBody.RowCount > 0 || print )
			{
				_printDocument.Render(_renderDefaultTable);
			}
		}


		private void RenderHeadExtra(XmlNode headExtra)
		{
			if( headExtra == null ) return;

			// The first child's text is the number of the extra header to look up. Only its line
			// and build_line children are rendered.
			string number = headExtra.FirstChild.Value;  // attribute ID
			headExtra	  = SelectHeadExtra(headExtra.OwnerDocument, number);

			if( headExtra == null ) return;

			XmlNodeList lines = headExtra.ChildNodes;

			for( int i = 0; i < lines.Count; i++ )
			{
				XmlNode line = lines[i];
				if( line.Name == "line" )
				{
					RenderDefaultLine(line);
				}
				else if( line.Name == "build_line" )
				{
					_renderDefault.Style.Font = _defaultStyle.Font;
					RenderPartLine(line, _renderMultiText);
					_printDocument.Render(_renderMultiText);
				}
			}
		}
		
		private XmlNode SelectHeadExtra(XmlDocument document, string stringID)
		{
			XmlNode result = null;
			// int.Parse throws on non-numeric text; a negative number yields null, which makes
			// RenderHeadExtra do nothing.
			int ID = int.Parse(stringID);
			if( ID >= 0)
			{
				// The lookup starts at the document root, not at the node that referred to it.
				string condition = string.Format("position/head_extra[@No='{0}']", ID);
				result = document.SelectSingleNode(condition);
			}	
			return result;
		}

		private Style GetTableStyle(XmlAttributeCollection attributes, Style style)
		{
			for( int i = 0; i < attributes.Count; i++ )
			{
				string val = attributes[i].Value;
				if( val[0] == 'F' )
				{
					return GetStyle(val[1]);
				}
			}
			return style;
		}

		/// <summary>
		/// Maps format codes to layout styles: '1' title, '2' second title, '3' highlight, '4'
		/// selected, '5' warning, and any other character the default style.
		/// </summary>
		private Style GetStyle(char format)
		{
			Style _renStyle;
			switch (format)
			{
				case '3'  : _renStyle = _styleBold;		break;
				case '1'  : _renStyle = _titleStyle;	break;
				case '4'  : _renStyle = _styleSelected;	break;
				case '5'  : _renStyle = _styleWarning;	break;
				case '2'  : _renStyle = _styleTitle2;	break;
				default   : _renStyle = _defaultStyle;	break;
			}
			return _renStyle;
		}

		private bool IsMultiText(XmlNode node)
		{
			// Only names starting with 'l' count as plain lines, so "line" is false and
			// "build_line" is true.
			if( node.Name[0] == 'l' )
				return false;
			return true;
		}

		private string NodeText(XmlNode node)
		{
			// Reads the first child's text. An element with no text inside, such as an empty
			// <line/>, yields a single blank.
			if( node.FirstChild != null )
				node = node.FirstChild;
			if(node.NodeType != XmlNodeType.Text)
				return " ";
			return node.Value;
		}

	}
}
