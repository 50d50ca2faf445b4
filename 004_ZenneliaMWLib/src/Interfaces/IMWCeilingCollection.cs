using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.ComponentModel;
namespace Zennelia.MWLib.Interfaces
{
	[ComVisible(true), 
    InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IMWCeilingCollection
	{
		[DispId(0),
		System.Runtime.CompilerServices.IndexerName("Item"),
		Description("Ruft das Element am angegebenen Index ab oder legt dieses fest.")]
		CMWCeiling this[int index] { get; set; }
		[DispId(1)]
		int Count { get; }
        /// <summary>
        /// Gibt an, ob eine der Geschossdecke, die sich in der Auflistung befinden, 
        /// linksabliegend ist.
        /// </summary>
        [DispId(2),
        Description("Gibt an, ob eine der Geschossdecke, die sich in der Auflistung " +
        "befinden, linksabliegend ist.")]
        bool IsLeft { get; }
        /// <summary>
        /// Gibt an, ob eine der Geschossdecke, die sich in der Auflistung befinden, 
        /// rechtsabliegend ist.
        /// </summary>
        [DispId(3),
        Description("Gibt an, ob eine der Geschossdecke, die sich in der Auflistung " +
        "befinden, rechtsabliegend ist.")]
        bool IsRight { get; }
        /// <summary>
        /// Gibt an, ob der angegebene Indexwert gültig ist.
        /// </summary>
        /// <param name="index">Der zu prüfenden Indexwert.</param>
        [DispId(4),
        Description("Gibt an, ob der angegebene Indexwert gültig ist.")]
        bool IsValidIndex(int index);

        #region Methoden

        /// <summary>
        /// Fügt am Ende der Auflistung ein CMWCeiling-Objekt hinzu.
        /// </summary>
        /// <param name="c">Das hinzuzufügende CMWCeiling-Objekt.</param>
        /// <returns>Das hinzugefügte Objekt c.</returns>
        [DispId(20)]
        CMWCeiling Add(CMWCeiling c);
        /// <summary>
        /// Fügt am Ende der Auflistung die Elemente der übergebenen Auflistung hinzu.
        /// </summary>
        /// <param name="col">Die hinzuzufügenden Elemente.</param>
        /// <returns>Die Liste der hinzugefügten Elemente.</returns>
        [DispId(21)]
        CMWCeilingCollection AddRange(CMWCeilingCollection col);
        /// <summary>
        /// Fügt an der Position index der Auflistung ein CMWCeiling-Objekt hinzu.
        /// </summary>
        /// <param name="index">Die Position an der auf der Liste das Element eingefügt werden soll.</param>
        /// <param name="c">Das hinzuzufügende CMWCeiling-Objekt.</param>
        /// <returns>Das hinzugefügte CMWCeiling-Objekt.</returns>
        [DispId(22)]
        CMWCeiling Insert(int index, CMWCeiling c);
        /// <summary>
        /// Fügt an der Position index der Auflistung die Elemente der übergebenen Auflistung hinzu.
        /// </summary>
        /// <param name="index">Die Position an der auf der Liste die Elemente eingefügt werden sollen.</param>
        /// <param name="col">Die hinzuzufügenden CMWCeiling-Elemente.</param>
        [DispId(23)]
        CMWCeilingCollection InsertRange(int index, CMWCeilingCollection col);
        /// <summary>
        /// Entfernt das Element am angegebenen Index aus der Auflistung.
        /// </summary>
        /// <param name="index">Der zu entfernenden Indexwert.</param>
        [DispId(24)]
        void Delete(int index);
        /// <summary>
        /// Entfernt alle Elemente aus der Auflistung.
        /// </summary>
        [DispId(25)]
        void Clear();
        /// <summary>
        /// Erstellt eine neue Instanz der CMWCeilingCollection-Auflsitungsklasse, deren 
        /// Elemente mit denen des Auflsitungsobjektes der aufgerufenen Methode 
        /// inhaltlich übereinstimmen.
        /// </summary>
        /// <returns>Gibt eine neue Instanz der CMWCeilingCollection-Auflistungsklasse 
        /// zurück, deren Elemente mit denen des Auflsitungsobjektes der aufgerufenen 
        /// Methode inhaltlich übereinstimmen.</returns>
        [DispId(26)]
        CMWCeilingCollection Clone();
        /// <summary>
        /// Kopiert den Inhalt der Auflistung in die übergebene Auflistung.
        /// </summary>
        /// <param name="col">Die Auflistung, in die der Inhalt der Auflsitung kopiert 
        /// werden soll.</param>
        /// <returns>Die Instanz der Auflistung, in die der Inhalt der Auflsitung kopiert 
        /// wurde.</returns>
        [DispId(27)]
        CMWCeilingCollection Copy(CMWCeilingCollection col);
        /// <summary>
        /// Sucht nach dem angegebenen Objekt und gibt den nullbasierten Index des 
        /// ersten Vorkommens innerhalb der gesamten Auflistung zurück.
        /// </summary>
        /// <param name="item">Das zu suchende CMWCeiling-Objekt.</param>
        /// <returns>Der Indexwert, wenn das Objekt gefunden wurde. -1, wenn das 
        /// die gesamten Auflistung das Objekt nicht enthält.</returns>
        [DispId(28)]
        int IndexOf(CMWCeiling item);
        /// <summary>
        /// Überprüft die Integrität jeder CMWCeiling-Objektes in der Auflistung.
        /// </summary>
        /// <param name="err">In dieses Objekt werden Fehlermeldungen geschrieben, falls 
        /// das CMWCeiling-Objekt keine vollständigen und/oder konsistente Daten 
        /// enthält.</param>
        /// <returns>True, wenn alle Objekte die vollständingen und konsistente Daten 
        /// enthält, ansonsten False.</returns>
        [DispId(29)]
        bool Verify(CMWErr err, CMWWallCollection walls);
        /// <summary>
        /// Die Methode ordnet die CMWLoad-Objekte in der Auflistung den Geschossdeckenobjekten
        /// zu, indem die jeweiligen Lastverteilungsbreiten festgelegt und die geschossdeckenbezogenen 
        /// Einwirkungsgruppenbeziehungen gebildet werden.
        /// </summary>
        /// <param name="CeilingLoads">Die Auflistung mit den zu verarbeitenden 
        /// CMWLoad-Objekten.</param>
        [DispId(30)]
        void SetFactors(CMWLoadCollection CeilingLoads);
        /// <summary>
        /// Die Methode ordnet ein CMWLoad-Objekt einem einzelnen CMWCeiling-Objekt in 
        /// der Auflistung zu, indem die Lastverteilungsbreite festgelegt und 
        /// die geschossdeckenbezogenene Einwirkungsgruppenbeziehung gebildet wird.
        /// </summary>
        /// <param name="l">Das mit der Geschossdecke zu verarbeitende CMWLoad-Objekte.</param>
        [DispId(31)]
        void SetFactorsSingleCeiling(CMWLoad l);
        /// <summary>
        /// Gibt einen Enumerator zurück, der die Auflistung durchläuft.
        /// </summary>
        /// <returns>Ein IEnumerator-Objekt.</returns>
        [DispId(-4)]
        System.Collections.IEnumerator NewEnum();
        
        #endregion
	}
}
