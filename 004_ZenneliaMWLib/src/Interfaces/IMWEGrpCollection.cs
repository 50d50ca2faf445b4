using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.ComponentModel;
namespace Zennelia.MWLib.Interfaces
{
    [ComVisible(true),
    InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IMWEGrpCollection
    {
        #region Properties
        [DispId(0),
        System.Runtime.CompilerServices.IndexerName("Item"),
        Description("Ruft das Element am angegebenen Index ab oder legt dieses fest.")]
        CMWEGrp this[int index] { get; set; }
        [DispId(1),
        Description("Ruft die Anzahl der Elemente ab, die in der Auflistung enthalten sind.")]
        int Count { get; }
        #endregion

        #region Methoden
        /// <summary>
        /// Fügt am Ende der Auflistung ein CMWEGrp-Objekt hinzu.
        /// </summary>
        /// <param name="s">Das hinzuzufügende CMWEGrp-Objekt.</param>
        /// <returns>Das hinzugefügte CMWEGrp-Objekt.</returns>
        [DispId(10),
        Description("Fügt am Ende der Auflistung ein CMWEGrp-Objekt hinzu.")]
        CMWEGrp Add(CMWEGrp s);
        /// <summary>
        /// Fügt an der Position index der Auflistung ein CMWEGrp-Objekt hinzu.
        /// </summary>
        /// <param name="index">Die Position an der auf der Liste das Element eingefügt werden soll.</param>
        /// <param name="s">Das hinzuzufügende CMWEGrp-Objekt.</param>
        /// <returns>Das hinzugefügte CMWEGrp-Objekt.</returns>
        [DispId(11),
        Description("Fügt an der Position index der Auflistung ein CMWEGrp-Objekt hinzu.")]
        CMWEGrp Insert(int index, CMWEGrp s);
        /// <summary>
        /// Entfernt das Element am angegebenen Index aus der Auflistung.
        /// </summary>
        /// <param name="index">Der zu entfernenden Indexwert.</param>
        [DispId(12),
        Description("Entfernt das Element am angegebenen Index aus der Auflistung.")]
        void RemoveAt(int index);
        /// <summary>
        /// Entfernt alle Elemente aus der Auflistung.
        /// </summary>
        [DispId(13),
        Description("Entfernt alle Elemente aus der Auflistung.")]
        void Clear();
        /// <summary>
        /// Sucht nach dem angegebenen Objekt und gibt den nullbasierten Index 
        /// des ersten Vorkommens innerhalb der gesamten Auflistung zurück.
        /// </summary>
        /// <param name="item">Das zu suchende CMWEGrp-Objekt.</param>
        /// <returns>Der Indexwert, wenn das Objekt gefunden wurde. -1, wenn das 
        /// die gesamten Auflistung das Objekt nicht enthält.</returns>
        [DispId(14),
        Description("Sucht nach dem angegebenen Objekt und gibt den nullbasierten " +
        "Index des ersten Vorkommens innerhalb der gesamten Auflistung zurück.")]
        int IndexOf(CMWEGrp item);
        /// <summary>
        /// Fügt am Ende der Auflistung die Elemente der übergebenen Auflistung hinzu.
        /// </summary>
        /// <param name="col">Die hinzuzufügenden Elemente.</param>
        [DispId(20),
        Description("Fügt am Ende der Auflistung die Elemente der übergebenen Auflistung hinzu.")]
        void AddRange(CMWEGrpCollection col);
        /// <summary>
        /// Fügt an der Position index der Auflistung die Elemente der übergebenen 
        /// Auflistung hinzu.
        /// </summary>
        /// <param name="index">Die Position an der auf der Liste das Element eingefügt werden soll.</param>
        /// <param name="col">Die hinzuzufügenden Elemente.</param>
        [DispId(21),
        Description("Fügt an der Position index der Auflistung die Elemente der übergebenen " +
        "Auflistung hinzu.")]
        void InsertRange(int index, CMWEGrpCollection col);
        /// <summary>
        /// Erstellt eine neue Instanz der CMWEGrpCollection-Auflsitungsklasse, 
        /// deren Elemente mit denen des Auflsitungsobjektes der aufgerufenen Methode 
        /// inhaltlich übereinstimmen.
        /// </summary>
        /// <returns>Die neu erstellte Auflstungsklasse.</returns>
        [DispId(22),
        Description("Erstellt eine neue Instanz der CMWEGrpCollection-Auflsitungsklasse, " +
        "deren Elemente mit denen des Auflsitungsobjektes der aufgerufenen Methode " +
        "inhaltlich übereinstimmen.")]
        CMWEGrpCollection Clone();
        /// <summary>
        /// Kopiert den Inhalt der Auflistung in die übergebene Auflistung.
        /// </summary>
        /// <param name="col">Die Auflistung, in die der Inhalt der Auflsitung kopiert 
        /// werden soll.</param>
        /// <returns>Die Instanz der Auflistung, in die der Inhalt der Auflsitung 
        /// kopiert wurde.</returns>
        [DispId(23),
        Description("Kopiert den Inhalt der Auflistung in die übergebene Auflistung.")]
        CMWEGrpCollection Copy(CMWEGrpCollection col);
        /// <summary>
        /// Bestimmt, ob sich eine Einwirkungsgruppe bereits in der Auflistung befindet.
        /// </summary>
        /// <param name="EwGrp">Die zu prüfende Einwirkungsgruppe.</param>
        /// <returns>True, wenn sich die Einwirkungsgruppe in der Auflistung befindet, 
        /// ansonsten False.</returns>
        [DispId(24),
        Description("Bestimmt, ob sich eine Einwirkungsgruppe bereits in der Auflistung befindet.")]
        bool Contains(CMWEGrp EwGrp);
        /// <summary>
        /// Sucht nach der Einwirkung, die der angegebenen ID entspricht und gibt 
        /// diese zurück.
        /// </summary>
        /// <param name="ID">Die gewünschte ID.</param>
        /// <returns>Die Einwirkungsgruppe oder NULL, wenn das Objekt nicht gefunden 
        /// wurde.</returns>
        [DispId(25),
        Description("Sucht nach der Einwirkung, die der angegebenen ID entspricht und gibt " +
        "diese zurück.")]
        CMWEGrp ItemOfID(int ID);
        /// <summary>
        /// Gibt die Anzahl der Einwirkungsgruppen zurück, die vom angegebenen Typ sind.
        /// </summary>
        /// <param name="Typ">Der gewünschte Typ.</param>
        /// <returns>Die Anzahl der Einwirkungsgruppen der gewünschten Typs.</returns>
        [DispId(26),
        Description("Gibt die Anzahl der Einwirkungsgruppen zurück, die vom angegebenen Typ sind.")]
        int GetCount(eMWActionType Typ);
        /// <summary>
        /// Gibt eine Untermenge der Auflistung von Einwirkungsgruppen zurück, die vom 
        /// angegebenen Typ sind.
        /// </summary>
        /// <param name="IsPerm">True, wenn die ständigen Einwirkungsgruppen zurückgegeben 
        /// werden sollen.</param>
        /// <param name="IsTemp">True, wenn die veränderlichen Einwirkungsgruppen zurückgegeben 
        /// werden sollen.</param>
        /// <param name="IsSoil">True, wenn die durch Erdruck hervorgerufenene Einwirkungsgruppen 
        /// zurückgegeben werden sollen.</param>
        /// <param name="IsAcc">True, wenn die außergewöhnlichen Einwirkungsgruppen zurückgegeben 
        /// werden sollen.</param>
        /// <param name="IsSeismic">True, wenn die Erdbebeneinwirkungsgruppen zurückgegeben 
        /// werden sollen.</param>
        /// <returns>Eine Untermenge der Auflistung von Einwirkungsgruppen.</returns>
        [DispId(27),
        Description("Gibt eine Untermenge der Auflistung von Einwirkungsgruppen zurück, die " +
        "vom angegebenen Typ sind.")]
        CMWEGrpCollection ExtractCollection(bool IsPerm, bool IsTemp, bool IsSoil, bool IsAcc, bool IsSeismic);
        /// <summary>
        /// Gibt einen Enumerator zurück, der die Auflistung durchläuft.
        /// </summary>
        /// <returns>Ein IEnumerator-Objekt.</returns>
        [DispId(-4),
        Description("Gibt einen Enumerator zurück, der die Auflistung durchläuft.")]
        System.Collections.IEnumerator NewEnum();
        #endregion

    }
}
