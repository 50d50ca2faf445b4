using System.Drawing.Printing;

namespace Zennelia.Printing
{
	/// <summary>
	/// Druckt fertige Seiten (Pages) mit den Seiteneinstellungen eines Dokuments.
	/// </summary>
	public class PageDocument : PrintForPreview
	{
		public PageDocument(PageSettings settings)
		{
			DefaultPageSettings = settings;
		}
	}
}
