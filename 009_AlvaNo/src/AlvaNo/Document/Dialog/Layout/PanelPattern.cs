/*
 * Builds a settings panel of check boxes and number spinners in three group boxes, with every
 * layout and text value loaded from the class's resource file, and turns their state into two
 * OptionsEnum flag sets and two row counts. The PrintOptions and IndexOptions setters tick boxes
 * from flags, and their getters rebuild flags from the boxes. CheckedChanged handlers and
 * UpdateChecked keep dependent boxes enabled or cleared. Notes, index chapter and index section
 * boxes feed both flag sets, so a change made for one can show up in the other.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace AlvaNo.Document.Dialog.Layout
{
	/// <summary>
	/// アウトラインパラメータの上部
	/// </summary>
	public class PanelPattern : Zennelia.Controls.ButtonListPanel
	{
		#region - デザイン変数 -

		/// <summary>
		/// Holds the three index-side boxes (_checkIndLabel, _checkIndPosition, _checkIndChapter)
		/// that IndexOptions reads.
		/// </summary>
		private Zennelia.Controls.RoundGroupBox _grpBoxIndex;
		private System.Windows.Forms.Label _labelPrnChapter;
		private System.Windows.Forms.CheckBox _checkPrnPosition;
		private System.Windows.Forms.CheckBox _checkPrnChapter;
		private System.Windows.Forms.CheckBox _checkPrnLabel;
		/// <summary>
		/// Backs ChapterRows; Maximum is 2, Value starts at 1, and Minimum keeps the NumericUpDown
		/// default of 0.
		/// </summary>
		private System.Windows.Forms.NumericUpDown _upDownChapter;
		/// <summary>
		/// Backs SectionRows; Maximum is 4, Value starts at 1, and Minimum keeps the default of 0.
		/// </summary>
		private System.Windows.Forms.NumericUpDown _upDownPosition;
		private System.Windows.Forms.Label _lblEmty;
		private System.Windows.Forms.CheckBox _checkIndexSection;
		/// <summary>
		/// Read by both PrintOptions and IndexOptions, so one tick applies to both results.
		/// </summary>
		private System.Windows.Forms.CheckBox _checkIndexChapter;
		private System.Windows.Forms.CheckBox _checkPrnNotes;
		private Zennelia.Controls.RoundGroupBox _grpBoxPrint;
		private Zennelia.Controls.RoundGroupBox _grpBoxNumber;
		private System.Windows.Forms.CheckBox _checkIndLabel;
		private System.Windows.Forms.CheckBox _checkIndPosition;
		private System.Windows.Forms.CheckBox _checkIndChapter;
		private System.Windows.Forms.CheckBox _checkTitleHead;
		private System.Windows.Forms.Label _labelDisplay;
		private System.Windows.Forms.Label _labelIndex;
		private System.Windows.Forms.Label _labelFormat;
		private System.Windows.Forms.CheckBox _checkFormFeed;
		private System.Windows.Forms.CheckBox _checkComposite;
		private System.ComponentModel.IContainer components;
		#endregion


		/// <summary>
		/// Every control field is null until InitializeComponent runs, and all properties below
		/// rely on them.
		/// </summary>
		public PanelPattern()
		{
			// デザイナ サポートに必要です。
			InitializeComponent();
		}


		/// <summary>
		/// 使用されているリソースに後処理を実行します。
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Only on the explicit Dispose path are the designer components released; the
			// finalizer path goes straight to the base class.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}





		#region - デザイナ生成コード -
		/// <summary>
		/// デザイナ サポートに必要なメソッドです。このメソッドの内容を
		/// コード エディタで変更しないでください。
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(PanelPattern));
			this._grpBoxIndex = new Zennelia.Controls.RoundGroupBox();
			this._checkIndLabel = new System.Windows.Forms.CheckBox();
			this._checkIndPosition = new System.Windows.Forms.CheckBox();
			this._checkIndChapter = new System.Windows.Forms.CheckBox();
			this._grpBoxPrint = new Zennelia.Controls.RoundGroupBox();
			this._lblEmty = new System.Windows.Forms.Label();
			this._upDownPosition = new System.Windows.Forms.NumericUpDown();
			this._upDownChapter = new System.Windows.Forms.NumericUpDown();
			this._checkPrnLabel = new System.Windows.Forms.CheckBox();
			this._labelPrnChapter = new System.Windows.Forms.Label();
			this._checkPrnPosition = new System.Windows.Forms.CheckBox();
			this._checkPrnChapter = new System.Windows.Forms.CheckBox();
			this._checkPrnNotes = new System.Windows.Forms.CheckBox();
			this._checkIndexSection = new System.Windows.Forms.CheckBox();
			this._checkIndexChapter = new System.Windows.Forms.CheckBox();
			this._grpBoxNumber = new Zennelia.Controls.RoundGroupBox();
			this._labelFormat = new System.Windows.Forms.Label();
			this._checkFormFeed = new System.Windows.Forms.CheckBox();
			this._labelDisplay = new System.Windows.Forms.Label();
			this._checkTitleHead = new System.Windows.Forms.CheckBox();
			this._labelIndex = new System.Windows.Forms.Label();
			this._checkComposite = new System.Windows.Forms.CheckBox();
			this._grpBoxIndex.SuspendLayout();
			this._grpBoxPrint.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this._upDownPosition)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this._upDownChapter)).BeginInit();
			this._grpBoxNumber.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// _grpBoxIndex
			// 
			this._grpBoxIndex.AccessibleDescription = resources.GetString("_grpBoxIndex.AccessibleDescription");
			this._grpBoxIndex.AccessibleName = resources.GetString("_grpBoxIndex.AccessibleName");
			this._grpBoxIndex.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxIndex.Anchor")));
			this._grpBoxIndex.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxIndex.BackgroundImage")));
			this._grpBoxIndex.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxIndex.Controls.Add(this._checkIndLabel);
			this._grpBoxIndex.Controls.Add(this._checkIndPosition);
			this._grpBoxIndex.Controls.Add(this._checkIndChapter);
			this._grpBoxIndex.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxIndex.Dock")));
			this._grpBoxIndex.Enabled = ((bool)(resources.GetObject("_grpBoxIndex.Enabled")));
			this._grpBoxIndex.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxIndex.Font")));
			this._grpBoxIndex.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxIndex.ImeMode")));
			this._grpBoxIndex.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxIndex.Location")));
			this._grpBoxIndex.Name = "_grpBoxIndex";
			this._grpBoxIndex.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxIndex.RightToLeft")));
			this._grpBoxIndex.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxIndex.Size")));
			this._grpBoxIndex.TabIndex = ((int)(resources.GetObject("_grpBoxIndex.TabIndex")));
			this._grpBoxIndex.TabStop = false;
			this._grpBoxIndex.Text = resources.GetString("_grpBoxIndex.Text");
			this._grpBoxIndex.Visible = ((bool)(resources.GetObject("_grpBoxIndex.Visible")));
			// 
			// _checkIndLabel
			// 
			this._checkIndLabel.AccessibleDescription = resources.GetString("_checkIndLabel.AccessibleDescription");
			this._checkIndLabel.AccessibleName = resources.GetString("_checkIndLabel.AccessibleName");
			this._checkIndLabel.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkIndLabel.Anchor")));
			this._checkIndLabel.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkIndLabel.Appearance")));
			this._checkIndLabel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkIndLabel.BackgroundImage")));
			this._checkIndLabel.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndLabel.CheckAlign")));
			this._checkIndLabel.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkIndLabel.Dock")));
			this._checkIndLabel.Enabled = ((bool)(resources.GetObject("_checkIndLabel.Enabled")));
			this._checkIndLabel.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkIndLabel.FlatStyle")));
			this._checkIndLabel.Font = ((System.Drawing.Font)(resources.GetObject("_checkIndLabel.Font")));
			this._checkIndLabel.Image = ((System.Drawing.Image)(resources.GetObject("_checkIndLabel.Image")));
			this._checkIndLabel.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndLabel.ImageAlign")));
			this._checkIndLabel.ImageIndex = ((int)(resources.GetObject("_checkIndLabel.ImageIndex")));
			this._checkIndLabel.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkIndLabel.ImeMode")));
			this._checkIndLabel.Location = ((System.Drawing.Point)(resources.GetObject("_checkIndLabel.Location")));
			this._checkIndLabel.Name = "_checkIndLabel";
			this._checkIndLabel.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkIndLabel.RightToLeft")));
			this._checkIndLabel.Size = ((System.Drawing.Size)(resources.GetObject("_checkIndLabel.Size")));
			this._checkIndLabel.TabIndex = ((int)(resources.GetObject("_checkIndLabel.TabIndex")));
			this._checkIndLabel.Text = resources.GetString("_checkIndLabel.Text");
			this._checkIndLabel.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndLabel.TextAlign")));
			this._checkIndLabel.Visible = ((bool)(resources.GetObject("_checkIndLabel.Visible")));
			// 
			// _checkIndPosition
			// 
			this._checkIndPosition.AccessibleDescription = resources.GetString("_checkIndPosition.AccessibleDescription");
			this._checkIndPosition.AccessibleName = resources.GetString("_checkIndPosition.AccessibleName");
			this._checkIndPosition.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkIndPosition.Anchor")));
			this._checkIndPosition.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkIndPosition.Appearance")));
			this._checkIndPosition.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkIndPosition.BackgroundImage")));
			this._checkIndPosition.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndPosition.CheckAlign")));
			this._checkIndPosition.Checked = true;
			this._checkIndPosition.CheckState = System.Windows.Forms.CheckState.Checked;
			this._checkIndPosition.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkIndPosition.Dock")));
			this._checkIndPosition.Enabled = ((bool)(resources.GetObject("_checkIndPosition.Enabled")));
			this._checkIndPosition.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkIndPosition.FlatStyle")));
			this._checkIndPosition.Font = ((System.Drawing.Font)(resources.GetObject("_checkIndPosition.Font")));
			this._checkIndPosition.Image = ((System.Drawing.Image)(resources.GetObject("_checkIndPosition.Image")));
			this._checkIndPosition.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndPosition.ImageAlign")));
			this._checkIndPosition.ImageIndex = ((int)(resources.GetObject("_checkIndPosition.ImageIndex")));
			this._checkIndPosition.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkIndPosition.ImeMode")));
			this._checkIndPosition.Location = ((System.Drawing.Point)(resources.GetObject("_checkIndPosition.Location")));
			this._checkIndPosition.Name = "_checkIndPosition";
			this._checkIndPosition.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkIndPosition.RightToLeft")));
			this._checkIndPosition.Size = ((System.Drawing.Size)(resources.GetObject("_checkIndPosition.Size")));
			this._checkIndPosition.TabIndex = ((int)(resources.GetObject("_checkIndPosition.TabIndex")));
			this._checkIndPosition.Text = resources.GetString("_checkIndPosition.Text");
			this._checkIndPosition.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndPosition.TextAlign")));
			this._checkIndPosition.Visible = ((bool)(resources.GetObject("_checkIndPosition.Visible")));
			// 
			// _checkIndChapter
			// 
			this._checkIndChapter.AccessibleDescription = resources.GetString("_checkIndChapter.AccessibleDescription");
			this._checkIndChapter.AccessibleName = resources.GetString("_checkIndChapter.AccessibleName");
			this._checkIndChapter.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkIndChapter.Anchor")));
			this._checkIndChapter.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkIndChapter.Appearance")));
			this._checkIndChapter.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkIndChapter.BackgroundImage")));
			this._checkIndChapter.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndChapter.CheckAlign")));
			this._checkIndChapter.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkIndChapter.Dock")));
			this._checkIndChapter.Enabled = ((bool)(resources.GetObject("_checkIndChapter.Enabled")));
			this._checkIndChapter.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkIndChapter.FlatStyle")));
			this._checkIndChapter.Font = ((System.Drawing.Font)(resources.GetObject("_checkIndChapter.Font")));
			this._checkIndChapter.Image = ((System.Drawing.Image)(resources.GetObject("_checkIndChapter.Image")));
			this._checkIndChapter.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndChapter.ImageAlign")));
			this._checkIndChapter.ImageIndex = ((int)(resources.GetObject("_checkIndChapter.ImageIndex")));
			this._checkIndChapter.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkIndChapter.ImeMode")));
			this._checkIndChapter.Location = ((System.Drawing.Point)(resources.GetObject("_checkIndChapter.Location")));
			this._checkIndChapter.Name = "_checkIndChapter";
			this._checkIndChapter.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkIndChapter.RightToLeft")));
			this._checkIndChapter.Size = ((System.Drawing.Size)(resources.GetObject("_checkIndChapter.Size")));
			this._checkIndChapter.TabIndex = ((int)(resources.GetObject("_checkIndChapter.TabIndex")));
			this._checkIndChapter.Text = resources.GetString("_checkIndChapter.Text");
			this._checkIndChapter.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndChapter.TextAlign")));
			this._checkIndChapter.Visible = ((bool)(resources.GetObject("_checkIndChapter.Visible")));
			this._checkIndChapter.CheckedChanged += new System.EventHandler(this._checkIndChapter_CheckedChanged);
			// 
			// _grpBoxPrint
			// 
			this._grpBoxPrint.AccessibleDescription = resources.GetString("_grpBoxPrint.AccessibleDescription");
			this._grpBoxPrint.AccessibleName = resources.GetString("_grpBoxPrint.AccessibleName");
			this._grpBoxPrint.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxPrint.Anchor")));
			this._grpBoxPrint.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxPrint.BackgroundImage")));
			this._grpBoxPrint.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxPrint.Controls.Add(this._lblEmty);
			this._grpBoxPrint.Controls.Add(this._upDownPosition);
			this._grpBoxPrint.Controls.Add(this._upDownChapter);
			this._grpBoxPrint.Controls.Add(this._checkPrnLabel);
			this._grpBoxPrint.Controls.Add(this._labelPrnChapter);
			this._grpBoxPrint.Controls.Add(this._checkPrnPosition);
			this._grpBoxPrint.Controls.Add(this._checkPrnChapter);
			this._grpBoxPrint.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxPrint.Dock")));
			this._grpBoxPrint.Enabled = ((bool)(resources.GetObject("_grpBoxPrint.Enabled")));
			this._grpBoxPrint.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxPrint.Font")));
			this._grpBoxPrint.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxPrint.ImeMode")));
			this._grpBoxPrint.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxPrint.Location")));
			this._grpBoxPrint.Name = "_grpBoxPrint";
			this._grpBoxPrint.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxPrint.RightToLeft")));
			this._grpBoxPrint.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxPrint.Size")));
			this._grpBoxPrint.TabIndex = ((int)(resources.GetObject("_grpBoxPrint.TabIndex")));
			this._grpBoxPrint.TabStop = false;
			this._grpBoxPrint.Text = resources.GetString("_grpBoxPrint.Text");
			this._grpBoxPrint.Visible = ((bool)(resources.GetObject("_grpBoxPrint.Visible")));
			// 
			// _lblEmty
			// 
			this._lblEmty.AccessibleDescription = resources.GetString("_lblEmty.AccessibleDescription");
			this._lblEmty.AccessibleName = resources.GetString("_lblEmty.AccessibleName");
			this._lblEmty.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lblEmty.Anchor")));
			this._lblEmty.AutoSize = ((bool)(resources.GetObject("_lblEmty.AutoSize")));
			this._lblEmty.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lblEmty.Dock")));
			this._lblEmty.Enabled = ((bool)(resources.GetObject("_lblEmty.Enabled")));
			this._lblEmty.Font = ((System.Drawing.Font)(resources.GetObject("_lblEmty.Font")));
			this._lblEmty.Image = ((System.Drawing.Image)(resources.GetObject("_lblEmty.Image")));
			this._lblEmty.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblEmty.ImageAlign")));
			this._lblEmty.ImageIndex = ((int)(resources.GetObject("_lblEmty.ImageIndex")));
			this._lblEmty.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lblEmty.ImeMode")));
			this._lblEmty.Location = ((System.Drawing.Point)(resources.GetObject("_lblEmty.Location")));
			this._lblEmty.Name = "_lblEmty";
			this._lblEmty.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lblEmty.RightToLeft")));
			this._lblEmty.Size = ((System.Drawing.Size)(resources.GetObject("_lblEmty.Size")));
			this._lblEmty.TabIndex = ((int)(resources.GetObject("_lblEmty.TabIndex")));
			this._lblEmty.Text = resources.GetString("_lblEmty.Text");
			this._lblEmty.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblEmty.TextAlign")));
			this._lblEmty.Visible = ((bool)(resources.GetObject("_lblEmty.Visible")));
			// 
			// _upDownPosition
			// 
			this._upDownPosition.AccessibleDescription = resources.GetString("_upDownPosition.AccessibleDescription");
			this._upDownPosition.AccessibleName = resources.GetString("_upDownPosition.AccessibleName");
			this._upDownPosition.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_upDownPosition.Anchor")));
			this._upDownPosition.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_upDownPosition.Dock")));
			this._upDownPosition.Enabled = ((bool)(resources.GetObject("_upDownPosition.Enabled")));
			this._upDownPosition.Font = ((System.Drawing.Font)(resources.GetObject("_upDownPosition.Font")));
			this._upDownPosition.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_upDownPosition.ImeMode")));
			this._upDownPosition.Location = ((System.Drawing.Point)(resources.GetObject("_upDownPosition.Location")));
			this._upDownPosition.Maximum = new decimal(new int[] {
																	 4,
																	 0,
																	 0,
																	 0});
			this._upDownPosition.Name = "_upDownPosition";
			this._upDownPosition.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_upDownPosition.RightToLeft")));
			this._upDownPosition.Size = ((System.Drawing.Size)(resources.GetObject("_upDownPosition.Size")));
			this._upDownPosition.TabIndex = ((int)(resources.GetObject("_upDownPosition.TabIndex")));
			this._upDownPosition.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_upDownPosition.TextAlign")));
			this._upDownPosition.ThousandsSeparator = ((bool)(resources.GetObject("_upDownPosition.ThousandsSeparator")));
			this._upDownPosition.UpDownAlign = ((System.Windows.Forms.LeftRightAlignment)(resources.GetObject("_upDownPosition.UpDownAlign")));
			this._upDownPosition.Value = new decimal(new int[] {
																   1,
																   0,
																   0,
																   0});
			this._upDownPosition.Visible = ((bool)(resources.GetObject("_upDownPosition.Visible")));
			// 
			// _upDownChapter
			// 
			this._upDownChapter.AccessibleDescription = resources.GetString("_upDownChapter.AccessibleDescription");
			this._upDownChapter.AccessibleName = resources.GetString("_upDownChapter.AccessibleName");
			this._upDownChapter.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_upDownChapter.Anchor")));
			this._upDownChapter.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_upDownChapter.Dock")));
			this._upDownChapter.Enabled = ((bool)(resources.GetObject("_upDownChapter.Enabled")));
			this._upDownChapter.Font = ((System.Drawing.Font)(resources.GetObject("_upDownChapter.Font")));
			this._upDownChapter.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_upDownChapter.ImeMode")));
			this._upDownChapter.Location = ((System.Drawing.Point)(resources.GetObject("_upDownChapter.Location")));
			this._upDownChapter.Maximum = new decimal(new int[] {
																	2,
																	0,
																	0,
																	0});
			this._upDownChapter.Name = "_upDownChapter";
			this._upDownChapter.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_upDownChapter.RightToLeft")));
			this._upDownChapter.Size = ((System.Drawing.Size)(resources.GetObject("_upDownChapter.Size")));
			this._upDownChapter.TabIndex = ((int)(resources.GetObject("_upDownChapter.TabIndex")));
			this._upDownChapter.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_upDownChapter.TextAlign")));
			this._upDownChapter.ThousandsSeparator = ((bool)(resources.GetObject("_upDownChapter.ThousandsSeparator")));
			this._upDownChapter.UpDownAlign = ((System.Windows.Forms.LeftRightAlignment)(resources.GetObject("_upDownChapter.UpDownAlign")));
			this._upDownChapter.Value = new decimal(new int[] {
																  1,
																  0,
																  0,
																  0});
			this._upDownChapter.Visible = ((bool)(resources.GetObject("_upDownChapter.Visible")));
			// 
			// _checkPrnLabel
			// 
			this._checkPrnLabel.AccessibleDescription = resources.GetString("_checkPrnLabel.AccessibleDescription");
			this._checkPrnLabel.AccessibleName = resources.GetString("_checkPrnLabel.AccessibleName");
			this._checkPrnLabel.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkPrnLabel.Anchor")));
			this._checkPrnLabel.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkPrnLabel.Appearance")));
			this._checkPrnLabel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkPrnLabel.BackgroundImage")));
			this._checkPrnLabel.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkPrnLabel.CheckAlign")));
			this._checkPrnLabel.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkPrnLabel.Dock")));
			this._checkPrnLabel.Enabled = ((bool)(resources.GetObject("_checkPrnLabel.Enabled")));
			this._checkPrnLabel.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkPrnLabel.FlatStyle")));
			this._checkPrnLabel.Font = ((System.Drawing.Font)(resources.GetObject("_checkPrnLabel.Font")));
			this._checkPrnLabel.Image = ((System.Drawing.Image)(resources.GetObject("_checkPrnLabel.Image")));
			this._checkPrnLabel.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkPrnLabel.ImageAlign")));
			this._checkPrnLabel.ImageIndex = ((int)(resources.GetObject("_checkPrnLabel.ImageIndex")));
			this._checkPrnLabel.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkPrnLabel.ImeMode")));
			this._checkPrnLabel.Location = ((System.Drawing.Point)(resources.GetObject("_checkPrnLabel.Location")));
			this._checkPrnLabel.Name = "_checkPrnLabel";
			this._checkPrnLabel.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkPrnLabel.RightToLeft")));
			this._checkPrnLabel.Size = ((System.Drawing.Size)(resources.GetObject("_checkPrnLabel.Size")));
			this._checkPrnLabel.TabIndex = ((int)(resources.GetObject("_checkPrnLabel.TabIndex")));
			this._checkPrnLabel.Text = resources.GetString("_checkPrnLabel.Text");
			this._checkPrnLabel.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkPrnLabel.TextAlign")));
			this._checkPrnLabel.Visible = ((bool)(resources.GetObject("_checkPrnLabel.Visible")));
			// 
			// _labelPrnChapter
			// 
			this._labelPrnChapter.AccessibleDescription = resources.GetString("_labelPrnChapter.AccessibleDescription");
			this._labelPrnChapter.AccessibleName = resources.GetString("_labelPrnChapter.AccessibleName");
			this._labelPrnChapter.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelPrnChapter.Anchor")));
			this._labelPrnChapter.AutoSize = ((bool)(resources.GetObject("_labelPrnChapter.AutoSize")));
			this._labelPrnChapter.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelPrnChapter.Dock")));
			this._labelPrnChapter.Enabled = ((bool)(resources.GetObject("_labelPrnChapter.Enabled")));
			this._labelPrnChapter.Font = ((System.Drawing.Font)(resources.GetObject("_labelPrnChapter.Font")));
			this._labelPrnChapter.Image = ((System.Drawing.Image)(resources.GetObject("_labelPrnChapter.Image")));
			this._labelPrnChapter.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPrnChapter.ImageAlign")));
			this._labelPrnChapter.ImageIndex = ((int)(resources.GetObject("_labelPrnChapter.ImageIndex")));
			this._labelPrnChapter.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelPrnChapter.ImeMode")));
			this._labelPrnChapter.Location = ((System.Drawing.Point)(resources.GetObject("_labelPrnChapter.Location")));
			this._labelPrnChapter.Name = "_labelPrnChapter";
			this._labelPrnChapter.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelPrnChapter.RightToLeft")));
			this._labelPrnChapter.Size = ((System.Drawing.Size)(resources.GetObject("_labelPrnChapter.Size")));
			this._labelPrnChapter.TabIndex = ((int)(resources.GetObject("_labelPrnChapter.TabIndex")));
			this._labelPrnChapter.Text = resources.GetString("_labelPrnChapter.Text");
			this._labelPrnChapter.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPrnChapter.TextAlign")));
			this._labelPrnChapter.Visible = ((bool)(resources.GetObject("_labelPrnChapter.Visible")));
			// 
			// _checkPrnPosition
			// 
			this._checkPrnPosition.AccessibleDescription = resources.GetString("_checkPrnPosition.AccessibleDescription");
			this._checkPrnPosition.AccessibleName = resources.GetString("_checkPrnPosition.AccessibleName");
			this._checkPrnPosition.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkPrnPosition.Anchor")));
			this._checkPrnPosition.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkPrnPosition.Appearance")));
			this._checkPrnPosition.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkPrnPosition.BackgroundImage")));
			this._checkPrnPosition.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkPrnPosition.CheckAlign")));
			this._checkPrnPosition.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkPrnPosition.Dock")));
			this._checkPrnPosition.Enabled = ((bool)(resources.GetObject("_checkPrnPosition.Enabled")));
			this._checkPrnPosition.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkPrnPosition.FlatStyle")));
			this._checkPrnPosition.Font = ((System.Drawing.Font)(resources.GetObject("_checkPrnPosition.Font")));
			this._checkPrnPosition.Image = ((System.Drawing.Image)(resources.GetObject("_checkPrnPosition.Image")));
			this._checkPrnPosition.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkPrnPosition.ImageAlign")));
			this._checkPrnPosition.ImageIndex = ((int)(resources.GetObject("_checkPrnPosition.ImageIndex")));
			this._checkPrnPosition.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkPrnPosition.ImeMode")));
			this._checkPrnPosition.Location = ((System.Drawing.Point)(resources.GetObject("_checkPrnPosition.Location")));
			this._checkPrnPosition.Name = "_checkPrnPosition";
			this._checkPrnPosition.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkPrnPosition.RightToLeft")));
			this._checkPrnPosition.Size = ((System.Drawing.Size)(resources.GetObject("_checkPrnPosition.Size")));
			this._checkPrnPosition.TabIndex = ((int)(resources.GetObject("_checkPrnPosition.TabIndex")));
			this._checkPrnPosition.Text = resources.GetString("_checkPrnPosition.Text");
			this._checkPrnPosition.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkPrnPosition.TextAlign")));
			this._checkPrnPosition.Visible = ((bool)(resources.GetObject("_checkPrnPosition.Visible")));
			this._checkPrnPosition.CheckedChanged += new System.EventHandler(this._checkPrnPosition_CheckedChanged);
			// 
			// _checkPrnChapter
			// 
			this._checkPrnChapter.AccessibleDescription = resources.GetString("_checkPrnChapter.AccessibleDescription");
			this._checkPrnChapter.AccessibleName = resources.GetString("_checkPrnChapter.AccessibleName");
			this._checkPrnChapter.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkPrnChapter.Anchor")));
			this._checkPrnChapter.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkPrnChapter.Appearance")));
			this._checkPrnChapter.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkPrnChapter.BackgroundImage")));
			this._checkPrnChapter.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkPrnChapter.CheckAlign")));
			this._checkPrnChapter.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkPrnChapter.Dock")));
			this._checkPrnChapter.Enabled = ((bool)(resources.GetObject("_checkPrnChapter.Enabled")));
			this._checkPrnChapter.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkPrnChapter.FlatStyle")));
			this._checkPrnChapter.Font = ((System.Drawing.Font)(resources.GetObject("_checkPrnChapter.Font")));
			this._checkPrnChapter.Image = ((System.Drawing.Image)(resources.GetObject("_checkPrnChapter.Image")));
			this._checkPrnChapter.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkPrnChapter.ImageAlign")));
			this._checkPrnChapter.ImageIndex = ((int)(resources.GetObject("_checkPrnChapter.ImageIndex")));
			this._checkPrnChapter.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkPrnChapter.ImeMode")));
			this._checkPrnChapter.Location = ((System.Drawing.Point)(resources.GetObject("_checkPrnChapter.Location")));
			this._checkPrnChapter.Name = "_checkPrnChapter";
			this._checkPrnChapter.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkPrnChapter.RightToLeft")));
			this._checkPrnChapter.Size = ((System.Drawing.Size)(resources.GetObject("_checkPrnChapter.Size")));
			this._checkPrnChapter.TabIndex = ((int)(resources.GetObject("_checkPrnChapter.TabIndex")));
			this._checkPrnChapter.Text = resources.GetString("_checkPrnChapter.Text");
			this._checkPrnChapter.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkPrnChapter.TextAlign")));
			this._checkPrnChapter.Visible = ((bool)(resources.GetObject("_checkPrnChapter.Visible")));
			this._checkPrnChapter.CheckedChanged += new System.EventHandler(this._checkPrnChapter_CheckedChanged);
			// 
			// _checkPrnNotes
			// 
			this._checkPrnNotes.AccessibleDescription = resources.GetString("_checkPrnNotes.AccessibleDescription");
			this._checkPrnNotes.AccessibleName = resources.GetString("_checkPrnNotes.AccessibleName");
			this._checkPrnNotes.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkPrnNotes.Anchor")));
			this._checkPrnNotes.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkPrnNotes.Appearance")));
			this._checkPrnNotes.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkPrnNotes.BackgroundImage")));
			this._checkPrnNotes.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkPrnNotes.CheckAlign")));
			this._checkPrnNotes.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkPrnNotes.Dock")));
			this._checkPrnNotes.Enabled = ((bool)(resources.GetObject("_checkPrnNotes.Enabled")));
			this._checkPrnNotes.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkPrnNotes.FlatStyle")));
			this._checkPrnNotes.Font = ((System.Drawing.Font)(resources.GetObject("_checkPrnNotes.Font")));
			this._checkPrnNotes.Image = ((System.Drawing.Image)(resources.GetObject("_checkPrnNotes.Image")));
			this._checkPrnNotes.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkPrnNotes.ImageAlign")));
			this._checkPrnNotes.ImageIndex = ((int)(resources.GetObject("_checkPrnNotes.ImageIndex")));
			this._checkPrnNotes.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkPrnNotes.ImeMode")));
			this._checkPrnNotes.Location = ((System.Drawing.Point)(resources.GetObject("_checkPrnNotes.Location")));
			this._checkPrnNotes.Name = "_checkPrnNotes";
			this._checkPrnNotes.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkPrnNotes.RightToLeft")));
			this._checkPrnNotes.Size = ((System.Drawing.Size)(resources.GetObject("_checkPrnNotes.Size")));
			this._checkPrnNotes.TabIndex = ((int)(resources.GetObject("_checkPrnNotes.TabIndex")));
			this._checkPrnNotes.Text = resources.GetString("_checkPrnNotes.Text");
			this._checkPrnNotes.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkPrnNotes.TextAlign")));
			this._checkPrnNotes.Visible = ((bool)(resources.GetObject("_checkPrnNotes.Visible")));
			// 
			// _checkIndexSection
			// 
			this._checkIndexSection.AccessibleDescription = resources.GetString("_checkIndexSection.AccessibleDescription");
			this._checkIndexSection.AccessibleName = resources.GetString("_checkIndexSection.AccessibleName");
			this._checkIndexSection.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkIndexSection.Anchor")));
			this._checkIndexSection.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkIndexSection.Appearance")));
			this._checkIndexSection.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkIndexSection.BackgroundImage")));
			this._checkIndexSection.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndexSection.CheckAlign")));
			this._checkIndexSection.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkIndexSection.Dock")));
			this._checkIndexSection.Enabled = ((bool)(resources.GetObject("_checkIndexSection.Enabled")));
			this._checkIndexSection.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkIndexSection.FlatStyle")));
			this._checkIndexSection.Font = ((System.Drawing.Font)(resources.GetObject("_checkIndexSection.Font")));
			this._checkIndexSection.Image = ((System.Drawing.Image)(resources.GetObject("_checkIndexSection.Image")));
			this._checkIndexSection.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndexSection.ImageAlign")));
			this._checkIndexSection.ImageIndex = ((int)(resources.GetObject("_checkIndexSection.ImageIndex")));
			this._checkIndexSection.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkIndexSection.ImeMode")));
			this._checkIndexSection.Location = ((System.Drawing.Point)(resources.GetObject("_checkIndexSection.Location")));
			this._checkIndexSection.Name = "_checkIndexSection";
			this._checkIndexSection.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkIndexSection.RightToLeft")));
			this._checkIndexSection.Size = ((System.Drawing.Size)(resources.GetObject("_checkIndexSection.Size")));
			this._checkIndexSection.TabIndex = ((int)(resources.GetObject("_checkIndexSection.TabIndex")));
			this._checkIndexSection.Text = resources.GetString("_checkIndexSection.Text");
			this._checkIndexSection.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndexSection.TextAlign")));
			this._checkIndexSection.Visible = ((bool)(resources.GetObject("_checkIndexSection.Visible")));
			// 
			// _checkIndexChapter
			// 
			this._checkIndexChapter.AccessibleDescription = resources.GetString("_checkIndexChapter.AccessibleDescription");
			this._checkIndexChapter.AccessibleName = resources.GetString("_checkIndexChapter.AccessibleName");
			this._checkIndexChapter.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkIndexChapter.Anchor")));
			this._checkIndexChapter.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkIndexChapter.Appearance")));
			this._checkIndexChapter.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkIndexChapter.BackgroundImage")));
			this._checkIndexChapter.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndexChapter.CheckAlign")));
			this._checkIndexChapter.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkIndexChapter.Dock")));
			this._checkIndexChapter.Enabled = ((bool)(resources.GetObject("_checkIndexChapter.Enabled")));
			this._checkIndexChapter.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkIndexChapter.FlatStyle")));
			this._checkIndexChapter.Font = ((System.Drawing.Font)(resources.GetObject("_checkIndexChapter.Font")));
			this._checkIndexChapter.Image = ((System.Drawing.Image)(resources.GetObject("_checkIndexChapter.Image")));
			this._checkIndexChapter.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndexChapter.ImageAlign")));
			this._checkIndexChapter.ImageIndex = ((int)(resources.GetObject("_checkIndexChapter.ImageIndex")));
			this._checkIndexChapter.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkIndexChapter.ImeMode")));
			this._checkIndexChapter.Location = ((System.Drawing.Point)(resources.GetObject("_checkIndexChapter.Location")));
			this._checkIndexChapter.Name = "_checkIndexChapter";
			this._checkIndexChapter.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkIndexChapter.RightToLeft")));
			this._checkIndexChapter.Size = ((System.Drawing.Size)(resources.GetObject("_checkIndexChapter.Size")));
			this._checkIndexChapter.TabIndex = ((int)(resources.GetObject("_checkIndexChapter.TabIndex")));
			this._checkIndexChapter.Text = resources.GetString("_checkIndexChapter.Text");
			this._checkIndexChapter.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkIndexChapter.TextAlign")));
			this._checkIndexChapter.Visible = ((bool)(resources.GetObject("_checkIndexChapter.Visible")));
			// 
			// _grpBoxNumber
			// 
			this._grpBoxNumber.AccessibleDescription = resources.GetString("_grpBoxNumber.AccessibleDescription");
			this._grpBoxNumber.AccessibleName = resources.GetString("_grpBoxNumber.AccessibleName");
			this._grpBoxNumber.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxNumber.Anchor")));
			this._grpBoxNumber.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxNumber.BackgroundImage")));
			this._grpBoxNumber.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxNumber.Controls.Add(this._checkComposite);
			this._grpBoxNumber.Controls.Add(this._labelFormat);
			this._grpBoxNumber.Controls.Add(this._checkFormFeed);
			this._grpBoxNumber.Controls.Add(this._labelDisplay);
			this._grpBoxNumber.Controls.Add(this._checkTitleHead);
			this._grpBoxNumber.Controls.Add(this._labelIndex);
			this._grpBoxNumber.Controls.Add(this._checkIndexChapter);
			this._grpBoxNumber.Controls.Add(this._checkIndexSection);
			this._grpBoxNumber.Controls.Add(this._checkPrnNotes);
			this._grpBoxNumber.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxNumber.Dock")));
			this._grpBoxNumber.Enabled = ((bool)(resources.GetObject("_grpBoxNumber.Enabled")));
			this._grpBoxNumber.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxNumber.Font")));
			this._grpBoxNumber.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxNumber.ImeMode")));
			this._grpBoxNumber.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxNumber.Location")));
			this._grpBoxNumber.Name = "_grpBoxNumber";
			this._grpBoxNumber.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxNumber.RightToLeft")));
			this._grpBoxNumber.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxNumber.Size")));
			this._grpBoxNumber.TabIndex = ((int)(resources.GetObject("_grpBoxNumber.TabIndex")));
			this._grpBoxNumber.TabStop = false;
			this._grpBoxNumber.Text = resources.GetString("_grpBoxNumber.Text");
			this._grpBoxNumber.Visible = ((bool)(resources.GetObject("_grpBoxNumber.Visible")));
			// 
			// _labelFormat
			// 
			this._labelFormat.AccessibleDescription = resources.GetString("_labelFormat.AccessibleDescription");
			this._labelFormat.AccessibleName = resources.GetString("_labelFormat.AccessibleName");
			this._labelFormat.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelFormat.Anchor")));
			this._labelFormat.AutoSize = ((bool)(resources.GetObject("_labelFormat.AutoSize")));
			this._labelFormat.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelFormat.Dock")));
			this._labelFormat.Enabled = ((bool)(resources.GetObject("_labelFormat.Enabled")));
			this._labelFormat.Font = ((System.Drawing.Font)(resources.GetObject("_labelFormat.Font")));
			this._labelFormat.Image = ((System.Drawing.Image)(resources.GetObject("_labelFormat.Image")));
			this._labelFormat.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelFormat.ImageAlign")));
			this._labelFormat.ImageIndex = ((int)(resources.GetObject("_labelFormat.ImageIndex")));
			this._labelFormat.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelFormat.ImeMode")));
			this._labelFormat.Location = ((System.Drawing.Point)(resources.GetObject("_labelFormat.Location")));
			this._labelFormat.Name = "_labelFormat";
			this._labelFormat.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelFormat.RightToLeft")));
			this._labelFormat.Size = ((System.Drawing.Size)(resources.GetObject("_labelFormat.Size")));
			this._labelFormat.TabIndex = ((int)(resources.GetObject("_labelFormat.TabIndex")));
			this._labelFormat.Text = resources.GetString("_labelFormat.Text");
			this._labelFormat.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelFormat.TextAlign")));
			this._labelFormat.Visible = ((bool)(resources.GetObject("_labelFormat.Visible")));
			// 
			// _checkFormFeed
			// 
			this._checkFormFeed.AccessibleDescription = resources.GetString("_checkFormFeed.AccessibleDescription");
			this._checkFormFeed.AccessibleName = resources.GetString("_checkFormFeed.AccessibleName");
			this._checkFormFeed.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkFormFeed.Anchor")));
			this._checkFormFeed.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkFormFeed.Appearance")));
			this._checkFormFeed.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkFormFeed.BackgroundImage")));
			this._checkFormFeed.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFormFeed.CheckAlign")));
			this._checkFormFeed.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkFormFeed.Dock")));
			this._checkFormFeed.Enabled = ((bool)(resources.GetObject("_checkFormFeed.Enabled")));
			this._checkFormFeed.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkFormFeed.FlatStyle")));
			this._checkFormFeed.Font = ((System.Drawing.Font)(resources.GetObject("_checkFormFeed.Font")));
			this._checkFormFeed.Image = ((System.Drawing.Image)(resources.GetObject("_checkFormFeed.Image")));
			this._checkFormFeed.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFormFeed.ImageAlign")));
			this._checkFormFeed.ImageIndex = ((int)(resources.GetObject("_checkFormFeed.ImageIndex")));
			this._checkFormFeed.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkFormFeed.ImeMode")));
			this._checkFormFeed.Location = ((System.Drawing.Point)(resources.GetObject("_checkFormFeed.Location")));
			this._checkFormFeed.Name = "_checkFormFeed";
			this._checkFormFeed.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkFormFeed.RightToLeft")));
			this._checkFormFeed.Size = ((System.Drawing.Size)(resources.GetObject("_checkFormFeed.Size")));
			this._checkFormFeed.TabIndex = ((int)(resources.GetObject("_checkFormFeed.TabIndex")));
			this._checkFormFeed.Text = resources.GetString("_checkFormFeed.Text");
			this._checkFormFeed.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFormFeed.TextAlign")));
			this._checkFormFeed.Visible = ((bool)(resources.GetObject("_checkFormFeed.Visible")));
			// 
			// _labelDisplay
			// 
			this._labelDisplay.AccessibleDescription = resources.GetString("_labelDisplay.AccessibleDescription");
			this._labelDisplay.AccessibleName = resources.GetString("_labelDisplay.AccessibleName");
			this._labelDisplay.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelDisplay.Anchor")));
			this._labelDisplay.AutoSize = ((bool)(resources.GetObject("_labelDisplay.AutoSize")));
			this._labelDisplay.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelDisplay.Dock")));
			this._labelDisplay.Enabled = ((bool)(resources.GetObject("_labelDisplay.Enabled")));
			this._labelDisplay.Font = ((System.Drawing.Font)(resources.GetObject("_labelDisplay.Font")));
			this._labelDisplay.Image = ((System.Drawing.Image)(resources.GetObject("_labelDisplay.Image")));
			this._labelDisplay.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDisplay.ImageAlign")));
			this._labelDisplay.ImageIndex = ((int)(resources.GetObject("_labelDisplay.ImageIndex")));
			this._labelDisplay.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelDisplay.ImeMode")));
			this._labelDisplay.Location = ((System.Drawing.Point)(resources.GetObject("_labelDisplay.Location")));
			this._labelDisplay.Name = "_labelDisplay";
			this._labelDisplay.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelDisplay.RightToLeft")));
			this._labelDisplay.Size = ((System.Drawing.Size)(resources.GetObject("_labelDisplay.Size")));
			this._labelDisplay.TabIndex = ((int)(resources.GetObject("_labelDisplay.TabIndex")));
			this._labelDisplay.Text = resources.GetString("_labelDisplay.Text");
			this._labelDisplay.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDisplay.TextAlign")));
			this._labelDisplay.Visible = ((bool)(resources.GetObject("_labelDisplay.Visible")));
			// 
			// _checkTitleHead
			// 
			this._checkTitleHead.AccessibleDescription = resources.GetString("_checkTitleHead.AccessibleDescription");
			this._checkTitleHead.AccessibleName = resources.GetString("_checkTitleHead.AccessibleName");
			this._checkTitleHead.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkTitleHead.Anchor")));
			this._checkTitleHead.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkTitleHead.Appearance")));
			this._checkTitleHead.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkTitleHead.BackgroundImage")));
			this._checkTitleHead.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkTitleHead.CheckAlign")));
			this._checkTitleHead.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkTitleHead.Dock")));
			this._checkTitleHead.Enabled = ((bool)(resources.GetObject("_checkTitleHead.Enabled")));
			this._checkTitleHead.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkTitleHead.FlatStyle")));
			this._checkTitleHead.Font = ((System.Drawing.Font)(resources.GetObject("_checkTitleHead.Font")));
			this._checkTitleHead.Image = ((System.Drawing.Image)(resources.GetObject("_checkTitleHead.Image")));
			this._checkTitleHead.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkTitleHead.ImageAlign")));
			this._checkTitleHead.ImageIndex = ((int)(resources.GetObject("_checkTitleHead.ImageIndex")));
			this._checkTitleHead.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkTitleHead.ImeMode")));
			this._checkTitleHead.Location = ((System.Drawing.Point)(resources.GetObject("_checkTitleHead.Location")));
			this._checkTitleHead.Name = "_checkTitleHead";
			this._checkTitleHead.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkTitleHead.RightToLeft")));
			this._checkTitleHead.Size = ((System.Drawing.Size)(resources.GetObject("_checkTitleHead.Size")));
			this._checkTitleHead.TabIndex = ((int)(resources.GetObject("_checkTitleHead.TabIndex")));
			this._checkTitleHead.Text = resources.GetString("_checkTitleHead.Text");
			this._checkTitleHead.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkTitleHead.TextAlign")));
			this._checkTitleHead.Visible = ((bool)(resources.GetObject("_checkTitleHead.Visible")));
			// 
			// _labelIndex
			// 
			this._labelIndex.AccessibleDescription = resources.GetString("_labelIndex.AccessibleDescription");
			this._labelIndex.AccessibleName = resources.GetString("_labelIndex.AccessibleName");
			this._labelIndex.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelIndex.Anchor")));
			this._labelIndex.AutoSize = ((bool)(resources.GetObject("_labelIndex.AutoSize")));
			this._labelIndex.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelIndex.Dock")));
			this._labelIndex.Enabled = ((bool)(resources.GetObject("_labelIndex.Enabled")));
			this._labelIndex.Font = ((System.Drawing.Font)(resources.GetObject("_labelIndex.Font")));
			this._labelIndex.Image = ((System.Drawing.Image)(resources.GetObject("_labelIndex.Image")));
			this._labelIndex.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelIndex.ImageAlign")));
			this._labelIndex.ImageIndex = ((int)(resources.GetObject("_labelIndex.ImageIndex")));
			this._labelIndex.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelIndex.ImeMode")));
			this._labelIndex.Location = ((System.Drawing.Point)(resources.GetObject("_labelIndex.Location")));
			this._labelIndex.Name = "_labelIndex";
			this._labelIndex.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelIndex.RightToLeft")));
			this._labelIndex.Size = ((System.Drawing.Size)(resources.GetObject("_labelIndex.Size")));
			this._labelIndex.TabIndex = ((int)(resources.GetObject("_labelIndex.TabIndex")));
			this._labelIndex.Text = resources.GetString("_labelIndex.Text");
			this._labelIndex.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelIndex.TextAlign")));
			this._labelIndex.Visible = ((bool)(resources.GetObject("_labelIndex.Visible")));
			// 
			// _checkComposite
			// 
			this._checkComposite.AccessibleDescription = resources.GetString("_checkComposite.AccessibleDescription");
			this._checkComposite.AccessibleName = resources.GetString("_checkComposite.AccessibleName");
			this._checkComposite.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkComposite.Anchor")));
			this._checkComposite.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkComposite.Appearance")));
			this._checkComposite.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkComposite.BackgroundImage")));
			this._checkComposite.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkComposite.CheckAlign")));
			this._checkComposite.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkComposite.Dock")));
			this._checkComposite.Enabled = ((bool)(resources.GetObject("_checkComposite.Enabled")));
			this._checkComposite.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkComposite.FlatStyle")));
			this._checkComposite.Font = ((System.Drawing.Font)(resources.GetObject("_checkComposite.Font")));
			this._checkComposite.Image = ((System.Drawing.Image)(resources.GetObject("_checkComposite.Image")));
			this._checkComposite.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkComposite.ImageAlign")));
			this._checkComposite.ImageIndex = ((int)(resources.GetObject("_checkComposite.ImageIndex")));
			this._checkComposite.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkComposite.ImeMode")));
			this._checkComposite.Location = ((System.Drawing.Point)(resources.GetObject("_checkComposite.Location")));
			this._checkComposite.Name = "_checkComposite";
			this._checkComposite.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkComposite.RightToLeft")));
			this._checkComposite.Size = ((System.Drawing.Size)(resources.GetObject("_checkComposite.Size")));
			this._checkComposite.TabIndex = ((int)(resources.GetObject("_checkComposite.TabIndex")));
			this._checkComposite.Text = resources.GetString("_checkComposite.Text");
			this._checkComposite.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkComposite.TextAlign")));
			this._checkComposite.Visible = ((bool)(resources.GetObject("_checkComposite.Visible")));
			// 
			// PanelPattern
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScroll = (bool)(resources.GetObject("$this.AutoScroll"));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.Controls.Add(this._grpBoxNumber);
			this.Controls.Add(this._grpBoxPrint);
			this.Controls.Add(this._grpBoxIndex);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.Name = "PanelPattern";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.Size = ((System.Drawing.Size)(resources.GetObject("$this.Size")));
			this.Layout += new System.Windows.Forms.LayoutEventHandler(this.PanelPattern_Layout);
			this._grpBoxIndex.ResumeLayout(false);
			this._grpBoxPrint.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this._upDownPosition)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this._upDownChapter)).EndInit();
			this._grpBoxNumber.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);
		}
		#endregion

		#region - 外部加入 -
	
		/// <summary>
		/// 出力時の章の行数
		/// </summary>
		public int ChapterRows
		{
			// The spinner shows no decimal places, so the cast returns the shown whole number.
			get
			{
				return (int) _upDownChapter.Value;
			}
			// NumericUpDown.Value throws ArgumentOutOfRangeException outside 0..2, so setting 3
			// fails.
			set
			{
				_upDownChapter.Value = (decimal) value;
			}
		}

		/// <summary>
		/// 出力時の節の行数
		/// </summary>
		public int SectionRows
		{
			get
			{
				return (int) _upDownPosition.Value;
			}
			// Values outside 0..4 throw here, so 5 fails.
			set
			{
				_upDownPosition.Value = (decimal) value;
			}
		}

		/// <summary>
		/// 編集用のオプションタイプ
		/// </summary>
		public OptionsEnum PrintOptions
		{
			// IndexChapter is only added together with Chapter. For example, if the chapter box is
			// unchecked but index chapter is checked, neither flag appears.
			get
			{
				OptionsEnum returnOption = OptionsEnum.None;
				if (_checkPrnNotes.Checked) returnOption |= OptionsEnum.Notes;
                if (_checkPrnChapter.Checked)
                {
                    returnOption |= OptionsEnum.Chapter;
                    if (_checkIndexChapter.Checked) returnOption |= OptionsEnum.IndexChapter;
                }
                if (_checkPrnPosition.Checked)
                {
                    returnOption |= OptionsEnum.Sections;
                    if (_checkIndexSection.Checked) returnOption |= OptionsEnum.IndexSection;
                }
                if (_checkPrnLabel.Checked) returnOption |= OptionsEnum.Label;
                if (_checkTitleHead.Checked) returnOption |= OptionsEnum.TitelHeader;
                if (_checkFormFeed.Checked) returnOption |= OptionsEnum.FormFeed;
                if (_checkComposite.Checked) returnOption |= OptionsEnum.Composite;
				return returnOption;
			}
			// Only seven print-side flags are applied; IndexChapter and IndexSection in the value
			// are not read, so those boxes keep their current state.
			set
			{
				OptionsEnum optEnum = (OptionsEnum) value;
				_checkPrnChapter.Checked = ((optEnum & OptionsEnum.Chapter) != 0);
				_checkPrnNotes.Checked = ((optEnum & OptionsEnum.Notes) != 0);
				_checkPrnPosition.Checked = ((optEnum & OptionsEnum.Sections) != 0);
				_checkPrnLabel.Checked = ((optEnum & OptionsEnum.Label) != 0);
                _checkTitleHead.Checked = ((optEnum & OptionsEnum.TitelHeader) != 0);
				_checkFormFeed.Checked = ((optEnum & OptionsEnum.FormFeed) != 0);
				_checkComposite.Checked = ((optEnum & OptionsEnum.Composite) != 0);

				// Set directly because the position CheckedChanged handler runs only when the
				// checked state actually changes.
				_checkPrnLabel.Enabled = _checkPrnPosition.Checked;
				// Re-derives the enabled state of the chapter boxes from _checkIndChapter, which
				// this setter does not change.
				UpdateChecked();
			}
		}

		/// <summary>
		/// 索引用のオプションタイプ
		/// </summary>
		public OptionsEnum IndexOptions
		{
			// Mirrors PrintOptions but tests the index-side boxes; Notes still comes from the same
			// _checkPrnNotes.
			get
			{
				OptionsEnum returnOption = OptionsEnum.None;
				if (_checkPrnNotes.Checked) returnOption |= OptionsEnum.Notes;
				if (_checkIndChapter.Checked)
				{
					returnOption |= OptionsEnum.Chapter;
					if (_checkIndexChapter.Checked) returnOption |= OptionsEnum.IndexChapter;
				}
				if (_checkIndPosition.Checked)
				{
					returnOption |= OptionsEnum.Sections;
					if (_checkIndexSection.Checked) returnOption |= OptionsEnum.IndexSection;
				}
				if (_checkIndLabel.Checked) returnOption |= OptionsEnum.Label;
				return returnOption;
			}
			set
			{
				OptionsEnum optEnum = (OptionsEnum) value;
				_checkIndChapter.Checked = ((optEnum & OptionsEnum.Chapter) != 0);
				_checkIndLabel.Checked = ((optEnum & OptionsEnum.Label) != 0);
				// Checked whatever the Sections flag says, so the getter reports Sections until
				// the user unchecks it.
				_checkIndPosition.Checked = true;
				_checkIndexChapter.Checked = ((optEnum & OptionsEnum.IndexChapter) != 0);
				_checkIndexSection.Checked = ((optEnum & OptionsEnum.IndexSection) != 0);

				UpdateChecked();
			}
		}

		/// <summary>
		/// 注釈が使用できるかどうか
		/// </summary>
		public bool NotesExist
		{
			set
			{
				// False clears and disables the notes box; true only enables it and leaves it
				// unchecked.
				if (!value) _checkPrnNotes.Checked = false;
				_checkPrnNotes.Enabled = value;
			}
		}



		#endregion


		#region - イベント -

		/// <summary>
		/// Keeps the print label box usable only while the print position box is checked.
		/// </summary>
		private void _checkPrnPosition_CheckedChanged(object sender, System.EventArgs e)
		{
			_checkPrnLabel.Enabled = _checkPrnPosition.Checked;
		}

		private void _checkPrnChapter_CheckedChanged(object sender, System.EventArgs e)
		{
		}

		/// <summary>
		/// Unchecking disables and clears both chapter boxes; rechecking only re-enables them
		/// without restoring their ticks.
		/// </summary>
		private void _checkIndChapter_CheckedChanged(object sender, System.EventArgs e)
		{
			bool chapters = _checkIndChapter.Checked;
			_checkPrnChapter.Enabled = chapters;
			_checkIndexChapter.Enabled = chapters;
			if (!chapters)
			{
				_checkPrnChapter.Checked = false;
				_checkIndexChapter.Checked = false;
			}
		}

		private void PanelPattern_Layout(object sender, System.Windows.Forms.LayoutEventArgs e)
		{
		}

		#endregion


		#region - 内部メソッド -

		/// <summary>
		/// Enable-only version of the index-chapter handler, with no clearing; the setters call it
		/// because that handler does not fire when the value is unchanged.
		/// </summary>
		private void UpdateChecked()
		{
			// 章
			_checkPrnChapter.Enabled = _checkIndChapter.Checked;
			_checkIndexChapter.Enabled = _checkIndChapter.Checked;
		}


		#endregion

	}
}
