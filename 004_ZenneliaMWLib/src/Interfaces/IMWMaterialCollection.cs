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
	/// Sammlung von Baustoffen.
	/// </summary>
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[ComVisible(true)]
	public interface IMWMaterialCollection
	{
		#region Eigenschaften

		///<summary>
		/// Ruft das Element am angegebenen Index ab oder legt dieses fest.
		///</summary>
		[DispId(0)]
		[Description("Ruft das Element am angegebenen Index ab oder legt dieses fest.")]
		Zennelia.MWLib.Material.CMWMaterial this[int index]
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
		/// <param name="c">Element, das am Ende der Aufzählung angefügt werden soll.</param>
		/// <returns>Wird null zurückgegeben, ist das Element nicht vorhanden. Bei erfolgreichem 
		/// Anfügen wird die Referenz auf das angefügte Element zurückgegeben.</returns>
		[DispId(20)]
		Zennelia.MWLib.Material.CMWMaterial Add(Zennelia.MWLib.Material.CMWMaterial c);

		/// <summary>
		/// Fügt am Ende der aktuellen MWMaterialCollection-Objekt eine Sammlung an CMWMaterial-Objekten an.
		/// </summary>
		/// <param name="col">Sammlung von CMWMaterial-Objekten, die am Ende 
		/// der aktuellen MWMaterialCollection-Objekt angefügt werden sollen. 
		/// Der Objektwert kann NULL sein.</param>
		[DispId(21)]
		Zennelia.MWLib.Material.CMWMaterialCollection AddRange(Zennelia.MWLib.Material.CMWMaterialCollection col);

		/// <summary>
		/// Fügt ein Element am angegebenen Index ein.
		/// </summary>
		/// <param name="index">Index, bei dem der Wert eingefügt werden soll.</param>
		/// <param name="c">Einzufügendes Element.</param>
		[DispId(22)]
		Zennelia.MWLib.Material.CMWMaterial Insert(int index, Zennelia.MWLib.Material.CMWMaterial c);

		/// <summary>
		/// Fügt am angegebenen Index der aktuellen MWMaterialCollection-Objekt eine Sammlung an CMWMaterial-Objekten ein.
		/// </summary>
		/// <param name="index">Der nullbasierte Index, an dem der neue Wert eingefügt werden soll.</param>
		/// <param name="col">Sammlung von CMWMaterial-Objekten, die in 
		/// die aktuelle MWMaterialCollection-Objekt eingefügt werden sollen. 
		/// Der Objektwert kann NULL sein.</param>
		[DispId(23)]
		Zennelia.MWLib.Material.CMWMaterialCollection InsertRange(int index, Zennelia.MWLib.Material.CMWMaterialCollection col);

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
		/// Legt ein neue Instanz der MWMaterialCollection-Klasse an.
		/// </summary>
		/// <returns>Klonkopie des aktuellen MWMaterialCollection-Objekts.</returns>
		[DispId(26)]
		Zennelia.MWLib.Material.CMWMaterialCollection Clone();
		
		/// <summary>
		/// Kopiert alle CMWMaterial-Objekte aus diese  MWMaterialCollection in die aktuelle MWMaterialCollection.
		/// </summary>
		/// <param name="col">MWMaterialCollection-Objekt (Quelle).</param>
		/// <returns>Kopie des MWMaterialCollection-Objekts.</returns>
		[DispId(27)]
		Zennelia.MWLib.Material.CMWMaterialCollection Copy(Zennelia.MWLib.Material.CMWMaterialCollection col);
		
		/// <summary>
		/// Bestimmt den Index eines bestimmten Elements der MWMaterialCollection.
		/// </summary>
		/// <param name="item">Das aufzufindende Element.</param>
		/// <returns>Der nullbasierte Index von item, falls gefunden. Andernfalls -1.</returns>
		[DispId(28)]
		int IndexOf(Zennelia.MWLib.Material.CMWMaterial item);

		///<summary>
		/// Prüft die Eigenschaften aller in der Aufzählung enthaltenden Elemente.
		///</summary>
		///<param name="err">Fehlerstruktur.</param>
		///<returns>True wenn es Fehler gibt.</returns>
		[DispId(29)]
		bool Verify(CMWErr err);


		/// <summary>
		/// Gibt einen Enumerator zurück, der die aktuelle Aufzählung durchläuft.
		/// </summary>
		/// <returns>Ein IEnumerator für die aktuelle Aufzählung.</returns>
		[DispId(-4)]
		System.Collections.IEnumerator NewEnum();

		#endregion Methoden

	}
}
