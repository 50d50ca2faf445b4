/*
 * Prints a list of page bitmaps supplied through Pages, one bitmap per sheet. Each is drawn at the
 * graphics origin at the physical size its pixels and resolution give. Pages must be set before
 * printing; a null or empty list cancels the job in BeginPrint.
 */
using System.Drawing;
using System.Drawing.Printing;
using System.Collections;

namespace Zennelia.Printing
{
	public class PrintForPreview : PrintDocument
	{
		private int _pageIndex;
		private ArrayList _pages;

		public PrintForPreview()
		{
			_pageIndex = 0;
			_pages = null;
			InitializeComponent();
		}
		private void InitializeComponent()
		{
			this.BeginPrint += new PrintEventHandler(this.PrintForPreview_BeginPrint);
			this.EndPrint += new PrintEventHandler(this.PrintForPreview_EndPrint);
			this.PrintPage += new PrintPageEventHandler(this.PrintForPreview_PrintPage);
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

		#region printing events
		private void PrintForPreview_BeginPrint(object sender, PrintEventArgs e)
		{
			_pageIndex = 0;

			e.Cancel = _pages == null || _pages.Count == 0;
		}

		private void PrintForPreview_PrintPage(object sender, PrintPageEventArgs e)
		{
			Image image = (Image)_pages[_pageIndex];

			e.Graphics.PageUnit = GraphicsUnit.Millimeter;
			// at the image's own size (libgdiplus does not take it from the resolution)
			e.Graphics.DrawImage(image, 0f, 0f, image.Width / image.HorizontalResolution * 25.4F,
				image.Height / image.VerticalResolution * 25.4F);

			_pageIndex ++;
			e.HasMorePages = _pageIndex < _pages.Count;
		}

		private void PrintForPreview_EndPrint(object sender, PrintEventArgs e)
		{
		}

		#endregion
	}
}
