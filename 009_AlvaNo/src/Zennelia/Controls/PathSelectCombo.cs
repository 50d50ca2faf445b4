/*
 * Offers a directory input whose combo box keeps previously set paths as list items, next to a
 * browse button. Validation goes through a hidden PathSelect that only holds the filters, so
 * AddFilter and validity follow the same rules as PathSelect. A path is reported when a list item
 * is picked, when Enter is pressed, or when the folder dialog returns OK.
 */
using System;
using System.Collections;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// Verzeichniswahl mit einer Liste der zuletzt gewählten Pfade.
	/// </summary>
	public class PathSelectCombo : UserControl
	{
		public delegate void PathSelected(object sender, PathSelectedEventArgs e);
		public event PathSelected OnPathSelected;

		private ComboBox _comboPath;
		private Button _buttonBrowse;
		/// <summary>
		/// Never added to Controls; it is used only for its filters and IsValid.
		/// </summary>
		private PathSelect _check = new PathSelect();

		public PathSelectCombo()
		{
			_comboPath = new ComboBox();
			// Picking a list item reports at once; typed text is reported only on Enter.
			_comboPath.SelectedIndexChanged += delegate { FirePathSelected(); };
			_comboPath.KeyDown += delegate(object s, KeyEventArgs e) { if (e.KeyCode == Keys.Enter) FirePathSelected(); };
			_buttonBrowse = new Button();
			_buttonBrowse.Text = "...";
			_buttonBrowse.Click += new EventHandler(_buttonBrowse_Click);
			this.Controls.Add(_comboPath);
			this.Controls.Add(_buttonBrowse);
			this.Size = new Size(300, 24);
		}

		protected override void OnLayout(LayoutEventArgs e)
		{
			base.OnLayout(e);
			_buttonBrowse.SetBounds(Width - 30, 0, 30, 22);
			_comboPath.SetBounds(0, 0, Math.Max(10, Width - 34), 22);
		}

		public void AddFilter(string pattern, bool ignoreCase, bool exclude)
		{
			_check.AddFilter(pattern, ignoreCase, exclude);
		}

		public string SelectedPath
		{
			get { return _comboPath.Text; }
			set
			{
				// New non-empty paths are inserted at the top of the list and existing ones are
				// not duplicated. Null or empty text is set without adding an item.
				if (value != null && value.Length > 0 && !_comboPath.Items.Contains(value))
					_comboPath.Items.Insert(0, value);
				_comboPath.Text = value;
			}
		}

		private void FirePathSelected()
		{
			if (OnPathSelected != null)
				OnPathSelected(this, new PathSelectedEventArgs(SelectedPath, _check.IsValid(SelectedPath)));
		}

		private void _buttonBrowse_Click(object sender, EventArgs e)
		{
			FolderBrowserDialog dialog = new FolderBrowserDialog();
			if (Directory.Exists(SelectedPath))
				dialog.SelectedPath = SelectedPath;
			if (dialog.ShowDialog(this.FindForm()) == DialogResult.OK)
			{
				SelectedPath = dialog.SelectedPath;
				FirePathSelected();
			}
		}
	}
}
