/*
 * Opens a dialog for choosing or editing a masonry material and tells the caller whether it
 * changed. EN_1996 materials with the ÖNORM_B_1996 or NA_BS_EN_1996 annex get a dedicated form,
 * and other EN_1996 annexes get no dialog. Every other norm uses a form fed from a DBStream whose
 * data set is prepared for that norm. On Abort the material is put back from a clone taken before
 * the form opened.
 */
#region Using directives

using System.Windows.Forms;
using System.Runtime.InteropServices;

using JALDERO.Forms.Interfaces;
using Zennelia.MWLib;
using Zennelia.MWLib.Interfaces;

#endregion

namespace Zennelia.MWLib.Material
{
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("Zennelia.MWLib.CMWMaterialSelection")]
	public class CMWMaterialSelection: IMWMaterialSelection
	{
		#region Member
		string	m_DatabaseName;

		DBStream m_ds;

		#endregion

		#region Konstruktoren
		public CMWMaterialSelection()
		{
			m_ds = new DBStream();
		}

		public CMWMaterialSelection(string DatabaseName)
		{
			m_DatabaseName = DatabaseName;
			m_ds = new DBStream(DatabaseName);
		}

		#endregion

		#region Properties
		public string DatabaseName
		{
			get
			{
				return m_DatabaseName;
			}
			set
			{
				m_DatabaseName = value;
				// Only a stream with no file name yet takes the new name; after that, new values
				// change DatabaseName but not the stream.
				if(m_ds.FileName == null)
				{
					m_ds.FileName = m_DatabaseName;
				}
			}
		}

		#endregion

		#region Methoden
		public bool ShowDialog(ref CMWMaterial m)
		{
            // Snapshot taken before any form edits m, so an aborted dialog can write it back into
            // m through Copy.
            CMWMaterial copy = m.Clone();
            switch (m.Norm)
            {
                case eMWNorm.EN_1996:
                    switch (m.NA)
                    {
                        case eMWNA.ÖNORM_B_1996:
                        case eMWNA.NA_BS_EN_1996:
                            //Neue Bedienoberfläche...
                            frmSelectionENAT frmENAT = new frmSelectionENAT();

                            frmENAT.Material = m;

                            // If UpdateData(false) fails, the form is never shown and the method
                            // returns false.
                            if (((IFLModalDialog)frmENAT).UpdateData(false))
                            {
                                if (frmENAT.ShowDialog() != DialogResult.Abort)
                                    return ((IFLModalDialog)frmENAT).Changed;
                                else
                                {
                                    copy.Copy(m);
                                    return false;
                                }
                            }
                            else
                                return false;

                        default:
                            return false;
                    }
                default:
                    if (m_ds.FileName == "")
                        m_ds.FileName = this.DatabaseName;

                    // If the data set for this norm cannot be set up, no form opens and the break
                    // leads to a return of false.
                    if (m_ds.InitializeDataSet(m.Norm))
                    {
                        frmSelection frm = new frmSelection();
                        frm.DBStream = m_ds;
                        frm.Material = m;

                        if (((IFLModalDialog)frm).UpdateData(false))
                        {
                            if (frm.ShowDialog() != DialogResult.Abort)
                                return ((IFLModalDialog)frm).Changed;
                            else
                            {
                                copy.Copy(m);
                                return false;
                            }
                        }
                        else
                            return false;
                    }
                    break;
            }
            return false;
		}

		#endregion
	}
}
