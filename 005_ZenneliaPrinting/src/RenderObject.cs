using System;
using System.Drawing;

namespace Zennelia.Printing
{
	/// <summary>
	/// Ein Objekt, das CymeRa auf die Seite bringt: Render zeichnet es in den übergebenen
	/// Bereich (mm) und liefert die verbrauchte Höhe.
	/// </summary>
	public abstract class RenderObject
	{
		[Flags]
		public enum EnumFormat
		{
			None = 0,
			Default = 0x01,
			Extended = 0x02,
			Bold = 0x04,
			Underline = 0x08,
			Greek = 0x10,
		}

		protected const float InchToMM = 25.4F;

		protected internal CymeRa _document;
		protected internal Style _style;
		protected float _height;
		protected float _width;

		protected RenderObject(CymeRa document)
			: this(document, CymeRa.DefaultStyle)
		{
		}

		protected RenderObject(CymeRa document, Style style)
		{
			_document = document;
			_style = style;
		}

		public virtual float Height
		{
			get { return _height; }
		}

		public virtual float Width
		{
			get { return _width; }
			set { _width = value; }
		}

		public virtual Style Style
		{
			get { return _style; }
			set { _style = value; }
		}

		/// <summary>
		/// Darf über das Seitenende hinaus gezeichnet (auf Seiten aufgeteilt) werden.
		/// </summary>
		public virtual bool Splitable
		{
			get { return false; }
		}

		/// <summary>
		/// Die Einträge des Objekts als Display-Liste (BaseEntry).
		/// </summary>
		internal virtual object[] Items
		{
			get { return new object[0]; }
		}

		internal abstract float Render(RectangleF parent, Graphics graphics);
	}

	/// <summary>
	/// Eine Zeile eines Bandes: ein Objekt, ein Text, eine Linie oder ein Bild.
	/// </summary>
	public class RenderItem
	{
		private readonly RenderObject _object;
		private readonly string _text;
		private readonly Style _style;
		private readonly Font _font;
		private readonly float _lineWidth;
		private readonly Image _image;
		private readonly RectangleF _imageRect;
		private readonly float _height;

		public RenderItem(RenderObject renderObject)
		{
			_object = renderObject;
		}

		public RenderItem(string text, Style style)
			: this(text, style, style.Font)
		{
		}

		public RenderItem(string text, Style style, Font font)
		{
			_text = text;
			_style = style;
			_font = font;
			_height = font.Size * Style.PitchToMM + style._padding.Height;
		}

		/// <summary>Linie der Breite lineWidth (mm) mit dem Rand des Stils.</summary>
		public RenderItem(float lineWidth, Style style)
		{
			_lineWidth = lineWidth;
			_style = style;
			_height = style._padding.Height + Math.Max(style._border.Width, 0.5F);
		}

		/// <summary>Bild der Größe size (mm) an der Stelle x, y des Zeilenbereichs.</summary>
		public RenderItem(float x, float y, Image image, SizeF size, Style style)
		{
			_image = image;
			_style = style;
			_imageRect = new RectangleF(x, y, size.Width, size.Height);
			_height = size.Height + style._padding.Height;
		}

		public float Height
		{
			get { return _object != null ? _object.Height : _height; }
		}

		internal float Render(RectangleF rect, Graphics graphics)
		{
			if (_object != null)
				return _object.Render(rect, graphics);
			if (_style.BackColor != Color.Transparent)
				graphics.FillRectangle(_style._backBrush, rect);
			if (_image != null)
			{
				graphics.DrawImage(_image, rect.X + _imageRect.X, rect.Y + _imageRect.Y, _imageRect.Width, _imageRect.Height);
			}
			else if (_text != null)
			{
				RectangleF textRect = new RectangleF(rect.X + _style._padding.Left, rect.Y + _style._padding.Top,
					rect.Width - _style._padding.Width, _height - _style._padding.Height);
				graphics.DrawString(_text, CymeRa.PageFont(_font), _style._textBrush, textRect, _style._stringFormat);
			}
			else
			{
				float y = rect.Y + _style._padding.Top + Math.Max(_style._border.Width, 0.5F) / 2;
				graphics.DrawLine(_style._border._pen, rect.X + _style._padding.Left, y, rect.X + _style._padding.Left + _lineWidth, y);
			}
			return Height;
		}
	}

	/// <summary>
	/// Display-Listen-Eintrag einer Unterstreichung.
	/// </summary>
	public class EntryUnderline : BaseEntry
	{
		private readonly float _width;
		private readonly Pen _pen;

		public EntryUnderline(float x, float y, float width, Pen pen)
			: base(x, y)
		{
			_width = width;
			_pen = pen;
		}

		public override void Render(Graphics graphics)
		{
			graphics.DrawLine(_pen, _x, _y, _x + _width, _y);
		}

		public override string Text
		{
			get { return null; }
		}
	}
}
