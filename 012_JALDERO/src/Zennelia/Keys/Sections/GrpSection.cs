/*
 * Holds one group or module entry: its ID, name, group number, icon name, data flag and translated
 * titles. The Set overloads fill these fields, either directly or from another entry. Read and
 * Write map an entry to the INI section "GRP" plus its index, and Read reports false when that
 * section has no usable group number.
 */
using System;
using System.Collections.Generic;

namespace Zennelia.Keys.Sections
{
    /// <summary>
    ///	bzw. eine Sektion für Programmgruppen (Statik) oder Module (EvneVel)
    /// </summary>
    public class GrpSection
    {
        #region Fields
        private int _Id;
        private const string KEY_ID = "ID";
        private string _name;
        private const string KEY_Name = "Name";
        private int _grpId;
        private const string KEY_Icon = "icon";
        private string _icon;
        private const string KEY_Data = "HasData";
        private bool _hasData;
        private const string KEY_GrpId = "Gruppe";
        private SortedList<int, string> _Titles;
        #endregion

        #region Konstruktor
        /// <summary>
        /// Set runs before _Titles is created. It is safe because this Set overload never touches
        /// the titles list. The defaults give group 1 with the icon "GRP1.ico".
        /// </summary>
        public GrpSection()
        {
            Set(0, "Allgemein", 1, true);
            _Titles = new SortedList<int, string>(10);
        }
        #endregion

        #region KlassenEigenschaften
        internal int Id { get { return _Id; } set { _Id = value; } }
        internal string Name { get { return _name; } set { _name = value; } }
        internal int GrpId { get { return _grpId; } set { _grpId = value; } }
        internal string Icon { get { return _icon; } set { _icon = value; } }
        internal bool HasData { get { return _hasData; } set { _hasData = value; } }
        internal SortedList<int, string> Titles { get { return _Titles; } set { _Titles = value; } }
        #endregion String 

        #region Methoden
        /// <summary>
        /// setzt die Grunddaten
        /// </summary>
        public void Set(int ID, string name, int grpId, bool hasData)
        {
            // The icon name is derived from the group number, so grpId 7 gives "GRP7.ico".
            Set(ID, name, grpId, String.Format("GRP{0}.ico", grpId), hasData);
        }
        /// <summary>
        /// setzt die Grunddaten
        /// </summary>
        public void Set(int ID, string name, int grpId, string icon, bool hasData)
        {
            Id = ID;
            Name = name;
            GrpId = grpId;
            Icon = icon;
            HasData = hasData;
        }
        /// <summary>
        /// setzt die übersetzten Titel
        /// </summary>
        public void Set(SortedList<int, string> titels)
        {
            // The list is cleared first and then copied pair by pair, so the entry ends up with
            // exactly the source's titles in its own list, not a reference to the caller's. A null
            // argument fails in the foreach.
            _Titles.Clear();
            foreach (KeyValuePair<int, string> t in titels)
            {
                _Titles.Add(t.Key, t.Value);
            }
        }
        /// <summary>
        /// Total von einer Quell-Section kopieren
        /// </summary>
        public void Set(GrpSection from)
        {
            // Copies the five base values through the five-argument Set.
            Set(from.Id, from.Name, from.GrpId, from.Icon, from.HasData);
        }
        #endregion

        #region Serialisieren
        internal bool Read(Zennelia.Common.IniFile iniFile, int i)
        {
            bool bret = true;
            // The index picks the section, so i = 3 reads the section "GRP3".
            String sect = String.Format("GRP{0}", i);
            // The group number is read first, passing -1 as the fallback. If it comes back as -1,
            // the other keys are skipped, the remaining fields keep their earlier values, and the
            // method returns false.
            GrpId = iniFile.ReadValue(sect, KEY_GrpId, -1);
            if (_grpId > -1)
            {
                Id = iniFile.ReadValue(sect, KEY_ID, -1);
                Name = iniFile.ReadValue(sect, KEY_Name, "Allgemein");
                // The fallback icon is the section name itself, such as "GRP3", without the ".ico"
                // that Set adds.
                Icon = iniFile.ReadValue(sect, KEY_Icon, sect);
                // Convert.ToBoolean accepts "True" and "False" without regard to case, matching
                // what Write stores. Any other text in the file throws a FormatException.
                HasData = Convert.ToBoolean(iniFile.ReadValue(sect, KEY_Data, true.ToString()));
            }
            else
            {
                bret = false;
            }
            return bret;
        }

        internal void Write(Zennelia.Common.IniFile iniFile, int i)
        {
            String sect = String.Format("GRP{0}", i);
            iniFile.WriteValue(sect, KEY_Name, Name);
            if (_Titles.Count > 0)
            {
                foreach (KeyValuePair<int, string> n in _Titles)
                {
                    // Each title gets its own key made of "Name_" plus its numeric key, so a title
                    // under key 5 is written as Name_5 next to the plain Name.
                    iniFile.WriteValue(sect, KEY_Name + "_" + n.Key.ToString(), n.Value);
                }
            }
            iniFile.WriteValue(sect, KEY_ID, Id);
            iniFile.WriteValue(sect, KEY_GrpId, GrpId);
            iniFile.WriteValue(sect, KEY_Icon, Icon);
            // bool.ToString writes "True" or "False", which Read turns back into the flag with
            // Convert.ToBoolean.
            iniFile.WriteValue(sect, KEY_Data, HasData.ToString());
        }
        #endregion
    }
}
