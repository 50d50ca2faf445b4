/*
 * Declares the IDispatch-only COM contract for a foundation: a type value, three numbers h0, b0
 * and dp, copy and reset calls, and a Verify that takes a CMWErr and returns a bool.
 */
using System.Runtime.InteropServices;

namespace Zennelia.MWLib.Interfaces
{
  [ComVisible(true)]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IMWFoundation
  {
    [DispId(0)]
    eMWFoundationType FoundationType { get; set; }

    [DispId(1)]
    double h0 { get; set; }

    [DispId(2)]
    double b0 { get; set; }

    [DispId(3)]
    double dp { get; set; }

    [DispId(10)]
    CMWFoundation Clone();

    [DispId(11)]
    CMWFoundation Copy(CMWFoundation sl);

    [DispId(12)]
    void Clear();

    [DispId(13)]
    bool Verify(CMWErr err);
  }
}
