using System.Runtime.InteropServices;
using System.ComponentModel;
namespace Zennelia.MWLib.Interfaces
{
    [ComVisible(true), 
    InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IMWEGrp
    {
        #region Properties
        /// <summary>
        /// Identifizierer.
        /// </summary>
        [DispId(0),
        Description("Identifizierer.")]
        int ID { get; set; }
        /// <summary>
        /// Gibt einen Wert zurück, der beschreibt, ob der veränderliche Anteil
        /// eine Last eine gewöhnliche oder außergewöhnliche Einwirkung ist.
        /// </summary>
        [DispId(1),
        Description("Gibt einen Wert zurück, der beschreibt, ob der veränderliche Anteil " +
        "eine Last eine gewöhnliche oder außergewöhnliche Einwirkung ist.")]
        eMWActionType Typ { get; set; }
        /// <summary>
        /// Gibt die Bezeichnung der Einwirkung urück oder legt diese fest.
        /// </summary>
        [DispId(2),
        Description("Gibt die Bezeichnung der Einwirkung urück oder legt diese fest.")]
        string Name { get; set; }
        /// <summary>
        /// Unterer Wert des TSBW für Einwirkungen in ständigen und vorübergehenden 
        /// Bemessungsituationen der Tragfähigkeit.
        /// </summary>
        [DispId(3),
        Description("Unterer Wert des TSBW für Einwirkungen in ständigen und vorübergehenden " +
        "Bemessungsituationen der Tragfähigkeit.")]
        double GammaFInfPT { get; set; }
        /// <summary>
        /// Obere Wert des TSBW für Einwirkungen in ständigen und vorübergehenden 
        /// Bemessungsituationen der Tragfähigkeit.
        /// </summary>
        [DispId(4),
        Description("Obere Wert des TSBW für Einwirkungen in ständigen und vorübergehenden " +
        "Bemessungsituationen der Tragfähigkeit.")]
        double GammaFSupPT { get; set; }
        /// <summary>
        /// Unterer Wert des TSBW für Einwirkungen in ständigen und vorübergehenden 
        /// Bemessungsituationen der Tragfähigkeit.
        /// </summary>
        [DispId(5),
        Description("Unterer Wert des TSBW für Einwirkungen in ständigen und vorübergehenden " +
        "Bemessungsituationen der Tragfähigkeit.")]
        double GammaFInfA { get; set; }
        /// <summary>
        /// Obere Wert des TSBW für Einwirkungen in außergwöhnlichen 
        /// Bemessungsituationen der Tragfähigkeit.
        /// </summary>
        [DispId(6),
        Description("Obere Wert des TSBW für Einwirkungen in außergwöhnlichen " +
        "Bemessungsituationen der Tragfähigkeit.")]
        double GammaFSupA { get; set; }
        /// <summary>
        /// Gibt den Kombinationsbeiwert zurück oder legt diese fest.
        /// </summary>
        [DispId(7),
        Description("Gibt den Kombinationsbeiwert zurück oder legt diese fest.")]
        double Psi0 { get; set; }
        /// <summary>
        /// Gibt den Häufigen Beiwert zurück oder legt diese fest.
        /// </summary>
        [DispId(8),
        Description("Gibt den Häufigen Beiwert zurück oder legt diese fest.")]
        double Psi1 { get; set; }
        /// <summary>
        /// Gibt den Quasi-Ständiger Beiwert zurück oder legt diese fest.
        /// </summary>
        [DispId(9),
        Description("Gibt den Quasi-Ständiger Beiwert zurück oder legt diese fest.")]
        double Psi2 { get; set; }
        #endregion

        #region methods
        /// <summary>
        /// Initialisiert die Objekteigenschaften mit denen für den jeweiligen Datentyp passenden Initialisierungswert.
        /// </summary>
        [DispId(10),
        Description("Initialisiert die Objekteigenschaften mit denen für den jeweiligen " +
        "Datentyp passenden Initialisierungswert.")]
        void Clear();
        /// <summary>
        /// Erstellt eine neue Instanz der CColEGrp-Klasse, deren Daten mit denen des Objektes der aufgerufenen Methode übereinstimmen.
        /// </summary>
        /// <returns>Eine neue Instanz der CColEGrp-Klasse, deren Daten mit denen des Objektes der aufgerufenen Methode übereinstimmen.</returns>
        [DispId(11),
        Description("Erstellt eine neue Instanz der CColEGrp-Klasse, deren Daten mit denen " +
        "des Objektes der aufgerufenen Methode übereinstimmen.")]
        CMWEGrp Clone();
        /// <summary>
        /// Kopiert den Inhalt des Objektes in das übergebene Objekt.
        /// </summary>
        /// <param name="e">Das CMWEGrp-Objekt, in das der Inhalt übertragen werden soll.</param>
        /// <returns>Das Objekt e, in das der Inhalt kopiert wurde.</returns>
        [DispId(12),
        Description("Kopiert den Inhalt des Objektes in das übergebene Objekt.")]
        CMWEGrp Copy(CMWEGrp e);

        #endregion	
    }
}
