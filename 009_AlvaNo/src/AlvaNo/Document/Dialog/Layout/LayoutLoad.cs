/*
 * Lists the layouts of a layout collection so one can be chosen. The constructor makes the
 * collection load itself, fills the list in the collection's index order and preselects the first
 * entry, so OK returns a choice whenever the list is not empty. The caller reads LayoutSelected
 * after the dialog closes with OK.
 */
using System.Drawing;
using System.Resources;
using System.Windows.Forms;
using AlvaNo.Document.Page;

namespace AlvaNo.Document.Dialog.Layout
{
	/// <summary>
	/// Wahl eines gespeicherten Seitenlayouts, das die aktuellen Einstellungen ersetzt
	/// </summary>
	public class LayoutLoad : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Label _labelLayouts;
		private System.Windows.Forms.ListBox _listLayouts;
		private System.Windows.Forms.Button _buttonOK;
		private System.Windows.Forms.Button _buttonESC;
		private System.ComponentModel.Container components = null;

		public LayoutLoad(LayoutCollection layouts)
		{
			InitializeComponent();
			layouts.Load();
			for (int i = 0; i < layouts.Count; i++)
				_listLayouts.Items.Add(layouts.GetByIndex(i));
			if (_listLayouts.Items.Count > 0)
				_listLayouts.SelectedIndex = 0;
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
				components.Dispose();
			base.Dispose(disposing);
		}

		#region Vom Windows Form-Designer generierter Code
		/// <summary>
		/// Positions, sizes and texts come from the form's resources under each control's name; the
		/// DialogResult set on both buttons closes the modal form when either is clicked.
		/// </summary>
		private void InitializeComponent()
		{
			ResourceManager resources = new ResourceManager(typeof(LayoutLoad));
			this._labelLayouts = new System.Windows.Forms.Label();
			this._listLayouts = new System.Windows.Forms.ListBox();
			this._buttonOK = new System.Windows.Forms.Button();
			this._buttonESC = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// _labelLayouts
			// 
			this._labelLayouts.Location = ((Point)(resources.GetObject("_labelLayouts.Location")));
			this._labelLayouts.Name = "_labelLayouts";
			this._labelLayouts.Size = ((Size)(resources.GetObject("_labelLayouts.Size")));
			this._labelLayouts.TabIndex = 0;
			this._labelLayouts.Text = resources.GetString("_labelLayouts.Text");
			// 
			// _listLayouts
			// 
			this._listLayouts.Location = ((Point)(resources.GetObject("_listLayouts.Location")));
			this._listLayouts.Name = "_listLayouts";
			this._listLayouts.Size = ((Size)(resources.GetObject("_listLayouts.Size")));
			this._listLayouts.TabIndex = 1;
			this._listLayouts.DoubleClick += new System.EventHandler(this._listLayouts_DoubleClick);
			// 
			// _buttonOK
			// 
			this._buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this._buttonOK.Location = ((Point)(resources.GetObject("_buttonOK.Location")));
			this._buttonOK.Name = "_buttonOK";
			this._buttonOK.Size = ((Size)(resources.GetObject("_buttonOK.Size")));
			this._buttonOK.TabIndex = 2;
			this._buttonOK.Text = resources.GetString("_buttonOK.Text");
			// 
			// _buttonESC
			// 
			this._buttonESC.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this._buttonESC.Location = ((Point)(resources.GetObject("_buttonESC.Location")));
			this._buttonESC.Name = "_buttonESC";
			this._buttonESC.Size = ((Size)(resources.GetObject("_buttonESC.Size")));
			this._buttonESC.TabIndex = 3;
			this._buttonESC.Text = resources.GetString("_buttonESC.Text");
			// 
			// LayoutLoad
			// 
			this.AcceptButton = this._buttonOK;
			this.CancelButton = this._buttonESC;
			this.ClientSize = ((Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.Add(this._labelLayouts);
			this.Controls.Add(this._listLayouts);
			this.Controls.Add(this._buttonOK);
			this.Controls.Add(this._buttonESC);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "LayoutLoad";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = resources.GetString("$this.Text");
			this.ResumeLayout(false);
		}
		#endregion

		private void _listLayouts_DoubleClick(object sender, System.EventArgs e)
		{
			// A double-click with nothing selected leaves the dialog open.
			if (_listLayouts.SelectedItem != null)
				this.DialogResult = DialogResult.OK;
		}

		/// <summary>eine Kopie des gewählten Layouts (null: keins)</summary>
		public AlvaNo.Document.Page.Layout LayoutSelected
		{
			get
			{
				AlvaNo.Document.Page.Layout layout = _listLayouts.SelectedItem as AlvaNo.Document.Page.Layout;
				// Returns the result of Clone rather than the listed instance.
				return layout != null ? (AlvaNo.Document.Page.Layout)layout.Clone() : null;
			}
		}
	}
}
