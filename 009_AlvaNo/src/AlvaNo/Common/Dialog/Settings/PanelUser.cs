namespace AlvaNo.Common.Dialog.Settings
{
	/// <summary>
	/// Seite "Benutzer" der Einstellungen: die Seite PanelProgram (ihr Load-Handler heißt noch PanelUser_Load),
	/// Schraffur, Symbolleisten und Rückgängig-Schritte der FL-Programme.
	/// </summary>
	public class PanelUser : PanelProgram
	{
	}
}
