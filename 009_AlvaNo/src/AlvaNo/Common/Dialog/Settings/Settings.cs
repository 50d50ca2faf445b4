/*
 * A settings dialog in which a button list bar switches between option panels held in a holder
 * panel, with OK, Apply and Cancel buttons below. Most layout values and texts are read from the
 * form's resource file. Both OK and Apply write the directories and language panels; OK then
 * closes the form.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Zennelia.Controls;

namespace AlvaNo.Common.Dialog.Settings
{
	/// <summary>
	/// Zusammenfassung für Einstellungen.
	/// </summary>
	public class Settings : System.Windows.Forms.Form
	{
		private System.Windows.Forms.ImageList _imageList;
		private Zennelia.Controls.ButtonListBar _listBar;
		private System.Windows.Forms.Panel _panelHolder;
		private Zennelia.Controls.TitleBar _titleBar;
		private System.Windows.Forms.Button _buttonApply;
		private System.Windows.Forms.Button _buttonESC;
		private System.Windows.Forms.Button _buttonOK;
		private AlvaNo.Common.Dialog.Settings.PanelControl _panelControl;
		private AlvaNo.Common.Dialog.Settings.PanelUser _panelUser;
		private AlvaNo.Common.Dialog.Settings.PanelDocument _panelDocument;
		private Zennelia.Controls.ButtonListItem _itemDefault;
		private Zennelia.Controls.ButtonListItem _itemDirectories;
		private Zennelia.Controls.ButtonListItem _itemLanguage;
		private AlvaNo.Common.Dialog.Settings.PanelDirectories _panelDirectories;
		private AlvaNo.Common.Dialog.Settings.PanelLanguage _panelLanguage;
		private System.ComponentModel.IContainer components;

		public Settings()
		{
			//
			// Erforderlich für die Windows Form-Designerunterstützung
			//
			InitializeComponent();
		}

		/// <summary>
		/// Die verwendeten Ressourcen bereinigen
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// The container owns the image list, so disposing it frees those images; a call with
			// disposing false only runs the base cleanup.
			if ( disposing && components != null ) 
			{
				components.Dispose();
			}
			base.Dispose( disposing );
		}

		/// <summary>
		/// The list bar's SelectedItem 1 is the second item added, _itemDirectories, which is also
		/// the item marked Selected.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Settings));
			this._panelHolder = new System.Windows.Forms.Panel();
			this._panelLanguage = new AlvaNo.Common.Dialog.Settings.PanelLanguage();
			this._panelDirectories = new AlvaNo.Common.Dialog.Settings.PanelDirectories();
			this._panelUser = new AlvaNo.Common.Dialog.Settings.PanelUser();
			this._panelDocument = new AlvaNo.Common.Dialog.Settings.PanelDocument();
			this._panelControl = new AlvaNo.Common.Dialog.Settings.PanelControl();
			this._listBar = new Zennelia.Controls.ButtonListBar();
			this._imageList = new System.Windows.Forms.ImageList(this.components);
			this._itemDefault = new Zennelia.Controls.ButtonListItem();
			this._itemDirectories = new Zennelia.Controls.ButtonListItem();
			this._itemLanguage = new Zennelia.Controls.ButtonListItem();
			this._titleBar = new Zennelia.Controls.TitleBar();
			this._buttonApply = new System.Windows.Forms.Button();
			this._buttonESC = new System.Windows.Forms.Button();
			this._buttonOK = new System.Windows.Forms.Button();
			this._panelHolder.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this._panelLanguage)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this._panelDirectories)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this._panelUser)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this._panelDocument)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this._panelControl)).BeginInit();
			this.SuspendLayout();
			// 
			// _panelHolder
			// 
			this._panelHolder.AccessibleDescription = resources.GetString("_panelHolder.AccessibleDescription");
			this._panelHolder.AccessibleName = resources.GetString("_panelHolder.AccessibleName");
			this._panelHolder.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_panelHolder.Anchor")));
			this._panelHolder.AutoScroll = ((bool)(resources.GetObject("_panelHolder.AutoScroll")));
			this._panelHolder.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_panelHolder.AutoScrollMargin")));
			this._panelHolder.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_panelHolder.AutoScrollMinSize")));
			this._panelHolder.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_panelHolder.BackgroundImage")));
			this._panelHolder.Controls.Add(this._panelLanguage);
			this._panelHolder.Controls.Add(this._panelDirectories);
			this._panelHolder.Controls.Add(this._panelUser);
			this._panelHolder.Controls.Add(this._panelDocument);
			this._panelHolder.Controls.Add(this._panelControl);
			this._panelHolder.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_panelHolder.Dock")));
			this._panelHolder.DockPadding.All = 4;
			this._panelHolder.Enabled = ((bool)(resources.GetObject("_panelHolder.Enabled")));
			this._panelHolder.Font = ((System.Drawing.Font)(resources.GetObject("_panelHolder.Font")));
			this._panelHolder.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_panelHolder.ImeMode")));
			this._panelHolder.Location = ((System.Drawing.Point)(resources.GetObject("_panelHolder.Location")));
			this._panelHolder.Name = "_panelHolder";
			this._panelHolder.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_panelHolder.RightToLeft")));
			this._panelHolder.Size = ((System.Drawing.Size)(resources.GetObject("_panelHolder.Size")));
			this._panelHolder.TabIndex = ((int)(resources.GetObject("_panelHolder.TabIndex")));
			this._panelHolder.Text = resources.GetString("_panelHolder.Text");
			this._panelHolder.Visible = ((bool)(resources.GetObject("_panelHolder.Visible")));
			// 
			// _panelLanguage
			// 
			this._panelLanguage.AccessibleDescription = resources.GetString("_panelLanguage.AccessibleDescription");
			this._panelLanguage.AccessibleName = resources.GetString("_panelLanguage.AccessibleName");
			this._panelLanguage.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_panelLanguage.Anchor")));
			this._panelLanguage.AutoScroll = ((bool)(resources.GetObject("_panelLanguage.AutoScroll")));
			this._panelLanguage.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_panelLanguage.AutoScrollMargin")));
			this._panelLanguage.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_panelLanguage.AutoScrollMinSize")));
			this._panelLanguage.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_panelLanguage.BackgroundImage")));
			this._panelLanguage.ButtonListItem = null;
			this._panelLanguage.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_panelLanguage.Dock")));
			this._panelLanguage.Enabled = ((bool)(resources.GetObject("_panelLanguage.Enabled")));
			this._panelLanguage.Font = ((System.Drawing.Font)(resources.GetObject("_panelLanguage.Font")));
			this._panelLanguage.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_panelLanguage.ImeMode")));
			this._panelLanguage.Location = ((System.Drawing.Point)(resources.GetObject("_panelLanguage.Location")));
			this._panelLanguage.Modified = false;
			this._panelLanguage.Name = "_panelLanguage";
			this._panelLanguage.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_panelLanguage.RightToLeft")));
			this._panelLanguage.Size = ((System.Drawing.Size)(resources.GetObject("_panelLanguage.Size")));
			this._panelLanguage.TabIndex = ((int)(resources.GetObject("_panelLanguage.TabIndex")));
			this._panelLanguage.Visible = ((bool)(resources.GetObject("_panelLanguage.Visible")));
			// 
			// _panelDirectories
			// 
			this._panelDirectories.AccessibleDescription = resources.GetString("_panelDirectories.AccessibleDescription");
			this._panelDirectories.AccessibleName = resources.GetString("_panelDirectories.AccessibleName");
			this._panelDirectories.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_panelDirectories.Anchor")));
			this._panelDirectories.AutoScroll = ((bool)(resources.GetObject("_panelDirectories.AutoScroll")));
			this._panelDirectories.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_panelDirectories.AutoScrollMargin")));
			this._panelDirectories.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_panelDirectories.AutoScrollMinSize")));
			this._panelDirectories.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_panelDirectories.BackgroundImage")));
			this._panelDirectories.ButtonListItem = null;
			this._panelDirectories.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_panelDirectories.Dock")));
			this._panelDirectories.Enabled = ((bool)(resources.GetObject("_panelDirectories.Enabled")));
			this._panelDirectories.Font = ((System.Drawing.Font)(resources.GetObject("_panelDirectories.Font")));
			this._panelDirectories.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_panelDirectories.ImeMode")));
			this._panelDirectories.Location = ((System.Drawing.Point)(resources.GetObject("_panelDirectories.Location")));
			this._panelDirectories.Modified = false;
			this._panelDirectories.Name = "_panelDirectories";
			this._panelDirectories.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_panelDirectories.RightToLeft")));
			this._panelDirectories.Size = ((System.Drawing.Size)(resources.GetObject("_panelDirectories.Size")));
			this._panelDirectories.TabIndex = ((int)(resources.GetObject("_panelDirectories.TabIndex")));
			this._panelDirectories.Visible = ((bool)(resources.GetObject("_panelDirectories.Visible")));
			// 
			// _panelUser
			// 
			this._panelUser.AccessibleDescription = resources.GetString("_panelUser.AccessibleDescription");
			this._panelUser.AccessibleName = resources.GetString("_panelUser.AccessibleName");
			this._panelUser.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_panelUser.Anchor")));
			this._panelUser.AutoScroll = ((bool)(resources.GetObject("_panelUser.AutoScroll")));
			this._panelUser.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_panelUser.AutoScrollMargin")));
			this._panelUser.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_panelUser.AutoScrollMinSize")));
			this._panelUser.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_panelUser.BackgroundImage")));
			this._panelUser.ButtonListItem = null;
			this._panelUser.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_panelUser.Dock")));
			this._panelUser.Enabled = ((bool)(resources.GetObject("_panelUser.Enabled")));
			this._panelUser.Font = ((System.Drawing.Font)(resources.GetObject("_panelUser.Font")));
			this._panelUser.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_panelUser.ImeMode")));
			this._panelUser.Location = ((System.Drawing.Point)(resources.GetObject("_panelUser.Location")));
			this._panelUser.Modified = false;
			this._panelUser.Name = "_panelUser";
			this._panelUser.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_panelUser.RightToLeft")));
			this._panelUser.Size = ((System.Drawing.Size)(resources.GetObject("_panelUser.Size")));
			this._panelUser.TabIndex = ((int)(resources.GetObject("_panelUser.TabIndex")));
			this._panelUser.Visible = ((bool)(resources.GetObject("_panelUser.Visible")));
			// 
			// _panelDocument
			// 
			this._panelDocument.AccessibleDescription = resources.GetString("_panelDocument.AccessibleDescription");
			this._panelDocument.AccessibleName = resources.GetString("_panelDocument.AccessibleName");
			this._panelDocument.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_panelDocument.Anchor")));
			this._panelDocument.AutoScroll = ((bool)(resources.GetObject("_panelDocument.AutoScroll")));
			this._panelDocument.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_panelDocument.AutoScrollMargin")));
			this._panelDocument.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_panelDocument.AutoScrollMinSize")));
			this._panelDocument.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_panelDocument.BackgroundImage")));
			this._panelDocument.ButtonListItem = null;
			this._panelDocument.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_panelDocument.Dock")));
			this._panelDocument.Enabled = ((bool)(resources.GetObject("_panelDocument.Enabled")));
			this._panelDocument.Font = ((System.Drawing.Font)(resources.GetObject("_panelDocument.Font")));
			this._panelDocument.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_panelDocument.ImeMode")));
			this._panelDocument.Location = ((System.Drawing.Point)(resources.GetObject("_panelDocument.Location")));
			this._panelDocument.Modified = false;
			this._panelDocument.Name = "_panelDocument";
			this._panelDocument.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_panelDocument.RightToLeft")));
			this._panelDocument.Size = ((System.Drawing.Size)(resources.GetObject("_panelDocument.Size")));
			this._panelDocument.TabIndex = ((int)(resources.GetObject("_panelDocument.TabIndex")));
			this._panelDocument.Visible = ((bool)(resources.GetObject("_panelDocument.Visible")));
			// 
			// _panelControl
			// 
			this._panelControl.AccessibleDescription = resources.GetString("_panelControl.AccessibleDescription");
			this._panelControl.AccessibleName = resources.GetString("_panelControl.AccessibleName");
			this._panelControl.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_panelControl.Anchor")));
			this._panelControl.AutoScroll = ((bool)(resources.GetObject("_panelControl.AutoScroll")));
			this._panelControl.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_panelControl.AutoScrollMargin")));
			this._panelControl.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_panelControl.AutoScrollMinSize")));
			this._panelControl.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_panelControl.BackgroundImage")));
			this._panelControl.ButtonListItem = null;
			this._panelControl.CountRecent = 5;
			this._panelControl.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_panelControl.Dock")));
			this._panelControl.Enabled = ((bool)(resources.GetObject("_panelControl.Enabled")));
			this._panelControl.Font = ((System.Drawing.Font)(resources.GetObject("_panelControl.Font")));
			this._panelControl.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_panelControl.ImeMode")));
			this._panelControl.Location = ((System.Drawing.Point)(resources.GetObject("_panelControl.Location")));
			this._panelControl.Modified = false;
			this._panelControl.Name = "_panelControl";
			this._panelControl.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_panelControl.RightToLeft")));
			this._panelControl.Size = ((System.Drawing.Size)(resources.GetObject("_panelControl.Size")));
			this._panelControl.StartOption = AlvaNo.Common.Dialog.Settings.PanelControl.StartEnum.LastUsed;
			this._panelControl.TabIndex = ((int)(resources.GetObject("_panelControl.TabIndex")));
			this._panelControl.Visible = ((bool)(resources.GetObject("_panelControl.Visible")));
			// 
			// _listBar
			// 
			this._listBar.AccessibleDescription = resources.GetString("_listBar.AccessibleDescription");
			this._listBar.AccessibleName = resources.GetString("_listBar.AccessibleName");
			this._listBar.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_listBar.Anchor")));
			this._listBar.AutoScroll = ((bool)(resources.GetObject("_listBar.AutoScroll")));
			this._listBar.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_listBar.AutoScrollMargin")));
			this._listBar.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_listBar.AutoScrollMinSize")));
			this._listBar.BackColor = System.Drawing.SystemColors.ControlLight;
			this._listBar.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_listBar.BackgroundImage")));
			this._listBar.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_listBar.Dock")));
			this._listBar.DockPadding.All = 2;
			this._listBar.Enabled = ((bool)(resources.GetObject("_listBar.Enabled")));
			this._listBar.Font = ((System.Drawing.Font)(resources.GetObject("_listBar.Font")));
			this._listBar.ImageList = this._imageList;
			this._listBar.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_listBar.ImeMode")));
			this._listBar.ItemAlign = Zennelia.Controls.ButtonListBar.EnumItemAlign.Top;
			this._listBar.Items.AddRange(new Zennelia.Controls.ButtonListItem[] {
																				 this._itemDefault,
																				 this._itemDirectories,
																				 this._itemLanguage});
			this._listBar.Location = ((System.Drawing.Point)(resources.GetObject("_listBar.Location")));
			this._listBar.Name = "_listBar";
			this._listBar.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_listBar.RightToLeft")));
			this._listBar.SelectedItem = 1;
			this._listBar.Size = ((System.Drawing.Size)(resources.GetObject("_listBar.Size")));
			this._listBar.TabIndex = ((int)(resources.GetObject("_listBar.TabIndex")));
			this._listBar.Title = "Auswahl";
			this._listBar.TitleControl = this._titleBar;
			this._listBar.Visible = ((bool)(resources.GetObject("_listBar.Visible")));
			// 
			// _imageList
			// 
			this._imageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
			this._imageList.ImageSize = ((System.Drawing.Size)(resources.GetObject("_imageList.ImageSize")));
			this._imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("_imageList.ImageStream")));
			this._imageList.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// _itemDefault
			// 
			this._itemDefault.AllwaysVisible = false;
			this._itemDefault.Enabled = false;
			this._itemDefault.ImageIndex = ((int)(resources.GetObject("_itemDefault.ImageIndex")));
			this._itemDefault.Panel = this._panelControl;
			this._itemDefault.Selected = false;
			this._itemDefault.Tag = null;
			this._itemDefault.Text = "Allgemein";
			this._itemDefault.ToolTip = "";
			// 
			// _itemDirectories
			// 
			this._itemDirectories.AllwaysVisible = false;
			this._itemDirectories.Enabled = true;
			this._itemDirectories.ImageIndex = ((int)(resources.GetObject("_itemDirectories.ImageIndex")));
			this._itemDirectories.Panel = this._panelDirectories;
			this._itemDirectories.Selected = true;
			this._itemDirectories.Tag = null;
			this._itemDirectories.Text = "Verzeichnisse";
			this._itemDirectories.ToolTip = "";
			// 
			// _itemLanguage
			// 
			this._itemLanguage.AllwaysVisible = false;
			this._itemLanguage.Enabled = true;
			this._itemLanguage.ImageIndex = ((int)(resources.GetObject("_itemLanguage.ImageIndex")));
			this._itemLanguage.Panel = this._panelLanguage;
			this._itemLanguage.Selected = false;
			this._itemLanguage.Tag = null;
			this._itemLanguage.Text = "Sprachen";
			this._itemLanguage.ToolTip = "";
			// 
			// _titleBar
			// 
			this._titleBar.AccessibleDescription = resources.GetString("_titleBar.AccessibleDescription");
			this._titleBar.AccessibleName = resources.GetString("_titleBar.AccessibleName");
			this._titleBar.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_titleBar.Anchor")));
			this._titleBar.AutoScroll = ((bool)(resources.GetObject("_titleBar.AutoScroll")));
			this._titleBar.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_titleBar.AutoScrollMargin")));
			this._titleBar.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_titleBar.AutoScrollMinSize")));
			this._titleBar.BackColor = System.Drawing.SystemColors.ActiveCaption;
			this._titleBar.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_titleBar.BackgroundImage")));
			this._titleBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._titleBar.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_titleBar.Dock")));
			this._titleBar.Enabled = ((bool)(resources.GetObject("_titleBar.Enabled")));
			this._titleBar.Font = ((System.Drawing.Font)(resources.GetObject("_titleBar.Font")));
			this._titleBar.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
			this._titleBar.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_titleBar.ImeMode")));
			this._titleBar.Location = ((System.Drawing.Point)(resources.GetObject("_titleBar.Location")));
			this._titleBar.Name = "_titleBar";
			this._titleBar.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_titleBar.RightToLeft")));
			this._titleBar.Size = ((System.Drawing.Size)(resources.GetObject("_titleBar.Size")));
			this._titleBar.TabIndex = ((int)(resources.GetObject("_titleBar.TabIndex")));
			this._titleBar.Visible = ((bool)(resources.GetObject("_titleBar.Visible")));
			// 
			// _buttonApply
			// 
			this._buttonApply.AccessibleDescription = resources.GetString("_buttonApply.AccessibleDescription");
			this._buttonApply.AccessibleName = resources.GetString("_buttonApply.AccessibleName");
			this._buttonApply.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonApply.Anchor")));
			this._buttonApply.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonApply.BackgroundImage")));
			this._buttonApply.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonApply.Dock")));
			this._buttonApply.Enabled = ((bool)(resources.GetObject("_buttonApply.Enabled")));
			this._buttonApply.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonApply.FlatStyle")));
			this._buttonApply.Font = ((System.Drawing.Font)(resources.GetObject("_buttonApply.Font")));
			this._buttonApply.Image = ((System.Drawing.Image)(resources.GetObject("_buttonApply.Image")));
			this._buttonApply.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonApply.ImageAlign")));
			this._buttonApply.ImageIndex = ((int)(resources.GetObject("_buttonApply.ImageIndex")));
			this._buttonApply.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonApply.ImeMode")));
			this._buttonApply.Location = ((System.Drawing.Point)(resources.GetObject("_buttonApply.Location")));
			this._buttonApply.Name = "_buttonApply";
			this._buttonApply.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonApply.RightToLeft")));
			this._buttonApply.Size = ((System.Drawing.Size)(resources.GetObject("_buttonApply.Size")));
			this._buttonApply.TabIndex = ((int)(resources.GetObject("_buttonApply.TabIndex")));
			this._buttonApply.Text = resources.GetString("_buttonApply.Text");
			this._buttonApply.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonApply.TextAlign")));
			this._buttonApply.Visible = ((bool)(resources.GetObject("_buttonApply.Visible")));
			this._buttonApply.Click += new System.EventHandler(this._buttonApply_Click);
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
			// 
			// _buttonOK
			// 
			this._buttonOK.AccessibleDescription = resources.GetString("_buttonOK.AccessibleDescription");
			this._buttonOK.AccessibleName = resources.GetString("_buttonOK.AccessibleName");
			this._buttonOK.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonOK.Anchor")));
			this._buttonOK.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonOK.BackgroundImage")));
			this._buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK;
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
			this._buttonOK.Click += new System.EventHandler(this._buttonOK_Click);
			// 
			// Settings
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.Add(this._buttonApply);
			this.Controls.Add(this._buttonESC);
			this.Controls.Add(this._buttonOK);
			this.Controls.Add(this._titleBar);
			this.Controls.Add(this._listBar);
			this.Controls.Add(this._panelHolder);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "Settings";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this._panelHolder.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this._panelLanguage)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this._panelDirectories)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this._panelUser)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this._panelDocument)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this._panelControl)).EndInit();
			this.ResumeLayout(false);

		}

		private void titleBar1_Load(object sender, System.EventArgs e)
		{
		
		}
		/// <summary>
		/// Save runs before Close, so the values are written before the form goes away.
		/// </summary>
		private void _buttonOK_Click(object sender, System.EventArgs e)
		{
			Save();
			Close();
		}
		
		/// <summary>
		/// Saves without closing, so the dialog stays open for further changes.
		/// </summary>
		private void _buttonApply_Click(object sender, System.EventArgs e)
		{
			Save();
		}

		/// <summary>
		/// Calls Save on the directories panel and then the language panel, in that order.
		/// </summary>
		private void Save()
		{
			_panelDirectories.Save();
			_panelLanguage.Save();
		}

	}
}
