namespace JALDERO.Sections
{
    /// <summary>
    /// einfaches Klasse für eine Beziehung zwischen einem Modul und einer Programmgruppe
    /// ist eigentlich eine statische Sammlung / jedoch in eine Klasse eine Klasse verpackt worden.
    /// </summary>
    public class PrgGrpRelation
    {
        // class für die zugehörigkeit der Programme zu Gruppen
        private int _prg;
        private int _grp;

        // constructor --------------------
        public PrgGrpRelation()
        {
            _prg = 0;
            _grp = 0;
        }

        // private members -------------
        internal int Prg { get { return _prg; } set { _prg = value; } }
        internal int Grp { get { return _grp; } set { _grp = value; } }
    }
}
