/*
 * Starts the installer's Windows Forms UI: the language stored in the registry wrapper sets the
 * thread's UI and formatting cultures, its LCID is written back, and the install form runs.
 */
using System;
using System.Windows.Forms;
using JALDERO.Regedit;
using System.Threading;
using System.Globalization;

namespace JALDERO.Install
{
	public static class MainProgram
	{
		/// <summary>
		/// Der Haupteinstiegspunkt für die Anwendung.
		/// </summary>
		[STAThread]
		static void Main(string[] args)
		{
			
			Application.EnableVisualStyles();
			Application.SetCompatibleTextRenderingDefault(false);
			FL_Regedit frlREG = new FL_Regedit();

			// Set the UI language
			Thread.CurrentThread.CurrentUICulture = new CultureInfo(frlREG.SHELL);
			Thread.CurrentThread.CurrentCulture = new CultureInfo(frlREG.SHELL);
			frlREG.SHELL = Thread.CurrentThread.CurrentUICulture.LCID;
			
			frmInstall f = new frmInstall("");
			Application.Run(f);
		}
	}
}
