namespace AlvaNo.Document
{
	/// <summary>
	/// ID des Sheets entsprechend PagesContent.GetTab
	/// </summary>
	public enum EnumSheet { TitleSheet = 0, IndexSheet = 1, NotesSheet = 2 }
}
