/*
 * Declares the IDispatch-only COM contract for a list of CMWLoadCase objects, with indexed access,
 * add, insert, delete, copy, IndexOf lookup and a list-wide Verify taking a CMWErr.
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
  public interface IMWLoadCaseCollection
  {
    /// <summary>
    /// DispId 0 makes the indexer the default member, so VB-style clients can write col(i).
    /// </summary>
    [Description("Ruft das Element am angegebenen Index ab oder legt dieses fest.")]
    [DispId(0)]
    CMWLoadCase this[int index] { get; set; }

    [DispId(1)]
    int Count { get; }

    [DispId(20)]
    CMWLoadCase Add(CMWLoadCase c);

    [DispId(21)]
    CMWLoadCaseCollection AddRange(CMWLoadCaseCollection col);

    [DispId(22)]
    CMWLoadCase Insert(int index, CMWLoadCase c);

    [DispId(23)]
    CMWLoadCaseCollection InsertRange(int index, CMWLoadCaseCollection col);

    [DispId(24)]
    void Delete(int index);

    [DispId(25)]
    void Clear();

    [DispId(26)]
    CMWLoadCaseCollection Clone();

    [DispId(27)]
    CMWLoadCaseCollection Copy(CMWLoadCaseCollection col);

    [DispId(28)]
    int IndexOf(CMWLoadCase item);

    [DispId(29)]
    bool Verify(CMWErr err);

    /// <summary>
    /// DispId -4 is the standard DISPID_NEWENUM, which lets VB and script clients walk the list
    /// with For Each.
    /// </summary>
    [DispId(-4)]
    IEnumerator NewEnum();
  }
}
