/*
 * Declares the IDispatch-only COM contract for an error record. ErrType, TargetSite, ErrNumber,
 * Item and Number are read-write, so a client can describe what failed and where. Title, Message
 * and HelpContext have getters only and cannot be assigned through this interface.
 */
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace Zennelia.MWLib.Interfaces
{
  [ComVisible(true)]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IMWErr
  {
    /// <summary>
    /// DispId 0 makes ErrType the default member, so a script that uses the object as a plain value
    /// reads or assigns ErrType.
    /// </summary>
    [Description("Gibt den Typ der Fehlermeldung zurück oder legt diesen fest.")]
    [DispId(0)]
    eMWErrType ErrType { get; set; }

    [Description("Gibt den Codebereich zurück, der die Fehlermeldung verursacht hat oder legt diesen fest.")]
    [DispId(1)]
    eMWTargetSite TargetSite { get; set; }

    [Description("Gibt einen Wert zur Fehleridentifizierung zurück oder legt diesen fest.")]
    [DispId(2)]
    eMWErrNumber ErrNumber { get; set; }

    [Description("Gibt einen Wert zur Identifizierung eines Bauteils zurück oder legt diesen fest.")]
    [DispId(3)]
    int Item { get; set; }

    [Description("Gibt einen Wert zur Identifizierung eines einem Bauteils zugeordneten Objektes zurück oder legt diesen fest.")]
    [DispId(4)]
    int Number { get; set; }

    [Description("Gibt einen Titel für die Fehlerbeschreibung zurück.")]
    [DispId(5)]
    string Title { get; }

    [Description("Gibt ein Fehlerbeschreibung zurück.")]
    [DispId(6)]
    string Message { get; }

    [Description("Gibt einen Wert zurück, der einen Hilftekontext darstellt.")]
    [DispId(7)]
    int HelpContext { get; }

    /// <summary>
    /// Raise returns a bool and takes no arguments, so it works from the fields already set.
    /// </summary>
    [DispId(10)]
    bool Raise();

    [Description("Initialisiert die Objekteigenschaften mit denen für den jeweiligen Datentyp passenden Initialisierungswert.")]
    [DispId(11)]
    void Clear();
  
  }
}
