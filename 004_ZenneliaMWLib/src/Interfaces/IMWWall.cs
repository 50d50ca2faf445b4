using System.ComponentModel;
using System.Runtime.InteropServices;

using Zennelia.MWLib.Material;

namespace Zennelia.MWLib.Interfaces
{
  /// <summary>
  /// Methoden, Eigenschaften und Ereignisse des Objektkatalog der Klasse FLMWLib.CMWWall
  /// </summary>
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch), ComVisible(true)]
  public interface IMWWall 
  {
   
    #region Eigenschaften
    /// <summary>
    /// Gibt einen Wert zurück, der angibt, ob es sich bei der Wand um eine Innen-, Außen oder Kellerwand handelt oder legt diesen fest. 
    /// </summary>
    [DispId(1)]
    eMWWallType Typ { get; set; }

    /// <summary>
    /// Gibt einen Wert zurück, der das bestimmte Wandmaterial angibt oder legt diesen fest. 
    /// </summary>
    [DispId(2)]
    CMWMaterial Material { get; set; }

    /// <summary>
    /// Gibt einen Wert zurück, der das die Wandunterstützung angibt oder legt diesen fest. 
    /// </summary>
    [DispId(3)]
    eMWWallSupportingType Supporting { get; set; }
    
    /// <summary>
    /// Gibt einen Wert zurück, der die Starthöhe der Wand angibt oder legt diesen fest.
    /// </summary>
    [DispId(4)] 
    double l0 { get; set; }

    /// <summary>
    /// Gibt einen Wert zurück, der die Wanddicke angibt oder legt diesen fest.
    /// Beim Setzen wird überprüft ob der vorgegebene Wert gleich der minimalen Wanddicke ist.
    /// Ist das nicht der Fall, dann wird wegen der Biegeschlankheitsabminderung die 
    /// Warndschlankheitsbeiwerte auf nicht ermittelt gesetzt.
    /// </summary>
    [DispId(5)] 
    double d0 { get; set; }

    /// <summary>
    /// Gibt einen Wert zurück, der die Wandhöhe angibt oder legt diesen fest.
    /// </summary>
    [DispId(6)] 
    double h0 { get; set; }

    /// <summary>
    /// Gibt einen Wert zurück, der die Aufstandslänge(Unterzugbreite) für nicht aufgelagerte Wände angibt 
    /// oder legt diesen fest. Die Aufstandslänge beeinflusst die Sicherheitswerte der einaxialen Exzentrizität und des 
    /// resultierenden Wanddrucks. Der Betrag sollte bei Kellerwänden nicht länger als 35 cm sein. 
    /// </summary>
    [DispId(7)] 
    double ds { get; set; }

    /// <summary>
    /// Gibt einen Wert zurück, der den Abplattungsbereich am Wandkopof angibt. 
    /// </summary>
    [DispId(8)]
    double b { get; }

    /// <summary>
    /// Gibt einen Wert zurück, der den Exentrizitätsanteil aus vorgegebener Wanddickentoleranz angibt oder legt diesen fest. Die Exentrizität wird senkrecht zur Wandebene ermittelt. 
    /// Beim Setzen werden die Warndschlankheitsbeiwerte auf nicht ermittelt gesetzt.
    /// </summary>
    [DispId(9)] 
    double d1 { get; set; }

    /// <summary>
    /// Gibt einen Wert zurück, der den Exentrizitätsanteil der verwendeten Putzstärke angibt oder legt diesen fest. 
    /// Die Exentrizität wird senkrecht zur Wandebene ermittelt. Beim Setzen werden die 
    /// Warndschlankheitsbeiwerte auf nicht ermittelt gesetzt.
    /// </summary>
    [DispId(10)] 
    double d2 { get; set; }

    /// <summary>
    /// Gibt einen Wert zurück, der das Wandeigengewicht mit dem Putz angibt. 
    /// </summary>
    [DispId(11)] 
    double g0 { get; }
    
    /// <summary>
    /// Gibt einen Wert zurück, der das Verhältnis ld/hd bei orthogonal gelagerten Kellerwänden angibt 
    /// oder legt diesen fest. Beim Setzen wird der einachsige Nachweis für biegebeanspruchte Wände 
    /// gewählt.
    /// </summary>
    [DispId(12)]
    double gz { get; set; }

    /// <summary>
    /// Gibt einen Wert zurück, der den Additiven Anteil der Exzentrizität aus der Wind- oder  Erddruckauslenkung am 
    /// Wandkopf angibt.
    /// </summary>
    [DispId(13)]
    double gw { get; }
    
    /// <summary>
    /// Gibt einen Wert zurück, der den Namen der Geschossdefinition abfragt oder legt. Stringtype: max_length=50; NullAllowed 
    /// </summary>
    [DispId(14)]
    string Name { get; set; }
    #endregion

    #region Methoden
    /// <summary>
    /// Erstellt eine neue Instanz der CColLoadCase-Klasse, deren Daten mit denen des Objektes der aufgerufenen Methode übereinstimmen.
    /// </summary>
    [DispId(20)]
    [Description("Erstellt eine neue Instanz der CColLoadCase-Klasse, deren Daten mit denen des Objektes der aufgerufenen Methode übereinstimmen.")]
    CMWWall Clone();

    /// <summary>
    /// Kopiert den Inhalt des Objektes in das übergebene Objekt.
    /// </summary>
    [DispId(21)]
    [Description("Kopiert den Inhalt des Objektes in das übergebene Objekt.")]
    CMWWall Copy(CMWWall w);

    /// <summary>
    /// Initialisiert die Objekteigenschaften mit denen für den jeweiligen Datentyp passenden Initialisierungswert.
    /// </summary>
    [DispId(22)]
    [Description("Initialisiert die Objekteigenschaften mit denen für den jeweiligen Datentyp passenden Initialisierungswert.")]
    void Clear();

    /// <summary>
    /// Verifiziert die Daten des zugrundeliegenden Objektes der CMWWallCase-Klasse.
    /// </summary>
    [DispId(23)]
    [Description("Verifiziert die Daten des zugrundeliegenden Objektes der CMWWallCase-Klasse.")]
    bool Verify(CMWErr err);
    #endregion
  }
}
