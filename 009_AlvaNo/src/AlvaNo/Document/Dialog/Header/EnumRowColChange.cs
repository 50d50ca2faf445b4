namespace AlvaNo.Document.Dialog.Header
{
	/// <summary>
	/// Ändert sich innerhalb einer Zelle
	/// </summary>
	public enum EnumRowColChange 
    { 
        TextEdit = 0, 
        Separator = 1, 
        ColumnWidth = 2, 
        ColumnAlign = 3, 
        Underline = 4, 
        Font = 5
    }
}
