/*
 * Wraps one XmlNode, either a document or an element, and offers find-or-create helpers, typed
 * writers and typed readers for its children and attributes. Writers turn values into child
 * elements with text, except fonts, stored as attributes, rectangles, stored as four children, and
 * bitmaps, stored as base64 PNG split into Row children; the matching Child readers parse them
 * back. Child names and search strings go straight into XPath expressions. Whenever a node is
 * created, the owning document is taken from _root, or is _root itself when the wrapped node is
 * the document.
 */
using System;
using System.Text;
using System.Drawing;
using System.Drawing.Imaging;
using System.Xml;
using System.IO;


namespace Zennelia.Common
{
    /// <summary>
    /// Enthält ein XmlElement mit den jeweiligen Abschnittsobjekten.
    /// </summary>
    public class XmlSection
    {
        // ** Konstanten **
        #region Konstanten

        private const string NAME = "Name";

        /// <summary>
        /// Attribute names written by AppendChild(Font) and read back by ChildFont.
        /// </summary>
        private const string SIZE = "Size";
        private const string STYLE = "Style";

        // Obsolet deprecated
        private const string BOLD = "Bold";
        /// <summary>
        /// Read only by ChildFont, for font elements that have no Style attribute.
        /// </summary>
        private const string ITALIC = "Italic";

        /// <summary>
        /// Child names written by AppendChild(Rectangle) in this order; ChildRectangle reads the
        /// children by position, so the order matters.
        /// </summary>
        private const string LEFT = "Left";
        private const string TOP = "Top";
        private const string WIDTH = "Width";
        private const string HEIGHT = "Height";

        /// <summary>
        /// Number of base64 characters stored per Row element of a bitmap.
        /// </summary>
        private const int ROWCOUNT = 100;

        #endregion

        // ** Felder **
        #region Felder

        internal XmlNode _root;

        #endregion

        /// <summary>
        /// Konstruktor.
        /// </summary>
        /// <param name="document">XML-Dokument.</param>
        public XmlSection(XmlDocument document)
        {
            // XML-Deklaration erstellen.
            if (document.DocumentElement == null)
            {
                // The declaration is added only while the document has no root element, before
                // AssureChild creates one.
                XmlDeclaration decl = document.CreateXmlDeclaration("1.0", "UTF-8", "yes");
                document.AppendChild(decl);
            }
            // With the document itself as root, the first AssureChild call creates the document
            // element.
            _root = document;
        }

        /// <summary>
        /// Konstruktor.
        /// </summary>
        /// <param name="node">XML-Knoten.</param>
        public XmlSection(XmlNode node)
        {
            _root = node;
        }

        /// <summary>
        /// Stellt sicher das die XML-Struktur die Kind-Elemente enthält. Wenn nicht, werden dies angelegt.
        /// </summary>
        /// <param name="childName">Kind-Element dessen Existens geprüft wird.</param>
        /// <returns>Gibt den Kind-Element zurück.</returns>
        public XmlSection AssureChild(string childName)
        {
            // The child name is an XPath relative to _root; the first match is used, otherwise a
            // new element is appended. Each call returns a new wrapper, but wrappers of the same
            // node share it.
            XmlNode xNode = _root.SelectSingleNode(childName);

            if (xNode == null)
            {
                // Element erstellen.
                XmlDocument document = _root.OwnerDocument == null ? (XmlDocument)_root : _root.OwnerDocument;
                // A document node has no OwnerDocument, so in that case _root itself is cast to
                // XmlDocument.
                XmlNode element = document.CreateElement(childName);
                xNode = _root.AppendChild(element);
            }

            return new XmlSection(xNode);
        }

        public XmlSection AssureChild(string childName, string attribute, string value, bool clear)
        {
            // The descendant axis searches every depth below _root for an element whose attribute
            // equals value exactly.
            string searchPath = string.Format("descendant::{0}[@{1}='{2}']", childName, attribute, value);

            XmlNode xNode = _root.SelectSingleNode(searchPath);

            if (xNode == null)
            {
                // Element erstellen.
                XmlDocument document = _root.OwnerDocument == null ? (XmlDocument)_root : _root.OwnerDocument;
                XmlNode element = document.CreateElement(childName);
                ((XmlElement)element).SetAttribute(attribute, value);
                xNode = _root.AppendChild(element);
            }
            else
            {
                // RemoveAll on an element drops its attributes too, including the one it was just
                // found by.
                if (clear)
                    xNode.RemoveAll();
            }

            return new XmlSection(xNode);
        }

        public void AssureChildString(string childName, string value)
        {
            // Same as AssureChild(childName, value) with a string value.
            AssureChild(childName, value);
        }

        /// <summary>
        /// Finds or creates the element, then leaves it alone when any of its child nodes already
        /// has the value's text: with text 5, writing 5 changes nothing while 6 replaces it.
        /// </summary>
        public void AssureChild(string childName, object value)
        {
            XmlDocument document = _root.OwnerDocument == null ? (XmlDocument)_root : _root.OwnerDocument;
            XmlNode xNode = _root.SelectSingleNode(childName);

            // Kind-Element existiert nicht, dann erstellen.
            if (xNode == null)
            {
                // Element erstellen.
                XmlNode node = document.CreateElement(childName);
                xNode = _root.AppendChild(node);
            }

            string strValue = value.ToString();
            // Prüfen ob jede Zeile bereits im Layout vorhanden ist,
            // sonst diese nur anhängen.
            foreach (XmlNode eListe in xNode.ChildNodes)
                if (eListe.Value == strValue)
                    return;

            // Setting InnerText replaces all children of the element with one text node.
            xNode.InnerText = strValue;
        }

        /// <summary>
        /// Stellt sicher das, das Attribut existiert.
        /// </summary>
        /// <param name="name">Attributname.</param>
        /// <param name="value">Wert.</param>
        public void AssureAttribute(string name, object value)
        {
            // Updates an existing attribute in place, otherwise appends a new one.
            XmlNode attribute;
            if(_root.Attributes==null || (attribute=_root.Attributes.GetNamedItem(name))==null)
                AppendAttribute(name, value);
            else
                attribute.Value = value.ToString();
        }

        /// <summary>
        /// Lesen des Namen eines Knotens.
        /// </summary>
        public string Name
        {
            get { return _root.Name; }
        }

        /// <summary>
        /// Liefert einen Kind-Knoten oder null.
        /// </summary>
        /// <param name="name">Name des Knotens.</param>
        public XmlSection ChildSection(string name)
        {
            // Unlike AssureChild, this returns null instead of creating the child.
            XmlNode xmlNode = _root.SelectSingleNode(name);
            if( xmlNode != null)
                return new XmlSection(xmlNode);

            return null;
        }

        public XmlSection ChildSection(int index)
        {
            // Every child node type counts for the index, including text and comment nodes.
            if (XmlNode != null && index < XmlNode.ChildNodes.Count)
                return new XmlSection(XmlNode.ChildNodes[index]);
            else
                return null;
        }

        /// <summary>
        /// Liefert einen Xpfad.
        /// </summary>
        /// <param name="descendant">Element.</param>
        /// <param name="path">Attribut.</param>
        /// <param name="search">Suchstring.</param>
        /// <returns>Knoten.</returns>
        public XmlNode Select(string descendant, string path, string search)
        {
            // The path argument is a child element compared by text, not an attribute:
            // Select("Control", "Name", "ok") finds the first descendant Control element with a
            // Name child reading ok. A descendant argument with slashes turns the later steps into
            // child steps.
            string searchPath = string.Format("descendant::{0}[{1}='{2}']",
                                                  descendant, path , search);

            return _root.SelectSingleNode(searchPath);
        }

        /// <summary>
        /// Liefert einen Xpfad.
        /// </summary>
        /// <param name="descendant">Element.</param>
        /// <param name="path">Attribut.</param>
        /// <param name="search">Suchstring.</param>
        /// <returns>Knoten.</returns>
        public XmlSection SelectSection(string descendant, string path, string search)
        {
            XmlNode xNode = Select(descendant, path, search);
            if (xNode == null)
                return null;

            return new XmlSection(xNode);
        }

        /// <summary>
        /// Anhängen eines Attribute.
        /// </summary>
        /// <param name="name">Attribut-Name.</param>
        /// <param name="value">Attribut-Wert.</param>
        public XmlAttribute AppendAttribute(string name, object value)
        {
            // Value is stored via ToString; XmlAttributeCollection.Append replaces an attribute of
            // the same name already on the node.
            XmlDocument document = _root.OwnerDocument == null ? (XmlDocument)_root : _root.OwnerDocument;
            XmlAttribute attribute = document.CreateAttribute(name);
            attribute.Value = value.ToString();
            return _root.Attributes.Append(attribute);
        }

        /// <summary>
        /// Lesen eines Attribute.
        /// </summary>
        /// <param name="name">Attributname.</param>
        public string Attribute(string name)
        {
            XmlNode attribute = _root.Attributes.GetNamedItem(name);
            if (attribute == null)
                return null;

            return attribute.Value;
        }

        public string Attribute(string name, string preset)
        {
            XmlNode attribute = _root.Attributes.GetNamedItem(name);
            if (attribute == null)
                return preset;

            return attribute.Value;
        }


        /// <summary>
        /// Anhängen eines Kind-Knotens.
        /// </summary>
        /// <param name="name">Knoten-Name.</param>
        public XmlSection AppendChildSection(string name)
        {
            // The cast to object picks the overload that skips the text node, so an empty element
            // is appended.
            return new XmlSection(AppendChild(name, (object)null));
        }

        /// <summary>
        /// Lösche Inhalt.
        /// </summary>
        public void RemoveAll()
        {
            // For an element this removes attributes as well as children.
            _root.RemoveAll();
        }

        /// <summary>
        /// Anhängen eines fontabhänkigen Kind-Knotens.
        /// </summary>
        /// <param name="name">Knoten-Name.</param>
        /// <param name="font">Font.</param>
        public XmlNode AppendChild(string name, Font font)
        {
            // A font becomes an element with Name, Size and Style attributes, Style holding the
            // FontStyle flags as an int, so Bold and Italic together give 3.
            XmlSection newSection = AppendChildSection(name);
            
            // Neue Strucktur für Definition des Fonts anlegen.
            newSection.AppendAttribute(NAME, font.Name);
            
            // Size und Style auf 1.0 Strucktur angepasst. Das Speichern und Laden
            // des Formates wird ausschliesslich in dieser Funktionalität gehandhabt.
            // Umbenennung auf 'Size' von 'Height' nicht erforderlich eine Abwärstkompatiblität ist nicht
            // gewährleistet.
            newSection.AppendAttribute(SIZE, font.Size);
            // Size is written with the current culture's float formatting and ChildFont parses it
            // with double.Parse under the current culture, so both must run with the same culture.
            newSection.AssureAttribute( STYLE, (int)font.Style );

            return newSection._root;
        }

        /// <summary>
        /// Anhängen eines Datum-Knotens.
        /// </summary>
        /// <param name="name">Knoten-Name.</param>
        /// <param name="dateTime">DateTime-Format der .NET Framework.</param>
        public XmlNode AppendChild(string name, DateTime dateTime)
        {
            // ChildDateTime parses with the same Facilities.DateTimeFormat pattern.
            return AppendChild(name, dateTime.ToString(Facilities.DateTimeFormat));
        }

        /// <summary>
        /// Anhängen eines Rechteck-Knotens.
        /// </summary>
        /// <param name="name">Knoten-Name.</param>
        /// <param name="rectangle">Ein Rechteck.</param>
        public XmlNode AppendChild(string name, Rectangle rectangle)
        {
            // A rectangle at 10,20 of size 300 by 200 gives four children, Left 10, Top 20, Width
            // 300 and Height 200.
            XmlSection newSection = AppendChildSection(name);

            newSection.AppendChild(LEFT, rectangle.Left);
            newSection.AppendChild(TOP, rectangle.Top);
            newSection.AppendChild(WIDTH, rectangle.Width);
            newSection.AppendChild(HEIGHT, rectangle.Height);

            return newSection._root;
        }

        /// <summary>
        /// Anhängen eines Bitmap-Knotens.
        /// </summary>
        /// <param name="name">Knoten-Name.</param>
        /// <param name="bitmap">Eine Bitmap.</param>
        public XmlNode AppendChild(string name, Bitmap bitmap )
        {
            // The bitmap is encoded as PNG into memory and then to base64; if encoding throws,
            // null is returned and no element is appended.
            string strImage = null;
            MemoryStream stream = new MemoryStream();
           
            // Mit dem Bitmap in einer Speicherpuffer schreiben.
            try
            {
                stream.Seek(0, SeekOrigin.Begin);
                bitmap.Save(stream, ImageFormat.Png);

                Byte[] bytes = stream.ToArray();

                strImage = System.Convert.ToBase64String(bytes);
                stream.Close();
            }
            catch (Exception )
            {
                return null;
            }

            XmlSection imgSection = AppendChildSection(name);

            // The Format attribute holds the text of ImageFormat.Png; ChildBitmap does not read
            // it.
            imgSection.AppendAttribute("Format", ImageFormat.Png);

            // 100er Blöcke zum verteilen auf die einzelnen Zeilen
            for (int i = 0; i < strImage.Length; i += ROWCOUNT)
            {
                // Length is capped at the end of the string: 250 characters give rows 0 to 99, 100
                // to 199 and 200 to 249, the last one 50 long. An empty string gives no rows.
                int length = Math.Min(strImage.Length, i + ROWCOUNT) - i;

                imgSection.AppendChild("Row", strImage.Substring(i, length));
            }

            return imgSection._root;
        }

        /// <summary>
        /// Anhängen eines Knotens.
        /// </summary>
        /// <param name="name">Knoten-Name.</param>
        /// <param name="value">Knoten-Wert.</param>
        public XmlNode AppendChild(string name, object value)
        {
            // The element is always appended; it gets a text node only when value is not null.
            XmlNode xNode = (_root.OwnerDocument == null ? (XmlDocument)_root : _root.OwnerDocument).CreateElement(name);

            if (value != null)
            {
                XmlDocument document = _root.OwnerDocument == null ? (XmlDocument)_root : _root.OwnerDocument;

                XmlText xText = document.CreateTextNode(value.ToString());
                xNode.AppendChild(xText);
            }

            return _root.AppendChild(xNode);
        }

        public XmlNode AppendChild(string name, Color color)
        {
            // Named colors store their name, such as Red; others store '#' followed by Name, the
            // eight hex digits of ARGB, which ChildColor parses back.
            if (!color.IsNamedColor)
                return AppendChild(name, '#' + color.Name);
            else
                return AppendChild(name, color.Name);
        }

        public XmlNode AppendChild(string name, double value)
        {
            // The pattern keeps one or two decimals: 3.14159 gives 3.14 and 2 gives 2.0, with the
            // separator of Facilities.PointFormatter.
            return AppendChild(name, value.ToString("#0.0#", Facilities.PointFormatter));
        }

        public XmlNode AppendChild(string name, float value)
        {
            // Uses the current culture, which may write a comma; ChildFloat turns commas into dots
            // before parsing.
            return AppendChild(name, value.ToString());
        }

        public XmlNode AppendChild(string name, int value)
        {
            return AppendChild(name, value.ToString());
        }

        /// <summary>
        /// Returns the Value of the first child node, which is its text for a text node; null when
        /// the element is missing, empty, or starts with an element child.
        /// </summary>
        public string ChildString(string childName)
        {
            XmlNode xNode = this._root.SelectSingleNode(childName);
            if (xNode != null && xNode.FirstChild != null)
                return xNode.FirstChild.Value;
            else
                return null;
        }

        public double ChildDouble(string childName, double preset)
        {
            string childValue = ChildString(childName);
            if (childValue != null)
            {
                // A comma after the first character becomes a dot so 1,5 parses as 1.5 with
                // PointFormatter; a leading comma is left as it is.
                if (childValue.IndexOf(',') > 0)
                    childValue = childValue.Replace(',', '.');

                return double.Parse(childValue, Facilities.PointFormatter);
            }

            return preset;
        }

        public float ChildFloat(string childName, float preset)
        {
            string childValue = ChildString(childName);
            if (childValue != null)
            {
                if (childValue.IndexOf(',') > 0)
                    childValue = childValue.Replace(',', '.');

                return float.Parse(childValue, Facilities.PointFormatter);
            }

            return preset;
        }

        /// <summary>
        /// preset comes back in every case where ChildString(childName) would give null.
        /// </summary>
        public string ChildString(string childName, string preset)
        {
            XmlNode xNode = this._root.SelectSingleNode(childName);
            string value = null;
            if (xNode != null && xNode.FirstChild != null)
                value = xNode.FirstChild.Value;

            if (value != null)
                return value;
            else
                return preset;
        }

        /// <summary>
        /// Black is the default when the element is missing. Text starting with '#' is read as four
        /// hex pairs in A, R, G, B order: #ff102030 gives alpha 255, red 16, green 32 and blue 48.
        /// Any other text goes to Color.FromName.
        /// </summary>
        public Color ChildColor(string childName)
        {
            XmlNode xNode = this._root.SelectSingleNode(childName);
            Color color = Color.Black;
            if (xNode != null)
            {
                string value;
                value = xNode.FirstChild.Value;

                if (value != null)
                {
                    if (value[0] == '#')
                    {
                        color = Color.FromArgb(
                            int.Parse(value.Substring(1, 2), System.Globalization.NumberStyles.HexNumber),
                            int.Parse(value.Substring(3, 2), System.Globalization.NumberStyles.HexNumber),
                            int.Parse(value.Substring(5, 2), System.Globalization.NumberStyles.HexNumber),
                            int.Parse(value.Substring(7, 2), System.Globalization.NumberStyles.HexNumber));
                    }
                    else
                        color = Color.FromName(value);
                }
            }

            return color;
        }

        /// <summary>
        /// preset is used only when the element is missing; present text goes through int.Parse,
        /// which throws on non-numeric text.
        /// </summary>
        public int ChildInt(string childName, int preset)
        {
            XmlNode xNode = this._root.SelectSingleNode(childName);
            if (xNode == null)
                return preset;

            return int.Parse(xNode.FirstChild.Value);
        }

        /// <summary>
        /// Liefert die einem Font entsprechenden Kind-Knoten.
        /// </summary>
        /// <param name="childName">Knoten-Name.</param>
        public Font ChildFont(string childName)
        {
            // Name and Size are always read from attributes. With a Style attribute its int is
            // cast to FontStyle; without one the Bold and Italic attributes are parsed as booleans
            // and combined. The size is taken in points, and null comes back when the element is
            // missing.
            XmlNode xNode = this._root.SelectSingleNode(childName);
            if (xNode != null)
            {
                  
                FontStyle style;

                // Name lesen.
                string name = xNode.Attributes.GetNamedItem(NAME).Value;
                
                // Font-Grösse lesen.
                // Unterstützung der Neuen Struktur Size statt Height.
                double size = double.Parse( xNode.Attributes.GetNamedItem( SIZE ).Value ); 

                if( xNode.Attributes.GetNamedItem( STYLE ) == null )
                {
                    // Unterstützung der Alten Struktur in der Stil als einzelne Attribute ( Bold, Italic )
                    // gesichert sind.
                    bool bold = bool.Parse(xNode.Attributes.GetNamedItem(BOLD).Value);
                    bool italic = bool.Parse(xNode.Attributes.GetNamedItem(ITALIC).Value);

                    style = FontStyle.Regular;
                    if (bold)
                        style = style | FontStyle.Bold;

                    if (italic)
                        style = style | FontStyle.Italic;
                }
                else
                    style = (FontStyle)int.Parse(xNode.Attributes.GetNamedItem(STYLE).Value);

                return new Font(name, (float)size, style, GraphicsUnit.Point, 0);
            }
            return null;
        }

        /// <summary>
        /// Lesen eines Bitmap-Knotens.
        /// </summary>
        /// <param name="childName">Knoten-Name.</param>
        public Bitmap ChildBitmap(string childName)
        {
            Bitmap bitmap = null;
            XmlNode xNode = this._root.SelectSingleNode(childName);
            if(xNode!=null)
            {
                // Bitmap Daten aus Layout-Datei lesen.
                StringBuilder strImage = new StringBuilder();
                // All child texts are joined in document order, so the Row elements must stay in
                // the order they were written.
                for (int c = 0; c < xNode.ChildNodes.Count; c++)
                    strImage.Append(xNode.ChildNodes.Item(c).InnerText);

                byte[] bytes = Convert.FromBase64String(strImage.ToString());
                MemoryStream stream = new MemoryStream(bytes);

                Image img = Image.FromStream(stream, true);

                // Bitmap erstellen.
                bitmap = new Bitmap(img, img.Size);

                // The image is copied into a new Bitmap before the stream is closed because an
                // image loaded by Image.FromStream needs its stream for as long as it lives.
                stream.Close();
            }

            return bitmap;
        }

        /// <summary>
        /// Lesen eines Rechteck-Knotens.
        /// </summary>
        /// <param name="childName">Knoten-Name.</param>
        public bool ChildRectangle(string childName, ref Rectangle bounds)
        {

            // The first four child nodes are read by position as X, Y, Width and Height; when the
            // element is missing, bounds stays unchanged and false comes back.
            XmlNode xNode = this._root.SelectSingleNode(childName);
            if (xNode != null)
            {
                bounds.X = int.Parse(xNode.ChildNodes.Item(0).InnerText);
                bounds.Y = int.Parse(xNode.ChildNodes.Item(1).InnerText);
                bounds.Width = int.Parse(xNode.ChildNodes.Item(2).InnerText);
                bounds.Height = int.Parse(xNode.ChildNodes.Item(3).InnerText);

                return true;
            }

            return false;
        }

        /// <summary>
        /// Liefert den Wert eines entsprechenden Datum-Knoten.
        /// </summary>
        /// <param name="childName">Knoten-Name.</param>
        public DateTime ChildDateTime(string childName)
        {
            // Heutiges Datum vorbesetzen.
            DateTime dateTime = DateTime.Now;

            XmlNode xNode = this._root.SelectSingleNode(childName);
            if (xNode != null)
            {
                try
                {
                    // With a null provider the current culture is used; text that does not match
                    // the format leaves the preset current time.
                    dateTime = DateTime.ParseExact(xNode.FirstChild.Value,
                        Facilities.DateTimeFormat, null);
                }
                catch (FormatException )
                {
                    // Kann DateTime nicht geparst werden, so wird für diesen Fall nichts getan
                    // das Datum bleibt unverändert auf den eingetragenen Wert.
                }

            }

            return dateTime;
        }


        /// <summary>
        /// Liefert den dieser Section zugrunde liegenden Knoten.
        /// </summary>
        public XmlNode XmlNode
        {
            get
            {
                return _root;
            }
            // Setting this switches which node every later call of this wrapper works on.
            set
            {
                _root = value;
            }
        }

        /// <summary>
        /// Rename ein bestimmtes Element in dem angegebenen oder einen neuen Namen.
        /// </summary>
        public static XmlElement RenameElement(XmlElement e, string newName)
        {
            // create a new element with the new
            XmlDocument doc = e.OwnerDocument;

            // The new element is created in the same document, and each move below takes the node
            // away from e, which is why both loops end.
            XmlElement newElement = doc.CreateElement(newName);

            // move all the child nodes
            while (e.HasChildNodes)
                newElement.AppendChild(e.FirstChild);

            // move the attributes
            XmlAttributeCollection oldAttributes = e.Attributes;

            while (oldAttributes.Count > 0)
                newElement.Attributes.Append(oldAttributes[0]);

            // The renamed element takes e's place among its parent's children, and the new element
            // is returned.
            XmlNode parent = e.ParentNode;
            parent.ReplaceChild(newElement, e);

            return newElement;
        }
    }

}
