/*
 * Holds the data of one program section. This is its key, names, version and date, executable
 * details, group data and numbered titles. Empty version and date values are replaced with fixed
 * defaults, and the short title falls back to `Prg` when `Kurz` is empty. The `Set` overloads fill
 * every field at once. Copying from another section also copies the titles into this object's own
 * list.
 */
using System;
using System.Collections.Generic;

namespace Zennelia.Keys.Sections
{
    public class PrgSection
    {
        //
        // Konstruktor
        //
        public PrgSection()
        {
            this._key = 0;
            this._prg = "";
            this._name = "";
            // Starts with default version and date strings, with today's date in the short local
            // format.
            this._verdat = new VersionDate("01/90", System.DateTime.Now.ToShortDateString());
            this._exeName = "";
            this._exePar = "";
            this._silent = "";
            this._kurz = "";
            this._icon = "";
            this._group = "";
            this._grpId = 0;
            this._prgRef = 0;
            this._ignoreVersion = 0;
            // Titles are kept sorted by their integer key.
            this._Titles = new System.Collections.Generic.SortedList<int, string>(1);
        }
        //
        // member
        //
        private int _key;
        private string _prg;
        private string _name;
        private VersionDate _verdat = new VersionDate();
        private string _exeName;
        private string _exePar;
        private string _silent;
        private string _kurz;
        private string _icon;
        public string _group;
        private int _grpId;
        public int _prgRef;
        public int _ignoreVersion;
        //
        // Unterschriften
        //
        private SortedList<int, string> _Titles;
        //
        // properties
        //
        internal int Key { get { return this._key; } set { this._key = value; } }
        internal string Prg { get { return this._prg; } set { this._prg = value; } }
        internal string Name { get { return this._name; } set { this._name = value; } }
        internal SortedList<int, string> Titles { get { return this._Titles; } set { this._Titles = value; } }
        /// <summary>
        /// The value is stored first, and then overwritten with the default when it is empty.
        /// </summary>
        internal string Datum { get { return this._verdat.Date; } set { this._verdat.Date = value; if (value == "") this._verdat.Date = "01.01.2000"; } }
        /// <summary>
        /// An empty version is replaced with a default instead of being stored.
        /// </summary>
        internal string Version { get { return this._verdat.Version; } set { if (value == "") this._verdat.Version = "01/01"; else this._verdat.Version = value; } }
        internal ulong uiVersion { get { return this._verdat.ulVersion; } }
        /// <summary>
        /// An example: with `Kurz` empty and `Prg` set to "abc", this returns "abc".
        /// </summary>
        internal string TitelShort { get { if (this._kurz.Length > 0) return this._kurz; else return this.Prg; } set { this._kurz = value; } }
        internal string Exe { get { return this._exeName; } set { this._exeName = value; } }
        /// <summary>
        /// Strips a trailing ".exe" only when there is a dot after the first character. The text is
        /// compared in its original case, so "setup.exe" becomes "setup", while "setup.EXE" and
        /// ".exe" come back unchanged.
        /// </summary>
        internal string ExeName { get { if ((this.Exe.LastIndexOf('.') > 0) && ((this._exeName.Substring(this.Exe.ToLower().LastIndexOf('.'))) == ".exe")) return this._exeName.Remove(this.Exe.LastIndexOf('.')); else return this._exeName; } set { this._exeName = value; } }
        internal string ExePar { get { return this._exePar; } set { this._exePar = value; } }
        internal string Silent { get { return this._silent; } set { this._silent = value; } }
        internal string Kurz { get { return this._kurz; } set { this._kurz = value; } }
        internal string Group { get { return this._group; } set { this._group = value; } }
        internal int GrpId { get { return this._grpId; } set { this._grpId = value; } }
        internal int PrgRef { get { return this._prgRef; } set { this._prgRef = value; } }
        internal string Icon { get { return this._icon; } set { this._icon = value; } }
        //
        // Setzen wenn alles bekannt
        //
        public void Set(int key, string prg, string name, string version, string datum, string exeName, string exePar, string silent, string kurz, string group, int grpId, int prgRef, string icon)
        {
            this.Key = key;
            this.Prg = prg;
            this.Name = name;
            // Goes through the property setters, so an empty version or date gets its default.
            this.Version = version;
            this.Datum = datum;
            this.ExeName = exeName;
            this.ExePar = exePar;
            this.Silent = silent;
            this.Kurz = kurz;
            this.Group = group;
            this.GrpId = grpId;
            this.PrgRef = prgRef;
            this.Icon = icon;
        }
        //
        public void Set(SortedList<int, string> titels)
        {
            // Replaces every existing title. Because the source is a sorted list, its keys are
            // unique and `Add` cannot meet a duplicate.
            this._Titles.Clear();
            //
            foreach (KeyValuePair<int, string> s in titels)
            {
                this._Titles.Add(s.Key, s.Value);
            }
        }
        //
        // set from
        //
        public void Set(PrgSection from)
        {
            // Passes the raw `Exe` rather than `ExeName`, so the copy keeps any ".exe" extension.
            this.Set(from.Key, from.Prg, from.Name, from.Version, from.Datum, from.Exe, from.ExePar, from.Silent, from.Kurz, from.Group, from._grpId, from._prgRef, from._icon);
            // Titles are copied one by one, so the two sections do not share a list.
            this.Set(from.Titles);
        }

    }
}
