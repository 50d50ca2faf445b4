using System.Drawing;
using System.Windows.Forms;
using AlvaNo.Document.Page;

namespace AlvaNo.Document.Dialog.Layout
{
	/// <summary>
	/// Wahl eines gespeicherten Seitenlayouts, das die aktuellen Einstellungen ersetzt
	/// </summary>
	public class LayoutLoad : Form
	{
		private ListBox _listLayouts;
		private LayoutCollection _layouts;

		public LayoutLoad(LayoutCollection layouts)
		{
			_layouts = layouts;
			this.Text = "Layout laden";
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.StartPosition = FormStartPosition.CenterParent;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.ClientSize = new Size(320, 260);

			_listLayouts = new ListBox();
			_listLayouts.SetBounds(12, 12, 296, 196);
			_layouts.Load();
			for (int i = 0; i < _layouts.Count; i++)
				_listLayouts.Items.Add(_layouts.GetByIndex(i));
			if (_listLayouts.Items.Count > 0)
				_listLayouts.SelectedIndex = 0;
			_listLayouts.DoubleClick += delegate { if (LayoutSelected != null) DialogResult = DialogResult.OK; };

			Button ok = new Button();
			ok.Text = "Laden";
			ok.DialogResult = DialogResult.OK;
			ok.SetBounds(124, 222, 88, 26);
			Button cancel = new Button();
			cancel.Text = "Abbrechen";
			cancel.DialogResult = DialogResult.Cancel;
			cancel.SetBounds(220, 222, 88, 26);
			this.AcceptButton = ok;
			this.CancelButton = cancel;
			this.Controls.AddRange(new Control[] { _listLayouts, ok, cancel });
		}

		/// <summary>eine Kopie des gewählten Layouts (null: keins)</summary>
		public AlvaNo.Document.Page.Layout LayoutSelected
		{
			get
			{
				AlvaNo.Document.Page.Layout layout = _listLayouts.SelectedItem as AlvaNo.Document.Page.Layout;
				return layout != null ? (AlvaNo.Document.Page.Layout)layout.Clone() : null;
			}
		}
	}
}
