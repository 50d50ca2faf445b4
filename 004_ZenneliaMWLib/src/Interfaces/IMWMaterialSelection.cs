/*
 * Exposes to COM clients a material selection: a database file path plus ShowDialog, whose ref
 * parameter lets an implementation hand back a different CMWMaterial object to the caller.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using Zennelia.MWLib.Material;
using System.Runtime.InteropServices;
using System.Security;

namespace Zennelia.MWLib.Interfaces
{
	/// <summary>
	/// With IDispatch only, COM clients bind late and reach members through the DispId values given
	/// below.
	/// </summary>
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[ComVisible(true)]
	public interface IMWMaterialSelection
	{
		/// <summary>
		/// Dateiname mit vollständigem Datenpfad.
		/// </summary>
		[DispId(0)]
		[Description("Dateiname mit vollständigem Datenpfad.")]
		String DatabaseName
		{
			get;
			set;
		}

		/// <summary>
		/// Method - Auswahlformular öffnen.
		/// </summary>
		[DispId(10)]
		[Description("Zeigt eine Dialog ffür die Definition von Rezeptmauerwerk und zur Auswahl von Mauerwerk nach Zulassung zur Verfügung.")]
		bool ShowDialog(ref Zennelia.MWLib.Material.CMWMaterial m);
	}
}
