using System.Data;

namespace Zennelia.MWLib.Material
{
	internal delegate void GetDataSetEventHandler(object sender, ref DataSet ds);

	/// <summary>
	/// Beschreibt die Lochung der Steine.
	/// </summary>
	public enum eMWTyp
	{
		/// <summary>
		/// Undefiniert
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Vollblock.
		/// </summary>
		Vollblock = 1,

		/// <summary>
		/// Hohlblock.
		/// </summary>
		Hohlblock = 2,

		/// <summary>
		/// Hochlochsteine (nur DIN 1053-1).
		/// </summary>
		Hochloch = 3
	}

	/// <summary>
	/// Beschreibt den Typ der Quelle des Materials.
	/// </summary>
	public enum eMWMTyp
	{
		/// <summary>
		/// Undefiniert
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Kennwerte nach der Norm
		/// </summary>
		Norm = 1,

		/// <summary>
		/// Kennwerte nach Zulassung
		/// </summary>
		Approval = 2,

		/// <summary>
		/// Kennwerte benutzerdefiniert
		/// </summary>
		Userdefined = 3
	}

	/// <summary>
	/// Beschreibt die Festigkeitsklasse der Steine.
	/// </summary>
	public enum eMWStFk
	{
		/// <summary>
		/// Undefiniert.
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Festigkeitsklasse 2.
		/// </summary>
		StFk2 = 2,

		/// <summary>
		/// Festigkeitsklasse 4.
		/// </summary>
		StFk4 = 4,

		/// <summary>
		/// Festigkeitsklasse 6.
		/// </summary>
		StFk6 = 6,

		/// <summary>
		/// Festigkeitsklasse 8.
		/// </summary>
		StFk8 = 8,

		/// <summary>
		/// Festigkeitsklasse 10.
		/// </summary>
		StFk10 = 10,

		/// <summary>
		/// Festigkeitsklasse 12.
		/// </summary>
		StFk12 = 12,

		/// <summary>
		/// Festigkeitsklasse 16.
		/// </summary>
		StFk16 = 16,

		/// <summary>
		/// Festigkeitsklasse 20.
		/// </summary>
		StFk20 = 20,

		/// <summary>
		/// Festigkeitsklasse 28.
		/// </summary>
		StFk28 = 28,

		/// <summary>
		/// Festigkeitsklasse 36.
		/// </summary>
		StFk36 = 36,

		/// <summary>
		/// Festigkeitsklasse 48.
		/// </summary>
		StFk48 = 48,

		/// <summary>
		/// Festigkeitsklasse 60.
		/// </summary>
		StFk60 = 60
	}

	/// <summary>
	/// Beschreibt die Steinart.
	/// </summary>
	public enum eMWSTyp
	{
		/// <summary>
		/// Undefiniert.
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Mauerziegel.
		/// </summary>
		Mauerziegel = 1,

		/// <summary>
		/// Kalksandsteine.
		/// </summary>
		Kalksandsteine = 2,

		/// <summary>
		/// Normalbetonsteine.
		/// </summary>
		Normalbetonsteine = 3,

		/// <summary>
		/// Leichtbetonsteine.
		/// </summary>
		Leichtbetonsteine = 4,

		/// <summary>
		/// Planstein-Porenbetonsteine.
		/// </summary>
		Porenbetonsteine = 5,
	      
		/// <summary>
		/// Betonwerksteine.
		/// </summary>
		Betonwerksteine = 6,

		/// <summary>
		/// Naturwerksteine.
		/// </summary>
		Naturwerksteine = 7,

		/// <summary>
		/// Hüttensteine.
		/// </summary>
		Huettensteine = 8
	}

	/// <summary>
	/// Beschreibt die Mörtelgruppe der Mörtel.
	/// </summary>
	public enum eMWMG
	{
		/// <summary>
		/// Undefiniert.
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Mörtelgruppe I (Mischungsverhältnis = 1:3).
		/// </summary>
		MGI = 1,

		/// <summary>
		/// Mörtelgruppe II (Mischungsverhältnis = 1:0,25:3).
		/// </summary>
		MGII = 2,

		/// <summary>
		/// Mörtelgruppe IIa (nur DIN 1053-100).
		/// </summary>
		MGIIa = 3,

		/// <summary>
		/// Mörtelgruppe III (Mischungsverhältnis = 1:0,5:4,5).
		/// </summary>
		MGIII = 4,

		/// <summary>
		/// Mörtelgruppe IIIa (Mischungsverhältnis = 1:1:6).
		/// </summary>
		MGIIIa = 5,

		/// <summary>
		/// Leichtmörtel der Mörtelgruppe LM 21.
		/// </summary>
		MGLM21 = 6,
	      
		/// <summary>
		/// Leichtmörtel der Mörtelgruppe LM 36.
		/// </summary>
		MGLM36 = 7,

		/// <summary>
		/// Dünnbettmörtel.
		/// </summary>
		MGDM = 8
	}

	/// <summary>
	/// Beschreibt die Kategorie der Steine.
	/// </summary>
	public enum eMWCategory
	{
		/// <summary>
		/// Undefiniert.
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Kategorie I (mindestens 90% der Bezugsmenge).
		/// </summary>
		Category_I = 1,

		/// <summary>
		/// Kategorie II (unbeschränkte Lieferung).
		/// </summary>
		Category_II = 2
	}

	/// <summary>
	/// Beschreibt die Rohdicht der Steine.
	/// </summary>
	public enum eMWRk
	{
		/// <summary>
		/// Undefiniert.
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Rohdichteklasse 0,35.
		/// </summary>
		Rk35 = 35,

		/// <summary>
		/// Rohdichteklasse 0,40.
		/// </summary>
		Rk40 = 40,

		/// <summary>
		/// Rohdichteklasse 0,45.
		/// </summary>
		Rk45 = 45,

		/// <summary>
		/// Rohdichteklasse 0,50.
		/// </summary>
		Rk50 = 50,

		/// <summary>
		/// Rohdichteklasse 0,55.
		/// </summary>
		Rk55 = 55,

		/// <summary>
		/// Rohdichteklasse 0,60.
		/// </summary>
		Rk60 = 60,

		/// <summary>
		/// Rohdichteklasse 0,65.
		/// </summary>
		Rk65 = 65,

		/// <summary>
		/// Rohdichteklasse 0,70.
		/// </summary>
		Rk70 = 70,

		/// <summary>
		/// Rohdichteklasse 0,75.
		/// </summary>
		Rk75 = 75,

		/// <summary>
		/// Rohdichteklasse 0,80.
		/// </summary>
		Rk80 = 80,
	      
		/// <summary>
		/// Rohdichteklasse 0,90.
		/// </summary>
		Rk90 = 90,

		/// <summary>
		/// Rohdichteklasse 1,0.
		/// </summary>
		Rk100 = 100,

		/// <summary>
		/// Rohdichteklasse 1,2.
		/// </summary>
		Rk120 = 120,

		/// <summary>
		/// Rohdichteklasse 1,4.
		/// </summary>
		Rk140 = 140,

		/// <summary>
		/// Rohdichteklasse 1,6.
		/// </summary>
		Rk160 = 160,

		/// <summary>
		/// Rohdichteklasse 1,8.
		/// </summary>
		Rk180 = 180,

		/// <summary>
		/// Rohdichteklasse 2,0.
		/// </summary>
		Rk200 = 200,

		/// <summary>
		/// Rohdichteklasse 2,2.
		/// </summary>
		Rk220 = 220,

		/// <summary>
		/// Rohdichteklasse 2,4.
		/// </summary>
		Rk240 = 240
	}
	
	/// <summary>
	/// Beschreibt die Mörteltyp.
	/// </summary>
	public enum eMWMortarType
	{
		/// <summary>
		/// Undefiniert.
		/// </summary>
		Undefined = 0,

		/// <summary>
		/// Normmörtel.
		/// </summary>
		Prescibed = 1,

		/// <summary>
		/// Eignungsgeprüfter Mörtel.
		/// </summary>
		Designed = 2
	}
} //end of Namespace
