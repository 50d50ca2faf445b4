/*
 * Keeps one static sorted dictionary, keyed 0 to 5, of Language entries built from a numeric
 * culture ID and a short code. The first Languages instance fills it, and later instances find it
 * non-empty and leave it alone. The static lookups scan keys 0 to Count-1 for a matching LCID, so
 * they return null until some instance has been created.
 */
using System;
using System.Collections.Generic;
using System.Globalization;


namespace JALDERO.Install
{
#pragma warning disable 169 // Warning bei ungenutzten Feldern entfernen
    public class Languages
    {
        static SortedDictionary <int, Language> lcidList = new SortedDictionary<int, Language>();
        CultureInfo ciCs = new CultureInfo(0x405);	// Tschech
        public Languages()	// keine Parameter, da 40 Länderkombinationen auf nur 3 Lng + Land reduziert werden.
        {

            // The list is only filled when empty because SortedDictionary.Add throws on a
            // duplicate key, and each later construction would otherwise add keys 0 to 5 again.
            if (lcidList.Count == 0)
            {
                lcidList.Add(0, new Language(0x0407, "DEU"));	// Deutsch
                lcidList.Add(1, new Language(0x0409, "ENG"));	// England
                lcidList.Add(2, new Language(0x040c, "FRA"));	// Französisch
                lcidList.Add(3, new Language(0x0410, "ITA"));	// Italien
                lcidList.Add(4, new Language(0x0405, "CSY"));	// Tschechien
                lcidList.Add(5, new Language(0x0415, "PLK"));	// Polen
            }
        }

        // --------------------------------------------------------------------------
        /// <summary>
        ///	Anzahl der unterstützten Sprachkombinationen lesen.
        /// </summary>
        public int Read()	// keine Parameter, da 40 Länderkombinationen auf nur 3 Lng + Land reduziert werden.
        {
            return lcidList.Count;
        }


        /// <summary>
        /// Scans the keys in order and returns LONG of the first entry whose LCID matches. For
        /// example 0x0410 finds the entry under key 3 and returns its native name cut before the
        /// bracket. It returns null when nothing matches or the list is empty.
        /// </summary>
        public static string language(int lcid)
        {
            Language l = null;
            for (int i = 0; i < lcidList.Count; i++)
            {
                if (lcidList.TryGetValue(i, out l))
                    if(l.LCID == lcid)
                    return l.LONG; ;
            }
            return null;
        }

        /// <summary>
        /// Uses the same scan as language but returns the whole entry, so a caller can read SHORT
        /// and LCID as well. It returns null when no entry matches.
        /// </summary>
        public static Language GetLanguage(int lcid)
        {
            Language l = null;
            for (int i = 0; i < lcidList.Count; i++)
            {
                if (lcidList.TryGetValue(i, out l))
                    if (l.LCID == lcid)
                    return l; ;
            }
            return null;
        }

        // --------------------------------------------------------------------------
        /// <summary>
        ///	Sprachcode oder Ländercode des i-ten Eintrages holen.
        /// </summary>
        public Language Get(int i)	// holt den i-ten Ländereintrag ab 0..Read()
        {
            Language l = null;
            if(i<=Count())
            if (lcidList.TryGetValue(i, out l))
                return l;
            else
                return null;
            return l;
        }

        public int Count()
        {
            return lcidList.Count;
        }

    }

    // --------------------------------------------------------------------------
    // --------------------------------------------------------------------------
    /// <summary>
    ///	One Language of 3 LCID Countrys.
    ///	getLanguage(int i) holt die LONG
    /// </summary>
    public class Language
    {
        private int _Id;
        private const string KEY_ID = "LCID";
        private string _longname;
        private const string KEY_LName = "longname";

        private string _shortname;
        private const string KEY_SName = "shortname";

        public Language()
        {
            Set( 0x0407, "DEU", Properties.Resources.Deutsch );
        }

        /// <summary>
        /// The long name is the culture's native name cut at the first '('. A name like "X (Y)"
        /// becomes "X " with its trailing space kept. An ID that .NET does not know makes the
        /// CultureInfo constructor throw.
        /// </summary>
        public Language(int ID, string s_name)
        {
            System.Globalization.CultureInfo _cul = new CultureInfo(ID);
            string _lng = new CultureInfo(ID).NativeName;
            int _pos = _lng.IndexOf('(');
            if (_pos >= 0)
                _lng = _lng.Remove(_pos); // Sprachanteil des Namens, wenn kein Sprachcode ist bis Ende
            string _lngShort = _cul.ThreeLetterISOLanguageName.ToUpper();
            Set( ID, s_name, _lng );
        }

        public Language(int ID, string s_name, string l_name)
        {
            Set(ID, s_name, l_name);
        }

        public void Set(int ID, string s_name, string l_name)
        {
            _Id = ID;
            _shortname = s_name;
            _longname = l_name;
        }

        public int LCID
        {
            get { return _Id; }
        }

        public string SHORT
        {
            get { return _shortname; }
        }

        public string LONG
        {
            get { return _longname; }
        }
    }
}
