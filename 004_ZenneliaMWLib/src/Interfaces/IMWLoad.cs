/*
 * Declares the IDispatch-only COM contract for one user-defined load. It carries a number, type
 * and axis, the values Gl, Ql, Gr and Qr with a, l, ey, ez and u, continuity factors per side,
 * group indices, and a reference to a wall or ceiling. Besides copy and reset, it verifies the
 * load against a norm and a group collection for either a ceiling or a wall. It also splits the
 * load into permanent, ordinary variable and accidental parts, each returned as a CMWLoad.
 */
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace Zennelia.MWLib.Interfaces
{
  [ComVisible(true)]
  [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface IMWLoad
  {
    [DispId(1)]
    int No { get; set; }

    [DispId(2)]
    eMWLoadType Typ { get; set; }

    [DispId(3)]
    eMWAxis Axis { get; set; }

    [DispId(4)]
    double Gl { get; set; }

    [DispId(5)]
    double Ql { get; set; }

    [DispId(6)]
    double a { get; set; }

    [DispId(7)]
    double Gr { get; set; }

    [DispId(8)]
    double Qr { get; set; }

    [DispId(9)]
    double l { get; set; }

    [DispId(10)]
    double ey { get; set; }

    [DispId(11)]
    double ez { get; set; }

    [Description("Durchlauffaktor für ständige Einwirkungen auf der linken Geschossdeckenseite.")]
    [DispId(12)]
    double Fac_g_l { get; set; }

    [Description("Durchlauffaktor für veränderliche Einwirkungen auf der linken Geschossdeckenseite.")]
    [DispId(13)]
    double Fac_q_l { get; set; }

    [Description("Durchlauffaktor für ständige Einwirkungen auf der rechten Geschossdeckenseite.")]
    [DispId(14)]
    double Fac_g_r { get; set; }

    [Description("Durchlauffaktor für veränderliche Einwirkungen auf der rechten Geschossdeckenseite.")]
    [DispId(15)]
    double Fac_q_r { get; set; }

    [Description("Gibt den Abstand einer vertikalen Einzellast auf einer Wand, gemessen vom Wandkopf, zurück oder legt diesen fest.")]
    [DispId(16)]
    double u { get; set; }

    [DispId(17)]
    string Pos { get; set; }

    [DispId(18)]
    int EWGrp { get; set; }

    [DispId(19)]
    int ZusGrp { get; set; }

    [DispId(20)]
    int AltGrp { get; set; }

    /// <summary>
    /// IsLeft and IsRight have no setters, so COM clients cannot assign them directly.
    /// </summary>
    [DispId(21)]
    bool IsLeft { get; }

    [DispId(22)]
    bool IsRight { get; }

    [Description("Referenz auf Wand oder Decke.")]
    [DispId(23)]
    int Ref { get; set; }

    [DispId(30)]
    CMWLoad Clone();

    [DispId(31)]
    CMWLoad Copy(CMWLoad l);

    [DispId(32)]
    void Clear();

    /// <summary>
    /// Each Verify overload has its own DispId, so an IDispatch caller selects one by DispId, not
    /// by argument types. This overload takes a ceiling; the next two take a wall plus either a
    /// design method or an int Flag.
    /// </summary>
    [DispId(33)]
    bool Verify(eMWNorm Norm, CMWErr err, CMWCeiling c, CMWEGrpCollection col);

    [DispId(34)]
    bool Verify(eMWNorm Norm, CMWErr err, CMWWall w, CMWEGrpCollection col, eMWDesignMethod DesignMethod);

    [DispId(35)]
    bool Verify(eMWNorm Norm, CMWErr err, CMWWall w, CMWEGrpCollection col, int Flag);

    /// <summary>
    /// ExtractDeathLoad takes no norm, matching IsG. The variable-part calls take the norm and
    /// group collection, because which part counts as ordinary or accidental is decided with them,
    /// as in IsQ and IsA.
    /// </summary>
    [DispId(36)]
    CMWLoad ExtractDeathLoad();

    /// <summary>
    /// Only this extraction takes Fac; ExtractExceptionalLoad has no factor argument.
    /// </summary>
    [Description("Extrahiert die gewöhnlichen veränderlichen Lastanteile einer benutzerdefinierten Last und gibt diese zurück.")]
    [DispId(39)]
    CMWLoad ExtractLiveLoad(eMWNorm Norm, CMWEGrpCollection ewg, double Fac);

    [Description("Extrahiert die außergewöhnlichen veränderlichen Lastanteile einer benutzerdefinierten Last und gibt diese zurück.")]
    [DispId(40)]
    CMWLoad ExtractExceptionalLoad(eMWNorm Norm, CMWEGrpCollection ewg);

    [DispId(41)]
    [Description("Gibt an, die Last einen ständige Lastanteil aufweist oder nicht.")]
    bool IsG();

    [Description("Gibt an, ob der veränderliche Lastanteil eine gewöhnliche Last darstellt.")]
    [DispId(42)]
    bool IsQ(eMWNorm Norm, CMWEGrpCollection col);

    [DispId(43)]
    [Description("Gibt an, ob der veränderliche Lastanteil eine außergewöhnliche Last darstellt.")]
    bool IsA(eMWNorm Norm, CMWEGrpCollection col);

  }
}
