using System;
using System.Collections;
using System.ComponentModel;
using System.Collections.Generic;
using Zennelia;
using Zennelia.MWLib.Material;
using Zennelia.MWLib.Interfaces;
using System.Runtime.InteropServices;
using System.Security;

namespace Zennelia.MWLib.Interfaces
{
	/// <summary>
	/// Sammlung von Bodenschichten.
	/// </summary>
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[ComVisible(true)]
	public interface IMWSoilLayerCollection
	{
		#region Eigenschaften

		///<summary>
		/// Ruft das Element am angegebenen Index ab oder legt dieses fest.
		///</summary>
		[DispId(0)]
		[Description("Ruft das Element am angegebenen Index ab oder legt dieses fest.")]
		Zennelia.MWLib.CMWSoilLayer this[int index]
		{
			get;
			set;
		}

		///<summary>
		/// 	Anzahl der Elemente in der Aufzählung.
		///</summary>
		[DispId(1)]
		int Count
		{
			get;
		}
				
		#endregion Eigenschaften

		#region Methoden

		/// <summary>
		/// Fügt am Ende der aktuellen Aufzählung ein Element an.
		/// </summary>
		/// <param name="sl">Element, das am Ende der Aufzählung angefügt werden soll.</param>
		/// <returns>Wird null zurückgegeben, ist das Element nicht vorhanden. Bei erfolgreichem 
		/// Anfügen wird die Referenz auf das angefügte Element zurückgegeben.</returns>
		[DispId(20)]
		CMWSoilLayer Add(CMWSoilLayer sl);

		/// <summary>
		/// Fügt am Ende der aktuellen MWSoilLayerCollection-Objekt eine Sammlung an MWSoilLayer-Objekten an.
		/// </summary>
		/// <param name="col">Sammlung von MWSoilLayer-Objekten, die am Ende 
		/// der aktuellen MWSoilLayerCollection-Objekt angefügt werden sollen. 
		/// Der Objektwert kann NULL sein.</param>
		[DispId(21)]
		CMWSoilLayerCollection AddRange(CMWSoilLayerCollection col);

		/// <summary>
		/// Fügt ein Element am angegebenen Index ein.
		/// </summary>
		/// <param name="index">Index, bei dem der Wert eingefügt werden soll.</param>
		/// <param name="sl">Einzufügendes Element.</param>
		[DispId(22)]
		CMWSoilLayer Insert(int index, CMWSoilLayer sl);

		/// <summary>
		/// Fügt am angegebenen Index der aktuellen MWSoilLayerCollection-Objekt eine Sammlung an MWSoilLayer-Objekten ein.
		/// </summary>
		/// <param name="index">Der nullbasierte Index, an dem der neue Wert eingefügt werden soll.</param>
		/// <param name="col">Sammlung von MWSoilLayer-Objekten, die in 
		/// die aktuelle MWSoilLayerCollection-Objekt eingefügt werden sollen. 
		/// Der Objektwert kann NULL sein.</param>
		[DispId(23)]
		CMWSoilLayerCollection InsertRange(int index, CMWSoilLayerCollection col);

		/// <summary>
		/// Entfernt das Element am angegebenen Index aus der Aufzählung.
		/// </summary>
		/// <param name="index">Index des zu löschenden Elements.</param>
		[DispId(24)]
		void Delete(int index);

		/// <summary>
		/// Löscht das gesamte Objekt.
		/// </summary>
		[DispId(25)]
		void Clear();

		/// <summary>
		/// Legt eine neue Instanz der CMWSoilLayerCollection-Klasse an.
		/// </summary>
		/// <returns>Klonkopie des aktuellen CMWSoilLayerCollection-Objekts.</returns>
		[DispId(26)]
		CMWSoilLayerCollection Clone();
		
		/// <summary>
		/// Kopiert alle MWSoilLayer-Objekte aus diese  MWSoilLayerCollection in die aktuelle MWSoilLayerCollection.
		/// </summary>
		/// <param name="col">MWSoilLayerCollection-Objekt (Quelle).</param>
		/// <returns>Kopie des MWSoilLayerCollection-Objekts.</returns>
		[DispId(27)]
		CMWSoilLayerCollection Copy(CMWSoilLayerCollection col);
		
		/// <summary>
		/// Bestimmt den Index eines bestimmten Elements der MWSoilLayerCollection.
		/// </summary>
		/// <param name="item">Das aufzufindende Element.</param>
		/// <returns>Der nullbasierte Index von item, falls gefunden. Andernfalls -1.</returns>
		[DispId(28)]
		int IndexOf(CMWSoilLayer item);


		///<summary>
		/// Prüft die Eigenschaften aller in der Aufzählung enthaltenden Elemente.
		///</summary>
		///<param name="err">Fehlerstruktur.</param>
		///<returns>True wenn es Fehler gibt.</returns>
		[DispId(30)]
		bool Verify(CMWErr err);

		/// <summary>
		/// Setzt die Anfangskoordinaten der Bodenschicht in Abhängigkeit
		/// der Endkoordinate der vorgehenden Bodenschicht..
		/// </summary>
		[DispId(31)]
		[Description("Setzt die Anfangskoordinaten der Bodenschicht in Abhängig der Endkkordinate der vorigen Bodenschicht.")]
		void UpdateXi();

		/// <summary>
		/// Gibt den vom Betrag her maximalen Wert des aktiven Erddrucks zurück.
		/// </summary>
		[DispId(32)]
		[Description("Gibt den vom Betrag her maximalen Wert des aktiven Erddrucks zurück.")]
		double GetMaxEa();

		/// <summary>
		/// Gibt den vom Betrag her maximalen Wert des Erddrucks im Erdruhezustand zurück.
		/// </summary>
		[DispId(33)]
		[Description("Gibt den vom Betrag her maximalen Wert des Erdruhedrucks zurück.")]
		double GetMaxE0();

		/// <summary>
		/// Gibt den vom Betrag her maximalen Wert des resultiernden Erddrucks im Erdruhezustand zurück.
		/// </summary>
		[DispId(34)]
		[Description("Gibt den vom Betrag her maximalen Wert des resultiernden Erdruhedrucks zurück.")]
		double GetMaxERes();

		/// <summary>
		/// Konsolidiert die angeforderte Erddruckfigur.
		/// </summary>
		[DispId(35)]
		[Description("Konsolidiert die angeforderte Erddruckfigur.")]
		CMWSoilLayerCollection GetConsolidatedCol(eMWEP ep);


		/// <summary>
		/// Gibt einen Enumerator zurück, der die aktuelle Aufzählung durchläuft.
		/// </summary>
		/// <returns>Ein IEnumerator für die aktuelle Aufzählung.</returns>
		[DispId(-4)]
		System.Collections.IEnumerator NewEnum();

		#endregion Methoden
	}
}
