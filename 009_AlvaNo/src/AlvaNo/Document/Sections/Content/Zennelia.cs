/*
 * A document content element that renders a referenced XML node through the section's Position
 * render builder and carries a session string. Save and Load add only the session to what the base
 * class persists. The XML node is set through the second constructor or XmlReferenz.
 */
using System.Xml;
using Zennelia;
using Zennelia.Common;
using AlvaNo.Document.Sections.Render;


namespace AlvaNo.Document.Sections.Content
{
	public class Zennelia : Base
	{
		private const string STATIK         = "Statik";
		private const string SESSION        = "Session";
        private string _session;
		protected System.Xml.XmlNode _xmlReference;

		public Zennelia(Section section) : base(section)
		{
			_session = null;
		}
		public Zennelia(Position position, System.Xml.XmlNode node, string id, string session) : base(position, id)
		{
			_xmlReference	= node;
			_session		= session;
		}

        public override global::Zennelia.Common.XmlSection Save(XmlSection root)
        {
            XmlSection  section = base.Save(root);
            // The session is stored as a child named Session next to the base data.
            section.AppendChild(SESSION, _session);
            return section;
        }
        public override void Load(XmlSection contentSection)
        {
            base.Load (contentSection);
            _session    = contentSection.ChildString(SESSION);
        }

        public override int Render()
        {
            // The section's builder must be a Render.Position. Any other builder throws
            // InvalidCastException here.
            Render.Position builder = (Render.Position)_section.Builder;
            //
            // Position als Text
            //
            if ((Format & FormFeed) != 0)
            {
                builder.RenderNewPage();
            }
            else
            {
                // Without the FormFeed bit, the low four bits of Format give the number of empty
                // lines rendered before the content, from 0 to 15. Low bits of 3 render three
                // empty lines.
                int     lines   = ((int)(Format & 15));
                for (int i = 0; i < lines; i++)
                    builder.RenderEmptyLine();
            }
            int         height  = builder.RenderContent(_xmlReference);
            // After rendering, the page position is taken from the print document's content start,
            // and the rendered height is returned.
            _pagePosition       = builder.PrintDocument.ContentStart;
            return height;
        }

        /// <summary>
        /// Die Session ID dieses Inhalts.
        /// </summary>
        public string Session
        {
            get
            {
                return _session;
            }
            set
            {
                _session = value;
            }
        }
        /// <summary>
        /// Referenz auf das unterliegende Xml-Objekt.
        /// </summary>
        public System.Xml.XmlNode XmlReferenz
        {
            get
            {
                return _xmlReference;
            }
            set
            {
                _xmlReference   = value;
            }
        }
    }
}
