/*
 * Declares the IDispatch-only COM contract for an earth pressure object. It holds the wall
 * friction and weighting factors, the slope and pressure-shape choices, water level, and the
 * geometry of the fill at the wall and at the first berm. It also holds the surcharge q0 with its
 * group index, extra surface loads, and two soil layer collections, one for input and one for
 * results. CalcEP takes no arguments and returns nothing, so it can only work from state the
 * object already holds.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace Zennelia.MWLib.Interfaces
{
  /// <summary>
  /// Being IDispatch-only, the interface offers no early-bound vtable, and clients reach every
  /// member by name and DispId, so renaming a member or changing a DispId breaks existing scripts.
  /// </summary>
  [ComVisible(true)]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IMWEarthPressure
  {
    [Description("Faktor zur Ermittlung des Wandreibungswinkels aus inneren Reibungswinkel des Bodens.")]
    [DispId(1)]
    double DeltaFac { get; set; }

    [Description("Wichtungsfaktor für erhöhten aktiven Erddruck.")]
    [DispId(2)]
    double mue { get; set; }

    [Description("Gibt die Ausbildung der Geländeoberfläche an oder legt diese fest.")]
    [DispId(3)]
    eMWSlope Slope { get; set; }

    [Description("Gibt an, ob der Erddruck als klassische Dreiecksverteilung oder als der Wandverschiebung entsprechende äquivalente umgelagerte Gleichlast angesetzt wird.")]
    [DispId(4)]
    eMWEPFigure EPFigure { get; set; }

    [Description("Gibt an, wie der Verdichtungserddruck angesetzt wird.")]
    [DispId(5)]
    eMWCompationEP CompEP { get; set; }

    [Description("Gibt die Breite des Verdichtungsbereiches beim Ansatz des Verdichtungserddruck nach DIN 4085:2007 an.")]
    [DispId(6)]
    double CompEP_b { get; set; }

    /// <summary>
    /// DispIds jump from 6 to 10, 16 to 20 and 23 to 30, which leaves room to add members to each
    /// group without renumbering.
    /// </summary>
    [Description("Wasserstand an der Wand, gemessen von OK Gelände.")]
    [DispId(10)]
    double hw { get; set; }

    [Description("Anschütthöhe an der Wand.")]
    [DispId(11)]
    double he { get; set; }

    [Description("Längsausdehnung der Anschüttung an der Wand.")]
    [DispId(12)]
    double le { get; set; }

    [Description("Neigung der Geländeoberfläche an der Wand.")]
    [DispId(13)]
    double alphae { get; set; }

    [Description("Anschütthöhe der ersten Berme.")]
    [DispId(14)]
    double h1 { get; set; }

    [Description("Längsausdehnung der Anschüttung der ersten Berme.")]
    [DispId(15)]
    double l1 { get; set; }

    [Description("Neigung der Geländeoberfläche der ersten Berme.")]
    [DispId(16)]
    double alpha1 { get; set; }

    [Description("Breite des zu verfüllenden Raumes zur Ermittlung des Verdichtungsdruckes.")]
    [DispId(20)]
    double b { get; set; }

    [Description("Verkehrslast auf Geländeoberfläche, die als unendlich ausgedehnt betrachtet werden kann.")]
    [DispId(21)]
    double q0 { get; set; }

    [Description("Index der Einwirkunggruppe, die der Verkehrslast q0 zugeordnet wird.")]
    [DispId(22)]
    int AGrp { get; set; }

    /// <summary>
    /// Loads and both soil layer collections are get-only, so clients can change their contents
    /// through the returned object but cannot swap in another collection.
    /// </summary>
    [Description("Zusatzlasten auf Geländeoberfläche.")]
    [DispId(23)]
    CMWLoadCollection Loads { get; }

    [Description("Gibt einen Objektverweis auf eine CMWSoilLayer-Auflistung zurück.")]
    [DispId(30)]
    CMWSoilLayerCollection SoilLayers { get; }

    [Description("Gibt einen Objektverweis auf eine CMWSoilLayer-Auflistung mit berechneten Ergebniswerten zurück.")]
    [DispId(31)]
    CMWSoilLayerCollection ResultSoilLayers { get; }

    /// <summary>
    /// Clone and Copy return the concrete CMWEarthPressure class rather than this interface.
    /// </summary>
    [DispId(40)]
    CMWEarthPressure Clone();

    [DispId(41)]
    CMWEarthPressure Copy(CMWEarthPressure ep);

    [DispId(42)]
    void Clear();

    [DispId(43)]
    void CalcEP();
  }
}
