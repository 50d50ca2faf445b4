/*
 * Internal enums with explicit values for calculation, eigenvalue and result control and axis
 * selection.
 */
namespace JALDERO.Common
{
    #region Enums

    internal enum eSTEUERUNG_BERECHNUNG
    {
        eBerechnungAktiv = 0,
        eEigengewicht = 2,
        eTh1Ord = 48,
        eTh1Ord_plastisch = 49,
        eTh1Ord_ausfall = 50,
        eTh1Ord_plast_ausf = 51,
        /// <summary>
        /// Th2Ord repeats the Th1Ord suffixes in the same order, so each value is its Th1Ord
        /// counterpart plus 4.
        /// </summary>
        eTh2Ord = 52,
        eTh2Ord_plastisch = 53,
        eTh2Ord_ausfall = 54,
        eTh2Ord_plast_ausf = 55
    }

    internal enum eSTEUERUNG_EIGENWERTE
    {
        eEigenwerteAktiv = 0,
        eEigenwerteEigengewicht = 2,
        eEgw_stat_lin = 48,
        eEgw_stat_nlin = 49,
        eEgw_dyn_nang = 50,
        eEgw_dyn_ang = 51
    }

    internal enum eSTEUERUNG_ERGEBNISSE
    {
        ePunktLokal = 0
    }

    internal enum eXYZ
    {
        /// <summary>
        /// e3D and eKeine share 0, so a switch cannot list both as cases.
        /// </summary>
        e3D = 0,
        eKeine = 0,
        eXY = 1,
        eYZ = 2,
        eZX = 3,
        eX = 4,
        eY = 5,
        eZ = 6

    }
    #endregion Enums
}
