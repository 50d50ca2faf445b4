using System.Windows.Forms;

namespace AlvaNo.Document.Dialog.Header.Controls
{
	/// <summary>
	/// Fläche des Kopfzeileneditors in der Grösse der Kopfzeile; sie trägt deren Elemente
	/// </summary>
	public class PanelHeader : Panel
	{
		public PanelHeader()
		{
			SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
		}
	}
}
