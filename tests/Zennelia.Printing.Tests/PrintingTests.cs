/*
 * Renders text, tables, images, lines and custom bands into CymeRa's page bitmaps, then checks the
 * result by scanning millimetre rectangles of a page for non-white pixels or by reading single
 * pixels. NewDocument builds an A4 document that has already been started, so each test renders
 * right away and calls EndPrinting before it inspects Pages. Block is a band of fixed height for
 * testing how bands are laid out and carried to the next page. The assembly attribute makes xUnit
 * run all these tests one after another.
 */
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Xml;
using Xunit;
using Zennelia.Common;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Zennelia.Printing.Tests
{
    public class PrintingTests
    {
        // A4 with 10 mm margins (hundredths of an inch), header 20 mm
        private static CymeRa NewDocument()
        {
            // 827 × 1169 hundredths of an inch is about 210 × 297 mm, and the margins of 39 are
            // about 9.9 mm, which the tests round to 10 mm.
            PageSettings settings = new PageSettings();
            settings.PaperSize = new PaperSize("A4", 827, 1169);
            settings.Margins = new Margins(39, 39, 39, 39);
            CymeRa document = new CymeRa(settings);
            // StartPrinting opens the first page, so page events subscribed after this helper
            // returns never see that page start.
            document.StartPrinting();
            return document;
        }

        private static Bitmap Page(CymeRa document, int index)
        {
            return (Bitmap)document.Pages[index];
        }

        // any pixel that is not white inside the rectangle (mm)
        private static bool Inked(Image page, RectangleF mm)
        {
            // scale is pixels per millimetre. The loops truncate both ends and exclude Right and
            // Bottom, so a 1 mm strip still covers at least one pixel row at page resolution.
            Bitmap bitmap = (Bitmap)page;
            float scale = CymeRa.PageResolution / 25.4F;
            for (int x = (int)(mm.Left * scale); x < (int)(mm.Right * scale); x++)
                for (int y = (int)(mm.Top * scale); y < (int)(mm.Bottom * scale); y++)
                    if (bitmap.GetPixel(x, y).ToArgb() != Color.White.ToArgb())
                        return true;
            // A pixel counts as ink when its ARGB differs from white. A transparent pixel would
            // therefore count as ink too.
            return false;
        }

        /// <summary>
        /// Splitable lets a test choose between a band that moves whole to the next page and one
        /// that may be split across pages.
        /// </summary>
        private class Block : RenderObject
        {
            private readonly bool _splitable;
            public Block(CymeRa document, float height, bool splitable) : base(document) { _height = height; _splitable = splitable; }
            public override bool Splitable { get { return _splitable; } }
            internal override float Render(RectangleF parent, Graphics graphics)
            {
                // The 10 × 5 black mark at the band's top-left corner lets a test find where the
                // band landed.
                graphics.FillRectangle(Brushes.Black, parent.X, parent.Y, 10, 5);
                _document.RenderFlag = true;
                // The returned height is the space the band takes up in the layout, whatever it
                // actually drew.
                return _height;
            }
        }

        [Fact]
        public void StartingPrintingGivesOneBlankPage()
        {
            CymeRa document = NewDocument();
            document.EndPrinting();
            Assert.Equal(1, document.CurrentPage);
            Assert.False(Inked(Page(document, 0), new RectangleF(0, 0, 200, 290)));
            // PrintArea starts at the 10 mm margin. BlockArea starts 20 mm lower, at 30 mm, below
            // the header.
            Assert.Equal(10F, document.PrintArea.X, 0);
            Assert.Equal(30F, document.BlockArea.Y, 0);
        }

        [Fact]
        public void TableIsDrawnWithHeaderBodyLinesAndImage()
        {
            CymeRa document = NewDocument();
            RenderFLTable table = new RenderFLTable(document, new Style(new Font("DejaVu Sans", 10F)));
            table.Header.AddRow("Position 1", FontStyle.Bold);
            table.Header.AddLine();
            table.Body.AddRow("Holzbalken b/h = 10/20 cm");
            table.Body.AddText("abg", RenderObject.EnumFormat.Greek);
            using (Bitmap image = new Bitmap(150, 150))
            {
                image.SetResolution(300, 300);
                using (Graphics g = Graphics.FromImage(image))
                    g.Clear(Color.Blue);
                table.Body.AddScaleImage(image);
                float height = table.Height;
                document.Render(table);
                document.EndPrinting();

                // Five rows in total: the header's text row and line, plus the body's text, Greek
                // text and image rows.
                Assert.Equal(5, table.Header.RowCount + table.Body.RowCount);
                Assert.True(Inked(Page(document, 0), new RectangleF(10, 30, 60, 5)));
                // The 150 × 150 px image at 300 dpi is 12.7 mm square and is the last body row. A
                // point 5 mm into the print area and 8 mm above the table's bottom therefore falls
                // inside it. The pixel maths uses 150 pixels per inch.
                Assert.Equal(Color.Blue.ToArgb(), Page(document, 0).GetPixel((int)(15 / 25.4 * 150), (int)((30 + height - 8) / 25.4 * 150)).ToArgb());
            }
        }

        [Fact]
        public void TextImageRectangleLineAndUnderlineAreDrawnWhereTheyArePut()
        {
            CymeRa document = NewDocument();
            Style style = new Style(new Font("DejaVu Sans", 12F));
            document.RenderInlineText("Inline", style);
            document.RenderDirectText(100, 100, "Direct", 50, 10, style);
            using (Bitmap image = new Bitmap(20, 20))
            {
                using (Graphics g = Graphics.FromImage(image))
                    g.Clear(Color.Red);
                document.RenderDirectImage(image, 20, 200, 10, 10);
            }
            document.RenderDirectRectangle(120, 200, 30, 20, new Border(true));
            document.RenderDirectLine(10, 270, 190, 270, new Border(EnumBorderSide.Bottom, 0.5F, Color.Black));
            RenderUnderline underline = new RenderUnderline(document, style);
            underline.Style = new Style(new Font("DejaVu Mono", 10F));
            document.Render(underline);
            document.Render(new RenderUnderline(document));
            document.EndPrinting();

            Image page = Page(document, 0);
            // The inline text starts at the block area's corner, (10, 30) mm.
            Assert.True(Inked(page, new RectangleF(10, 30, 30, 5)));
            // Direct text, image and rectangle are looked for 10 mm right of and below the
            // coordinates passed to them.
            Assert.True(Inked(page, new RectangleF(110, 110, 40, 10)));
            // The image given at (20, 200) and 10 mm square is checked at its centre, (35, 215).
            Assert.Equal(Color.Red.ToArgb(), ((Bitmap)page).GetPixel((int)(35 / 25.4 * 150), (int)(215 / 25.4 * 150)).ToArgb());
            // The rectangle's left edge is found at 130 mm, while its inside at 135–145 mm stays
            // blank: Border(true) draws only the outline.
            Assert.True(Inked(page, new RectangleF(129.5F, 215, 1, 5)));
            Assert.False(Inked(page, new RectangleF(135, 215, 10, 10)));
            // The line is looked for at its own y of 270 mm.
            Assert.True(Inked(page, new RectangleF(50, 269.5F, 10, 1)));
            // The underline with its own style sits just below the inline text.
            Assert.True(Inked(page, new RectangleF(10, 35, 40, 4)));
            Assert.True(Inked(page, new RectangleF(60, 36.5F, 40, 1.5F)));   // the underline of defaults below it
        }

        [Fact]
        public void FormfeedNewPageAndPageEvents()
        {
            CymeRa document = NewDocument();
            int started = 0, finished = 0;
            document.OnNewPageStarted += delegate { started++; };
            document.OnPageFinishing += delegate { finished++; };
            Style style = new Style();
            // Trace: "eins" on page 1, the form feed starts page 2 for "zwei", NewPage starts page
            // 3, and EndPrinting finishes it. That gives 3 pages, 3 finishings, and 2 starts,
            // because page 1 was started before the handler was added.
            document.NewPage();                       // empty page: no new page
            document.RenderInlineText("eins", style);
            document.RenderFormfeed();
            document.RenderInlineText("zwei", style);   // after the form feed on a new page
            document.NewPage();
            document.EndPrinting();
            Assert.Equal(3, document.Pages.Count);
            Assert.Equal(2, started);
            Assert.Equal(3, finished);
        }

        [Fact]
        public void BandThatDoesNotFitGoesToTheNextPageUnlessSplitable()
        {
            CymeRa document = NewDocument();
            // This band leaves 10 mm, so the next 20 mm unsplittable band moves whole to the
            // second page.
            document.Render(new Block(document, document.BlockArea.Height - 10, false));
            document.Render(new Block(document, 20, false));
            Assert.Equal(1, document.CurrentPage);        // pages finished before the current one
            // The splittable 300 mm band follows at 50 mm on the second page. No third page is
            // expected after EndPrinting.
            document.Render(new Block(document, 300, true));
            document.EndPrinting();
            Assert.Equal(2, document.Pages.Count);
            Assert.True(Inked(Page(document, 1), new RectangleF(10, 30, 10, 5)));
            Assert.True(Inked(Page(document, 1), new RectangleF(10, 50, 10, 5)));
        }

        [Fact]
        public void ContentMarkersRememberWhereContentStarts()
        {
            CymeRa document = NewDocument();
            Style style = new Style();
            document.RenderInlineText("Kopf", style);
            document.ContentBegin();
            // A form feed with nothing rendered since ContentBegin stays on page 0.
            document.RenderFormfeed();                 // nothing after the mark: no page break
            Assert.Equal(0, document.CurrentPage);
            document.RestartContent();
            float used = style.Height;
            document.RenderFlag = true;
            Assert.Equal(0, document.ContentPage);
            // After RestartContent, content is expected to start one text line below the block
            // area's top, on page 0.
            Assert.Equal(document.BlockArea.Y + used, document.ContentStart, 3);
        }

        [Fact]
        public void StyleAndPaddingRoundTripThroughXml()
        {
            Style style = new Style(new Font("DejaVu Sans", 9F, FontStyle.Bold), new Border(EnumBorderSide.Left | EnumBorderSide.Top, 0.3F, Color.Green), Color.Navy, Color.Yellow, EnumHorz.Right);
            style.Padding = new Padding(1, 2, 3, 4);
            style.AlignVert = EnumVert.Central;
            style.LineSpacing = 1.5F;
            XmlDocument xml = new XmlDocument();
            XmlSection root = new XmlSection(xml).AssureChild("Style");
            style.Save(root);

            Style read = new Style();
            read.Load(new XmlSection(xml).AssureChild("Style"));
            // The vertical alignment is saved as Central and expected back as Center.
            Assert.Equal(new object[] { "DejaVu Sans", 9F, FontStyle.Bold, Color.Navy.ToArgb(), Color.Yellow.ToArgb(), EnumHorz.Right, EnumVert.Center, 1.5F },
                new object[] { read.Font.Name, read.Font.Size, read.Font.Style, read.TextColor.ToArgb(), read.BackColor.ToArgb(), read.AlignHorz, read.AlignVert, read.LineSpacing });
            Assert.Equal(style.Border, read.Border);
            Assert.Equal(4F, read.Padding.Bottom);
            Assert.Equal(EnumBorderSide.Left | EnumBorderSide.Top, read.Border.Side);
            // Right horizontal alignment is expected to set the internal StringFormat to Far.
            Assert.Equal(StringAlignment.Far, read._stringFormat.Alignment);
        }

        [Fact]
        public void MarkedImageShowsTheArrowAtThePosition()
        {
            CymeRa document = NewDocument();
            document.RenderInlineText("Position", new Style());
            document.EndPrinting();
            Image marked = document.CreateMarkedImage(Page(document, 0), 100);
            Assert.Equal(Page(document, 0).Size, marked.Size);
            // the arrow ends at (PrintArea.X - 2, 102) and is yellow inside
            Color inside = ((Bitmap)marked).GetPixel((int)((10 - 2 - 2.5) / 25.4 * 150), (int)(102 / 25.4 * 150));
            // The pixel is 2.5 mm left of the arrow's tip, which sits 2 mm left of the print area
            // at 102 mm for the position 100 that was passed in.
            Assert.Equal(Color.Yellow.ToArgb(), inside.ToArgb());
        }

        [Fact]
        public void PagesArePrintedToTheQueue()
        {
            CymeRa document = NewDocument();
            document.RenderInlineText("Gedruckt", new Style());
            document.EndPrinting();
            PageDocument print = new PageDocument(document.DefaultPageSettings);
            print.Pages = document.Pages;
            int printed = 0;
            print.PrintPage += delegate { printed++; };
            string file = Path.Combine(Path.GetTempPath(), "zennelia-print-" + Guid.NewGuid().ToString("N") + ".ps");
            print.PrinterSettings.PrintToFile = true;
            print.PrinterSettings.PrintFileName = file;
            // StandardPrintController prints without a progress dialog, and PrintToFile sends the
            // output to the temporary file instead of a printer.
            print.PrintController = new StandardPrintController();
            print.Print();
            // PrintPage fires once per page, and the document has one page.
            Assert.Equal(1, printed);
            Assert.True(new FileInfo(file).Length > 1000);
            // The file is deleted only when both assertions pass.
            File.Delete(file);
        }
    }
}
