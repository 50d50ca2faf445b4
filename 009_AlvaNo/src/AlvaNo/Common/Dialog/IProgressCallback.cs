namespace AlvaNo.Common.Dialog
{
	/// <summary>
	/// Fortschrittsanzeige des FL-Managers: die des Kerns und eine Zeile für die laufende Aktion.
	/// </summary>
	public interface IProgressCallback : Zennelia.Interfaces.IProgressCallback
	{
		void SetActionText(string text);
	}
}
