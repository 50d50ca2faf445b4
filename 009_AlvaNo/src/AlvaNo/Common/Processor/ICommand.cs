using System.Collections;
using C1.Win.C1Command;

namespace AlvaNo.Common.Processor
{
	/// <summary>
	/// Schnittstelle zwischen UI und Datenverarbeitung
	/// </summary>
	public interface ICommand
	{
        SortedList Commands {set; get;}
        bool MultiSelected { set; get; }
		void UpdateUI();
        bool CanCommand(C1Command command, object commandKey);
	}
}
