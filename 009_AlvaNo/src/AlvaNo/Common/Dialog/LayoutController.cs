/*
 * Shows a fixed dialog for managing the page layouts of a ViewManager: copy, rename, delete, edit
 * and choose the default. The constructor takes the layout collection, and Initialize lists each
 * layout, tagging its list item with the layout object. Each button handler reads the selected
 * item's tag, then updates both the item text and the collection. The default layout is marked by
 * appending " (Standard)" to its item text, and ChangeDefault moves that marker. Copy and rename
 * first check that no listed layout already has the new name, ignoring case.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace AlvaNo.Common.Dialog {
	public class LayoutController : System.Windows.Forms.Form
	{
		private AlvaNo.Document.Page.LayoutCollection _layouts;
		private ViewManager _viewManager;
		private System.Windows.Forms.ListView _listViewLayouts;
		private System.Windows.Forms.ColumnHeader _columnLayout;
		private System.Windows.Forms.Button _buttonDelete;
		private System.Windows.Forms.Button _buttonRename;
		private System.Windows.Forms.Button _buttonESC;
		private System.Windows.Forms.TextBox _textBoxName;
		private System.Windows.Forms.Label _labelName;
		private System.Windows.Forms.Button _buttonDefault;
		private System.Windows.Forms.Button _buttonEdit;
		private Zennelia.Controls.StripLabel stripLabel1;
		private System.Windows.Forms.Button _buttonCopy;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;
		private int _default = -1;

		public LayoutController(ViewManager viewManager)
		{
			InitializeComponent();
			_viewManager = viewManager;
			// The dialog edits the collection object returned here, and _buttonEdit_Click assigns
			// it back to the view manager after an edit.
			_layouts = viewManager.LayoutCollection;
			Initialize();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Vom Windows Form Designer generierter Code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(LayoutController));
			this._listViewLayouts = new System.Windows.Forms.ListView();
			this._columnLayout = new System.Windows.Forms.ColumnHeader();
			this._buttonCopy = new System.Windows.Forms.Button();
			this._buttonDelete = new System.Windows.Forms.Button();
			this._buttonRename = new System.Windows.Forms.Button();
			this._buttonESC = new System.Windows.Forms.Button();
			this._textBoxName = new System.Windows.Forms.TextBox();
			this._labelName = new System.Windows.Forms.Label();
			this._buttonDefault = new System.Windows.Forms.Button();
			this._buttonEdit = new System.Windows.Forms.Button();
			this.stripLabel1 = new Zennelia.Controls.StripLabel();
			this.SuspendLayout();
			// 
			// _listViewLayouts
			// 
			this._listViewLayouts.AccessibleDescription = resources.GetString("_listViewLayouts.AccessibleDescription");
			this._listViewLayouts.AccessibleName = resources.GetString("_listViewLayouts.AccessibleName");
			this._listViewLayouts.Alignment = ((System.Windows.Forms.ListViewAlignment)(resources.GetObject("_listViewLayouts.Alignment")));
			this._listViewLayouts.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_listViewLayouts.Anchor")));
			this._listViewLayouts.BackColor = System.Drawing.SystemColors.Window;
			this._listViewLayouts.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_listViewLayouts.BackgroundImage")));
			this._listViewLayouts.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
																								this._columnLayout});
			this._listViewLayouts.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_listViewLayouts.Dock")));
			this._listViewLayouts.Enabled = ((bool)(resources.GetObject("_listViewLayouts.Enabled")));
			this._listViewLayouts.Font = ((System.Drawing.Font)(resources.GetObject("_listViewLayouts.Font")));
			this._listViewLayouts.FullRowSelect = true;
			this._listViewLayouts.HideSelection = false;
			this._listViewLayouts.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_listViewLayouts.ImeMode")));
			this._listViewLayouts.LabelWrap = ((bool)(resources.GetObject("_listViewLayouts.LabelWrap")));
			this._listViewLayouts.Location = ((System.Drawing.Point)(resources.GetObject("_listViewLayouts.Location")));
			this._listViewLayouts.MultiSelect = false;
			this._listViewLayouts.Name = "_listViewLayouts";
			this._listViewLayouts.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_listViewLayouts.RightToLeft")));
			this._listViewLayouts.Size = ((System.Drawing.Size)(resources.GetObject("_listViewLayouts.Size")));
			this._listViewLayouts.Sorting = System.Windows.Forms.SortOrder.Ascending;
			this._listViewLayouts.TabIndex = ((int)(resources.GetObject("_listViewLayouts.TabIndex")));
			this._listViewLayouts.Text = resources.GetString("_listViewLayouts.Text");
			this._listViewLayouts.View = System.Windows.Forms.View.Details;
			this._listViewLayouts.Visible = ((bool)(resources.GetObject("_listViewLayouts.Visible")));
			this._listViewLayouts.SelectedIndexChanged += new System.EventHandler(this._listViewLayouts_SelectedIndexChanged);
			// 
			// _columnLayout
			// 
			this._columnLayout.Text = resources.GetString("_columnLayout.Text");
			this._columnLayout.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_columnLayout.TextAlign")));
			this._columnLayout.Width = ((int)(resources.GetObject("_columnLayout.Width")));
			// 
			// _buttonCopy
			// 
			this._buttonCopy.AccessibleDescription = resources.GetString("_buttonCopy.AccessibleDescription");
			this._buttonCopy.AccessibleName = resources.GetString("_buttonCopy.AccessibleName");
			this._buttonCopy.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonCopy.Anchor")));
			this._buttonCopy.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonCopy.BackgroundImage")));
			this._buttonCopy.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonCopy.Dock")));
			this._buttonCopy.Enabled = ((bool)(resources.GetObject("_buttonCopy.Enabled")));
			this._buttonCopy.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonCopy.FlatStyle")));
			this._buttonCopy.Font = ((System.Drawing.Font)(resources.GetObject("_buttonCopy.Font")));
			this._buttonCopy.Image = ((System.Drawing.Image)(resources.GetObject("_buttonCopy.Image")));
			this._buttonCopy.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonCopy.ImageAlign")));
			this._buttonCopy.ImageIndex = ((int)(resources.GetObject("_buttonCopy.ImageIndex")));
			this._buttonCopy.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonCopy.ImeMode")));
			this._buttonCopy.Location = ((System.Drawing.Point)(resources.GetObject("_buttonCopy.Location")));
			this._buttonCopy.Name = "_buttonCopy";
			this._buttonCopy.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonCopy.RightToLeft")));
			this._buttonCopy.Size = ((System.Drawing.Size)(resources.GetObject("_buttonCopy.Size")));
			this._buttonCopy.TabIndex = ((int)(resources.GetObject("_buttonCopy.TabIndex")));
			this._buttonCopy.Text = resources.GetString("_buttonCopy.Text");
			this._buttonCopy.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonCopy.TextAlign")));
			this._buttonCopy.Visible = ((bool)(resources.GetObject("_buttonCopy.Visible")));
			this._buttonCopy.Click += new System.EventHandler(this._buttonCopy_Click);
			// 
			// _buttonDelete
			// 
			this._buttonDelete.AccessibleDescription = resources.GetString("_buttonDelete.AccessibleDescription");
			this._buttonDelete.AccessibleName = resources.GetString("_buttonDelete.AccessibleName");
			this._buttonDelete.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonDelete.Anchor")));
			this._buttonDelete.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonDelete.BackgroundImage")));
			this._buttonDelete.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonDelete.Dock")));
			this._buttonDelete.Enabled = ((bool)(resources.GetObject("_buttonDelete.Enabled")));
			this._buttonDelete.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonDelete.FlatStyle")));
			this._buttonDelete.Font = ((System.Drawing.Font)(resources.GetObject("_buttonDelete.Font")));
			this._buttonDelete.Image = ((System.Drawing.Image)(resources.GetObject("_buttonDelete.Image")));
			this._buttonDelete.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonDelete.ImageAlign")));
			this._buttonDelete.ImageIndex = ((int)(resources.GetObject("_buttonDelete.ImageIndex")));
			this._buttonDelete.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonDelete.ImeMode")));
			this._buttonDelete.Location = ((System.Drawing.Point)(resources.GetObject("_buttonDelete.Location")));
			this._buttonDelete.Name = "_buttonDelete";
			this._buttonDelete.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonDelete.RightToLeft")));
			this._buttonDelete.Size = ((System.Drawing.Size)(resources.GetObject("_buttonDelete.Size")));
			this._buttonDelete.TabIndex = ((int)(resources.GetObject("_buttonDelete.TabIndex")));
			this._buttonDelete.Text = resources.GetString("_buttonDelete.Text");
			this._buttonDelete.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonDelete.TextAlign")));
			this._buttonDelete.Visible = ((bool)(resources.GetObject("_buttonDelete.Visible")));
			this._buttonDelete.Click += new System.EventHandler(this._buttonDelete_Click);
			// 
			// _buttonRename
			// 
			this._buttonRename.AccessibleDescription = resources.GetString("_buttonRename.AccessibleDescription");
			this._buttonRename.AccessibleName = resources.GetString("_buttonRename.AccessibleName");
			this._buttonRename.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonRename.Anchor")));
			this._buttonRename.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonRename.BackgroundImage")));
			this._buttonRename.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonRename.Dock")));
			this._buttonRename.Enabled = ((bool)(resources.GetObject("_buttonRename.Enabled")));
			this._buttonRename.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonRename.FlatStyle")));
			this._buttonRename.Font = ((System.Drawing.Font)(resources.GetObject("_buttonRename.Font")));
			this._buttonRename.Image = ((System.Drawing.Image)(resources.GetObject("_buttonRename.Image")));
			this._buttonRename.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonRename.ImageAlign")));
			this._buttonRename.ImageIndex = ((int)(resources.GetObject("_buttonRename.ImageIndex")));
			this._buttonRename.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonRename.ImeMode")));
			this._buttonRename.Location = ((System.Drawing.Point)(resources.GetObject("_buttonRename.Location")));
			this._buttonRename.Name = "_buttonRename";
			this._buttonRename.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonRename.RightToLeft")));
			this._buttonRename.Size = ((System.Drawing.Size)(resources.GetObject("_buttonRename.Size")));
			this._buttonRename.TabIndex = ((int)(resources.GetObject("_buttonRename.TabIndex")));
			this._buttonRename.Text = resources.GetString("_buttonRename.Text");
			this._buttonRename.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonRename.TextAlign")));
			this._buttonRename.Visible = ((bool)(resources.GetObject("_buttonRename.Visible")));
			this._buttonRename.Click += new System.EventHandler(this._buttonRename_Click);
			// 
			// _buttonESC
			// 
			this._buttonESC.AccessibleDescription = resources.GetString("_buttonESC.AccessibleDescription");
			this._buttonESC.AccessibleName = resources.GetString("_buttonESC.AccessibleName");
			this._buttonESC.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonESC.Anchor")));
			this._buttonESC.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonESC.BackgroundImage")));
			this._buttonESC.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this._buttonESC.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonESC.Dock")));
			this._buttonESC.Enabled = ((bool)(resources.GetObject("_buttonESC.Enabled")));
			this._buttonESC.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonESC.FlatStyle")));
			this._buttonESC.Font = ((System.Drawing.Font)(resources.GetObject("_buttonESC.Font")));
			this._buttonESC.Image = ((System.Drawing.Image)(resources.GetObject("_buttonESC.Image")));
			this._buttonESC.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonESC.ImageAlign")));
			this._buttonESC.ImageIndex = ((int)(resources.GetObject("_buttonESC.ImageIndex")));
			this._buttonESC.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonESC.ImeMode")));
			this._buttonESC.Location = ((System.Drawing.Point)(resources.GetObject("_buttonESC.Location")));
			this._buttonESC.Name = "_buttonESC";
			this._buttonESC.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonESC.RightToLeft")));
			this._buttonESC.Size = ((System.Drawing.Size)(resources.GetObject("_buttonESC.Size")));
			this._buttonESC.TabIndex = ((int)(resources.GetObject("_buttonESC.TabIndex")));
			this._buttonESC.Text = resources.GetString("_buttonESC.Text");
			this._buttonESC.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonESC.TextAlign")));
			this._buttonESC.Visible = ((bool)(resources.GetObject("_buttonESC.Visible")));
			this._buttonESC.Click += new System.EventHandler(this._buttonESC_Click);
			// 
			// _textBoxName
			// 
			this._textBoxName.AccessibleDescription = resources.GetString("_textBoxName.AccessibleDescription");
			this._textBoxName.AccessibleName = resources.GetString("_textBoxName.AccessibleName");
			this._textBoxName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textBoxName.Anchor")));
			this._textBoxName.AutoSize = ((bool)(resources.GetObject("_textBoxName.AutoSize")));
			this._textBoxName.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textBoxName.BackgroundImage")));
			this._textBoxName.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textBoxName.Dock")));
			this._textBoxName.Enabled = ((bool)(resources.GetObject("_textBoxName.Enabled")));
			this._textBoxName.Font = ((System.Drawing.Font)(resources.GetObject("_textBoxName.Font")));
			this._textBoxName.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textBoxName.ImeMode")));
			this._textBoxName.Location = ((System.Drawing.Point)(resources.GetObject("_textBoxName.Location")));
			this._textBoxName.MaxLength = ((int)(resources.GetObject("_textBoxName.MaxLength")));
			this._textBoxName.Multiline = ((bool)(resources.GetObject("_textBoxName.Multiline")));
			this._textBoxName.Name = "_textBoxName";
			this._textBoxName.PasswordChar = ((char)(resources.GetObject("_textBoxName.PasswordChar")));
			this._textBoxName.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textBoxName.RightToLeft")));
			this._textBoxName.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textBoxName.ScrollBars")));
			this._textBoxName.Size = ((System.Drawing.Size)(resources.GetObject("_textBoxName.Size")));
			this._textBoxName.TabIndex = ((int)(resources.GetObject("_textBoxName.TabIndex")));
			this._textBoxName.Text = resources.GetString("_textBoxName.Text");
			this._textBoxName.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textBoxName.TextAlign")));
			this._textBoxName.Visible = ((bool)(resources.GetObject("_textBoxName.Visible")));
			this._textBoxName.WordWrap = ((bool)(resources.GetObject("_textBoxName.WordWrap")));
			// 
			// _labelName
			// 
			this._labelName.AccessibleDescription = resources.GetString("_labelName.AccessibleDescription");
			this._labelName.AccessibleName = resources.GetString("_labelName.AccessibleName");
			this._labelName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelName.Anchor")));
			this._labelName.AutoSize = ((bool)(resources.GetObject("_labelName.AutoSize")));
			this._labelName.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelName.Dock")));
			this._labelName.Enabled = ((bool)(resources.GetObject("_labelName.Enabled")));
			this._labelName.Font = ((System.Drawing.Font)(resources.GetObject("_labelName.Font")));
			this._labelName.Image = ((System.Drawing.Image)(resources.GetObject("_labelName.Image")));
			this._labelName.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelName.ImageAlign")));
			this._labelName.ImageIndex = ((int)(resources.GetObject("_labelName.ImageIndex")));
			this._labelName.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelName.ImeMode")));
			this._labelName.Location = ((System.Drawing.Point)(resources.GetObject("_labelName.Location")));
			this._labelName.Name = "_labelName";
			this._labelName.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelName.RightToLeft")));
			this._labelName.Size = ((System.Drawing.Size)(resources.GetObject("_labelName.Size")));
			this._labelName.TabIndex = ((int)(resources.GetObject("_labelName.TabIndex")));
			this._labelName.Text = resources.GetString("_labelName.Text");
			this._labelName.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelName.TextAlign")));
			this._labelName.Visible = ((bool)(resources.GetObject("_labelName.Visible")));
			// 
			// _buttonDefault
			// 
			this._buttonDefault.AccessibleDescription = resources.GetString("_buttonDefault.AccessibleDescription");
			this._buttonDefault.AccessibleName = resources.GetString("_buttonDefault.AccessibleName");
			this._buttonDefault.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonDefault.Anchor")));
			this._buttonDefault.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonDefault.BackgroundImage")));
			this._buttonDefault.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonDefault.Dock")));
			this._buttonDefault.Enabled = ((bool)(resources.GetObject("_buttonDefault.Enabled")));
			this._buttonDefault.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonDefault.FlatStyle")));
			this._buttonDefault.Font = ((System.Drawing.Font)(resources.GetObject("_buttonDefault.Font")));
			this._buttonDefault.Image = ((System.Drawing.Image)(resources.GetObject("_buttonDefault.Image")));
			this._buttonDefault.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonDefault.ImageAlign")));
			this._buttonDefault.ImageIndex = ((int)(resources.GetObject("_buttonDefault.ImageIndex")));
			this._buttonDefault.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonDefault.ImeMode")));
			this._buttonDefault.Location = ((System.Drawing.Point)(resources.GetObject("_buttonDefault.Location")));
			this._buttonDefault.Name = "_buttonDefault";
			this._buttonDefault.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonDefault.RightToLeft")));
			this._buttonDefault.Size = ((System.Drawing.Size)(resources.GetObject("_buttonDefault.Size")));
			this._buttonDefault.TabIndex = ((int)(resources.GetObject("_buttonDefault.TabIndex")));
			this._buttonDefault.Text = resources.GetString("_buttonDefault.Text");
			this._buttonDefault.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonDefault.TextAlign")));
			this._buttonDefault.Visible = ((bool)(resources.GetObject("_buttonDefault.Visible")));
			this._buttonDefault.Click += new System.EventHandler(this._buttonDefault_Click);
			// 
			// _buttonEdit
			// 
			this._buttonEdit.AccessibleDescription = resources.GetString("_buttonEdit.AccessibleDescription");
			this._buttonEdit.AccessibleName = resources.GetString("_buttonEdit.AccessibleName");
			this._buttonEdit.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonEdit.Anchor")));
			this._buttonEdit.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonEdit.BackgroundImage")));
			this._buttonEdit.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonEdit.Dock")));
			this._buttonEdit.Enabled = ((bool)(resources.GetObject("_buttonEdit.Enabled")));
			this._buttonEdit.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonEdit.FlatStyle")));
			this._buttonEdit.Font = ((System.Drawing.Font)(resources.GetObject("_buttonEdit.Font")));
			this._buttonEdit.Image = ((System.Drawing.Image)(resources.GetObject("_buttonEdit.Image")));
			this._buttonEdit.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonEdit.ImageAlign")));
			this._buttonEdit.ImageIndex = ((int)(resources.GetObject("_buttonEdit.ImageIndex")));
			this._buttonEdit.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonEdit.ImeMode")));
			this._buttonEdit.Location = ((System.Drawing.Point)(resources.GetObject("_buttonEdit.Location")));
			this._buttonEdit.Name = "_buttonEdit";
			this._buttonEdit.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonEdit.RightToLeft")));
			this._buttonEdit.Size = ((System.Drawing.Size)(resources.GetObject("_buttonEdit.Size")));
			this._buttonEdit.TabIndex = ((int)(resources.GetObject("_buttonEdit.TabIndex")));
			this._buttonEdit.Text = resources.GetString("_buttonEdit.Text");
			this._buttonEdit.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonEdit.TextAlign")));
			this._buttonEdit.Visible = ((bool)(resources.GetObject("_buttonEdit.Visible")));
			this._buttonEdit.Click += new System.EventHandler(this._buttonEdit_Click);
			// 
			// stripLabel1
			// 
			this.stripLabel1.AccessibleDescription = resources.GetString("stripLabel1.AccessibleDescription");
			this.stripLabel1.AccessibleName = resources.GetString("stripLabel1.AccessibleName");
			this.stripLabel1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("stripLabel1.Anchor")));
			this.stripLabel1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("stripLabel1.BackgroundImage")));
			this.stripLabel1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("stripLabel1.Dock")));
			this.stripLabel1.Enabled = ((bool)(resources.GetObject("stripLabel1.Enabled")));
			this.stripLabel1.Font = ((System.Drawing.Font)(resources.GetObject("stripLabel1.Font")));
			this.stripLabel1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("stripLabel1.ImeMode")));
			this.stripLabel1.Location = ((System.Drawing.Point)(resources.GetObject("stripLabel1.Location")));
			this.stripLabel1.Name = "stripLabel1";
			this.stripLabel1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("stripLabel1.RightToLeft")));
			this.stripLabel1.Size = ((System.Drawing.Size)(resources.GetObject("stripLabel1.Size")));
			this.stripLabel1.TabIndex = ((int)(resources.GetObject("stripLabel1.TabIndex")));
			this.stripLabel1.TabStop = false;
			this.stripLabel1.Text = resources.GetString("stripLabel1.Text");
			this.stripLabel1.Visible = ((bool)(resources.GetObject("stripLabel1.Visible")));
			// 
			// LayoutController
			// 
			this.AcceptButton = this._buttonESC;
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.Add(this.stripLabel1);
			this.Controls.Add(this._buttonEdit);
			this.Controls.Add(this._buttonDefault);
			this.Controls.Add(this._labelName);
			this.Controls.Add(this._textBoxName);
			this.Controls.Add(this._buttonESC);
			this.Controls.Add(this._buttonRename);
			this.Controls.Add(this._buttonDelete);
			this.Controls.Add(this._buttonCopy);
			this.Controls.Add(this._listViewLayouts);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "LayoutController";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this.Load += new System.EventHandler(this.LayoutManager_Load);
			this.ResumeLayout(false);

		}
		#endregion
		/// <summary>
		/// Builds one list item per layout, so the item text and its Tag stay paired for every
		/// later handler. The list view sorts ascending, so Items[0] is the alphabetically first
		/// name, not the first layout in the collection; it also needs at least one layout to
		/// exist.
		/// </summary>
		private void Initialize() {
			for (int i = 0; i < _layouts.Count; i++) {
				AlvaNo.Document.Page.Layout layout = _layouts.GetByIndex(i) as AlvaNo.Document.Page.Layout;
				string name = layout.Name;
				// This is a reference comparison with the collection's current default.
				if (layout == _layouts.Default)
					name += " (Standard)";
				ListViewItem item = _listViewLayouts.Items.Add(name);
				item.Tag = layout;
			}
			_listViewLayouts.Items[0].Selected = true;
		}

		/// <summary>
		/// newDefault is a list view index, not a collection index. Every marked item is first
		/// reset to its plain layout name, so the marker ends up on exactly one item, which then
		/// becomes the collection default.
		/// </summary>
		private void ChangeDefault(int newDefault) {
			AlvaNo.Document.Page.Layout layout;
			ListViewItem item;
			// Altes Default ist zu normalisieren
			for (int i = 0; i < _listViewLayouts.Items.Count; i++) {
				item = _listViewLayouts.Items[i];
				if (item.Text.IndexOf(" (Standard)") > 0) {
					layout = item.Tag as AlvaNo.Document.Page.Layout;
					item.Text = layout.Name;
				}
			}
			item = _listViewLayouts.Items[newDefault];
			layout = item.Tag as AlvaNo.Document.Page.Layout;
			item.Text = layout.Name + " (Standard)";
			_layouts.Default = layout;
		}

		/// <summary>
		/// Returns the list view index of the layout whose name matches ignoring case, or -1. For
		/// example, "brief" finds an item named "Brief".
		/// </summary>
		private int	NameIndex(string name) {
			for (int i = 0; i < _listViewLayouts.Items.Count; i++) {
				AlvaNo.Document.Page.Layout l = _listViewLayouts.Items[i].Tag as AlvaNo.Document.Page.Layout;
				if (string.Compare(l.Name, name, true) == 0) {
					return i;
				}
			}
			return -1;
		}

		private void LayoutManager_Load(object sender, System.EventArgs e) {
			if (_listViewLayouts.Items.Count > 0)
				_listViewLayouts.Items[0].Selected = true;
		}

		/// <summary>
		/// Creates a copy of the selected layout under the name in the text box. It does nothing
		/// when no item is selected, and only shows a message when the name already exists.
		/// </summary>
		private void _buttonCopy_Click(object sender, System.EventArgs e) {
			string name = _textBoxName.Text;
			int index = NameIndex(name);
			if (index == -1) {
				if (_listViewLayouts.SelectedIndices.Count > 0) {
					int selectedIndex = _listViewLayouts.SelectedIndices[0];
					AlvaNo.Document.Page.Layout layout = _listViewLayouts.Items[selectedIndex].Tag as AlvaNo.Document.Page.Layout;
					if (layout != null) {
            layout = new AlvaNo.Document.Page.Layout(layout);
						layout.Name = name;
						ListViewItem item = _listViewLayouts.Items.Add(name);
						item.Tag = layout;
						_layouts.Add(name, layout);
					}
				}
			}
			else {
				string msg = string.Format("Eine Vorlage mit dem Namen {0} existiert bereits\n", name) + "Geben Sie einen anderen Namen ein.";
				MessageBox.Show(this, msg, "Meldung");
			}
		}

		private void _buttonRename_Click(object sender, System.EventArgs e) {
			if (_listViewLayouts.SelectedItems.Count == 0)
				return;
			string name = _textBoxName.Text;
			int index = NameIndex(name);
			if (index == -1) {
				ListViewItem item = _listViewLayouts.SelectedItems[0];
				AlvaNo.Document.Page.Layout layout = item.Tag as AlvaNo.Document.Page.Layout;
				// The entry is removed under its old key before the name changes, because
				// afterwards the old key is no longer available; it is then stored again under the
				// new name.
				_layouts.Remove(layout.Name);
				layout.Name = name;
				_layouts[name] = layout;
				if (layout.Default)
					name += " (Standard)";
				item.Text = name; 
			}
			else {
				MessageBox.Show(this, "Der Name " + name + " existiert bereits", "Meldung");
			}
		}

		private void _buttonDelete_Click(object sender, System.EventArgs e) {
			// Deletion is refused while only one layout remains, so the collection never becomes
			// empty.
			if ((_listViewLayouts.SelectedItems.Count > 0) && (_layouts.Count > 1)) {
				ListViewItem item = _listViewLayouts.SelectedItems[0];
				AlvaNo.Document.Page.Layout layout = item.Tag as AlvaNo.Document.Page.Layout;
				DialogResult result = MessageBox.Show(this, "Soll die Vorlage " + layout.Name + " wirklich gelöscht werden ?", "Frage", MessageBoxButtons.YesNo);
				if (result == DialogResult.Yes) {
					_listViewLayouts.Items.Remove(item);
					_layouts.Remove(layout.Name);
					if (layout.Default) {
						// The item is already removed, so index 0 is the alphabetically first
						// remaining layout, which inherits the default.
						ChangeDefault(0);
					}
				}
			}
		}

		private void _buttonESC_Click(object sender, System.EventArgs e) {
			this.Close();
		}

		/// <summary>
		/// Putting the selected name in the text box gives Copy and Rename a starting name to edit.
		/// </summary>
		private void _listViewLayouts_SelectedIndexChanged(object sender, System.EventArgs e) {
			if (_listViewLayouts.SelectedItems.Count > 0) {
				AlvaNo.Document.Page.Layout layout = _listViewLayouts.SelectedItems[0].Tag as AlvaNo.Document.Page.Layout;
				_textBoxName.Text = layout.Name;
			}
		}

		private void _buttonDefault_Click(object sender, System.EventArgs e) {
			if (_listViewLayouts.SelectedItems.Count > 0) {
				ListViewItem item = _listViewLayouts.SelectedItems[0];
				ChangeDefault(item.Index);
			}
		}

		private void _buttonEdit_Click(object sender, System.EventArgs e) {
			if (_listViewLayouts.SelectedItems.Count == 0)
				return;
			ListViewItem item = _listViewLayouts.SelectedItems[0];
			AlvaNo.Document.Page.HeaderCollection headers = _viewManager.HeaderCollection;
			AlvaNo.Document.Dialog.Layout.Settings settings = new AlvaNo.Document.Dialog.Layout.Settings(_layouts, headers);
			settings.SetPropertyMode(false);
			AlvaNo.Document.Page.Layout layout = item.Tag as AlvaNo.Document.Page.Layout;
			string name = layout.Name;
			// The name and default flag are saved before the dialog opens, because the layout
			// returned afterwards may be a different object.
			bool flag = layout.Default;
      // If the layout's header name is not a key in the header collection, the default header is
      // used and written back into the layout.
      AlvaNo.Document.Page.Header header = headers.ContainsKey(layout.PageHeaderName) ? headers[layout.PageHeaderName] : headers.Default;
      layout.PageHeaderName = header.Name;
			settings.PageLayout = layout;
			settings.PageHeader = header;
			if (settings.ShowDialog(this) == DialogResult.OK) {
				layout = settings.PageLayout;
				_viewManager.HeaderCollection = settings.HeaderCollection;
				// Restoring the saved name keeps the collection key and the list item in step with
				// the edited layout.
				layout.Name = name;
				_layouts[name] = layout;
				item.Tag = layout;
				if (flag)
					_layouts.Default = layout;
				_viewManager.LayoutCollection = _layouts;
			}
		}
	}
}
