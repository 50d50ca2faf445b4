/*
 * Builds a printout as a list of page bitmaps and then prints them as a PrintDocument.
 * StartPrinting computes the page geometry and opens the first page. The render methods draw
 * through _printer onto the open bitmap, while _usedHeight tracks how far down the block area
 * content has reached. CreatePage moves the finished bitmap into Pages and starts a new one when
 * content no longer fits, and EndPrinting finishes the last page. When printed, OnPrintPage draws
 * one stored bitmap per sheet. Geometry is recomputed lazily by Prepare after page settings or
 * header height change, and lengths are in millimetres.
 */
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Collections;
using System.Windows.Forms;
using Zennelia.Common;

namespace Zennelia.Printing
{
	public struct FormatFL
	{
		public bool Greek;
		public FontStyle Style;

		public FormatFL(FontStyle style, bool greek, bool sub, bool subs)
		{
			this.Greek = greek;
			this.Style = style;
		}
	}

	public class CymeRa : PrintDocument
	{
		private const float HInchToMM = 0.254f;		// mm per hundredth of an inch
		private const float MMToInch = 3.937f;		// hundredths of an inch per mm

		public static short PHYSICALOFFSETX	= 112;
		public static short PHYSICALOFFSETY	= 113;

		public enum EnumNext
		{
			None    = 0,
			Measure = 0x01,
		}

		public delegate void NewPageStarted(object sender, EventArgs e);
		public delegate void PageFinishing(object sender, EventArgs e);

		public CymeRa()
			:this(new PageSettings())
		{
		}
		/// <summary>
		/// Starts with a 20 mm header band and no footer. _measure draws on a 1x1 bitmap in
		/// millimetres, so text can be measured before any page is open.
		/// </summary>
		public CymeRa(PageSettings settings)
		{
			_renderFlag = false;
			_headerHeight = 20;
			_footerHeight = 0;

			DefaultPageSettings = settings;
			_pageBorder = null;

			_usedHeight = 0;
			_prefix = 0;
			_pages = new ArrayList(5);

			_measure = Graphics.FromImage(NewImage(1, 1));
			_measure.PageUnit = GraphicsUnit.Millimeter;
			_prepare = true;

			InitializeComponent();
		}

		protected override void Dispose( bool disposing ) 
		{
			if( disposing )
			{
				if ( _measure != null )
					_measure.Dispose();
			}
			base.Dispose( disposing );
		}

		private void InitializeComponent()
		{
			this.BeginPrint		+= new PrintEventHandler(this.OnBeginPrint);
			this.EndPrint		+= new PrintEventHandler(this.OnEndPrint);
			this.PrintPage		+= new PrintPageEventHandler(this.OnPrintPage);
		}

		[System.Runtime.InteropServices.DllImport("User32.dll")]
		public static extern IntPtr GetDC(IntPtr ptr);


		[System.Runtime.InteropServices.DllImport("User32.dll")]
		public static extern IntPtr ReleaseDC(IntPtr hWnd, IntPtr hDc);

		[System.Runtime.InteropServices.DllImport("gdi32.dll")]
		public static extern short GetDeviceCaps(IntPtr hDC, short funct);


		/// <summary>
		/// Raised by CreatePage once the new page's graphics exist and _usedHeight is 0, so
		/// handlers can already draw on the new page.
		/// </summary>
		public event NewPageStarted OnNewPageStarted;
		
		/// <summary>
		/// Raised by ReleasePage while the page's graphics are still open, before the page border
		/// is drawn and the bitmap is stored.
		/// </summary>
		public event PageFinishing OnPageFinishing;


		// Define the X direction as second object you draw on graphic 
		static PointF[] _arrow = 
			{	new PointF(0f,0.0f), 
				new PointF(-1.5f,-1.5f), 
				new PointF(-1.5f,-1.0f),
				new PointF(-4.0f,-1.0f),
				new PointF(-4.0f,1.0f),
				new PointF(-1.5f,1.0f),
				new PointF(-1.5f,1.5f),
				new PointF(0,0.0f)	};

		/// <summary>
		/// Shared by every instance; its CreateGraphics supplies the reference graphics in
		/// StartPrinting.
		/// </summary>
		internal static Control _renderCtrl = new Control() { Visible = false };
		public static Style DefaultStyle = new Style();

		#region properties
		public virtual RectangleF PageArea
		{
			get
			{
				// The setters of PageSettings and PageHeaderHeight only set _prepare; the first
				// area read afterwards runs Prepare.
				if ( _prepare )
					Prepare();
				return _page;
			}
		}

		public virtual RectangleF PrintArea
		{
			get
			{
				if ( _prepare )
					Prepare();
				return _printArea;
			}
		}

		public RectangleF BlockArea
		{
			get
			{
				if ( _prepare )
					Prepare();
				return _blockArea;
			}
		}

		public Border PageBorder
		{
			get
			{
				return _pageBorder;
			}
			set
			{
				_pageBorder = value;
			}
		}

		public virtual PageSettings PageSettings
		{
			get
			{
				return DefaultPageSettings;
			}
			set
			{
				// CreatePage does not call Prepare, so a change made while rendering takes effect
				// only after an area property is read or StartPrinting runs.
				DefaultPageSettings = value;
				_prepare = true;
			}
		}

		public float PageHeaderHeight
		{
			get
			{
				return _headerHeight;
			}
			set
			{
				_headerHeight = value;
				_prepare = true;
			}
		}

		/// <summary>
		/// The open page joins _pages only in ReleasePage, so this is the zero-based index of the
		/// page being drawn.
		/// </summary>
		public int CurrentPage
		{
			get
			{
				return _pages.Count;
			}
		}

		public ArrayList Pages
		{
			get
			{
				return _pages;
			}
			set
			{
				_pages = value;
			}
		}
		#endregion

		#region content methods

		/// <summary>
		/// The next time RenderFlag turns on, it records the current page and height again as the
		/// content start.
		/// </summary>
		public void RestartContent()
		{
			_renderFlag = false;
			_contentStart = 0;
			_contentPage = -1;
		}

		public int ContentPage
		{
			get
			{
				return _contentPage;
			}
		}

		public float ContentStart
		{
			get
			{
				return _blockArea.Y + _contentStart;
			}
		}

		#endregion

		#region graphic creation

		/// <summary>
		/// Copies a page image onto a fresh bitmap and draws a yellow arrow with a red outline
		/// pointing right. Its tip lands 2 mm left of PrintArea.X and 2 mm below startPos, because
		/// the arrow's tip is the polygon origin. On failure the message is shown and the image
		/// made so far, possibly null, is returned.
		/// </summary>
		public Image CreateMarkedImage(Image template, float startPos)
		{
			Image image = null;

			try
			{
				image = NewPageImage();

				Graphics graphics = Graphics.FromImage(image);
				graphics.PageUnit = GraphicsUnit.Millimeter;
				// At 25.4 dpi one millimetre is one pixel; scaling by 150/25.4 maps millimetres
				// onto the 150 dpi pixel grid.
				graphics.ScaleTransform(PageResolution / 25.4F, PageResolution / 25.4F);

				graphics.DrawImage(template, 0, 0);
				
				// Create a pen object
				Pen p = new Pen(Color.Red, 0.1f);
				Brush gelb = new SolidBrush(Color.Yellow);
				graphics.TranslateTransform(PrintArea.X - 2, startPos + 2);
				graphics.FillPolygon(gelb, _arrow); // Filling up the inside of the arrow head
				graphics.DrawPolygon(p, _arrow); // Draw a line with the range of the arrow head
				graphics.Dispose();
				((Bitmap)image).SetResolution(PageResolution, PageResolution);
			}
			catch (Exception e)
			{
				MessageBox.Show(e.Message);
			}

			return image;
		}

		#endregion

		#region methods and properties, which manage the access to pages

		public void StartPrinting()
		{
			// Clearing _image first makes the EndPrinting below drop a page still open from an
			// earlier run instead of adding it.
			_image = null;
			
			if ( _refPrinter != null)
				EndPrinting();

			_pages = new ArrayList(5);
			if ( _prepare ) 
				Prepare();

			// the page images need no printer DC (Mono has no PrinterSettings.CreateMeasurementGraphics)
			_refPrinter = _renderCtrl.CreateGraphics();
			_refPrinter.PageUnit = GraphicsUnit.Millimeter;

			CreatePage();
		}

		/// <summary>
		/// Expects StartPrinting to have run, because _refPrinter is disposed without a null check.
		/// </summary>
		public void EndPrinting()
		{
			ReleasePage();
			_refPrinter.Dispose();
			_refPrinter = null;
		}

		/// <summary>
		/// Does nothing when no page is open. Handlers and the page border draw before _printer is
		/// disposed. RenderDirectRectangle(0, 0, ...) is offset by the print area, so the border
		/// frames that area.
		/// </summary>
		private void ReleasePage()
		{
			// finalise current page
			if ( _image != null)
			{
				if ( OnPageFinishing != null)
					OnPageFinishing(this, EventArgs.Empty);

				if ( _pageBorder != null)
					RenderDirectRectangle(0, 0, _printArea.Width, _printArea.Height, _pageBorder);

				// Add image to page list 
				((Bitmap)_image).SetResolution(PageResolution, PageResolution);
				_pages.Add(_image);

				_printer.Dispose();
				_printer = null;
			}
		}

		public bool RenderFlag
		{
			get
			{
				return _renderFlag;
			}
			set
			{
				// The content start is recorded only on the first switch to true since
				// RestartContent. CreatePage switches the flag off for each new page but keeps
				// that record.
				if ( value != _renderFlag )
				{
					if ( value && _contentPage < 0 )
					{
						_contentStart = _usedHeight;
						_contentPage = CurrentPage;
					}
					_renderFlag = value;
				}
			}
		}

		/// <summary>
		/// If the bitmap cannot be made, the message is shown and the method returns with no open
		/// page and no _printer.
		/// </summary>
		internal void CreatePage()
		{
			ReleasePage();
			
			try 
			{
				// Create new image
				_image = NewPageImage();
			}
			catch (Exception ex)
			{
				_image = null;
				MessageBox.Show(ex.Message);
				return;
			}
			// create new printer object
			_printer = Graphics.FromImage(_image);

			_printer.PageUnit = GraphicsUnit.Millimeter;
			_printer.ScaleTransform(PageResolution / 25.4F, PageResolution / 25.4F);

			// Clear all clippings - Reset the Clip property to an infinite region.
			_printer.ResetClip();

			// _clipArea is the print area grown by 1 mm on each side, so drawing further into the
			// margins is cut off.
			_printer.SetClip(_clipArea);

			_usedHeight = 0;
			if ( OnNewPageStarted != null)
				OnNewPageStarted(this, EventArgs.Empty);

			// These are reset after OnNewPageStarted, so a RenderFlag or ContentBegin set by a
			// handler does not carry into the page content.
			_renderFlag = false;
			_prefix = 0;
		}
		/// <summary>
		/// A white page image of the page's size. Pages are bitmaps, because the metafiles of
		/// libgdiplus keep nothing that is drawn on them. While it is drawn on, an image has 25.4 dpi,
		/// so that a millimetre of the page unit is one pixel, and the graphics scale it to
		/// PageResolution; it gets PageResolution when it is finished.
		/// </summary>
		private Image NewPageImage()
		{
			// Example: A4 paper of 827 hundredths of an inch gives a 210.058 mm width, and 210.058
			// / 25.4 × 150 = 1240.5 rounds up to 1241 pixels.
			return NewImage((int)Math.Ceiling(_page.Width / 25.4F * PageResolution),
				(int)Math.Ceiling(_page.Height / 25.4F * PageResolution));
		}

		private static Image NewImage(int width, int height)
		{
			Bitmap image = new Bitmap(width, height);
			image.SetResolution(25.4F, 25.4F);
			using (Graphics graphics = Graphics.FromImage(image))
				graphics.Clear(Color.White);
			return image;
		}

		/// <summary>
		/// The font to draw and measure text with on the pages. libgdiplus (Mono) sizes text in
		/// pixels of a 96 dpi display whatever the page unit, so there the font is made smaller by
		/// the ratio of that pixel to the page's millimetre.
		/// </summary>
		public static Font PageFont(Font font)
		{
			// On .NET the font is returned unchanged. On Mono a scaled copy is made once and
			// cached, for example size 10 becomes 10 × 25.4 / 96 ≈ 2.65. The cache is static, so
			// it is locked.
			if (Type.GetType("Mono.Runtime") == null)
				return font;
			lock (_pageFonts)
			{
				Font pageFont;
				if (!_pageFonts.TryGetValue(font, out pageFont))
				{
					pageFont = new Font(font.FontFamily, font.Size * 25.4F / 96F, font.Style, font.Unit);
					_pageFonts[font] = pageFont;
				}
				return pageFont;
			}
		}
		private static readonly System.Collections.Generic.Dictionary<Font, Font> _pageFonts = new System.Collections.Generic.Dictionary<Font, Font>();

		/// <summary>Resolution (dpi) of the page images.</summary>
		public const float PageResolution = 150F;
		#endregion

		#region methods mainly for rendering

		public float AvailablePrintHeight
		{
			get
			{
				// Below 0.01 mm left counts as full. A new page is opened first, and the answer is
				// then the whole block height.
				if ( (_blockArea.Height - _usedHeight) < 0.01 )
					CreatePage();
				return _blockArea.Height - _usedHeight;
			}
		}

		/// <summary>
		/// Marks the page as full without opening one, so the next render that checks for space
		/// opens a new page. Nothing happens if nothing was drawn after the ContentBegin mark.
		/// </summary>
		public void RenderFormfeed()
		{
			if  ( _usedHeight > _prefix )
				_usedHeight = _blockArea.Height;
		}

		/// <summary>
		/// Beginning from here will have a content for the index
		/// </summary>
		public void ContentBegin()
		{
			_prefix = _usedHeight;
		}

		/// <summary>
		/// New page only if current one not empty
		/// </summary>
		public void NewPage()
		{
			// The 0.01 mm tolerance treats a page whose used height is only rounding noise as
			// empty.
			if ( _usedHeight > 0.01)
				CreatePage();
		}

		/// <summary>
		/// Opens a new page when the line's height does not fit in the remaining block height. The
		/// text is drawn at the padded left, below the used height, and the position then advances
		/// by style.Height.
		/// </summary>
		public void RenderInlineText(string text, Style style)
		{
			float height = style.Height;
			
			if ( (_blockArea.Height - _usedHeight) < height )
				CreatePage();
			
			RenderFlag = true;
			_printer.DrawString(text, PageFont(style._font), style._textBrush, 
				_blockArea.X + style._padding.Left, 
				_blockArea.Y + _usedHeight + style._padding.Top);

			_usedHeight += style.Height;
		}

		/// <summary>
		/// Coordinates are relative to the print area's top-left, not the block area, so text can
		/// go into the header band. _usedHeight is not changed. Only a full Frame border is drawn
		/// here; per-side borders are ignored.
		/// </summary>
		public void RenderDirectText(float x, float y, string text, float width, float height, Style style)
		{
			RectangleF rect = new RectangleF(x + _printArea.X, y + _printArea.Y, width, height);
			if ( style.BackColor != Color.Transparent )
				_printer.FillRectangle(style._backBrush, rect.X, rect.Y, rect.Width, rect.Height);

			if ( style.Border.Frame )
				_printer.DrawRectangle(style._border._pen, rect.X, rect.Y, rect.Width, rect.Height);
			
			_printer.DrawString(text, PageFont(style._font), style._textBrush, rect, style._stringFormat);
		}

		public void RenderDirectImage(Image image, float x, float y, float width, float height)
		{
			RectangleF rect = new RectangleF(x + _printArea.X, y + _printArea.Y, width, height);
			_printer.DrawImage(image, rect);
		}

		public void RenderDirectRectangle(float x, float y, float width, float height, Border border)
		{
			float x1 = x + _printArea.X;
			float y1 = y + _printArea.Y;

			// Frame draws the whole rectangle. Otherwise each flag in border.Side draws one edge,
			// for example Left|Bottom gives just the left and bottom lines.
			if ( border.Frame )
			{
				_printer.DrawRectangle(border._pen, x1, y1, width, height);
			}
			else
			{
				float x2 = x1 + width;
				float y2 = y1 + height;

				if ( (border.Side & EnumBorderSide.Left) == EnumBorderSide.Left )
					_printer.DrawLine(border._pen, x1, y1, x1, y2);

				if ( (border.Side & EnumBorderSide.Right) == EnumBorderSide.Right )
					_printer.DrawLine(border._pen, x2, y1, x2, y2);

				if ( (border.Side & EnumBorderSide.Top) == EnumBorderSide.Top )
					_printer.DrawLine(border._pen, x1, y1, x2, y1);

				if ( (border.Side & EnumBorderSide.Bottom) == EnumBorderSide.Bottom )
					_printer.DrawLine(border._pen, x1, y2, x2, y2);
			}
		}

		/// <summary>
		/// Unlike the other Direct methods, the coordinates are used as given, without the print
		/// area offset.
		/// </summary>
		public void RenderDirectLine(float x1, float y1, float x2, float y2, Border border)
		{
			_printer.DrawLine(border._pen, x1, y1, x2, y2);
		}

		/// <summary>
		/// A non-splittable object gets a new page when it does not fit in the remaining height. A
		/// splittable one is drawn into the remaining rectangle as is. The object returns the
		/// height it used.
		/// </summary>
		public void Render(RenderObject renderObject)
		{
			if ( !renderObject.Splitable )
			{ 
				if ( (_blockArea.Height - _usedHeight) < renderObject.Height )
					CreatePage();
			}

			RectangleF rect = new RectangleF(_blockArea.X, _blockArea.Y + _usedHeight, _blockArea.Width, _blockArea.Height - _usedHeight);

			float height = renderObject.Render(rect, _printer);

			// With RenderFlag off and under 0.1 mm used, the returned height is not counted. The
			// next object then starts at the same place.
			if ( _renderFlag || _usedHeight > 0.1f )
				_usedHeight += height;
		}


		/// <returns>Uses mm as unit</returns>
		public float MeasureDisplayStringWidth(string text, Font font) 
		{

			StringFormat format = new StringFormat();
			RectangleF layoutRect = new RectangleF(0, 0, 1000, 1000);
			CharacterRange[] ranges = {new CharacterRange(0,text.Length)};

			Region[] regions = new Region[1];

			format.SetMeasurableCharacterRanges(ranges);

			regions = _measure.MeasureCharacterRanges(text, PageFont(font), layoutRect, format);
			RectangleF rect = regions[0].GetBounds(_measure);

			return rect.Width;
		}

		/// <returns>Uses mm as unit</returns>
		public float FixedPitchWidth(Font font)
		{
			// Subtracting the widths of two zeros from three leaves the width of one zero and
			// cancels the padding MeasureString adds at both ends. The result is then enlarged by
			// 0.7%.
			SizeF size3 = _measure.MeasureString("000", PageFont(font));
			SizeF size2 = _measure.MeasureString("00", PageFont(font));

			return (size3.Width - size2.Width) * 1.007F;
		}
		#endregion
		
		#region event routines

		private void OnBeginPrint(object sender, PrintEventArgs e)
		{
			_pageIndex = 0;
			
			// Printing is cancelled when nothing was rendered. The index restarts, so the same
			// pages can be printed again.
			e.Cancel = _pages.Count == 0;
		}

		private void OnPrintPage(object sender, PrintPageEventArgs e)
		{
			// Hard margins come in hundredths of an inch and are read once per job; for example 25
			// becomes 6.35 mm.
			if ( _pageIndex == 0 )
			{
				// the printer's physical offsets (hundredths of an inch)
				_offsX = e.PageSettings.HardMarginX * HInchToMM;
				_offsY = e.PageSettings.HardMarginY * HInchToMM;
			}

			Image image = (Image)_pages[_pageIndex];
		
			e.Graphics.PageUnit = GraphicsUnit.Millimeter;
			// The printer graphics' origin sits at the printable area's corner, so drawing at
			// minus the hard margins puts the bitmap's corner on the paper's corner. The bitmap is
			// scaled to the full page size.
			e.Graphics.DrawImage(image, -_offsX, -_offsY, _page.Width, _page.Height);

			_pageIndex ++;
			e.HasMorePages = _pageIndex < _pages.Count;
		}

		private void OnEndPrint(object sender, PrintEventArgs e)
		{
		}

		private void OnQueryPageSettings(object sender, QueryPageSettingsEventArgs e)
		{
		}

		#endregion

		#region private functions
		/// <summary>
		/// Example, A4 portrait with 1-inch margins (100): print area X is 25.4 mm, width (827 −
		/// 200) × 0.254 = 159.26 → 159 mm, and height (1169 − 200) × 0.254 = 246.13 → 246 mm. With
		/// a 20 mm header the block area starts 20 mm lower and is 226 mm high.
		/// </summary>
		private void Prepare()
		{
			// the whole page, as .NET's PageSettings.Bounds gives it (Mono's is less the margins)
			PaperSize paper = DefaultPageSettings.PaperSize;
			Rectangle bounds = DefaultPageSettings.Landscape ? new Rectangle(0, 0, paper.Height, paper.Width) : new Rectangle(0, 0, paper.Width, paper.Height);
			_page.X = bounds.X * HInchToMM;
			_page.Y = bounds.Y * HInchToMM;
			_page.Width = bounds.Width * HInchToMM;
			_page.Height = bounds.Height * HInchToMM;

			_printArea.X = _page.X + (DefaultPageSettings.Margins.Left * HInchToMM);

			// width and height of the print area are rounded to whole millimetres
            float width = _page.Width - (
                 (DefaultPageSettings.Margins.Left +
				  DefaultPageSettings.Margins.Right) * HInchToMM);
            _printArea.Width = (float)Math.Round(width);

			_printArea.Y = _page.Y + ((DefaultPageSettings.Margins.Top) * HInchToMM);
            
            float heightprintArea= _page.Height - ((DefaultPageSettings.Margins.Bottom + DefaultPageSettings.Margins.Top) * HInchToMM);
            _printArea.Height = (float)Math.Round(heightprintArea);

			_clipArea = _printArea;
			_clipArea.Inflate(1, 1);

			_blockArea.X = _printArea.X;
			_blockArea.Y = _printArea.Y + _headerHeight;
			_blockArea.Width = _printArea.Width;
			_blockArea.Height = _printArea.Height - (_headerHeight + _footerHeight);

			_prepare = false;
		}
		#endregion

		#region protected members
		private int			_pageIndex;
		private bool			_renderFlag;
		private bool			_prepare;
		protected ArrayList		_pages;
		#endregion

		#region variables

		/// <summary>
		/// Height in mm taken from the top of the block area on the open page.
		/// </summary>
		internal float _usedHeight;
		internal float _offsX;
		internal float _offsY;
		/// <summary>
		/// The used height at the last ContentBegin, reset to 0 for each page.
		/// </summary>
		internal float _prefix;
		
		internal RectangleF 		_blockArea;
		internal RectangleF		_printArea;
		internal RectangleF		_clipArea;
		internal float			_headerHeight;
		internal float			_footerHeight;

		protected Image			_image;
		internal Graphics		_printer;			// used for drawString
		protected Graphics		_refPrinter;		// reference object
		protected Graphics		_measure;

		internal RectangleF		_page;
		internal Border _pageBorder;
		#endregion

		#region restart content

		internal float _contentStart;
		internal int _contentPage;
		#endregion
	}
}
