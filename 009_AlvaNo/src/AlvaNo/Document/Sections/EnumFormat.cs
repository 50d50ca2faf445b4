namespace AlvaNo.Document.Sections
{
	/// <summary>
	/// Enthält die möglichen Formate innherhalb des Abschnitts
	/// </summary>
	public enum EnumFormat
    {
        /// <summary>
        /// nicht definiert
        /// </summary>
        Empty = 0,
        None = Empty,
        /// <summary>
        /// Name des Knotens
        /// </summary>
        Name = 0x0001,
        /// <summary>
        /// Makro
        /// </summary>
        Macro = 0x0002,
        /// <summary>
        /// Kopf/Fußtexte
        /// </summary>
        Page = 0x0004,
        /// <summary>
        /// Registerkarte/Blatt
        /// </summary>
        Sheet = 0x0008,
        /// <summary>
        /// Kommentar
        /// </summary>
        Descript = 0x0010,
        /// <summary>
        /// Gliederung
        /// </summary>
        Index = 0x0020,
        /// <summary>
        /// Kapitel
        /// </summary>
        Chapter = 0x0040,
        /// <summary>
        /// spezielle Zustände
        /// </summary>
        Vacant = (Empty + Name + Descript + Page),
        /// <summary>
        /// Abschnitte eines Unterprojektes
        /// </summary>
        Folder = (Empty + Name + Descript + Index + Page),
        Document = (Empty + Name + Sheet + Descript + Page + Index + Formfeeds),
        /// <summary>
        /// alle Formate
        /// </summary>
        All = (Empty + Name + Sheet + Macro + Descript + Page + Index + Formfeeds),
        /// <summary>
        /// hier ist ein Seitenvorschub
        /// </summary>
        Formfeeds = 0x0100,
        /// <summary>
        /// eingebettete Daten
        /// </summary>
        Composite = 0x0200,
        Default = Document,
        Extended = All
	}
}
