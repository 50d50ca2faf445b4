/*
 * A dialog that asks how to start when the project list is empty. It offers four radio buttons and
 * an OK button. StartType maps the checked radio button to an EnumStartType value and back, so a
 * caller can preselect a choice before showing the dialog and read the answer after it closes.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace AlvaNo.Common.Dialog
{
	/// <summary>
	/// Erster Start ohne Projekte: fragt, wie die Projektliste gefüllt werden soll.
	/// </summary>
	public class FirstStart : Form
	{
		/// <summary>
		/// Each value belongs to exactly one radio button; the names are used as they stand.
		/// </summary>
		public enum EnumStartType
		{
			none,
			search,
			Select,
			Convert
		}

		private RadioButton _radioNone;
		private RadioButton _radioSearch;
		private RadioButton _radioSelect;
		private RadioButton _radioConvert;
		private Button _buttonOK;

		public FirstStart()
		{
			this.Text = "Erster Start";
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.StartPosition = FormStartPosition.CenterParent;
			this.ClientSize = new Size(420, 200);

			Label info = new Label();
			info.Text = "Die Projektliste ist leer. Wie wollen Sie beginnen?";
			info.SetBounds(12, 12, 396, 20);

			_radioSearch = NewRadio("Projekte im Datenverzeichnis suchen", 40);
			_radioSelect = NewRadio("Vorhandene Projekte auswählen", 66);
			_radioConvert = NewRadio("Projekte älterer Versionen konvertieren", 92);
			_radioNone = NewRadio("Ohne Projekte beginnen", 118);
			// Search is preselected, so StartType returns search unless the user or the caller
			// changes it.
			_radioSearch.Checked = true;

			_buttonOK = new Button();
			_buttonOK.Text = "OK";
			_buttonOK.DialogResult = DialogResult.OK;
			_buttonOK.SetBounds(320, 160, 88, 26);
			this.AcceptButton = _buttonOK;

			this.Controls.AddRange(new Control[] { info, _radioSearch, _radioSelect, _radioConvert, _radioNone, _buttonOK });
		}

		/// <summary>
		/// All four buttons share the form as parent, so WinForms keeps them mutually exclusive;
		/// only the top differs, 26 pixels apart.
		/// </summary>
		private RadioButton NewRadio(string text, int top)
		{
			RadioButton radio = new RadioButton();
			radio.Text = text;
			radio.SetBounds(24, top, 384, 22);
			return radio;
		}

		/// <summary>
		/// die gewählte Art zu beginnen
		/// </summary>
		public EnumStartType StartType
		{
			get
			{
				// The buttons are checked in the order search, select, convert; when none of them
				// is checked, for example after an undefined value was set, the getter falls back
				// to none.
				if (_radioSearch.Checked) return EnumStartType.search;
				if (_radioSelect.Checked) return EnumStartType.Select;
				if (_radioConvert.Checked) return EnumStartType.Convert;
				return EnumStartType.none;
			}
			set
			{
				// All four are assigned, so only the matching button ends up checked; a value
				// outside the enum unchecks them all.
				_radioSearch.Checked = value == EnumStartType.search;
				_radioSelect.Checked = value == EnumStartType.Select;
				_radioConvert.Checked = value == EnumStartType.Convert;
				_radioNone.Checked = value == EnumStartType.none;
			}
		}
	}
}
