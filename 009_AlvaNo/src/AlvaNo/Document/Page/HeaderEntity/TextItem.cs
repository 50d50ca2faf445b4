/*
 * A header text element that keeps text, font, colour and alignment, saves and loads them through
 * an XML section, and prints the text into its bounds through the header's print document.
 * Placeholder tags in the text are expanded in two stages. PreFormat runs when the text is set,
 * loaded or passed to the full constructor; it expands date and time tags once and flags whether
 * render-time tags remain. Format runs on each Render and fills those tags from the header's
 * document builder. Both stages wrap each value in the header's macro mask for that tag.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;

using AlvaNo.Document.Dialog.Header.Controls;
using AlvaNo.Document.Sections;

namespace AlvaNo.Document.Page.HeaderEntity
{

    [System.ComponentModel.Description("Textfeld Eigenschaften")]
    [System.ComponentModel.DefaultProperty("Title")]
    public class TextItem : BaseItem
    {
        #region XML
        private const string TEXTCOLOR = "TextColor";
        private const string ALIGNMENT = "Align";
        private const string TEXT = "Text";
        private const string FONT  ="Font";
        #endregion

        #region Conast

        private const string _programShort = "TEST PROGRAMM";
        private const string _programShortShort = "TPRG";
        private const string _operatingSystem = "Win ??";

        #endregion

        /// <summary>
        /// Text enthält Platzhalter, die bei jedem Rendern neu formatiert werden
        /// </summary>
        private bool _format;

        private String _text;
        private Font _font;
        private Color _textColor;
        private ContentAlignment _alignment;
        internal HeaderText _control;

        /// <summary>
        /// _text stays null here until Text is set or Load runs.
        /// </summary>
        public TextItem( Header header  )
            : base (header)
        {
            _font = new Font("Courier New",11f,FontStyle.Regular,GraphicsUnit.Point,0);
            _textColor = Color.Black;
            _alignment = ContentAlignment.BottomLeft;
            _format = false;
        }

        /// <summary>
        /// The text must not be null, because PreFormat calls IndexOf on it at once; any &lt;DA&gt;
        /// or &lt;TA&gt; tag is replaced with the date or time of construction.
        /// </summary>
        public TextItem( Header header, string text, Font font, ContentAlignment alignment, Rectangle bounds, Anchor anchor  )
            : base (header, bounds, anchor)
        {
            _text = text;
            _font = font;
            _textColor = Color.Black;
            _alignment = alignment;
            _format = false;

            PreFormat( header );
        }

        /// <summary>
        /// Copiere ohne Header
        /// </summary>
        public TextItem( TextItem item )
            : base(item)
        {
            // Plain field copies: the Font and string are the same objects as in the source item,
            // and PreFormat is not rerun, so dates and times already expanded stay as they were.
            _text = item._text;
            _font = item._font;
            _textColor = item._textColor;
            _alignment = item._alignment;
            _format = item._format;
        }

        /// <summary>
        /// Copiere mit Header
        /// </summary>
        public TextItem( TextItem item, Header header )
            : this( item )
        {
            // The clone is bound to the given header after the field copy, so it prints and reads
            // macros through that header.
            _header = header;
        }

        public override BaseItem Clone(Header header)
        {
            return new TextItem( this, header );
        }

        public override void Save(Zennelia.Common.XmlSection entitySection)
        {
            base.Save(entitySection);
            // Color.Name gives the name of a named colour and the hex ARGB value of any other;
            // Load reads either form back.
            entitySection.AppendAttribute( TEXTCOLOR, this._textColor.Name );
            entitySection.AppendAttribute( ALIGNMENT, this._alignment );
            entitySection.AppendChild(TEXT, this._text );
            entitySection.AppendChild(FONT, this._font );
        }

        public override bool Load(Zennelia.Common.XmlSection entitySection)
        {
            if( base.Load( entitySection ) )
            {
                string colorName = entitySection.Attribute(TEXTCOLOR);
                this._textColor = Color.FromName( colorName );
                // Example: a stored "ff0000ff" is no known colour name, so FromName gives an
                // unknown colour, and the hex parse yields 0xFF0000FF, an opaque blue.
                int argb;
                if( !this._textColor.IsKnownColor && int.TryParse( colorName, System.Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture, out argb ) )
                    this._textColor = Color.FromArgb( argb );
                string buf = entitySection.Attribute(ALIGNMENT);
                // Case-insensitive parse; Enum.Parse throws if the attribute is missing or is no
                // ContentAlignment name, so such an entry ends the load with an exception rather
                // than a false result.
                this._alignment = (ContentAlignment) Enum.Parse( typeof(ContentAlignment), buf, true);
                this._text = entitySection.ChildString(TEXT);
                if( _text == null ) _text = "";
                this._font = entitySection.ChildFont(FONT);

                // Runs after the text is read, so date and time tags are expanded and _format and
                // the header's change-time flag match the loaded text.
                PreFormat( this._header );

                return true;
            }
            return false;
        }

        public override void Render()
        {
            base.Render ();
            Zennelia.Printing.Style style = _header.DocStyle;
            // Maps each of the nine ContentAlignment values onto the print style's horizontal and
            // vertical alignment, with Central as the vertical middle.
            switch ( this._alignment )
            {
                case ContentAlignment.BottomCenter:
                    style.AlignHorz = Zennelia.Printing.EnumHorz.Center;
                    style.AlignVert = Zennelia.Printing.EnumVert.Bottom;
                    break;

                case ContentAlignment.BottomLeft:
                    style.AlignHorz = Zennelia.Printing.EnumHorz.Left;
                    style.AlignVert = Zennelia.Printing.EnumVert.Bottom;
                    break;

                case ContentAlignment.BottomRight:
                    style.AlignHorz = Zennelia.Printing.EnumHorz.Right;
                    style.AlignVert = Zennelia.Printing.EnumVert.Bottom;
                    break;

                case ContentAlignment.MiddleCenter:
                    style.AlignHorz = Zennelia.Printing.EnumHorz.Center;
                    style.AlignVert = Zennelia.Printing.EnumVert.Central;
                    break;

                case ContentAlignment.MiddleLeft:
                    style.AlignHorz = Zennelia.Printing.EnumHorz.Left;
                    style.AlignVert = Zennelia.Printing.EnumVert.Central;
                    break;

                case ContentAlignment.MiddleRight:
                    style.AlignHorz = Zennelia.Printing.EnumHorz.Right;
                    style.AlignVert = Zennelia.Printing.EnumVert.Central;
                    break;

                case ContentAlignment.TopCenter:
                    style.AlignHorz = Zennelia.Printing.EnumHorz.Center;
                    style.AlignVert = Zennelia.Printing.EnumVert.Top;
                    break;

                case ContentAlignment.TopLeft:
                    style.AlignHorz = Zennelia.Printing.EnumHorz.Left;
                    style.AlignVert = Zennelia.Printing.EnumVert.Top;
                    break;

                case ContentAlignment.TopRight:
                    style.AlignHorz = Zennelia.Printing.EnumHorz.Right;
                    style.AlignVert = Zennelia.Printing.EnumVert.Top;
                    break;
            }

            style.Font = _font;
            style.TextColor = this._textColor;

            // Tags are resolved on every render through Format; the text box is inset by one unit
            // on the left and right (X+1, width-2), while top and height are used unchanged.
            _header.PrintDocument.RenderDirectText( ((float)Bounds.Location.X)+1, Bounds.Location.Y, Format( _text ), Bounds.Width-2, (float)Bounds.Height, style );
        }

        public override Control Control {
            get { 
                return _control;
            }
        }

        public override string ToString()
        {
            return this._text;
        }

        [Category("Layout"), System.ComponentModel.Description("Farbe des Textes")]
        public Color TextColor
        {
            get { return this._textColor; }
            set { this._textColor = value; }
        }

        [Category("Layout")
        ,System.ComponentModel.Description("Zum wählen der Schrift")]
        public Font Font
        {
            get { return this._font; }
            set { this._font = value; }
        }

        [System.ComponentModel.Browsable(false)]
        [Category("Lage")
        , System.ComponentModel.Description("Lage des Textes bezüglich Textfeld")]
        public ContentAlignment Alignment
        {
            get { return this._alignment; }
            set { this._alignment = value; }
        }

        [Category("Textzeile"),
        System.ComponentModel.Description("Textzeile im Kopf des Dokuments"),
        System.ComponentModel.Browsable(true),
        System.ComponentModel.ReadOnly(false),
        System.ComponentModel.Bindable(false),
        System.ComponentModel.DefaultValue("leer"),
        System.ComponentModel.DesignOnly(false)]
        public string Text
        {
            get { 
                return this._text;
            }
            set { 
                this._text = value;
                // Setting the text pre-formats it at once, so a <DA> or <TA> tag is replaced by
                // the date or time of this assignment and stored that way.
                this.PreFormat( _header );
            }
        }

        /// <summary>
        /// Sorts tags into two kinds: &lt;DA&gt; and &lt;TA&gt; are expanded once and written back
        /// into _text, while &lt;DC&gt;, &lt;TC&gt;, &lt;PO&gt;, &lt;PR&gt;, &lt;NN&gt;,
        /// &lt;BB&gt;, &lt;PG&gt; and &lt;BE&gt; stay in the text and only set _format so Format
        /// expands them on each render.
        /// </summary>
        private void PreFormat( Header header )
        {
            bool exchange = false;
            string line = this._text;

            if( line.IndexOf("<DA>") >= 0 )
            {
                line = ReplaceMacro(line,"<DA>", DateTime.Now.ToShortDateString());
                exchange = true;
            }
            if( line.IndexOf("<TA>") >= 0 )
            {
                line = ReplaceMacro(line,"<TA>", DateTime.Now.ToShortTimeString());
                exchange = true;
            }

            // Each call overwrites the header's IsChangeTime, so with several items on one header,
            // the item pre-formatted last decides the flag.
            if( (line.IndexOf("<DC>") >= 0) || (line.IndexOf("<TC>") >= 0))
            {
                _format = true;
                header.IsChangeTime = true;
            }
            else
            {
                header.IsChangeTime = false;
            }

            if( line.IndexOf("<PO>") >= 0 || line.IndexOf("<PR>") >= 0 || line.IndexOf("<NN>") >= 0 || line.IndexOf("<BB>") >= 0 || line.IndexOf("<PG>") >= 0 || line.IndexOf("<BE>") >= 0 )
            {
                _format = true;
            }

            // _text is rewritten only when a date or time tag was expanded; the other tags must
            // remain for Format.
            if( exchange ) _text = line;
        }


        /// <summary>
        /// The mask comes from _header, not from the header passed to PreFormat; "#" in the mask
        /// marks where the value goes, e.g. a mask "Seite #" and value "3" turn "&lt;NN&gt;" into
        /// "Seite 3".
        /// </summary>
        private string ReplaceMacro( string line, string macroName, string replacement )
        {
            string mask = _header.Macros[macroName].Replace("#", replacement);
            return line.Replace( macroName, mask );
        }
        
		/// <summary>
		/// Returns the text unchanged unless PreFormat found a render-time tag; otherwise it
		/// expands tags in a fixed order, and the builder's Format flags decide per tag whether the
		/// value goes through its mask, is inserted bare or the tag is dropped.
		/// </summary>
		private string Format( string holder )
		{
            AlvaNo.Document.Sections.Render.Base docBuilder = _header.DocumentBuilder;
            EnumFormat enumFormat = docBuilder.Format;
            if( _format )
            {
                String buf = holder;

                if( buf.IndexOf("<PR>") >= 0 )
                {
                    string value = docBuilder.ProjectName;
                    // A null project name removes the tag instead of passing null into the mask.
                    if( value == null ) 
                        buf = buf.Replace("<PR>", "");
                    else
                        buf = ReplaceMacro( buf,"<PR>", value );
                }

                if( buf.IndexOf("<PO>") >= 0 )
                {
                    string value = docBuilder.PositionName;

                    // With the Macro flag the position name is wrapped in its mask, otherwise
                    // inserted bare.
                    if( (enumFormat&EnumFormat.Macro) != 0 )
                        buf = ReplaceMacro( buf,"<PO>", value );
                    else
                        buf = buf.Replace("<PO>", value);
                }
                    
                if( buf.IndexOf("<BE>") >= 0 )
                {
                    string value = docBuilder.DescriptionName;

                    // Without the Descript flag the description tag is removed entirely.
                    if( (enumFormat&EnumFormat.Descript) != 0 )
                        buf = ReplaceMacro( buf,"<BE>", value );
                    else
                        buf = buf.Replace("<BE>", "");
                }

                if( buf.IndexOf("<NN>") >= 0 )
                {
                    if( (enumFormat&EnumFormat.Page) != 0 )
                    {
                        string value="";
                        // Only UpToDate yields a number; in Design and None the value stays empty
                        // but still passes through the mask, so the mask's fixed text is printed
                        // alone.
                        switch( _header.DocumentBuilder.PageMode )
                        {
                            case AlvaNo.Document.Sections.Render.Base.EnumPageMode.UpToDate:
                                int lastHidenIndex = docBuilder.PageStart;
                                // Example: PageStart 2 and LockedPage 4 give firstShowIndex 5; at
                                // CurrentPage 5, nextPage is 7, past 5, so the number is "5.2"
                                // plus the revision, while at CurrentPage 1, nextPage is 3 and the
                                // result is "3" plus the revision.
                                int firstShowIndex = lastHidenIndex + docBuilder.LockedPage - 1;
                                int nextPage = _header.PrintDocument.CurrentPage + lastHidenIndex;

                                if( (docBuilder.PrintOptions&OptionsEnum.Composite) == 0 )
                                {
                                    if( nextPage > firstShowIndex )
                                        value = string.Format( "{0}.{1}",firstShowIndex, nextPage-firstShowIndex ) + docBuilder.Revision;
                                    else
                                        value = string.Format( "{0}",nextPage ) + docBuilder.Revision;
                                }
                                else
                                {
                                    // Composite output puts the chapter index first and pads the
                                    // page to three digits: with ChapterIndex 4 the same cases
                                    // give "4-005.2" and "4-003", each followed by the revision.
                                    if( nextPage > firstShowIndex )
                                        value = string.Format( "{0}-{1:000}.{2}",docBuilder.ChapterIndex,firstShowIndex,nextPage-firstShowIndex ) + docBuilder.Revision;
                                    else
                                        value = string.Format( "{0}-{1:000}",docBuilder.ChapterIndex,nextPage ) + docBuilder.Revision;
                                }
                                break;

                            case AlvaNo.Document.Sections.Render.Base.EnumPageMode.Design:
                                break;

                            case AlvaNo.Document.Sections.Render.Base.EnumPageMode.None:
                                break;
                        }
                        buf = ReplaceMacro( buf,"<NN>", value );

                    }
                    else
                    {
                        buf = buf.Replace("<NN>", "");
                    }

                }

                // <TC> and <DC> use the header's ChangeDateTime on each render, unlike <TA> and
                // <DA>, which PreFormat fixed when the text was set.
                if( buf.IndexOf("<TC>") >= 0 )
                {
                    buf = ReplaceMacro( buf, "<TC>", _header.ChangeDateTime.ToShortTimeString());
                }

                if( buf.IndexOf("<DC>") >= 0 )
                {
                    buf =  ReplaceMacro( buf, "<DC>", _header.ChangeDateTime.ToShortDateString());
                }

                if( buf.IndexOf("<BB>") >= 0 )
                {
                    if( (enumFormat&EnumFormat.Sheet) != 0 )
                    {
                        // The sheet number is the print document's current page plus one.
                        string value = string.Format("{0}", _header.PrintDocument.CurrentPage+1);
                        buf = ReplaceMacro( buf,"<BB>", value );
                    }
                    else
                    {
                        buf = buf.Replace("<BB>", "");
                    }
                }

                if( buf.IndexOf("<PG>") >= 0 )
                {
                    // <PG> always gets the literal "unbekannt" inside its mask.
                    buf = ReplaceMacro( buf,"<PG>", "unbekannt" );
                }
                

                return buf;
            }
            return holder;
        }
    }

}
