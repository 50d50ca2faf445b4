/*
 * Declares the IDispatch-only COM contract for a list of CMWLoad objects. It offers the same
 * indexing, editing, copying and enumeration members as the load case list. It also adds
 * list-level forms of the per-load extraction and classification calls, whose descriptions say
 * each extraction returns its parts as a new collection.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Collections;
using System.Runtime.InteropServices;

namespace Zennelia.MWLib.Interfaces
{
  [ComVisible(true)]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IMWLoadCollection
  {
    /// <summary>
    /// DispId 0 makes the indexer the default member, and its setter lets a client replace the load
    /// stored at an index.
    /// </summary>
    [Description("Ruft das Element am angegebenen Index ab oder legt dieses fest.")]
    [DispId(0)]
    CMWLoad this[int index] { get; set; }

    [DispId(1)]
    int Count { get; }

    [DispId(20)]
    CMWLoad Add(CMWLoad l);

    [DispId(21)]
    CMWLoadCollection AddRange(CMWLoadCollection col);

    [DispId(22)]
    CMWLoad Insert(int index, CMWLoad l);

    [DispId(23)]
    CMWLoadCollection InsertRange(int index, CMWLoadCollection col);

    [DispId(24)]
    void Delete(int index);

    [DispId(25)]
    void Clear();

    [DispId(26)]
    CMWLoadCollection Clone();

    [DispId(27)]
    CMWLoadCollection Copy(CMWLoadCollection col);

    [DispId(28)]
    int IndexOf(CMWLoad item);

    /// <summary>
    /// The arguments mirror the per-load calls. The permanent extraction takes none, the ordinary
    /// variable one takes norm, group collection and Fac, and the accidental one takes norm and
    /// group collection; its per-load counterpart is named ExtractExceptionalLoad.
    /// </summary>
    [Description("Extrahiert die ständigen Lastanteile aus den benutzerdefinierten Lasten der Auflistung und gibt diese als neue Auflistung zurück.")]
    [DispId(40)]
    CMWLoadCollection ExtractDeathLoads();

    [Description("Extrahiert die veränderlichen Lastanteile aus den benutzerdefinierten Lasten der Auflistung und gibt diese als neue Auflistung zurück.")]
    [DispId(41)]
    CMWLoadCollection ExtractLiveLoads(eMWNorm Norm, CMWEGrpCollection ewg, double Fac);

    [Description("Extrahiert die außergewöhnliche veränderlichen Lastanteile aus den benutzerdefinierten Lasten der Auflistung und gibt diese als neue Auflistung zurück.")]
    [DispId(42)]
    CMWLoadCollection ExtractAccidentalLoads(eMWNorm Norm, CMWEGrpCollection ewg);

    /// <summary>
    /// IsG needs no arguments, while IsQ and IsA take the norm and group collection, the same split
    /// as on a single load.
    /// </summary>
    [DispId(43)]
    [Description("Gibt an, ob ständige Einwirkungen enthalten sind.")]
    bool IsG();

    [DispId(44)]
    [Description("Gibt an, ob gewöhnlich veränderliche Einwirkungen enthalten sind.")]
    bool IsQ(eMWNorm Norm, CMWEGrpCollection col);

    [DispId(45)]
    [Description("Gibt an, ob außergewöhnlich veränderliche Einwirkungen enthalten sind.")]
    bool IsA(eMWNorm Norm, CMWEGrpCollection col);

    /// <summary>
    /// DispId -4 is DISPID_NEWENUM, the member For Each asks for when iterating the list from VB or
    /// script.
    /// </summary>
    [DispId(-4)]
    IEnumerator NewEnum();
  }
}
