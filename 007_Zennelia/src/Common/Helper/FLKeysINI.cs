/*
 * Reads program and group definitions one entry at a time and turns each into an FLProgram or
 * PrgGroup. FLKeysReader holds the file name, language ID and two cursors. Its FirstProgram and
 * FirstGroup reset a cursor to 0 and hand over to the abstract NextProgram and NextGroup, which
 * each reader implements. FLKeysINI reads numbered INI sections PRG1, PRG2, … and GRP1, GRP2, …
 * and returns null for a section without a valid key. FirstGroup must receive the ImageList,
 * because NextGroup loads icons into it and reads image indexes from it.
 */
namespace Zennelia.Common.Helper
{
	using System;
	using System.Drawing;
	using System.Windows.Forms;

    internal abstract class FLKeysReader
    {
        protected string _fileName;
        protected int _languageID;
        protected int _prgIndex;
        protected int _grpIndex;
        /// <summary>
        /// Set only by FirstGroup; both readers' NextGroup use it, so it is null until FirstGroup
        /// has run.
        /// </summary>
        protected ImageList _grpImages;

        public FLKeysReader(string fileName, int languageID)
        {
            // The cursors start at -1: FLKeysXML's Next methods return null for that value, while
            // FLKeysINI's would read section PRG0 or GRP0.
            _prgIndex = -1;
            _grpIndex = -1;
            this._fileName = fileName;
            this._languageID = languageID;
            _grpImages = null;
        }

        public virtual FLProgram FirstProgram()
        {
            // FLKeysINI pre-increments this 0, so its first section is PRG1, while FLKeysXML reads
            // node 0 and then post-increments.
            _prgIndex = 0;
            return NextProgram();
        }

        public virtual PrgGroup FirstGroup(ImageList imageList)
        {
            _grpImages = imageList;
            _grpIndex = 0;
            return NextGroup();
        }

        public abstract FLProgram NextProgram();
        public abstract PrgGroup NextGroup();
    };

    /// <summary>
    /// Klasse überführt den Inhalt der FL-Schlüssel in das Zennelia Format
    /// </summary>
    /// /// <remarks>
    /// Attribute := TYP(Datenelement)
    ///  
    /// Weitere Parameter:
    ///     External = 1  Programm soll nicht auf eine Fehlerlose installation überprüft werden
    ///     Icon     = "Dateiname.Ico" (mit extension)
    ///     
    /// </remarks>
    internal class FLKeysINI : FLKeysReader
	{
        //externen Programm-Keys
        private const string KEY_PRG_Key = "DBKey";                 // int
        private const string KEY_PRG_Prg = "Prg";                   // string
        private const string KEY_PRG_Name = "Name";                 // string
        private const string KEY_PRG_ExeName = "ExeName";           // string
        private const string KEY_PRG_ShortName = "TitelShort";      // string
        private const string KEY_PRG_ExePar = "ExePar";             // string
        private const string KEY_PRG_Gruppe = "Gruppe";             // int
        private const string KEY_PRG_Version = "Version";           // string
        private const string KEY_PRG_Silent = "Silent";             // int (bool)
        private const string KEY_PRG_IconFile = "Icon";             // string

        //externen Programm-Keys
        private const string KEY_PRG_External = "External";

        // Service-Keys
        private const string KEY_GRP_Name = "Name";                 // string
        /// <summary>
        /// Read as a string and compared with the exact text "True", so any other value, including
        /// "true", marks the group as a service.
        /// </summary>
        private const string KEY_GRP_HasData = "HasData";           // string (bool)
        private const string KEY_GRP_Icon = "icon";                 // string
        private const string KEY_GRP_Gruppe = "Gruppe";             // int

        IniFile _keysINI;

        public FLKeysINI(string fileName, int languageID)
            : base(fileName, languageID)
        {
            _keysINI = new IniFile(fileName);
        }

        public override FLProgram NextProgram()
        {
            FLProgram fLprogram = null;

            // Pre-increment: after FirstProgram sets the cursor to 0, the sections read are PRG1,
            // PRG2 and so on.
            string section = string.Format("PRG{0}", ++_prgIndex);
            // A missing DBKey reads as -1, and any key of 0 or less makes this call return null
            // for the section.
            int prgKey = _keysINI.ReadValue<int>(section, KEY_PRG_Key, -1);

            // Localized key, e.g. Name_1031 for language ID 1031; it is tried first, and the plain
            // Name key is the fallback when it is empty or missing.
            string programName = string.Format("{0}_{1}", KEY_PRG_Name, this._languageID);

            if (prgKey > 0)
            {
                string prgName = _keysINI.ReadValue(section, programName, "");
                if (string.IsNullOrEmpty(prgName))
                    prgName = _keysINI.ReadValue<string>(section, KEY_PRG_Name, prgName);

                // Neue Angaben
                string path = _keysINI.ReadValue<string>(section, KEY_PRG_Prg, "");
                string file = _keysINI.ReadValue<string>(section, KEY_PRG_ExeName, "");
                string shortName = _keysINI.ReadValue<string>(section, KEY_PRG_ShortName, "");
                // The icon defaults to the Prg path plus ".ico", e.g. Prg = Calc gives Calc.ico.
                string icon = _keysINI.ReadValue<string>(section, KEY_PRG_IconFile, path + ".ico");
                string param = _keysINI.ReadValue<string>(section, KEY_PRG_ExePar, "");
                // External and Silent are parsed with Convert.ToInt32, so only the number 1 sets
                // them, and non-numeric text throws FormatException.
                bool bExternal = Convert.ToInt32(_keysINI.ReadValue<string>(section, KEY_PRG_External, "0")) == 1;
                bool bSilent = Convert.ToInt32(_keysINI.ReadValue<string>(section, KEY_PRG_Silent, "0")) == 1;
                int groupNo = _keysINI.ReadValue<int>(section, KEY_PRG_Gruppe, 0);
                string version = _keysINI.ReadValue<string>(section, KEY_PRG_Version, "");

                // The group number is passed as its decimal string, and the Prg path fills the
                // argument that the XML reader fills from DataName.
                fLprogram = new FLProgram(prgKey, shortName, prgName, path, file, icon, param, version, groupNo.ToString(), bSilent);
                if (bExternal)
                    fLprogram._zennelia = false;
            }

            return fLprogram;
        }

        public override PrgGroup NextGroup()
        {
            PrgGroup group = null;

            // Groups follow the same pre-increment scheme, reading GRP1, GRP2 and so on.
            string section = string.Format("GRP{0}", ++_grpIndex);

            // The group number comes from the key Gruppe, and 0 is accepted here, whereas program
            // keys must be positive.
            int grpKey = _keysINI.ReadValue<int>(section, KEY_PRG_Gruppe, -1);
            if (grpKey >= 0)
            {
                string key = grpKey.ToString();
                string name = _keysINI.ReadValue<string>(section, KEY_GRP_Name, "");

                string mname = string.Format("{0}_{1}", KEY_GRP_Name, _languageID);
                // The localized Name_<languageID> replaces the plain Name only when present, with
                // the plain name as its default.
                name = _keysINI.ReadValue<string>(section, mname, name);

                string iconfile = _keysINI.ReadValue<string>(section, KEY_GRP_Icon, "Zennelia.ico");
                // The image key is the file name up to its first dot, e.g. "Zennelia.ico" gives
                // "Zennelia"; a name without a dot is used whole.
                string iconname = iconfile.Split('.')[0];

                // hier ist kein Endung
                Image image = ProgramList.LoadIcon(iconfile, iconname, _grpImages);

                group = new PrgGroup(key, name, image, true);
                // The index is looked up by that key after LoadIcon, and IndexOfKey gives -1 if
                // the list holds no image under it.
                group._iconID = _grpImages.Images.IndexOfKey(iconname);

                //--------------- Erweiterung
                string data = _keysINI.ReadValue<string>(section, KEY_GRP_HasData, "True");
                // HasData defaults to "True", so a group is a service only when the entry is
                // present with other text.
                group._isService = (data == "True") ? false : true;
                // INI groups are always locked and marked as Zennelia groups, and are built with
                // true as the last constructor argument where the XML reader passes false.
                group._locked = true;
                group._zennelia = true;
            }

            return group;
        }
	};
}
