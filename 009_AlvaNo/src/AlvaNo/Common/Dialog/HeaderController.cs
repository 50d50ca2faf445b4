/*
 * Defines a fixed-size dialog for managing named headers. A header list, a name box and edit,
 * default, rename, delete and copy buttons sit inside a rounded group box, with one closing button
 * beside it. Every position, size, caption and visibility setting is read from the form's
 * resources by control name, so localized resource files can change the layout. No button gets a
 * click handler here.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Data;
using System.Resources;
using System.Windows.Forms;

using Zennelia.Controls;
using Zennelia.Common;

namespace AlvaNo.Common.Dialog
{
/// <summary>
/// Summary description for HeaderController.
/// </summary>
public class HeaderController : System.Windows.Forms.Form
	{
	private System.Windows.Forms.Button _buttonEdit;
	private System.Windows.Forms.Button _buttonDefault;
	private System.Windows.Forms.Label _labelName;
	private System.Windows.Forms.TextBox _textBoxName;
	private System.Windows.Forms.Button _buttonRename;
	private System.Windows.Forms.Button _buttonDelete;
	private System.Windows.Forms.Button _buttonCopy;
	private System.Windows.Forms.ColumnHeader _columnLayout;
	/// <summary>
	/// InitializeComponent sets its DialogResult to Cancel, so clicking it closes a modal dialog
	/// with a Cancel result.
	/// </summary>
	private System.Windows.Forms.Button _buttonOK;
	private System.Windows.Forms.ListView _listViewHeaders;
	private Zennelia.Controls.RoundGroupBox _grpBoxHeader;
	/// <summary>
	/// Required designer variable.
	/// </summary>
	private System.ComponentModel.Container components = null;

	public HeaderController()
	{

			//
		// Required for Windows Form Designer support
		//
		InitializeComponent();
	}

	/// <summary>
	/// Clean up any resources being used.
	/// </summary>
	protected override void Dispose( bool disposing )
		{
		if( disposing )
			{
			if (components != null)
				{
				components.Dispose();
				}
			}
		base.Dispose( disposing );
		}

#region Windows Form Designer generated code
	/// <summary>
	/// Required method for Designer support - do not modify
	/// the contents of this method with the code editor.
	/// </summary>
	private void InitializeComponent()
			{
				System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(HeaderController));

				this._buttonEdit = new System.Windows.Forms.Button();
				this._buttonDefault = new System.Windows.Forms.Button();
				this._labelName = new System.Windows.Forms.Label();
				this._textBoxName = new System.Windows.Forms.TextBox();
				this._buttonOK = new System.Windows.Forms.Button();
				this._buttonRename = new System.Windows.Forms.Button();
				this._buttonDelete = new System.Windows.Forms.Button();
				this._buttonCopy = new System.Windows.Forms.Button();
				this._listViewHeaders = new System.Windows.Forms.ListView();
				this._columnLayout = new System.Windows.Forms.ColumnHeader();
				this._grpBoxHeader = new Zennelia.Controls.RoundGroupBox();
				this._grpBoxHeader.SuspendLayout();
				this.SuspendLayout();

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
				// _buttonOK
				//

				this._buttonOK.AccessibleDescription = resources.GetString("_buttonOK.AccessibleDescription");
				this._buttonOK.AccessibleName = resources.GetString("_buttonOK.AccessibleName");
				this._buttonOK.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonOK.Anchor")));
				this._buttonOK.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonOK.BackgroundImage")));
				this._buttonOK.DialogResult = System.Windows.Forms.DialogResult.Cancel;
				this._buttonOK.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonOK.Dock")));
				this._buttonOK.Enabled = ((bool)(resources.GetObject("_buttonOK.Enabled")));
				this._buttonOK.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonOK.FlatStyle")));
				this._buttonOK.Font = ((System.Drawing.Font)(resources.GetObject("_buttonOK.Font")));
				this._buttonOK.Image = ((System.Drawing.Image)(resources.GetObject("_buttonOK.Image")));
				this._buttonOK.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonOK.ImageAlign")));
				this._buttonOK.ImageIndex = ((int)(resources.GetObject("_buttonOK.ImageIndex")));
				this._buttonOK.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonOK.ImeMode")));
				this._buttonOK.Location = ((System.Drawing.Point)(resources.GetObject("_buttonOK.Location")));
				this._buttonOK.Name = "_buttonOK";
				this._buttonOK.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonOK.RightToLeft")));
				this._buttonOK.Size = ((System.Drawing.Size)(resources.GetObject("_buttonOK.Size")));
				this._buttonOK.TabIndex = ((int)(resources.GetObject("_buttonOK.TabIndex")));
				this._buttonOK.Text = resources.GetString("_buttonOK.Text");
				this._buttonOK.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonOK.TextAlign")));
				this._buttonOK.Visible = ((bool)(resources.GetObject("_buttonOK.Visible")));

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

				//
				// _listViewHeaders
				//

				this._listViewHeaders.AccessibleDescription = resources.GetString("_listViewHeaders.AccessibleDescription");
				this._listViewHeaders.AccessibleName = resources.GetString("_listViewHeaders.AccessibleName");
				this._listViewHeaders.Alignment = ((System.Windows.Forms.ListViewAlignment)(resources.GetObject("_listViewHeaders.Alignment")));
				this._listViewHeaders.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_listViewHeaders.Anchor")));
				this._listViewHeaders.BackColor = System.Drawing.SystemColors.Window;
				this._listViewHeaders.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_listViewHeaders.BackgroundImage")));
				this._listViewHeaders.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
																			this._columnLayout});
				this._listViewHeaders.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_listViewHeaders.Dock")));
				this._listViewHeaders.Enabled = ((bool)(resources.GetObject("_listViewHeaders.Enabled")));
				this._listViewHeaders.Font = ((System.Drawing.Font)(resources.GetObject("_listViewHeaders.Font")));
				this._listViewHeaders.FullRowSelect = true;
				this._listViewHeaders.HideSelection = false;
				this._listViewHeaders.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_listViewHeaders.ImeMode")));
				this._listViewHeaders.LabelWrap = ((bool)(resources.GetObject("_listViewHeaders.LabelWrap")));
				this._listViewHeaders.Location = ((System.Drawing.Point)(resources.GetObject("_listViewHeaders.Location")));
				this._listViewHeaders.MultiSelect = false;
				this._listViewHeaders.Name = "_listViewHeaders";
				this._listViewHeaders.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_listViewHeaders.RightToLeft")));
				this._listViewHeaders.Size = ((System.Drawing.Size)(resources.GetObject("_listViewHeaders.Size")));
				this._listViewHeaders.Sorting = System.Windows.Forms.SortOrder.Ascending;
				this._listViewHeaders.TabIndex = ((int)(resources.GetObject("_listViewHeaders.TabIndex")));
				this._listViewHeaders.Text = resources.GetString("_listViewHeaders.Text");
				this._listViewHeaders.View = System.Windows.Forms.View.Details;
				this._listViewHeaders.Visible = ((bool)(resources.GetObject("_listViewHeaders.Visible")));

				//
				// _columnLayout
				//

				this._columnLayout.Text = resources.GetString("_columnLayout.Text");
				this._columnLayout.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_columnLayout.TextAlign")));
				this._columnLayout.Width = ((int)(resources.GetObject("_columnLayout.Width")));

				//
				// _grpBoxHeader
				//

				this._grpBoxHeader.AccessibleDescription = resources.GetString("_grpBoxHeader.AccessibleDescription");
				this._grpBoxHeader.AccessibleName = resources.GetString("_grpBoxHeader.AccessibleName");
				this._grpBoxHeader.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxHeader.Anchor")));
				this._grpBoxHeader.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxHeader.BackgroundImage")));
				this._grpBoxHeader.BorderColor = System.Drawing.SystemColors.ControlDark;
				this._grpBoxHeader.Controls.Add(this._listViewHeaders);
				this._grpBoxHeader.Controls.Add(this._buttonDelete);
				this._grpBoxHeader.Controls.Add(this._buttonCopy);
				this._grpBoxHeader.Controls.Add(this._buttonRename);
				this._grpBoxHeader.Controls.Add(this._buttonDefault);
				this._grpBoxHeader.Controls.Add(this._labelName);
				this._grpBoxHeader.Controls.Add(this._textBoxName);
				this._grpBoxHeader.Controls.Add(this._buttonEdit);
				this._grpBoxHeader.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxHeader.Dock")));
				this._grpBoxHeader.Enabled = ((bool)(resources.GetObject("_grpBoxHeader.Enabled")));
				this._grpBoxHeader.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxHeader.Font")));
				this._grpBoxHeader.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxHeader.ImeMode")));
				this._grpBoxHeader.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxHeader.Location")));
				this._grpBoxHeader.Name = "_grpBoxHeader";
				this._grpBoxHeader.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxHeader.RightToLeft")));
				this._grpBoxHeader.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxHeader.Size")));
				this._grpBoxHeader.TabIndex = ((int)(resources.GetObject("_grpBoxHeader.TabIndex")));
				this._grpBoxHeader.TabStop = false;
				this._grpBoxHeader.Text = resources.GetString("_grpBoxHeader.Text");
				this._grpBoxHeader.Visible = ((bool)(resources.GetObject("_grpBoxHeader.Visible")));
				this._grpBoxHeader.Enter += new System.EventHandler(this.roundGroupBox1_Enter);

				//
				// HeaderController
				//

				this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
				this.AccessibleName = resources.GetString("$this.AccessibleName");
				this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
				this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
				this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
				this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
				this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
				this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
				this.Controls.Add(this._grpBoxHeader);
				this.Controls.Add(this._buttonOK);
				this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
				this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
				this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
				this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
				this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
				this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
				this.MaximizeBox = false;
				this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
				this.MinimizeBox = false;
				this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
				this.Name = "HeaderController";
				this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
				this.ShowInTaskbar = false;
				this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
				this.Text = resources.GetString("$this.Text");
				this._grpBoxHeader.ResumeLayout(false);
				this.ResumeLayout(false);

			}
#endregion

	/// <summary>
	/// Attached to the group box's Enter event; it does nothing.
	/// </summary>
	private void roundGroupBox1_Enter(object sender, System.EventArgs e)
			{

			}
	}
}
