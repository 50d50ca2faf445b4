/*
 * Drawable page entries, each placed at a top-left point stored by the BaseEntry constructor and
 * drawn onto a given Graphics by Render, in that graphics' page unit. Text returns the entry's
 * string for TextEntry and null for the box and image entries.
 */
using System.Drawing;


namespace Zennelia.Printing
{
	public abstract class BaseEntry
	{
		protected float _x;
		protected float _y;

		public BaseEntry(float x, float y)
		{
			_x = x;
			_y = y;
		}
		public abstract void Render(Graphics graphics);

		public abstract string Text
		{
			get;
		}
	}
	
	public class TextEntry: BaseEntry
	{
		private string _text;
		private Font _font;
		private Brush _brush;

		public TextEntry(string text, Font font, Brush brush, float x, float y):
			base(x, y)
		{
			_text = text;
			_font = font;
			_brush = brush;
		}

		public override void Render(Graphics graphics)
		{
			graphics.DrawString(_text, _font, _brush, _x, _y);
		}

		public override string Text
		{
			get
			{
				return _text;
			}
		}
	}

	public class BoxEntry: BaseEntry
	{
		public BoxEntry(float x, float y, float width, float height, 
			Border border, Brush brush): base(x, y)
		{
			this._width = width;
			this._height = height;
			this._border = border;
			this._brush = brush;
		}

		public override string Text
		{
			get
			{
				return null;
			}
		}
			
		public override void Render(Graphics graphics)
		{
			// A null brush leaves the box unfilled. The border is drawn after the fill so the fill
			// cannot cover it, and it is skipped when it reports Empty.
			if ( _brush != null)
				graphics.FillRectangle(_brush, _x, _y, _width, _height);

			if ( !_border.Empty )
				_border.Render(_x, _y, _width, _height, graphics);
		}

		protected float _width;
		protected float _height;
		protected Border _border;

		protected Brush _brush;
	}

	public class ImageEntry: BaseEntry
	{
		public ImageEntry(Image image, float x, float y, float width, float height): base(x, y)
		{
			this._image = image;
			this._width = width;
			this._height = height;
		}

		public override string Text
		{
			get
			{
				return null;
			}
		}
			
		/// <summary>
		/// The image is stretched to the stored width and height, whatever its own pixel size and
		/// resolution.
		/// </summary>
		public override void Render(Graphics graphics)
		{
			graphics.DrawImage(_image, _x, _y, _width, _height);
		}

		Image _image;
		float _width;
		float _height;
	}

	public class PageEntries
	{
		public PageEntries()
		{
		}
	}

	public class RenderEntry
	{
		public RenderEntry()
		{
		}
	}
}
