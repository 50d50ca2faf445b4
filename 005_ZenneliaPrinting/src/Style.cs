/*
 * Holds the formatting that render objects read straight from its internal fields: the font, the
 * text and background brushes, the border, the padding, the line spacing, and a StringFormat kept
 * in step with the two alignment properties. Point sizes are converted to millimetres, so
 * FontHeight and Height are in millimetres. A style can be deep-copied, loaded from and saved to
 * an XmlSection under fixed child keys, and compared by content.
 */
using System;
using System.Drawing;
using Drawing2D = System.Drawing.Drawing2D;
using Zennelia.Common;
using Zennelia.Printing;
using System.Windows.Forms;

namespace Zennelia.Printing
{
    public class Style
    {
        /// <summary>
        /// This is the default font for the parameterless constructor, and every Style built that
        /// way refers to this one Font instance.
        /// </summary>
        public static Font _default = new Font("Courier New", 11.0F, FontStyle.Regular);
        /// <summary>
        /// This converts a point size to millimetres; for example, an 11 pt font gives 11 * 0.3528
        /// ≈ 3.88 mm as FontHeight.
        /// </summary>
        public const float PitchToMM = 0.35277777777777777777777777777778F;   // = 1.0 / 72.0 * 25.4
        /// <summary>
        /// This converts hundredths of an inch to millimetres, so 100 gives 25.4.
        /// </summary>
        public const float HInchToMM = 25.4F / 100;

        /// <summary>
        /// Load and Save use the same child names, so whatever Save writes, Load can read back.
        /// </summary>
        const string FONT = "Font";
        const string FORECOLOR = "ForeColor";
        const string BACKCOLOR = "BackColor";
        const string ALIGNVERT = "AlignVert";
        const string ALIGNHORZ = "AlignHorz";
        const string SPACE = "Space";
        const string BORDER = "Border";
        const string PADDING = "Padding";

        internal string _name;
        internal EnumHorz _alignHorz;
        internal EnumVert _alignVert;
        internal SolidBrush _backBrush;
        internal SolidBrush _textBrush;
        internal Font _font;
        internal Font _greekFont;
        internal float  _lineSpacing;
        internal float _fontHeight;
        internal Padding _padding;
        internal Border _border;
        /// <summary>
        /// The AlignHorz and AlignVert setters write into this object, so it must exist before
        /// either setter runs.
        /// </summary>
        internal StringFormat  _stringFormat;


        public Style(string name)
            : this()
        {
            _name = name;
        }

        public Style()
            : this(Style._default, new Border(), Color.Black, Color.Transparent, EnumHorz.Left )
        {
        }

        public Style(Font font)
            : this(font, new Border(), Color.Black, Color.Transparent, EnumHorz.Left)
        {
        }

        public Style(Font font, Color text, Color back)
            : this(font, new Border(), text, back, EnumHorz.Left)
        {
        }
        /// <summary>
        /// The StringFormat is created before the alignment setters because they write into it.
        /// Font is set last because its setter works out _fontHeight. NoClip lets text draw beyond
        /// its layout rectangle.
        /// </summary>
        public Style(Font font, Border border, Color text, Color back, EnumHorz align)
        {
            _name = "#";
            _stringFormat = new StringFormat(StringFormatFlags.NoClip);
            _stringFormat.LineAlignment = StringAlignment.Center;
            AlignHorz = align;
            AlignVert = EnumVert.Center;
            _backBrush = new SolidBrush(back);
            _textBrush = new SolidBrush(text);
            _border= border;
            _padding = new Padding();
            _lineSpacing = 0.0F;
            _greekFont = null;
            Font = font;
        }

        /// <summary>
        /// The copy gets its own StringFormat, brushes, Border, Padding and Font, so changing
        /// colours on it leaves the source unchanged. _greekFont stays null and is rebuilt the
        /// first time GreekFont is read.
        /// </summary>
        public Style(Style style)
        {
            _name = style._name;
            _stringFormat = new StringFormat(style._stringFormat);
            _alignVert = style._alignVert;
            _alignHorz = style._alignHorz;
            _backBrush = new SolidBrush(style.BackColor);
            _textBrush = new SolidBrush(style.TextColor);
            _border = new Border(style._border);
            _padding = new Padding(style._padding);
            _lineSpacing = style._lineSpacing;
            _font = new Font(style._font, style.Font.Style);
            _fontHeight = style._fontHeight;
        }

        /// <summary>
        /// Font goes through its setter, which resets the symbol font and recomputes FontHeight.
        /// The brushes are replaced with new ones, and Border and Padding read their values through
        /// their own Load methods. The name is not read.
        /// </summary>
        public void Load(XmlSection section)
        {
            Font = section.ChildFont(FONT);

            Color c = section.ChildColor(FORECOLOR);
            _textBrush = new SolidBrush(c);
            c = section.ChildColor(BACKCOLOR);
            _backBrush = new SolidBrush(c);

            // The second argument is the fallback name: Center for vertical and Left for
            // horizontal. Enum.Parse throws if a stored name is not a member of the enum.
            AlignVert = (EnumVert)Enum.Parse(typeof(EnumVert), section.ChildString(ALIGNVERT, EnumVert.Center.ToString()));
            AlignHorz = (EnumHorz)Enum.Parse(typeof(EnumHorz), section.ChildString(ALIGNHORZ, EnumHorz.Left.ToString()));
            _lineSpacing= section.ChildFloat(SPACE, 0F);
            _border.Load(section, BORDER);
            _padding.Load(section, PADDING);
        }

        /// <summary>
        /// This writes the same keys that Load reads; the name and the symbol font are not stored.
        /// </summary>
        public void Save(XmlSection section)
        {
            section.AppendChild(FONT, _font);
            section.AppendChild(FORECOLOR, _textBrush.Color);
            section.AppendChild(BACKCOLOR, _backBrush.Color);
            section.AppendChild(ALIGNVERT, _alignVert);
            section.AppendChild(ALIGNHORZ, _alignHorz);
            section.AppendChild(SPACE, _lineSpacing);
            _border.Save(section, BORDER);
            _padding.Save(section, PADDING);
        }
        #region override

        /// <summary>
        /// Überprüft, ob zwei Styles den gleichen Inhalt haben. Der Name wird dabei nicht überprüft.
        /// </summary>
        /// <param name="obj"></param>
        /// <returns></returns>
        public override bool Equals(object obj)
        {
            bool result = false;
            if (obj != null)
            {
                // The types must match exactly, so a Style never equals an instance of a subclass,
                // and a subclass never equals a Style.
                if (obj.GetType() == this.GetType())
                {
                    Style style = (Style)obj;
                    // Font and Border are compared with their own Equals, and then the colours,
                    // alignments, heights, line spacing and padding must all match as well.
                    if (style.Font.Equals(this.Font) && style.Border.Equals(this.Border))
                        if (style.BackColor.Equals(this.BackColor) && style.AlignHorz == this.AlignHorz && style.AlignVert == this.AlignVert &&
                        style.FontHeight == this.FontHeight && style.Height == this.Height && style.LineSpacing == this.LineSpacing &&
                        style.Padding.Equals(this.Padding) && style.TextColor == this.TextColor)
                        {
                            result = true;
                        }
                }
            }
            return result;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
        #endregion
        #region Properties

        public EnumHorz AlignHorz
        {
            get { return (_alignHorz); }
            set
            {
                _alignHorz = value;
                // The enum maps onto StringAlignment as Left to Near, Center to Center and Right
                // to Far.
                switch (_alignHorz)
                {
                    case EnumHorz.Left:
                        _stringFormat.Alignment = StringAlignment.Near; break;
                    case EnumHorz.Center:
                        _stringFormat.Alignment = StringAlignment.Center; break;
                    case EnumHorz.Right:
                        _stringFormat.Alignment = StringAlignment.Far; break;
                }
            }

        }

        public EnumVert AlignVert
        {
            get { return (_alignVert); }
            set
            {
                _alignVert = value;
                // Central has the same value as Center, so it lands in the Center case and gives
                // StringAlignment.Center.
                switch (_alignVert)
                {
                    case EnumVert.Top:
                        _stringFormat.LineAlignment = StringAlignment.Near; break;
                    case EnumVert.Center:
                        _stringFormat.LineAlignment = StringAlignment.Center; break;
                    case EnumVert.Bottom:
                        _stringFormat.LineAlignment = StringAlignment.Far; break;
                }
            }
        }

        public string Name
        {
            get { return (_name); }
            set { _name = value; }
        }

        public Color BackColor
        {
            // The colour setters change the existing brush in place, so code that reads _backBrush
            // or _textBrush picks up the new colour.
            get { return (_backBrush.Color); }
            set { _backBrush.Color = value; }
        }

        public Color TextColor
        {
            get { return (_textBrush.Color); }
            set { _textBrush.Color = value; }
        }

        public Font Font
        {
            get { return (_font); }
            set
            {
                // Clearing _greekFont makes GreekFont rebuild at the new size, and _fontHeight is
                // the point size in millimetres. A null font throws when Size is read.
                _font = value;
                _greekFont = null;
                _fontHeight = _font.Size * PitchToMM;
            }
        }

        public Font GreekFont
        {
            get 
            {
                // The Symbol typeface is created on first use from the current font's size and
                // style, and kept until Font is set again.
                if (_greekFont == null)
                {
                    _greekFont = new Font("Symbol", _font.Size, _font.Style, GraphicsUnit.Point);
                }
                return (_greekFont); 
            }
        }

        public float FontHeight
        {
            get { return (_fontHeight); }
        }

        public float Height
        {
            // The padding is added to the font height; for example, an 11 pt font (≈3.88) with a
            // padding Height of 2 gives 5.88.
            get { return (_fontHeight + _padding.Height); }
        }

        public float LineSpacing
        {
            get { return (_lineSpacing); }
            set { _lineSpacing = value; }
        }

        public Padding Padding
        {
            get { return (_padding); }
            set { _padding = value; }
        }

        public Border Border
        {
            get { return (_border); }
            set { _border = value; }
        }

        #endregion
    }
}
