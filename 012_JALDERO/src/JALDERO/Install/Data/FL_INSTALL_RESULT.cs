using JALDERO.Install.Const;

namespace JALDERO.Install.Data
{
	/// <summary>
	/// Ergebnisse der Lizenzprüfung (Werte wie die Fehler in FLConst)
	/// </summary>
	internal enum FL_INSTALL_RESULT
	{
		ERR_LICENSE_TIME = FLConst.ERR_LICENSE_TIME,
		ERR_SSV_TIMEOUT2 = FLConst.ERR_SSV_TIMEOUT,
		ERR_DEMO_TIMEOUT = FLConst.ERR_DEMO_TIMEOUT
	}
}
