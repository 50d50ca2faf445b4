/*
 * Places one image in the flow of a CymeRa. Setting Image runs Prepare, which turns the pixel size
 * and resolution into millimetres and shrinks the image proportionally to fit the document's print
 * area. Height is then known before the document asks for it. Render fills the background and
 * border over the whole given rectangle and draws the image inside the padding.
 */
using System.Drawing;


namespace Zennelia.Printing
{
	public class RenderImage: RenderObject
	{
		public RenderImage(CymeRa document, Style style)
			:base(document, style)
		{
			_height = 0;
			_image = null;
		}
		public RenderImage(CymeRa document)
			:base(document)
		{
			_height = 0;
			_image = null;
		}

		public override float Height
		{
			get
			{
				// With no image the object takes no space and Render draws nothing.
				if ( _image == null)
					return 0;
				return _height + _style._padding.Height; 
			}
		}

		public System.Drawing.Image Image
		{
			get
			{
				return _image;
			}
			set
			{
				_image = value;
				Prepare();
			}
		}
		
		public void Prepare()
		{
			if (_image != null)
			{
				float width = _image.Width / _image.HorizontalResolution * InchToMM;
				float height = _image.Height / _image.VerticalResolution * InchToMM;

				float scale = 1.0f;

				RectangleF rect = _document._printArea;

				// Example: a 300 × 150 mm image in a 160 × 246 mm area gives xscale 0.533 and
				// yscale 1.64. The smaller one wins, so the image becomes 160 × 80 mm.
				if (width > rect.Width || height > rect.Height)
				{
					float xscale = rect.Width / width;
					float yscale = rect.Height / height;

					scale = (xscale < yscale) ? xscale : yscale;
				}

				_size = new SizeF(width * scale, height * scale);
				_height = _size.Height;
			}
		}
		internal override float Render(RectangleF parent, Graphics graphics)
		{
			if (_image != null)
			{
				float x = parent.X + _style._padding.Left;
				float y = parent.Y + _style._padding.Top;

				// Marks the content start and makes the document count this object's height.
				_document.RenderFlag = true;
				if (_style.BackColor != Color.Transparent)
					graphics.FillRectangle(_style._backBrush, parent);

				if (!_style.Border.Empty)
					_style.Border.Render(parent, graphics);

				RectangleF rect = parent;
				rect.Width -= _style._padding.Right;

				graphics.DrawImage(_image, x, y, _size.Width, _size.Height);
			}
			return Height;
		}
		
		
		Image _image;
		SizeF _size;
	}
}
