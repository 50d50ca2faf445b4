using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using Zennelia.MWLib.Material;

namespace Zennelia.MWLib.Interfaces
{
  /// <summary>
  /// Methoden, Eigenschaften und Ereignisse des Objektkatalog der Klasse FLMWLib.CMWWallCollection
  /// </summary>
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch), ComVisible(true)]
  public interface IMWWallCollection 
  {
    /// <summary>
    /// Ruft das Element am angegebenen Index ab oder legt dieses fest.
    /// </summary>
    [DispId(0)]
    CMWWall this[int index] { get; set;}

    /// <summary>
    /// Gibt die Anzahl der Elemente der Auflistung zurück.
    /// </summary>
    [DispId(1)]
    int Count { get; }

    /// <summary>
    /// Fügt die Instanz am Ende der Auflistung hinzu.
    /// </summary>
    [DispId(20)]
    CMWWall Add(CMWWall c);

    /// <summary>
    /// Fügt die Instanzen am Ende der Auflistung hinzu.
    /// </summary>
    [DispId(21)]
    CMWWallCollection AddRange(CMWWallCollection col);

    /// <summary>
    /// Fügt ein Element in die Auflistung am angegebenen Index ein.
    /// </summary>
    [DispId(22)]
    CMWWall Insert(int index, CMWWall c);

    /// <summary>
    /// Fügt Elemente in die Auflistung am angegebenen Index ein.
    /// </summary>
    [DispId(23)]
    CMWWallCollection InsertRange(int index, CMWWallCollection col);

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
    CMWWallCollection Clone();

    /// <summary>
    /// Kopiert die Werte der übergebenen in diese Auflistung .
    /// </summary>
    [DispId(27)]
    CMWWallCollection Copy(CMWWallCollection col);

    /// <summary>
    /// Gibt den nullbasierten Index eines angegebenen Elements zurück.
    /// </summary>
    [DispId(28)]
    int IndexOf(CMWWall item);

    /// <summary>
    /// Verifiziert die Daten der zugrundeliegenden Auflistung.
    /// </summary>
    [DispId(33)]
    bool Verify(CMWErr err);

    /// <summary>
    /// Gibt ein Enumerationsobjekt zurück, das eine Auflistung durchläuft.
    /// </summary>
    [DispId(-4)]
    System.Collections.IEnumerator NewEnum();
  }
}
