namespace AlvaNo.Document.Dialog.Header
{
	/// <summary>
	/// Ändert sich Spalten oder Zeilenlayout oder Kopftyp
	/// </summary>
	public enum EnumDesignChange
    {
		CountRows = 0, 
        CountColumns = 1, 
		FrameState = 2, 
        BitmapState = 3, 
		BackColor = 4, 
        BitmapAlign = 5, 
        BitmapWidth = 6, 
		Bitmap = 7, 
        FrameOffset = 8, 
		HeadNameChanged = 9
	}
}
