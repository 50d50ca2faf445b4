using System;

namespace AlvaNo.Document.Processor
{
	/// <summary>
	/// die möglichen Kommandos, die bei der Hierarchie behandelt werden
	/// </summary>
	public enum EnumCommand
    {
        // Datei archivieren
        Archiv = 0, 
        // ausgesuchte Dateien entferen
        Delete,
        // Vorgänge kopieren
        Duplicate,
        // Datei bearbeiten
        Edit, 
        // Datei exportieren
        Export, 
        // Datei importieren
        Import, 
        // neue RTF Datei einfügen
        InsertNew, 
        // vorhandene Datei einfügen
        InsertFile, 
        // Vakantpositionen auf FLContent-Ebene einfügen
        InsertVacant,
        // Datei sperren
        Lock, 
        // verschieben
        Move, 
        // drucken
        Print, 
        // Eigenschaften der Vorgänge
        Property, 
        // umbenennenn
        Rename, 
        // einfügen von Vakant(un)sichtbar
        Visible, 
        // und FL-Content-Positionen
        Arrange, 
        // unbekannt
        Unkown
    }

	// Art der Erstellung eines Dokumentes <NewDocument>
    public enum EnumCreate
    {
        /// <summary>
        /// leere RTF-Datei
        /// </summary>
        RtfNew =0,
        /// <summary>
        /// vorhandene RTF-Datei
        /// </summary>
        RtfFile,
        /// <summary>
        /// Vakant-Datei
        /// </summary>
        Vacant,
        /// <summary>
        /// Bild
        /// </summary>
        Image,
        /// <summary>
        /// Text-Datei
        /// </summary>
        PlaneText
    }

	/// <summary>
	/// ordnet die Daten zu
	/// </summary>
	public enum EnumObject
    {
        /// <summary>
        /// Wurzelknoten
        /// </summary>
        Position = 0,
        /// <summary>
        /// Fachbereich, Unterprojekt
        /// </summary>
        Folder,
        /// <summary>
        /// Gliederung
        /// </summary>
        Index,
        /// <summary>
        /// Vakantposition
        /// </summary>
        Vacant,
        /// <summary>
        /// Abschnitt
        /// </summary>
        Section,
        /// <summary>
        /// FLContent
        /// </summary>
        ContentFL,
        /// <summary>
        /// Dokument 
        /// </summary>
        ContentRTF,
        /// <summary>
        /// ContentRTF enthält eingebettete Informationen
        /// </summary>
        Branch,
        /// <summary>
        /// Kapitel
        /// </summary>
        Chapter,
        /// <summary>
        /// Unbekannt
        /// </summary>
        Unknown
	}
}
