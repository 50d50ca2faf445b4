/*
 * Provides a directory input made of a text box and a browse button, plus the event data it
 * reports. OnPathSelected fires in three cases: when the folder dialog returns OK, when Enter is
 * pressed, or when the text box loses focus after an edit. Each report carries the current text
 * and the result of IsValid for it. IsValid requires an existing directory and then checks its
 * last path segment against the regex filters from AddFilter, in the order they were added.
 */
using System;
using System.Collections;
using System.Drawing;
using System.IO;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// Daten beim Wählen eines Pfades
	/// </summary>
	public class PathSelectedEventArgs : EventArgs
	{
		private string _path;
		private bool _valid;

		public PathSelectedEventArgs(string path, bool valid)
		{
			_path = path;
			_valid = valid;
		}

		/// <summary>der gewählte Pfad</summary>
		public string PathSelected { get { return _path; } }

		/// <summary>der Pfad existiert und ist durch keinen Filter ausgeschlossen</summary>
		public bool PathValid { get { return _valid; } }
	}

	/// <summary>
	/// Eingabe eines Verzeichnisses: Textfeld mit Auswahlknopf. Meldet jede Wahl mit OnPathSelected.
	/// </summary>
	public class PathSelect : UserControl
	{
		public delegate void PathSelected(object sender, PathSelectedEventArgs e);
		public event PathSelected OnPathSelected;

		protected TextBox _textPath;
		protected Button _buttonBrowse;
		/// <summary>
		/// Each entry is an object array holding a Regex and its exclude flag.
		/// </summary>
		private ArrayList _filters = new ArrayList();
		private string _toolTip;

		public PathSelect()
		{
			_textPath = new TextBox();
			_textPath.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
			_textPath.Leave += new EventHandler(_textPath_Leave);
			_textPath.KeyDown += new KeyEventHandler(_textPath_KeyDown);

			_buttonBrowse = new Button();
			_buttonBrowse.Text = "...";
			_buttonBrowse.Anchor = AnchorStyles.Right | AnchorStyles.Top;
			_buttonBrowse.Click += new EventHandler(_buttonBrowse_Click);

			this.Controls.Add(_textPath);
			this.Controls.Add(_buttonBrowse);
			this.Size = new Size(300, 24);
		}

		protected override void OnLayout(LayoutEventArgs e)
		{
			base.OnLayout(e);
			// The button is 30 pixels wide at the right edge and at least 22 high. The text box
			// fills the rest minus a 4-pixel gap, with a minimum width of 10.
			_buttonBrowse.SetBounds(Width - 30, 0, 30, Math.Max(22, _textPath.Height));
			_textPath.SetBounds(0, 1, Math.Max(10, Width - 34), _textPath.Height);
		}

		/// <summary>
		/// Verzeichnisse, deren Name auf <paramref name="pattern"/> passt, sind keine gültige Wahl
		/// (wenn <paramref name="exclude"/>), sonst nur diese.
		/// </summary>
		public void AddFilter(string pattern, bool ignoreCase, bool exclude)
		{
			// The pattern is compiled here, so an invalid regex throws from AddFilter rather than
			// later from IsValid.
			Regex regex = new Regex(pattern, ignoreCase ? RegexOptions.IgnoreCase : RegexOptions.None);
			_filters.Add(new object[] { regex, exclude });
		}

		/// <summary>
		/// prüft, ob ein Pfad gewählt werden darf
		/// </summary>
		public bool IsValid(string path)
		{
			if (path == null || path.Length == 0 || !Directory.Exists(path))
				return false;
			// Trailing separators are trimmed first; otherwise GetFileName returns an empty name
			// for a path ending in a separator. For C:\Data\Logs\ the name becomes Logs.
			string name = Path.GetFileName(path.TrimEnd(Path.DirectorySeparatorChar, '\\', '/'));
			foreach (object[] filter in _filters)
			{
				// A filter rejects when its match result equals its exclude flag. An exclude
				// filter therefore rejects on a match, and an include filter rejects on no match.
				// For example, exclude ^bin$ rejects a folder named bin, and include ^src rejects
				// a folder named lib.
				bool match = ((Regex)filter[0]).IsMatch(name);
				if (match == (bool)filter[1])
					return false;
			}
			return true;
		}

		public string SelectedLocation
		{
			get { return _textPath.Text; }
			set { _textPath.Text = value; }
		}

		public string ToolTip
		{
			get { return _toolTip; }
			set { _toolTip = value; }
		}

		/// <summary>
		/// Validity is computed at the moment of firing, so it reflects the file system at that
		/// time.
		/// </summary>
		protected void FirePathSelected()
		{
			if (OnPathSelected != null)
				OnPathSelected(this, new PathSelectedEventArgs(SelectedLocation, IsValid(SelectedLocation)));
		}

		private void _buttonBrowse_Click(object sender, EventArgs e)
		{
			FolderBrowserDialog dialog = new FolderBrowserDialog();
			// The dialog opens at the current text only if it names an existing folder.
			if (Directory.Exists(SelectedLocation))
				dialog.SelectedPath = SelectedLocation;
			if (dialog.ShowDialog(this.FindForm()) == DialogResult.OK)
			{
				SelectedLocation = dialog.SelectedPath;
				FirePathSelected();
			}
		}

		private void _textPath_Leave(object sender, EventArgs e)
		{
			if (_textPath.Modified)
			{
				// Clearing Modified means that leaving again without new edits does not report the
				// same path twice.
				_textPath.Modified = false;
				FirePathSelected();
			}
		}

		private void _textPath_KeyDown(object sender, KeyEventArgs e)
		{
			if (e.KeyCode == Keys.Enter)
			{
				// Enter reports even unchanged text. Clearing Modified prevents a second report
				// when focus leaves afterwards.
				_textPath.Modified = false;
				FirePathSelected();
			}
		}
	}
}
