namespace Zennelia.Common
{
    /// <summary>
    /// Stellt Konstanten in Abhängigkeit einer Sprache und für die Handhabung von
    /// Dateien zu bestimmten Sprachen bereit.
    /// </summary>
    public static class Names
    {

        // ** Felder **
        #region Public Felder

        public static readonly string[] SheetIdents = { "TitleSheet", "IndexSheet", "CommentSheet" };

        public enum EnumSheet : int { TitleSheet = 0, IndexSheet = 1, NotesSheet = 2 };
        #endregion

        // ** Methoden **
        #region Public Methoden

        public static string GetSheetID( EnumSheet sheet )
        {
            return SheetIdents[(int)sheet];
        }
        #endregion
    }
}
