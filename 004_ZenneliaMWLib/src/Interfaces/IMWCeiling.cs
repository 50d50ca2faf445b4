using System.Runtime.InteropServices;
using System.ComponentModel;

namespace Zennelia.MWLib.Interfaces
{
	[ComVisible(true), 
    InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IMWCeiling
	{
        #region Properties
        /// <summary>
        /// Gibt an, ob die Geschossdecke links oder/und rechts abliegend ist 
        /// oder liegt dies fest. Bei links- und rechtsbaliegenden Decken ist 
        /// zwischen gelenkigen und durchlaufenden Geschossdecken zu 
        /// unterscheiden.
        /// </summary>
        [DispId(1),
        Description("Gibt an, ob die Geschossdecke links oder/und rechts " +
        "abliegend ist  oder liegt dies fest. Bei links- und rechtsbaliegenden " +
        "Decken ist zwischen gelenkigen und durchlaufenden Geschossdecken zu " +
        "unterscheiden.")]
        eMWCeilingSys Sys { get; set; }
        /// <summary>
        /// Gibt die Konstruktionsart zurück oder legt diese fest. Die Konstruktionsart 
        /// entscheidet darüber, ob sich eine Rahmenwirkung entfaltet oder nicht. Bei 
        /// Balkendecken wird zur Berechnungd er Knotenmomente die 5%-Regel angewandt.
        /// </summary>
        [DispId(2),
        Description("Gibt die Konstruktionsart zurück oder legt diese fest. Die Konstruktionsart " +
        "entscheidet darüber, ob sich eine Rahmenwirkung entfaltet oder nicht. Bei Balkendecken wird " +
        "zur Berechnungd er Knotenmomente die 5%-Regel angewandt.")]
        eMWCeilingType Typ { get; set; }
        /// <summary>
        /// Gibt das charakteristische Elastizitätsmodul für das Deckenmaterial 
        /// zurück oder legt dieses fest.
        /// </summary>
        [DispId(3),
        Description("Gibt das charakteristische Elastizitätsmodul für das Deckenmaterial " +
        "zurück oder legt dieses fest.")]
        double EMod { get; set; }
        /// <summary>
        /// Maximalwert aus den Deckendicken der linken und rechten Geschossdeckenseiten. 
        /// Bei durchlaufenden Decken weisen beide Deckenseiten die gleiche Dicke auf.
        /// </summary>
        [DispId(4),
        Description("Maximalwert aus den Deckendicken der linken und rechten Geschossdeckenseiten. " +
        "Bei durchlaufenden Decken weisen beide Deckenseiten die gleiche Dicke auf.")]
        double d0 { get; }
        /// <summary>
        /// Bezeichnung der Wand.
        /// </summary>
        [DispId(5),
        Description("Bezeichnung der Wand.")]
        string Name { get; set; }
        #endregion
        
        #region Linke Deckenseite

        /// <summary>
        /// Gibt an, ob die Geschossdecke linksabliegend ist.
        /// </summary>
        [DispId(10),
        Description("Gibt an, ob die Geschossdecke linksabliegend ist.")]
        bool IsLeft { get; }
        /// <summary>
        /// Spannweite der linken Deckenseite.
        /// </summary>
        [DispId(11),
        Description("Spannweite der linken Deckenseite.")]
        double l0_l { get; set; }
        /// <summary>
        /// Lasteinflussbreite der linken Geschossdeckenseite.
        /// </summary>
        [DispId(12),
        Description("Lasteinflussbreite der linken Geschossdeckenseite.")]
        double b0_l { get; set; }
        /// <summary>
        /// Dicke der linken Geschossdeckenseite.
        /// </summary>
        [DispId(13),
        Description("Dicke der linken Geschossdeckenseite.")]
        double d0_l { get; set; }
        /// <summary>
        /// Auflagertiefe der linken Geschossdeckenseite.
        /// </summary>
        [DispId(14),
        Description("Auflagertiefe der linken Geschossdeckenseite.")]
        double a0_l { get; set; }
        /// <summary>
        /// Gibt das Eigengewicht der linksabliegenden Deckenkonstruktion zurück.
        /// </summary>
        [DispId(15),
        Description("Gibt das Eigengewicht der linksabliegenden Deckenkonstruktion zurück.")]
        double g0_l { get; }
        /// <summary>
        /// Lagerbedingung der linkeabliegenden Geschossdeckenseite.
        /// </summary>
        [DispId(16),
        Description("Lagerbedingung der linkeabliegenden Geschossdeckenseite.")]
        eMWCeilingSupportingType Supporting_l { get; set; }

        #endregion
        #region Rechte Deckenseite
        /// <summary>
        /// Gibt an, ob die Geschossdecke rechtsabliegend ist.
        /// </summary>
        [DispId(30),
        Description("Gibt an, ob die Geschossdecke rechtsabliegend ist.")]
        bool IsRight { get; }
        /// <summary>
        /// Spannweite der rechten Deckenseite.
        /// </summary>
        [DispId(31),
        Description("Spannweite der rechten Deckenseite.")]
        double l0_r { get; set; }
        /// <summary>
        /// Lasteinflussbreite der rechten Deckenseite.
        /// </summary>
        [DispId(32),
        Description("Lasteinflussbreite der rechten Deckenseite.")]
        double b0_r { get; set; }
        /// <summary>
        /// Dicke der rechten Deckenseite.
        /// </summary>
        [DispId(33),
        Description("Dicke der rechten Deckenseite.")]
        double d0_r { get; set; }
        /// <summary>
        /// Auflagertiefe der rechten Deckenseite.
        /// </summary>
        [DispId(34),
        Description("Auflagertiefe der rechten Deckenseite.")]
        double a0_r { get; set; }
        /// <summary>
        /// Gibt das Eigengewicht der rechtsabliegenden Deckenkonstruktion zurück.
        /// </summary>
        [DispId(35),
        Description("Gibt das Eigengewicht der rechtsabliegenden Deckenkonstruktion zurück.")]
        double g0_r { get; }
        /// <summary>
        /// Lagerbedingung der rechtsabliegenden Deckenseite.
        /// </summary>
        [DispId(36),
        Description("Lagerbedingung der rechtsabliegenden Deckenseite.")]
        eMWCeilingSupportingType Supporting_r { get; set; }
        #endregion

        #region Methoden
        /// <summary>
        /// Erstellt eine neue Instanz der MW-Geschossdecken-Klasse, deren Daten mit 
        /// denen des Objektes der aufgerufenen Methode übereinstimmen.
        /// </summary>
        /// <returns>Die neu erstellte Instanz des MW-Geschossdeckenobjektes .</returns>
        [DispId(60)]
        CMWCeiling Clone();
        /// <summary>
        /// Kopiert den Inhalt des Objektes in das übergebene Objekt.
        /// </summary>
        /// <param name="c">Die Instanz des Geschossdeckenobjektes, in die der Inhalt 
        /// der Geschossdeckeninstanz kopiert werden soll.</param>
        /// <returns>Das Objekt c, in das der Inhalt des Objektes kopiert wurde.</returns>
        [DispId(61)]
        CMWCeiling Copy(CMWCeiling c);
        /// <summary>
        /// Initialisiert die Objekteigenschaften mit denen für den jeweiligen 
        /// Datentyp passenden Initialisierungswert.
        /// </summary>
        [DispId(62)]
        void Clear();
        /// <summary>
        /// Überprüft die Integrität des Geschossdeckenobjektes .
        /// </summary>
        /// <param name="err">In dieses Objekt werden Fehlermeldungen geschrieben, falls 
        /// das Geschossdeckenobjekt keine vollständigen und/oder konsistente Daten 
        /// enthält.</param>
        /// <param name="w">Die Wandinstanz, die der Geschossdecke zugeordnet ist.</param>
        /// <returns>True, wenn das Objekt vollständige und konsistente Daten enthält, 
        /// ansonsten False.</returns>
        [DispId(63)]
        bool Verify(CMWErr err, CMWWall w);
        /// <summary>
        /// Ordnet der Geschossdecke ein CMWLoad-Objkt zu, dass die Lastverteilungsbreiten und 
        /// die Einwirkungsgruppenbeziehungen enthält.
        /// </summary>
        /// <param name="CeilingLoad">Objkt mit den Beziehungen zwischen Decken 
        /// und Einwirkungsgruppen</param>
        [DispId(64)]
        void SetFactors(CMWLoad CeilingLoad);
        #endregion
    }
}
