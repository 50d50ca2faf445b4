// Stand-in for ComponentOne C1.C1PrintDocument (the exporters of a document's pages to PDF, RTF and
// HTML) and C1.Win.C1PrintPreview (a control that shows pages): written from the suite's callers
// only. A document here is a list of page images; PDF is written through PDFsharp.
using System;
using System.Collections;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.IO;
using System.Text;
using System.Windows.Forms;

namespace C1.C1PrintDocument
{
    /// <summary>A printable document; the callers only hand the preview none.</summary>
    public class C1PrintDocument
    {
    }

    /// <summary>Arguments of a long export's progress, as a caller's handler takes them.</summary>
    public class LongOpInProgressArgs : EventArgs
    {
    }
}

namespace C1.C1PrintDocument.Export
{
    /// <summary>Writes a list of page images to a file.</summary>
    public interface IExporter
    {
        ICollection Document { get; set; }
        bool ShowOptions { get; set; }
        string OutputFileName { get; set; }
        void Export();
    }

    public abstract class ExporterBase : IExporter
    {
        public ICollection Document { get; set; }
        /// <summary>
        /// ShowOptions is stored but never read, so this stub never shows an export options dialog,
        /// unlike ComponentOne, where a true value shows the options dialog before exporting.
        /// </summary>
        public bool ShowOptions { get; set; }
        public string OutputFileName { get; set; }

        public void Export()
        {
            if (Document == null) throw new InvalidOperationException("No document to export.");
            if (string.IsNullOrEmpty(OutputFileName)) throw new InvalidOperationException("No output file name.");
            var pages = new ArrayList();
            foreach (object page in Document)
                if (page is Image) pages.Add(page);
            Write(pages);
            Preview();
        }

        internal abstract void Write(ArrayList pages);

        internal virtual void Preview() { }

        internal void Open()
        {
            try { Process.Start(OutputFileName); }
            catch (Exception) { }
        }

        /// <summary>A page drawn onto a white bitmap (Metafile pages are played back here).</summary>
        internal static Bitmap Render(Image page, float dpi)
        {
            float w = page.Width, h = page.Height;
            if (page is Metafile)
            {
                w = page.Width / page.HorizontalResolution * dpi;
                h = page.Height / page.VerticalResolution * dpi;
            }
            var bmp = new Bitmap(Math.Max(1, (int)w), Math.Max(1, (int)h));
            bmp.SetResolution(dpi, dpi);
            using (Graphics g = Graphics.FromImage(bmp))
            {
                g.Clear(Color.White);
                g.DrawImage(page, 0, 0, bmp.Width, bmp.Height);
            }
            return bmp;
        }

        /// <summary>The page size in points (1/72 inch).</summary>
        internal static SizeF PageSizePoints(Image page)
        {
            return new SizeF(page.Width / page.HorizontalResolution * 72f, page.Height / page.VerticalResolution * 72f);
        }
    }

    public class PdfExporter : ExporterBase
    {
        /// <summary>
        /// EmbedTrueTypeFonts is ignored in this stub. Each page goes into the PDF as a 150 dpi PNG
        /// picture, so there is no text or font to embed, unlike the ComponentOne PDF exporter,
        /// which embeds the fonts of the document's text.
        /// </summary>
        public bool EmbedTrueTypeFonts { get; set; }
        public bool PreviewInAcrobat { get; set; }
        public bool UseCompression { get; set; } = true;

        internal override void Write(ArrayList pages)
        {
            using (var pdf = new PdfSharp.Pdf.PdfDocument())
            {
                pdf.Options.CompressContentStreams = UseCompression;
                for (int i = 0; i < pages.Count; i++)
                {
                    var page = (Image)pages[i];
                    SizeF size = PageSizePoints(page);
                    PdfSharp.Pdf.PdfPage pdfPage = pdf.AddPage();
                    pdfPage.Width = PdfSharp.Drawing.XUnit.FromPoint(size.Width);
                    pdfPage.Height = PdfSharp.Drawing.XUnit.FromPoint(size.Height);
                    using (Bitmap bmp = Render(page, 150))
                    using (var png = new MemoryStream())
                    {
                        bmp.Save(png, ImageFormat.Png);
                        png.Position = 0;
                        using (PdfSharp.Drawing.XGraphics g = PdfSharp.Drawing.XGraphics.FromPdfPage(pdfPage))
                        using (PdfSharp.Drawing.XImage img = PdfSharp.Drawing.XImage.FromStream(png))
                            g.DrawImage(img, 0, 0, size.Width, size.Height);
                    }
                }
                pdf.Save(OutputFileName);
            }
        }

        internal override void Preview() { if (PreviewInAcrobat) Open(); }
    }

    /// <summary>An RTF file with one picture a page.</summary>
    public class RtfExporter : ExporterBase
    {
        internal override void Write(ArrayList pages)
        {
            var rtf = new StringBuilder("{\\rtf1\\ansi\\deff0\n");
            for (int i = 0; i < pages.Count; i++)
            {
                var page = (Image)pages[i];
                SizeF size = PageSizePoints(page);
                if (i > 0) rtf.Append("\\page\n");
                using (Bitmap bmp = Render(page, 150))
                using (var png = new MemoryStream())
                {
                    bmp.Save(png, ImageFormat.Png);
                    rtf.AppendFormat("{{\\pict\\pngblip\\picw{0}\\pich{1}\\picwgoal{2}\\pichgoal{3}\n",
                        bmp.Width, bmp.Height, (int)(size.Width * 20), (int)(size.Height * 20));
                    byte[] bytes = png.ToArray();
                    for (int b = 0; b < bytes.Length; b++)
                    {
                        rtf.Append(bytes[b].ToString("x2"));
                        if (b % 64 == 63) rtf.Append('\n');
                    }
                    rtf.Append("}\\par\n");
                }
            }
            rtf.Append('}');
            File.WriteAllText(OutputFileName, rtf.ToString(), Encoding.ASCII);
        }
    }

    /// <summary>An HTML file showing the pages as PNG images kept in a folder beside it.</summary>
    public class HtmlExporter : ExporterBase
    {
        public bool PreviewInBrowser { get; set; }

        internal override void Write(ArrayList pages)
        {
            string dir = Path.ChangeExtension(OutputFileName, null) + "_files";
            Directory.CreateDirectory(dir);
            var html = new StringBuilder("<!DOCTYPE html>\n<html><head><meta charset=\"utf-8\"><title>")
                .Append(System.Net.WebUtility.HtmlEncode(Path.GetFileNameWithoutExtension(OutputFileName)))
                .Append("</title></head><body>\n");
            for (int i = 0; i < pages.Count; i++)
            {
                string name = string.Format("page{0}.png", i + 1);
                using (Bitmap bmp = Render((Image)pages[i], 96)) bmp.Save(Path.Combine(dir, name), ImageFormat.Png);
                html.AppendFormat("<p><img src=\"{0}/{1}\" alt=\"{2}\"></p>\n",
                    Uri.EscapeDataString(Path.GetFileName(dir)), name, i + 1);
            }
            html.Append("</body></html>\n");
            File.WriteAllText(OutputFileName, html.ToString(), Encoding.UTF8);
        }

        internal override void Preview() { if (PreviewInBrowser) Open(); }
    }
}

namespace C1.Win.C1PrintPreview
{
    /// <summary>Shows pages one below the other, each scaled to the width of the control.</summary>
    public class C1PrintPreview : UserControl
    {
        private readonly PageList _pages;
        private C1.C1PrintDocument.C1PrintDocument _document;

        public C1PrintPreview()
        {
            _pages = new PageList(this);
            AutoScroll = true;
            BackColor = SystemColors.AppWorkspace;
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
        }

        public PageList Pages { get { return _pages; } }
        public PageSettings PageSettings { get; set; }

        /// <summary>The document shown; setting it drops the pages shown so far.</summary>
        public C1.C1PrintDocument.C1PrintDocument C1PrintDocument
        {
            get { return _document; }
            set
            {
                _document = value;
                _pages.Clear();
            }
        }

        /// <summary>Appends a page image to the pages shown.</summary>
        public void AddPage(Image page) { _pages.AddRange(new[] { page }); }

        /// <summary>The page shown at the top (1-based); setting it scrolls there.</summary>
        public int StartPage
        {
            get
            {
                int y = 10, top = -AutoScrollPosition.Y;
                for (int i = 0; i < _pages.Count; i++)
                {
                    y += PageHeight(_pages[i]) + 10;
                    if (y > top) return i + 1;
                }
                return _pages.Count == 0 ? 0 : _pages.Count;
            }
            set
            {
                int y = 0;
                for (int i = 0; i < value - 1 && i < _pages.Count; i++) y += PageHeight(_pages[i]) + 10;
                AutoScrollPosition = new Point(0, y);
                Invalidate();
            }
        }

        internal void OnPagesChanged()
        {
            int y = 10;
            foreach (Image p in _pages) y += PageHeight(p) + 10;
            AutoScrollMinSize = new Size(0, y);
            Invalidate();
        }

        private int PageWidth { get { return Math.Max(50, ClientSize.Width - 20); } }

        private int PageHeight(Image page) { return page.Width == 0 ? 0 : PageWidth * page.Height / page.Width; }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            OnPagesChanged();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int y = 10 + AutoScrollPosition.Y;
            foreach (Image page in _pages)
            {
                int h = PageHeight(page);
                var rect = new Rectangle(10, y, PageWidth, h);
                if (rect.IntersectsWith(e.ClipRectangle))
                {
                    e.Graphics.FillRectangle(Brushes.White, rect);
                    e.Graphics.DrawImage(page, rect);
                    e.Graphics.DrawRectangle(Pens.Black, rect);
                }
                y += h + 10;
            }
        }

        public class PageList : CollectionBase
        {
            private readonly C1PrintPreview _owner;
            internal PageList(C1PrintPreview owner) { _owner = owner; }

            internal Image this[int index] { get { return (Image)List[index]; } }

            public void AddRange(ICollection pages)
            {
                foreach (object p in pages) if (p is Image) InnerList.Add(p);
                _owner.OnPagesChanged();
            }

            protected override void OnInsertComplete(int index, object value) { _owner.OnPagesChanged(); }
            protected override void OnRemoveComplete(int index, object value) { _owner.OnPagesChanged(); }
            protected override void OnClearComplete() { _owner.OnPagesChanged(); }
        }
    }
}
