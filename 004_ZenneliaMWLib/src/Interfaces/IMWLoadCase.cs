/*
 * Declares the IDispatch-only COM contract for a load case: its type, action type, name, group
 * indices, and four load collections for wall, ceiling, horizontal and shear loads. The
 * collections have setters as well as getters, so a client can replace a whole collection and not
 * only edit its contents. ExtractLoads hands back load numbers as an int array, which reaches COM
 * clients as a SAFEARRAY.
 */
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace Zennelia.MWLib.Interfaces
{
  [ComVisible(true)]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IMWLoadCase
  {
    /// <summary>
    /// DispId 0 makes Typ the default member of a load case.
    /// </summary>
    [Description("Typ des Lastfalls.")]
    [DispId(0)]
    eMWLoadCaseType Typ { get; set; }

    [Description("Gibt den Typ der Einwirkung zurück oder legt diesen fest.")]
    [DispId(1)]
    eMWActionType ActionType { get; set; }

    [Description("Gibt die Typbezeichnung des Lastfalls zurück.")]
    [DispId(2)]
    string TypName { get; }

    [DispId(3)]
    string Name { get; set; }

    [DispId(4)]
    int EWGrp { get; set; }

    [DispId(5)]
    int AltGrp { get; set; }

    [DispId(6)]
    CMWLoadCollection WallLoads { get; set; }

    [DispId(7)]
    CMWLoadCollection CeilingLoads { get; set; }

    [DispId(8)]
    CMWLoadCollection HorzLoads { get; set; }

    [DispId(9)]
    CMWLoadCollection ShearLoads { get; set; }

    [DispId(24)]
    CMWLoadCase Clone();

    [DispId(25)]
    CMWLoadCase Copy(CMWLoadCase lc);

    [DispId(26)]
    void Clear();

    [DispId(27)]
    bool Verify(CMWErr err);

    [Description("Gibt die Nummern der dem Lastfall zugeordneten Lasten zurück.")]
    [DispId(30)]
    int[] ExtractLoads();
  }
}
