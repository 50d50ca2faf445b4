using AlvaNo.Common;
using AlvaNo.Common.Processor;
using AlvaNo.Document.Sections;

namespace AlvaNo.Document.Page.HeaderEntity
{
	/// <summary>
	/// Text liegt im Platz am Anfang, am Ende oder es nimmt den gesamten Platz ein
	/// </summary>
	public enum Anchor { Links, Rechts, Gesamt }
}
