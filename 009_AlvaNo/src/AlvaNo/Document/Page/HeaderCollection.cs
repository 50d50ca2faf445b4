/*
 * Keeps the named page headers a document can print, sorted by name, and stores them in the XML
 * header file. Load runs once per instance. It reads every Header element when the list's Version
 * attribute matches. Otherwise it falls back to a header converted from the FL_Print INI file, and
 * then to a built-in template. It always leaves one header chosen as the default. Save rewrites
 * only the HeaderList section of that file and refuses to run before Load. Every header built here
 * shares the PageSettings passed in, and ConvertFromFL_Print also writes the INI margins into that
 * object.
 */
namespace AlvaNo.Document.Page
{
    using System;
    using System.Collections;
    using System.Drawing;
    using System.Drawing.Imaging;
    using System.Drawing.Printing;
    using System.Xml;

    using Zennelia.Common;
    using Zennelia.Printing;

    using AlvaNo.Document.Page.HeaderEntity;

    /// <summary>
    /// Keys are header names, and SortedList keeps them in sort order, so GetByIndex(0) is the
    /// first name in that order.
    /// </summary>
    public class HeaderCollection : SortedList
    {
        private const string HEADERLIST = "HeaderList";
        private const string HEADER     = "Header";
        private const string NAME       = "Name";
        private const string DEFAULT    = "Default";
        private const string VERSION    = "Version";
        /// <summary>
        /// Load accepts the file only when its Version attribute equals this string exactly; any
        /// other value, or none, leaves every stored header unread.
        /// </summary>
        private const string VERSIONNUMBER = "1.0.0.1";

        /// <summary>
        /// Set as soon as Load starts, even when no file exists. Save refuses to write until then,
        /// so an unloaded, empty collection can't wipe the stored headers.
        /// </summary>
        private bool _load;
        private bool _modify;

        /// <summary>
        /// The header whose Default flag is set; the Default property and Load keep the field and
        /// the flag in step.
        /// </summary>
        private Header _default;

        private PageSettings _pageSettings;

        public HeaderCollection(PageSettings pageSettings)
        {
            _pageSettings = pageSettings;

            _load = false;
            _modify = false;
        }

        /// <summary>
        /// Deep-copies the headers through Clone, then looks up the clone whose key equals the
        /// source default's Name, so the copy's default points into the copy. This relies on each
        /// key matching its header's Name. Reading headers.Default makes the source load first.
        /// Modify starts out false.
        /// </summary>
        public HeaderCollection(HeaderCollection headers)
        {
            foreach (object key in headers.GetKeyList())
            {
                Header header = headers[key] as Header;

                this.Add(key, header.Clone());
            }

            _default = this[headers.Default.Name];
            _pageSettings = (PageSettings)headers._pageSettings.Clone();

            _load = headers._load;
        }

        /// <summary>
        /// Returns null when no header has that name; the setter adds a new entry or replaces an
        /// existing one.
        /// </summary>
        public Header this[string name]
        {
            get { return (Header)base[name];	}
            set { base[name] = value;			}
        }

        public bool Modify
        {
            get { return _modify;	}
            set { _modify = value;	}
        }

        /// <summary>
        /// Loads the existing document first so other sections survive, clears the old Header
        /// children, stamps the version, then appends one Header element per entry in key order.
        /// Returns false without touching the file when Load hasn't run.
        /// </summary>
        public bool Save()
        {
            if (!_load)
                return false; // No data loaded. Can't Save!

            string	fileName = FileNames.HeaderFile;

            System.Xml.XmlDocument	xmlDocument	= new System.Xml.XmlDocument();

            if (System.IO.File.Exists(fileName))
                xmlDocument.Load(fileName);

            XmlSection	main		= new XmlSection(xmlDocument);
            XmlSection	headerList	= main.AssureChild(HEADERLIST);

            headerList.RemoveAll();
            headerList.AssureAttribute(VERSION, VERSIONNUMBER);

            for (int i = 0; i < this.Count; i++)
            {
                Header header = (Header)this.GetByIndex(i);
                string name = (string)this.GetKey(i);

                XmlSection headerSection = headerList.AppendChildSection(HEADER);

                // Load reads a Name attribute from each element and nothing here writes one, so
                // header.Save has to supply it.
                header.Save(headerSection);
            }

            xmlDocument.Save(fileName);
            xmlDocument	= null;

            return true;
        }

        /// <summary>
        /// Fills the collection in three stages: headers from the XML file, else one converted from
        /// FL_Print.INI, else the built-in template. It then makes sure a default exists. Later
        /// calls return true at once.
        /// </summary>
        public bool Load()
        {
            if (_load)
                return true;

            // Set before any reading, so the collection counts as loaded even when the file is
            // missing or holds no headers.
            _load = true;

            string	fileName = FileNames.HeaderFile;

            if (System.IO.File.Exists(fileName))
            {
                System.Xml.XmlDocument	xmlDocument	= new System.Xml.XmlDocument();
                xmlDocument.Load(fileName);

                XmlSection	main		= new XmlSection(xmlDocument);
                XmlSection	headerList	= main.ChildSection(HEADERLIST);
                string		version		= headerList.Attribute(VERSION);

                // A missing or different version skips every entry; the fallbacks below then
                // supply a header.
                if (version != null && String.Compare(version, VERSIONNUMBER) == 0)
                {
                    XmlNodeList nodeList = headerList.XmlNode.SelectNodes(HEADER);

                    foreach (XmlNode node in nodeList)
                    {
                        XmlSection headerSection = new XmlSection(node);

                        string name = headerSection.Attribute(NAME);
                        Header header = new Header(name);

                        header.PageSettings = _pageSettings;
                        header.Load(headerSection);

                        // A repeated name replaces the earlier header under that key.
                        this[name] = header;

                        // If several stored headers carry the flag, the last one read becomes
                        // _default.
                        if (header.Default)
                            _default = header;
                    }
                }
            }

            // Nothing came from the file, so the FL_Print conversion is tried, and the template is
            // used when it yields no header.
            if (this.Count == 0)
            {
                Header header = this.ConvertFromFL_Print();
                if (header == null)
                    header = CreateDefault("Zennelia");

                header.Default = true;
                // Stored under its own Name; a converted header is named after the INI 'head'
                // value, which defaults to an empty string.
                this[header.Name] = header;

                _default = header;


            }
            // No header was flagged Default, so the first entry in key order takes that role. The
            // collection can't be empty here because the block above adds one.
            if (_default == null)
            {
                _default = (Header)GetByIndex(0);
                _default.Default = true;	
            }

            return true;
        }

        /// <summary>
        /// The getter loads lazily, so reading Default is enough to fill the collection. The setter
        /// clears the flag on the previous default before setting it on value. It neither loads nor
        /// adds value to the collection.
        /// </summary>
        public Header Default
        {
            get
            {
                Load();
                return _default;
            }
            set
            {
                if (_default != null)
                    _default.Default = false;

                value.Default = true;
                _default = value;
            }
        }

        /// <summary>
        /// Builds the template header: a 174 by 20 box with six text items holding fixed sample
        /// text and angle-bracket placeholders, a logo bitmap from an embedded resource anchored
        /// Rechts, and a frame box over the whole bounds. The name argument only names the header.
        /// </summary>
        public Header CreateDefault(string name)
        {
            Header boxHeader = new Header(name);
            boxHeader.PageSettings = _pageSettings;
            boxHeader.Bounds = new Rectangle(0, 0, 174, 20);

            // Rectangles are x, y, width and height inside the header. The centred lines span x 2
            // to 122, the labelled fields start at x 124, and the logo takes x 155 to 173.
            TextItem header1 = boxHeader.AddText(new Rectangle(2, 0, 120, 8));

            header1.Text = "Firma Musterbau GmbH";
            Font font = new Font("SansSerif", 14, FontStyle.Bold, GraphicsUnit.Point, 0);
            header1.Font = font;
            header1.Alignment = ContentAlignment.MiddleCenter;

            header1 = boxHeader.AddText(new Rectangle(2, 8, 120, 6));

            header1.Text = "Musterstrasse 1  Tel. 0000/000000  Fax. 0000/000001";
            font = new Font("SansSerif", 10, FontStyle.Regular, GraphicsUnit.Point, 0);
            header1.Font = font;
            header1.Alignment = ContentAlignment.MiddleCenter;

            header1 = boxHeader.AddText(new Rectangle(10, 14, 40, 6));
            header1.Text = "<PO>";
            header1.Font = font;
            header1.Alignment = ContentAlignment.MiddleLeft;

            header1 = boxHeader.AddText(new Rectangle(50, 14, 72, 6));
            header1.Text = "<PR>";
            header1.Font = font;
            header1.Alignment = ContentAlignment.MiddleLeft;

            header1 = boxHeader.AddText(new Rectangle(124, 2, 30, 6));
            header1.Text = "Blatt: <BB>";
            header1.Font = font;
            header1.Alignment = ContentAlignment.MiddleLeft;

            header1 = boxHeader.AddText(new Rectangle(124, 8, 40, 6));
            header1.Text = "Datum: <DA>";
            header1.Font = font;
            header1.Alignment = ContentAlignment.MiddleLeft;

            BoxItem bitmap = boxHeader.AddBox(new Rectangle(155, 1, 18, 18));

            System.Reflection.Assembly assembly = this.GetType().Module.Assembly;
            string[] manifests = assembly.GetManifestResourceNames();
            // The resource name must match the embedded bitmap's manifest name exactly; otherwise
            // GetManifestResourceStream returns null and creating the Bitmap throws.
            bitmap.Bitmap = new Bitmap(assembly.GetManifestResourceStream("AlvaNo.Fl_Logo_15mm.bmp"));
            bitmap.Anchor = Anchor.Rechts;

            System.IO.MemoryStream memoryStream = new System.IO.MemoryStream();
            bitmap.Bitmap.Save(memoryStream, ImageFormat.Jpeg);

            byte[] data = memoryStream.GetBuffer();


            // This box covers the full bounds and only draws a bottom line under the whole header.
            bitmap = boxHeader.AddBox(boxHeader.Bounds);
            bitmap.Border.Side = EnumBorderSide.Bottom;
            bitmap.Anchor = Anchor.Gesamt;

            return boxHeader;
        }

        /// <summary>
        /// Builds a header from FL_Print.INI in the FLDisk INI path, or returns null when that file
        /// is missing or yields no items. The margins from its defaults section are in millimetres
        /// and default to 15, 15, 10 and 10. They are converted to hundredths of an inch and
        /// written into the shared PageSettings before PrintableWidth is read, so the header width
        /// follows them. That change stays even when null is returned.
        /// </summary>
        public Header ConvertFromFL_Print()
        {
            string fileName = Zennelia.API.FLDisk.IniPath + "FL_Print.INI";

            if (System.IO.File.Exists(fileName))
            {
                IniFile iniFile = new IniFile(fileName);

                Margins margins = new Margins(
                    iniFile.ReadValue("defaults", "left margin (mm)", 15),
                    iniFile.ReadValue("defaults", "right margin (mm)", 15),
                    iniFile.ReadValue("defaults", "top margin (mm)", 10),
                    iniFile.ReadValue("defaults", "bottom margin (mm)", 10));

                _pageSettings.Margins = UnitConverter.Convert(margins, MetricUnit.Millimeter, MetricUnit.HundredthsOfAnIch);

                // The 'head' value names the INI section that describes the header, and it also
                // becomes the header's name.
                string header = iniFile.ReadValue("defaults", "head", "");

                Header boxHeader = new Header(header);

                // pw is the width left for text rows; hl and hh are the bitmap's width and height,
                // hb is the running height of the rows, and startLeft is their x offset.
                int pw = PrintableWidth;
                int startLeft = 0;
                int hl = 0;
                int hb = 0;
                int hh = 0;

                string BoxLine;

                boxHeader.Bounds = new Rectangle(0, 0, pw, boxHeader.Bounds.Height);

                // A B entry reads 'file side width height' and is used only with at least four
                // space-separated parts and an existing file. Non-numeric sizes make
                // Convert.ToInt32 throw. With pw 180 and 'logo.bmp left 30 20', the box is
                // 0,0,30,20, text starts at x 35 and pw becomes 145. With any side other than
                // 'left', the box sits at 150,0 and text starts at 0 with width 145.
                if ((BoxLine = iniFile.ReadValue(header, "B", (string)null)) != null)
                {
                    string[] bitmap = BoxLine.Split(' ');

                    if (bitmap.Length > 3 && System.IO.File.Exists(bitmap[0]))
                    {
                        hl = Convert.ToInt32(bitmap[2]);
                        hh = Convert.ToInt32(bitmap[3]);

                        BoxItem box;

                        if (String.Compare(bitmap[1], "left") == 0)
                            {
                            box = boxHeader.AddBox(new Rectangle(0, 0, hl, hh));
                            startLeft = hl + 5;
                            box.Anchor = Anchor.Links;
                            }
                        else
                        {
                            box = boxHeader.AddBox(new Rectangle(pw - hl, 0, hl, hh));
                            box.Anchor = Anchor.Rechts;
                        }

                        box.Bitmap = new Bitmap(bitmap[0]);

                        // The 5-unit gap between bitmap and text comes off the text width
                        // whichever side the bitmap is on.
                        pw -= hl + 5;
                    }
                }

                TextItem lastText = null;

                Font textFont = new Font("Courier New", 11, FontStyle.Regular, GraphicsUnit.Point, 0);

                // Numbered keys 1, 2, 3 and so on are read until a value of length zero ends the
                // loop.
                for (int i = 1; (BoxLine = iniFile.ReadValue(header, i.ToString(), (string)null)).Length > 0; i++)
                {
                    if (BoxLine != null)
                    {
                        // A line starting with %L adds no row; it puts a bottom border under the
                        // previous text row, if there is one.
                        if (BoxLine.IndexOf("%L") == 0)
                        {
                            if (lastText != null)
                                lastText.Border.Side = EnumBorderSide.Bottom;
                        }

                        else
                        {
                            // Other lines have their % tokens turned into the angle-bracket
                            // placeholders and become one row 8 high, at startLeft with the
                            // remaining width.
                            System.Text.StringBuilder lineString = new System.Text.StringBuilder(BoxLine);
                            lineString.Replace("%L", "");
                            lineString.Replace("%D", "<DA>");
                            lineString.Replace("%N", "<NN>");
                            lineString.Replace("%B", "<BB>");
                            lineString.Replace("%T", "<TA>");
                            lineString.Replace("%PR", "<PR>");
                            lineString.Replace("%PO", "<PO>");
                            lineString.Replace("%BE", "<BE>");

                            TextItem row = boxHeader.AddText(new Rectangle(startLeft, hb, pw, 8));

                            row.Font = textFont;
                            row.Alignment = ContentAlignment.MiddleLeft;
                            row.Text = lineString.ToString();

                            hb += 8;

                            lastText = row;
                        }
                    }
                }

                // The height is the taller of the text block and the bitmap: three rows (hb 24)
                // beside a 20-high bitmap give 24. With no items the result is null, which sends
                // Load to the template.
                if (boxHeader.Entities.Count > 0)
                    boxHeader.Height = hb > hh ? hb : hh;
                else
                    boxHeader = null;

                return boxHeader;
            }
            return null;
        }

        /// <summary>
        /// Paper width minus the left and right margins, all in hundredths of an inch, converted to
        /// millimetres and cut to an int. For example, 827 - 59 - 59 = 709 gives about 180.
        /// </summary>
        public int PrintableWidth
        {
            get
            {
                int width = _pageSettings.PaperSize.Width - _pageSettings.Margins.Left - _pageSettings.Margins.Right;

                return (int)UnitConverter.Convert(width, MetricUnit.HundredthsOfAnIch, MetricUnit.Millimeter);
            }
        }
    }
}
