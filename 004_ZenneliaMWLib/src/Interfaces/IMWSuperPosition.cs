using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Security;
using Zennelia.MWLib.Calculation;

namespace Zennelia.MWLib.Interfaces
{
	/// <summary>
	/// Überlagerung.
	/// </summary>
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[ComVisible(true)]
	public interface IMWSuperPosition
	{
		#region Eigenschaften

		/// <summary>
		/// Gibt die lfd. Nummer aller bemessungsreleventen Überlagerungen oder legt diese fest.
		/// </summary>
		[DispId(0)]
		[Description("Gibt die lfd. Nummer aller bemessungsreleventen Überlagerungen oder legt diese fest.")]
		int No
		{
			get;
			set;
		}

		/// <summary>
		/// Gibt einen Wert zurück, der den der Überlagerung zugrundeliegenden Nachweis darstellt oder legt diesen fest.
		/// </summary>
		[DispId(1)]
		[Description("Gibt einen Wert zurück, der den der Überlagerung zugrundeliegenden Nachweis darstellt oder legt diesen fest.")]
		eMWLCCType Typ
		{
			get;
			set;
		}

		/// <summary>
		/// Gibt einen Wert zurück, der die Kombinationsregel der zugrundeliegenden Bemessungssituation beschreibt oder legt diesen fest.
		/// </summary>
		[DispId(2)]
		[Description("Gibt einen Wert zurück, der die Kombinationsregel der zugrundeliegenden Bemessungssituation beschreibt oder legt diesen fest.")]
		eMWDesignType Design
		{
			get;
			set;
		}

		/// <summary>
		/// Bezeichnung der Überlagerung.
		/// </summary>
		[DispId(3)]
		[Description("Bezeichnung der Überlagerung.")]
		string Name
		{
			get;
			set;
		}

		/// <summary>
		/// Gibt an, ob die Überlagerung mit ihrem zugrundeliegendem Bemessungsformat 
		/// in der Wandbemessung eingeganen sind.
		/// </summary>
		[DispId(4)]
		[Description("Gibt an, ob die Überlagerung mit ihrem zugrundeliegenden Bemessungsformat in der Wandbemessung entgalten ist oder legt dieses fest.")]
		bool IsUsed
		{
			get;
		}

		#endregion Eigenschaften

		#region Methoden

		/// <summary>
		/// Legt eine neue Instanz der CMWSuperPosition-Klasse an.
		/// </summary>
		/// <returns>Klonkopie des aktuellen CMWSuperPosition-Objekts.</returns>
		[DispId(24)]
		CMWSuperPosition Clone();

		/// <summary>
		/// Kopiert die Eigenschaften vom übergebene CMWSuperPosition-Objekt in die aktuelle CMWSuperPosition-Instanz.
		/// </summary>
		/// <param name="lc">CMWSuperPosition-Objekt (Quelle).</param>
		/// <returns>Kopie des CMWSuperPosition-Objekts.</returns>
		[DispId(25)]
		CMWSuperPosition Copy(CMWSuperPosition lc);

		/// <summary>
		/// Löscht alle Objekteigenschaften.
		/// </summary>
		[DispId(26)]
		void Clear();

		/// <summary>
		/// Überprüft die Gültigkeit der Eigenschaften und gibt im Fehlerfall ein CMWErr-Objekt zurück.
		/// </summary>
		/// <param name="err">Fehlerstruktur.</param>
		/// <returns>True wenn Fehler.</returns>
		[DispId(27)]
		bool Verify(CMWErr err);

		/// <summary>
		/// Gibt den Überlagerungsfaktor zurück.
		/// </summary>
		[DispId(30)]
		double GetFactor(int nlc);

		/// <summary>
		/// Gibt die Bemessungswerte der Schnittgrößen zurück.
		/// </summary>
		[DispId(31)]
		[Description("Gibt die Bemessungswerte der Schnittgrößen zurück.")]
		MWInternalForces[] GetIntForces();

		/// <summary>
		/// Gibt an, ob die ein Scnittkraftverlauf vorliegt.
		/// </summary>
		[DispId(32)]
		[Description("Gibt an, ob die ein Scnittkraftverlauf vorliegt.")]
		bool IsIntForces(eMWIForcesTypes IForcesType);

		#endregion Methoden
	}
}
