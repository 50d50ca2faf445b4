using System;
using System.Collections;
using System.Collections.Generic;

using System.Drawing;
using System.Windows.Forms;

using Zennelia.Common.Helper;

namespace Zennelia.Common
{
    public class PrgGroupComparer : System.Collections.Generic.IComparer<PrgGroup>
    {
        // ** Typen
        public enum Type : int { Name, Index }

        // ** Konstruktoren **

        /// <summary>
        /// Standardkonstruktor. Vergleicht nach Index.
        /// </summary>
        public PrgGroupComparer()
        {
            // Typ setzen.
            _compareType = Type.Index;
        }

        /// <summary>
        /// Konstruktor mit Vergleichertyp.
        /// </summary>
        /// <param name="type">Vergleichertyp.</param>
        public PrgGroupComparer(PrgGroupComparer.Type type)
        {
            // Typ setzen.
            _compareType = type;
        }

        // ** Felder **
        #region Interne Felder

        // Vergleichertyp.
        protected Type _compareType;

        #endregion

        // ** Interface-Methoden **
        #region Interface-Methoden

        /// <summary>
        /// Vergleicht zwei Programmgruppen.
        /// </summary>
        /// <param name="x">Erste Programmgruppe.</param>
        /// <param name="y">Zweite Programmgruppe.</param>
        /// <returns>Ergebnis des Vergleichs.</returns>
        public int Compare(PrgGroup x, PrgGroup y)
        {
            int result;

            // Ident oder Name vergleichen.
            if(_compareType==Type.Name)
                result = String.Compare(x.Name, y.Name, true );
            else
                result = String.Compare(x.Ident, y.Ident);

            // Ergebnis des Vergleichs liefern.
            return result;
		}

        #endregion
    }

    // FL Program Group
    /// <summary>
    /// Eine ZENNELIA-Programmgruppe.
    /// </summary>
    public class PrgGroup
    {
        // ** Felder **
        #region Interne Felder

        // Sperrflag.
        internal bool _locked;

        // Zennelia-Flag.
        internal bool _zennelia;

        // Flag für Service Packs.
        internal bool _isService;

        // Flag für vorhandene Programme.
        internal bool _existPrg;

        // Gruppensymbol.
        internal Image _icon;

        // Index des Gruppensymbols in ProgramList.ImageListGroups (-1: keines).
        internal int _iconID = -1;
        
        // Name.
        internal string _ident;

        // Bezeichnungen
        internal string _name;

        // Liste mit Programmen der Gruppe.
        internal Dictionary<int, FLProgram> _programList;

        // Gruppennamen.
        internal static string[] _names =
            {   "Allgemein",
               "Holzbau",
               "Stabwerke",
               "Stahlbau",
               "Stahlbeton",
               "Platten und Scheiben",
               "Grundbau",
               "Hausdächer",
               "Mauerwerk",
               "Verbundbau",
                "Zennelia",
                "Zennelia",
                "Zennelia"
            };



        // Schlüssel für Ini-Datei.
        private const string KEY_Name = "Name";
        private const string KEY_HasData = "HasData";
        private const string KEY_Icon = "icon";

		#endregion

		#region Konstruktoren

        /// <summary>
        /// Standardkonstruktor.
        /// </summary>
        public PrgGroup() : this("","",(Image)null, false)
        {
        }

        /// <summary>
        /// Konstruktor.
        /// </summary>
        public PrgGroup(string ident, string name, Image icon, bool locked)
        {
            _programList = new Dictionary<int,FLProgram>();

            _ident = ident;
            _name = name;
            _icon = icon;
            _locked = locked;
            _zennelia = locked;
            _isService = false;
            _existPrg = false;
        }

		#endregion


        /// <summary>
        /// Liest die Daten einer Gruppen aus einer Ini-Datender Sektion aus.
        /// </summary>
        /// <param name="languageID">Sprache.</param>
        /// <param name="section">INI-Schlüssel.</param>
        internal bool Read(IniFile iniFile, int languageID, string section, ImageList imageList)
        {
            bool bResult = true;


            return bResult;
        }


        #region Eigenschaften

        /// <summary>
        /// Gruppensymbol.
        /// </summary>
        public Image Icon
        {
            get { return _icon; }
            set { _icon = value; }
        }

        /// <summary>
        /// Index des Gruppensymbols in ProgramList.ImageListGroups.
        /// </summary>
        public int IconID
        {
            get { return _iconID; }
            set { _iconID = value; }
        }

        /// <summary>
        /// Gruppenname.
        /// </summary>
        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }

        /// <summary>
        /// Gruppenident.
        /// </summary>
        public string Ident
        {
            get { return _ident; }
            set { _ident = value; }
        }

        /// <summary>
        /// Sperrflag.
        /// </summary>
        public bool Locked
        {
            get { return _locked; }
            set { _locked = value; }
            
        }

        /// <summary>
        /// Flag, ob die Gruppe ZENNELIA-Programme beinhaltet.
        /// </summary>
        public bool IsZennelia
        {
            get { return _zennelia; }
        }

        /// <summary>
        /// Flag ob das Programm ein Service-Pack ist.
        /// </summary>
        public bool IsService
        {
            get { return _isService; }
            set { _isService = value; }
        }

        /// <summary>
        /// Flag das im Verzeichnis aktuelle Programme existieren.
        /// </summary>
        public bool HasExistPrgs
        {
            get { return _existPrg; }
            set { _existPrg = value; }
        }


        /// <summary>
        /// Liste der Programme dieser Gruppe.
        /// </summary>
        public Dictionary<int, FLProgram> ProgramList
        {
            get { return _programList; }
            set { _programList = value; }
        }




		#endregion
    }

}
