/*
 * Holds one named print layout: page settings with its printer, page border, header name, options
 * and an ordered list of nine text styles. The constructor builds default styles and the copy
 * constructor deep-copies another layout. Save and Load move all of it to and from an XmlSection,
 * and each style's position in the list picks its XML key from ItemKeys. CreateIni writes the left
 * and right margins, converted to millimetres, into a copy of an existing INI file.
 */
using System;
using System.IO;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Text;
using System.Collections;

using Zennelia.Common;
using Zennelia.Printing;

namespace AlvaNo.Document.Page
{
    /// <summary>
    /// Layout-Klasse  
    /// </summary>
    public class Layout
    {
        /// <summary>
        /// Used both as the layout's name attribute and as the child element name for paper,
        /// printer and header names.
        /// </summary>
        public const string NAME = "Name";

        // konst XML
        private const string DEFAULT = "Default";
        private const string PAPER = "Paper";
        private const string LANDSCAPE = "Landscape";
        private const string COLOR = "Color";
        private const string SOURCE = "Source";
        private const string MARGINS = "Margins";
        private const string BORDER = "Border";
        private const string LEFT = "Left";
        private const string RIGHT = "Right";
        private const string TOP = "Top";
        private const string BOTTOM = "Bottom";
        private const string PRINTER = "Printer";
        private const string HEADER = "Header";
        private const string OPTIONS = "Options";

        public static string DefaultHeaderName = "Zennelia";

        /// <summary>
        /// Positions in the style list and in ItemKeys; the constructor adds styles in exactly this
        /// order, so these values index both arrays.
        /// </summary>
        public static int Standard = 0;
        public static int TableHead = 1;
        public static int TableBody = 2;
        public static int Title = 3;
        public static int Title2 = 4;
        public static int Grafic = 5;
        public static int Highlight = 6;
        public static int Selected = 7;
        public static int Warning = 8;

        /// <summary>
        /// Position i gives the XML section key for the style at position i, so the list order must
        /// match the index constants above.
        /// </summary>
        public static string[] ItemKeys = new string[] {
            "Standard",
            "TableHead",
            "TableBody",
            "Title",
            "Title2",
            "Grafic",
            "Highlight",
            "Selected",
            "Warning",
        };

        #region common

        /// <summary>
        /// Win32 call that fills the buffer with the default printer's name; pcchBuffer passes the
        /// buffer size in characters.
        /// </summary>
        [DllImport("winspool.Drv", EntryPoint = "GetDefaultPrinter")]
        public static extern bool GetDefaultPrinter(StringBuilder pszBuffer, ref int pcchBuffer);

        #endregion

        private string _name;
        private bool _default;
        private bool _duplex;
        private Border _pageBorder;
        private PageSettings _pageSettings;
        private string _printerName;
        private string _headerName;
        private string _footerName;
        Options _option;
        ArrayList _styles;

        /// <summary>
        /// Creates a layout from a clone of the collection's default page settings with fresh
        /// PrinterSettings, then adds the nine default styles in the order of the index constants.
        /// </summary>
        public Layout(string name, bool isdefault)
        {
            _styles = new ArrayList(10);
            _name = name;
            _default = isdefault;
            _duplex = false;
            _pageBorder = new Border();
            _pageSettings = (PageSettings)LayoutCollection.DefaultPageSettings.Clone();

            _pageSettings.PrinterSettings = new PrinterSettings();
            _headerName = DefaultHeaderName;
            _option = new Options();

            _styles.Add(Create("Standard", 0f, FontStyle.Regular));
            // TableHead gets 2 spacing, so 1 unit top and bottom padding, and always ends with a
            // bottom border line.
            Style style = Create("TableHead", 2f, FontStyle.Regular);
            if ((style.Border.Side & EnumBorderSide.Bottom) == 0)
                style.Border.Side |= EnumBorderSide.Bottom;

            _styles.Add(style);
            _styles.Add(Create("TableBody", 2f, FontStyle.Regular));
            _styles.Add(Create("Title", 0f, FontStyle.Bold, new Font("SanSerif",13f,FontStyle.Bold)));
            _styles.Add(Create("Title2", 0f, FontStyle.Bold, new Font("SanSerif",12f,FontStyle.Bold)));
            _styles.Add(Create("Grafic", 0f, FontStyle.Regular));
            _styles.Add(Create("Highlight", 0f, FontStyle.Bold));
            _styles.Add(Create("Selected", 0f, FontStyle.Bold));
            _styles.Add(Create("Warning", 0f, FontStyle.Bold));
        }

        /// <summary>
        /// Deep copy: options, border, page settings, printer settings and every style are new
        /// objects, so editing the copy leaves the source untouched.
        /// </summary>
        public Layout(Layout style)
        {
            _styles = new ArrayList(6);
            _name = style._name;
            _default = style._default;
            _duplex = style._duplex;
            _option = new Options(style._option); 
            _pageBorder = (Border)style._pageBorder.Clone();
            _pageSettings = (PageSettings)style._pageSettings.Clone();
            // The printer settings are cloned and assigned separately so the copy gets its own
            // PrinterSettings object rather than the source's.
            _pageSettings.PrinterSettings = (PrinterSettings)style._pageSettings.PrinterSettings.Clone();
            _headerName = style._headerName;
            foreach (Style item in style._styles)
            {
                _styles.Add(new Style(item));
            }
            
        }
        /// <summary>
        /// Builds a style with 2 units left and right padding and half the spacing above and below;
        /// spacing 2f gives Top = Bottom = 1f.
        /// </summary>
        private Style Create(string name, float spacing, FontStyle fontStyle)
        {
            Style style = new Style(name);
            float sp = spacing * 0.5f;

            style.Padding.Left = 2f;
            style.Padding.Right = 2f;
            style.Padding.Top = sp;
            style.Padding.Bottom = sp;

            // Regular keeps the style's default font; any other value derives a new font from it
            // with that FontStyle.
            if (fontStyle != FontStyle.Regular)
                style.Font = new Font(style.Font, fontStyle);

            return style;
        }
        /// <summary>
        /// Applies the shared defaults first, then replaces the font, so the given font overrides
        /// the FontStyle step.
        /// </summary>
        private Style Create(string name, float spacing, FontStyle fontStyle, Font font)
        {
            Style style = Create(name, spacing, fontStyle);
            style.Font = font;
            return style;
        }
        public virtual object Clone()
        {
            return new Layout(this);
        }

        /// <summary>
        /// Does nothing unless FL_Print.INI exists in the INI folder; it then overwrites
        /// FL_Print_Man.INI with a copy and writes the margins into that copy.
        /// </summary>
        public void CreateIni()
        {
            string filePath = System.IO.Path.Combine(Zennelia.Environment.IniPath, "FL_Print.INI");

            if (File.Exists(filePath))
            {
                string filePathMan = System.IO.Path.Combine(Zennelia.Environment.IniPath, "FL_Print_Man.INI");

                File.Copy(filePath, filePathMan, true);
                IniFile file = new IniFile(filePathMan);

                // Ränder schreiben
                float l = _pageSettings.Margins.Left * _hInchToMM+0.5f;
                // Margins are in hundredths of an inch; times 0.254 gives millimetres, and adding
                // 0.5 before the int cast rounds: 100 becomes 25.4 + 0.5 = 25.9, written as 25.
                float r = _pageSettings.Margins.Right * _hInchToMM+0.5f;
                file.WriteValue("defaults", "left margin (mm)", (int)l);
                file.WriteValue("defaults", "right margin (mm)", (int)r);
            }


        }

        /// <summary>
        /// Writes attributes, options, paper, margins, border, printer, header and then one section
        /// per style.
        /// </summary>
        public void Save(Zennelia.Common.XmlSection section)
        {
            section.AppendAttribute(NAME, _name);
            section.AppendAttribute(DEFAULT, Default);

            XmlSection options = section.AppendChildSection(OPTIONS);
            _option.Save(options);

            XmlSection paper = section.AppendChildSection(PAPER);
            paper.AppendAttribute(LANDSCAPE, _pageSettings.Landscape);
            paper.AppendAttribute(COLOR, _pageSettings.Color);
            // Paper name and source are written only for a valid printer, and Load matches them
            // only against that printer's lists.
            if (_pageSettings.PrinterSettings.IsValid)
            {
                paper.AppendChild(NAME, _pageSettings.PaperSize.PaperName);
                paper.AppendChild(SOURCE, _pageSettings.PaperSource.SourceName);
            }

            XmlSection margins = paper.AppendChildSection(MARGINS);
            margins.AppendChild(LEFT, _pageSettings.Margins.Left);
            margins.AppendChild(RIGHT, _pageSettings.Margins.Right);
            margins.AppendChild(TOP, _pageSettings.Margins.Top);
            margins.AppendChild(BOTTOM, _pageSettings.Margins.Bottom);

            _pageBorder.Save(paper, BORDER);

            if (_pageSettings.PrinterSettings.IsValid)
            {
                XmlSection printer = section.AppendChildSection(PRINTER);
                printer.AppendChild(NAME, _pageSettings.PrinterSettings.PrinterName);
            }
            XmlSection header = section.AppendChildSection(HEADER);
            header.AppendChild(NAME, _headerName);

            // Style i is saved under ItemKeys[i], so the list may hold at most as many styles as
            // ItemKeys has keys.
            for (int i = 0; i < _styles.Count; i++)
            {
                string itemKey = ItemKeys[i];
                XmlSection item = section.AppendChildSection(itemKey);
                Style style = (Style)_styles[i];
                style.Save(item);
            }
        }
        /// <summary>
        /// Reads a section written by Save into this layout, keeping current values wherever an
        /// optional part is absent.
        /// </summary>
        public void Load(XmlSection section)
        {
            // bool.Parse throws if the Default attribute is missing or not a boolean.
            _default = bool.Parse(section.Attribute(DEFAULT));
            XmlSection options = section.ChildSection(OPTIONS);
            if (options != null)
                _option.Load(options);

            // The printer must be chosen before the paper, because paper sizes and sources are
            // looked up in the selected printer's lists.
            XmlSection printer = section.ChildSection(PRINTER);
            if (printer != null)
            {
                string printerName = printer.ChildString(NAME);
                foreach (string printerInstalled in PrinterSettings.InstalledPrinters)
                {
                    // Case-insensitive match against installed printers; if none matches, the
                    // current printer stays.
                    if (string.Compare(printerName, printerInstalled, true) == 0)
                    {
                        _pageSettings.PrinterSettings.PrinterName = printerInstalled;
                        break;
                    }
                }
            }

            XmlSection paper = section.ChildSection(PAPER);
            if (paper != null)
            {
                _pageSettings.Landscape = bool.Parse(paper.Attribute(LANDSCAPE));
                _pageSettings.Color = bool.Parse(paper.Attribute(COLOR));

                string paperName = paper.ChildString(NAME);
                foreach (PaperSize size in _pageSettings.PrinterSettings.PaperSizes)
                {
                    // Exact name match; without a match the existing paper size (and below,
                    // source) is kept.
                    if (size.PaperName == paperName)
                    {
                        _pageSettings.PaperSize = size;
                        break;
                    }
                }
                string sourceName = paper.ChildString(SOURCE);
                foreach (PaperSource source in _pageSettings.PrinterSettings.PaperSources)
                {
                    if (source.SourceName == sourceName)
                    {
                        _pageSettings.PaperSource = source;
                        break;
                    }
                }
                // Missing margin values become 0.
                XmlSection margins = paper.ChildSection(MARGINS);
                _pageSettings.Margins.Left = margins.ChildInt(LEFT, 0);
                _pageSettings.Margins.Right = margins.ChildInt(RIGHT, 0);
                _pageSettings.Margins.Top = margins.ChildInt(TOP, 0);
                _pageSettings.Margins.Bottom = margins.ChildInt(BOTTOM, 0);
            }
            _pageBorder.Load(paper, BORDER);

            XmlSection header = section.ChildSection(HEADER);
            if (header != null)
            {
                _headerName = header.ChildString(NAME, DefaultHeaderName);
            }
            else
                _headerName = DefaultHeaderName;

            // Only styles whose key section exists are loaded; the rest keep their defaults.
            for (int i = 0; i < _styles.Count; i++)
            {
                string itemKey = ItemKeys[i];
                XmlSection item = section.ChildSection(itemKey);

                if (item != null)
                {
                    Style style = (Style)_styles[i];
                    style.Load(item);
                    // The Standard style (position 0) always has its border sides cleared after
                    // loading, whatever the file holds.
                    if (i == 0)
                    {
                        style.Border.Side = EnumBorderSide.Empty;
                    }
                }
            }
        }
        public override string ToString()
        {
            return _name;
        }

        public PageSettings PageSettings
        {
            get { return _pageSettings; }
            set { _pageSettings = value; }
        }
        /// <summary>
        /// Reads and writes the name directly on the layout's PrinterSettings.
        /// </summary>
        public string PrinterName
        {
            get { return _pageSettings.PrinterSettings.PrinterName; }
            set { _pageSettings.PrinterSettings.PrinterName = value; }
        }
        public string PageHeaderName
        {
            get { return _headerName; }
            set { _headerName = value; }
        }
        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }
        public bool Default
        {
            get { return _default; }
            set { _default = value; }
        }
        public bool Duplex
        {
            get { return _duplex; }
            set { _duplex = value; }
        }
        public Border PageBorder
        {
            get { return _pageBorder; }
            set { _pageBorder = value; }
        }
        public int Count
        {
            get { return _styles.Count; }
        }
        public ArrayList Styles
        {
            get { return _styles; }
        }
        /// <summary>
        /// Index with the constants such as Layout.Title; the getter casts the ArrayList entry to
        /// Style.
        /// </summary>
        public Style this[int index]
        {
            get { return (Style)_styles[index]; }
            set 
            { 
            }
        }
        public Options Options
        {
            get
            {
                return _option;
            }
            set
            {
                _option = value;
            }
        }
        /// <summary>
        /// Factor from hundredths of an inch to millimetres (1 inch = 25.4 mm).
        /// </summary>
        private static readonly float _hInchToMM = 0.254f;
    }
}
