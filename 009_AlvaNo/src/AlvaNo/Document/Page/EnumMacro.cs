namespace AlvaNo.Document.Page
{
	/// <summary>
	/// mögliche Makros nach dem das Dokument gelesen wird
	/// </summary>
	public enum EnumMacro
    {
        // Projektbezeichnung
        Project = 0, 
        // Positionsbezeichnung
        Position, 
        // Positionsbeschreibung
        Descript, 
        // Programmbezeichnung
        Program, 
        // Gesamtseitenanzahl
        Page, 
        // Blatt
        Sheet, 
        // aktuelles Datum beim Druck
        CurDate, 
        // aktuelles Zeit beim Druck
        CurTime, 
        // Änderungsdatum der Position
        ChangeDate, 
        // Änderungszeit der Position/des Datenfiles
        ChangeTime, 
        // Erstellungsdatum
        CreateDate, 
        // Erstellungszeit
        CreateTime
    }
}
