/*
 * A dialog whose layout and texts come from the form's resources, looked up by control name. Its
 * three buttons close it with OK, Ignore or Abort. The message is built from two names that are
 * set separately, and each setter rebuilds the whole text.
 */
using System.ComponentModel;
using System.Windows.Forms;

namespace AlvaNo.Common.Dialog
{
	/// <summary>
	/// Beim Kopieren oder Verschieben: die Position gibt es im Zielprojekt schon.
	/// OK übernimmt sie unter dem neuen Namen, Ignorieren überspringt sie, Abbrechen beendet den Vorgang.
	/// </summary>
	public class PositionConfirm : Form
	{
		private Label _labelInfo;

		public PositionConfirm()
		{
			// Loads the resources that belong to the PositionConfirm type.
			ComponentResourceManager resources = new ComponentResourceManager(typeof(PositionConfirm));
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.StartPosition = FormStartPosition.CenterParent;
			this.MaximizeBox = false;
			this.MinimizeBox = false;

			_labelInfo = new Label();
			Place(resources, _labelInfo, "_labelInfo");
			Button ok = NewButton(resources, "_buttonOK", DialogResult.OK);
			// The skip button needs no field; its DialogResult alone closes the dialog with
			// Ignore.
			NewButton(resources, "_buttonSkip", DialogResult.Ignore);
			Button abort = NewButton(resources, "_buttonAbort", DialogResult.Abort);
			this.AcceptButton = ok;
			// Escape triggers the abort button, so it ends with Abort rather than Cancel.
			this.CancelButton = abort;
			// The form's own resources under "$this" are applied last, after all controls have
			// been added.
			resources.ApplyResources(this, "$this");
		}

		/// <summary>
		/// One string serves as both the control's Name and the resource key prefix.
		/// </summary>
		private void Place(ComponentResourceManager resources, Control control, string name)
		{
			control.Name = name;
			resources.ApplyResources(control, name);
			this.Controls.Add(control);
		}

		private Button NewButton(ComponentResourceManager resources, string name, DialogResult result)
		{
			Button button = new Button();
			button.DialogResult = result;
			Place(resources, button, name);
			return button;
		}

		private string _existName;
		private string _replaceName;

		public void SetExistName(string name)
		{
			_existName = name;
			UpdateText();
		}

		public void SetReplaceName(string name)
		{
			_replaceName = name;
			UpdateText();
		}

		private void UpdateText()
		{
			// Until both setters have been called, the missing name is formatted as empty, for
			// example "<>".
			_labelInfo.Text = string.Format("Die Position <{0}> gibt es im Zielprojekt bereits.\nSie wird unter dem Namen <{1}> übernommen.",
				_existName, _replaceName);
		}
	}
}
