using System.IO;
using System.Xml;

namespace Zennelia.Common
{
    /// <summary>
    /// An XML file with one root element (Root), read when asked to and written by Save.
    /// </summary>
    public class XmlFile
    {
        private readonly string _path;
        private readonly XmlDocument _document;

        public XmlFile(string path, string rootName, bool load)
        {
            _path = path;
            _document = new XmlDocument();
            _document.XmlResolver = null;
            if (load && File.Exists(path))
                _document.Load(path);
            Root = new XmlSection(_document).AssureChild(rootName);
        }

        public XmlSection Root { get; private set; }

        public void Save()
        {
            _document.Save(_path);
        }
    }
}
