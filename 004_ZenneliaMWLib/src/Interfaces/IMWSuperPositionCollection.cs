using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using Zennelia.MWLib.Calculation;

namespace Zennelia.MWLib.Interfaces
{
	/// <summary>
	/// Methoden, Eigenschaften und Ereignisse des Objektkatalog der Klasse FLMWLib.CMWSuperPositionCollection
	/// </summary>
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch), ComVisible(true)]
	public interface IMWSuperPositionCollection
	{
		/// <summary>
		/// Ruft das Element am angegebenen Index ab oder legt dieses fest.
		/// </summary>
		[DispId(0)]
		[Description("Ruft das Element am angegebenen Index ab oder legt dieses fest.")]
		CMWSuperPosition this[int index] { get; set; }
		
		/// <summary>
		/// Gibt die Anzahl der Elemente der Auflistung zurück.
		/// </summary>
		[DispId(1)]
		int Count { get; }

		/// <summary>
		/// Fügt die Instanz am Ende der Auflistung hinzu.
		/// </summary>
		[DispId(20)]
		CMWSuperPosition Add(CMWSuperPosition sp);

		/// <summary>
		/// Fügt die Instanzen am Ende der Auflistung hinzu.
		/// </summary>
		[DispId(21)]
		CMWSuperPositionCollection AddRange(CMWSuperPositionCollection col);

		/// <summary>
		/// Fügt ein Element in die Auflistung am angegebenen Index ein.
		/// </summary>
		[DispId(22)]
		CMWSuperPosition Insert(int index, CMWSuperPosition sp);

		/// <summary>
		/// Fügt Elemente in die Auflistung am angegebenen Index ein.
		/// </summary>
		[DispId(23)]
		CMWSuperPositionCollection InsertRange(int index, CMWSuperPositionCollection col);

		/// <summary>
		/// Löscht den Eintrag am angegebenen Index.
		/// </summary>
		[DispId(24)]
		void Delete(int index);

		/// <summary>
		/// Löscht alle Einträge in der Auflistung.
		/// </summary>
		[DispId(25)]
		void Clear();

		/// <summary>
		/// Erstellt eine Kopie der Auflistung.
		/// </summary>
		[DispId(26)]
		CMWSuperPositionCollection Clone();

		/// <summary>
		/// Kopiert die Werte der übergebenen in diese Auflistung .
		/// </summary>
		[DispId(27)]
		CMWSuperPositionCollection Copy(CMWSuperPositionCollection col);

		/// <summary>
		/// Gibt den nullbasierten Index eines angegebenen Elements zurück.
		/// </summary>
		[DispId(28)]
		int IndexOf(CMWSuperPosition item);

		/// <summary>
		/// Gibt an, ob für eine Lastfallkombination der zugrundeliegenden Bemessungssituation Ergebnisse vorliegen.
		/// </summary>
		[DispId(29)]
		[Description("Gibt an, ob für eine Lastfallkombination der zugrundeliegenden Bemessungssituation Ergebnisse vorliegen.")]
		bool IsUsed(eMWDesignType Design);

		/// <summary>
		/// Verifiziert die Daten der zugrundeliegenden Auflistung.
		/// </summary>
		[DispId(30)]
		bool Verify(CMWErr err);

		/// <summary>
		/// Gibt ein Enumerationsobjekt zurück, das eine Auflistung durchläuft.
		/// </summary>
		[DispId(-4)]
		System.Collections.IEnumerator NewEnum();
	}
}
