/*
 * Reads the same program and group definitions from an XML file. The document is loaded by the
 * first FirstProgram or FirstGroup call and then reused. Each First method selects all Program or
 * Group elements at any depth, and the Next methods walk that node list by index, returning null
 * past its end. Display names come from a Name child: the element named after the language's
 * culture overrides the Default element. Program entries may also list referenced program and data
 * keys, which ReadKeys turns into integer arrays.
 */
namespace Zennelia.Common.Helper
{
    using System;
    using System.Drawing;
    using System.Xml;
    using System.Globalization;
    using System.Windows.Forms;
    using Zennelia.Common;


    /// <summary>
    /// Klasse zum Auslesen der XML Datei
    /// </summary>
    internal class FLKeysXML : FLKeysReader
    {
        // externen Programm-Keys
        private const string KEY_PRG_External = "External";
        private const string KEY_PRG_Key = "Key";
        private const string KEY_PRG_Parameter = "Parameter";
        private const string KEY_PRG_Name = "Name";
        private const string KEY_PRG_FileName = "FileName";
        private const string KEY_PRG_ShortName = "ShortName";
        private const string KEY_PRG_DataName = "DataName";
        private const string KEY_PRG_Group = "GroupId";
        private const string KEY_PRG_Version = "Version";
        private const string KEY_PRG_Silent = "Silent";
        private const string KEY_PRG_Icon = "Icon";
        private const string KEY_PRG_RefProg = "RefProgram";
        private const string KEY_PRG_RefData = "RefData";

        /// <summary>
        /// The node lists stay null until the matching First method runs; a Next call made earlier
        /// finds the cursor at -1 and returns null without touching them.
        /// </summary>
        private XmlDocument _xmlDocument;
        private XmlNodeList _groupNodes;
        private XmlNodeList _programNodes;

        private string _cultureName;


        public FLKeysXML(string fileName, int languageID)
            : base(fileName, languageID)
        {
            _xmlDocument = null;
            _groupNodes = null;
            _programNodes = null;

            // GetCultureInfo turns the numeric ID into a culture name such as de-DE, which is
            // later used as an element name; an unknown ID throws CultureNotFoundException.
            CultureInfo cultureInfo = CultureInfo.GetCultureInfo(languageID);
            _cultureName = cultureInfo.Name;
        }


        private void OpenDocument()
        {
            if (_xmlDocument == null)
            {
                _xmlDocument = new XmlDocument();
                // With no resolver, external resources referenced by the file are not fetched
                // while loading; a missing or malformed file makes Load throw.
                _xmlDocument.XmlResolver = null;
                _xmlDocument.Load(_fileName);
            }
        }

        public override FLProgram FirstProgram()
        {
            OpenDocument();
            // Re-selected on every FirstProgram, so restarting the enumeration begins again at the
            // first Program element in document order.
            _programNodes = _xmlDocument.SelectNodes("descendant::Program");
            return base.FirstProgram();
        }

        public override FLProgram NextProgram()
        {
            FLProgram fLprogram = null;

            if ((_prgIndex >= 0) && (_prgIndex < _programNodes.Count))
            {
                // Post-increment: the cursor indexes the node read now, so after FirstProgram the
                // first call reads node 0.
                XmlSection sect = new XmlSection(_programNodes[_prgIndex++]);

                // Convert.ToBoolean accepts "True" or "False" in any letter case and throws
                // FormatException on other text.
                bool bExternal = Convert.ToBoolean(sect.Attribute(KEY_PRG_External, "False"));
                bool bSilent = Convert.ToBoolean(sect.Attribute(KEY_PRG_Silent, "False"));

                XmlSection names = sect.ChildSection(KEY_PRG_Name);
                // The Default child gives the base name, "###" if absent, and a child named after
                // the culture, e.g. <de-DE>, replaces it when present.
                string programName = names.ChildString("Default", "###");
                programName = names.ChildString(_cultureName, programName);

                string shortName = sect.ChildString(KEY_PRG_ShortName, "");
                string file = sect.ChildString(KEY_PRG_FileName, "");
                string data = sect.ChildString(KEY_PRG_DataName, "");
                // Unlike the INI reader, a key of -1 or less still yields a program here.
                int key = Convert.ToInt32(sect.ChildString(KEY_PRG_Key, "-1"));
                string param = sect.ChildString(KEY_PRG_Parameter, "");
                // Defaults differ from the INI reader: group "1", icon FLNeu.ico and version
                // "0/0".
                string group = sect.ChildString(KEY_PRG_Group, "1");
                string icon = sect.ChildString(KEY_PRG_Icon, "FLNeu.ico");
                string version = sect.ChildString(KEY_PRG_Version, "0/0");

                // DataName fills the argument that the INI reader fills from the Prg path.
                fLprogram = new FLProgram(key, shortName, programName, data, file, icon, param, version, group, bSilent);
                if (bExternal)
                    fLprogram._zennelia = false;

                // ReadKeys gives null when ChildSection returns null, in which case RefProgs or
                // RefData is null.
                XmlSection progSection = sect.ChildSection(KEY_PRG_RefProg);
                fLprogram.RefProgs = ReadKeys(progSection);

                XmlSection dataSection = sect.ChildSection(KEY_PRG_RefData);
                fLprogram.RefData = ReadKeys(dataSection);
            }

            return fLprogram;
        }


        protected int[] ReadKeys(XmlSection keySection)
        {
            int[] keys = null;

            if (keySection != null)
            {
                // Each child's inner text becomes one integer in order, so
                // <RefData><Key>3</Key><Key>7</Key></RefData> gives {3, 7}, and a section without
                // children gives an empty array.
                XmlNodeList list = keySection.XmlNode.ChildNodes;
                keys = new int[list.Count];

                for (int i = 0; i < list.Count; i++)
                {
                    XmlNode node = list[i];
                    keys[i] = Convert.ToInt32(node.InnerText);
                }
            }

            return keys;
        }


        public override PrgGroup FirstGroup(ImageList imageList)
        {
            OpenDocument();
            _groupNodes = _xmlDocument.SelectNodes("descendant::Group");
            return base.FirstGroup(imageList);
        }


        public override PrgGroup NextGroup()
        {
            PrgGroup group = null;

            if ((_grpIndex >= 0) && (_grpIndex < _groupNodes.Count))
            {
                XmlSection sect = new XmlSection(_groupNodes[_grpIndex++]);
                XmlSection names = sect.ChildSection(KEY_PRG_Name);

                // The name falls back to "Allgemein" when no Default child exists.
                string name = names.ChildString("Default", "Allgemein");
                name = names.ChildString(_cultureName, name);

                // Ident is the group key and also names the image in the list, whereas the INI
                // reader keys images by the icon file name.
                string key = sect.ChildString("Ident", "0");
                string icon = sect.ChildString(KEY_PRG_Icon, "Zennelia.ico");

                // The Service attribute sets _isService directly, whereas the INI reader inverts
                // HasData.
                bool bIsService = Convert.ToBoolean(sect.Attribute("Service", "False"));

                Image image = ProgramList.LoadIcon(icon, key, _grpImages);

                group = new PrgGroup(key, name, image, false);
                group._iconID = _grpImages.Images.IndexOfKey(key);
                group._isService = bIsService;
                group._locked = true;
                group._zennelia = true;
            }

            return group;
        }
    };
}
