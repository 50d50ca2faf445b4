/*
 * Dialog that shows eight header macro values in text boxes and returns them as an
 * AlvaNo.Document.Page.Macros. The PageMacros setter fills the boxes from the entries keyed
 * "<PR>", "<PO>", "<BB>", "<NN>", "<DA>", "<TA>", "<DC>" and "<TC>". The getter reads the same
 * boxes back, passing each through AssureSharp. InitializeComponent loads layout and captions from
 * the form's resources, and wires the OK and cancel buttons to DialogResult.OK and
 * DialogResult.Cancel.
 */
#region Using
using System;
using System.Windows;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

using AlvaNo.Document.Page;
#endregion

namespace AlvaNo.Document.Dialog.Header
{
	public class Macros : System.Windows.Forms.Form
	{
		#region Members
		private System.Windows.Forms.TextBox _textPage;
		private System.Windows.Forms.Label _macroPage;
		private System.Windows.Forms.Label _labelPage;
		private System.Windows.Forms.TextBox _textSheet;
		private System.Windows.Forms.Label _labelSheet;
		private System.Windows.Forms.Label _macroSheet;
		private System.Windows.Forms.TextBox _textCurDate;
		private System.Windows.Forms.Label _labelCurDate;
		private System.Windows.Forms.Label _macroCurDate;
		private System.Windows.Forms.TextBox _textCurTime;
		private System.Windows.Forms.Label _labelCurTime;
		private System.Windows.Forms.Label _macroCurTime;
		private System.Windows.Forms.TextBox _textPosition;
		private System.Windows.Forms.Label _labelPosition;
		private System.Windows.Forms.Label _macroPosition;
		private System.Windows.Forms.TextBox _textProject;
		private System.Windows.Forms.Label _labelProject;
		private System.Windows.Forms.Label _macroProject;
		private System.Windows.Forms.Button _buttonOK;
		private System.Windows.Forms.Button _buttonESC;
		/// <summary>
		/// Holds every text box and label of the dialog, so they lay out and move as one group.
		/// </summary>
		private Zennelia.Controls.RoundGroupBox _groupMacros;
		private System.Windows.Forms.Label _labelInfo;
		private System.Windows.Forms.Label _labelChangeTime;
		private System.Windows.Forms.Label _lableChangeDate;
		private System.Windows.Forms.TextBox _txtChangeTime;
		private System.Windows.Forms.Label _macroChangeTime;
		private System.Windows.Forms.TextBox _txtChangeDate;
		private System.Windows.Forms.Label _macroChangeDate;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;
		#endregion

		#region Constructor
		public Macros()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}
		#endregion

		#region Properties
		/// <summary>
		/// Each key maps to exactly one text box, and the getter and setter use the same pairs, so
		/// a value keeps its slot on a round trip.
		/// </summary>
		public AlvaNo.Document.Page.Macros PageMacros
		{
			get
			{
				// A fresh Macros is built on every read, so changing the returned object does not
				// touch the form.
				AlvaNo.Document.Page.Macros macros = new AlvaNo.Document.Page.Macros();
				
				macros["<PR>"] = AssureSharp(_textProject.Text);

				macros["<PO>"] = AssureSharp(_textPosition.Text);

				macros["<BB>"] = AssureSharp(_textSheet.Text);

				macros["<NN>"] = AssureSharp(_textPage.Text);

				macros["<DA>"] = AssureSharp(_textCurDate.Text);

				macros["<TA>"] = AssureSharp(_textCurTime.Text);

				macros["<DC>"] = AssureSharp(_txtChangeDate.Text);

				macros["<TC>"] = AssureSharp(_txtChangeTime.Text);

				return macros;
			}
			set
			{
				// Values are shown as stored, and the getter may add a "#": "Alpha" goes in and
				// comes back as "Alpha#".
				_textProject.Text = value["<PR>"];
				_textPosition.Text = value["<PO>"];
				_textSheet.Text = value["<BB>"];
				_textPage.Text = value["<NN>"];
				_textCurDate.Text = value["<DA>"];
				_textCurTime.Text = value["<TA>"];
				_txtChangeDate.Text = value["<DC>"];
				_txtChangeTime.Text = value["<TC>"];
			}
		}
		#endregion
		#region Methods
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		/// <param name="disposing"></param>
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

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Macros));
			this._textPage = new System.Windows.Forms.TextBox();
			this._macroPage = new System.Windows.Forms.Label();
			this._labelPage = new System.Windows.Forms.Label();
			this._groupMacros = new Zennelia.Controls.RoundGroupBox();
			this._labelInfo = new System.Windows.Forms.Label();
			this._txtChangeTime = new System.Windows.Forms.TextBox();
			this._labelChangeTime = new System.Windows.Forms.Label();
			this._macroChangeTime = new System.Windows.Forms.Label();
			this._txtChangeDate = new System.Windows.Forms.TextBox();
			this._lableChangeDate = new System.Windows.Forms.Label();
			this._macroChangeDate = new System.Windows.Forms.Label();
			this._textPosition = new System.Windows.Forms.TextBox();
			this._labelPosition = new System.Windows.Forms.Label();
			this._macroPosition = new System.Windows.Forms.Label();
			this._textProject = new System.Windows.Forms.TextBox();
			this._labelProject = new System.Windows.Forms.Label();
			this._macroProject = new System.Windows.Forms.Label();
			this._textCurTime = new System.Windows.Forms.TextBox();
			this._labelCurTime = new System.Windows.Forms.Label();
			this._macroCurTime = new System.Windows.Forms.Label();
			this._textCurDate = new System.Windows.Forms.TextBox();
			this._labelCurDate = new System.Windows.Forms.Label();
			this._macroCurDate = new System.Windows.Forms.Label();
			this._textSheet = new System.Windows.Forms.TextBox();
			this._labelSheet = new System.Windows.Forms.Label();
			this._macroSheet = new System.Windows.Forms.Label();
			this._buttonOK = new System.Windows.Forms.Button();
			this._buttonESC = new System.Windows.Forms.Button();
			this._groupMacros.SuspendLayout();
			this.SuspendLayout();
			// 
			// _textPage
			// 
			this._textPage.AccessibleDescription = resources.GetString("_textPage.AccessibleDescription");
			this._textPage.AccessibleName = resources.GetString("_textPage.AccessibleName");
			this._textPage.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textPage.Anchor")));
			this._textPage.AutoSize = ((bool)(resources.GetObject("_textPage.AutoSize")));
			this._textPage.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textPage.BackgroundImage")));
			this._textPage.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textPage.Dock")));
			this._textPage.Enabled = ((bool)(resources.GetObject("_textPage.Enabled")));
			this._textPage.Font = ((System.Drawing.Font)(resources.GetObject("_textPage.Font")));
			this._textPage.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textPage.ImeMode")));
			this._textPage.Location = ((System.Drawing.Point)(resources.GetObject("_textPage.Location")));
			this._textPage.MaxLength = ((int)(resources.GetObject("_textPage.MaxLength")));
			this._textPage.Multiline = ((bool)(resources.GetObject("_textPage.Multiline")));
			this._textPage.Name = "_textPage";
			this._textPage.PasswordChar = ((char)(resources.GetObject("_textPage.PasswordChar")));
			this._textPage.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textPage.RightToLeft")));
			this._textPage.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textPage.ScrollBars")));
			this._textPage.Size = ((System.Drawing.Size)(resources.GetObject("_textPage.Size")));
			this._textPage.TabIndex = ((int)(resources.GetObject("_textPage.TabIndex")));
			this._textPage.Text = resources.GetString("_textPage.Text");
			this._textPage.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textPage.TextAlign")));
			this._textPage.Visible = ((bool)(resources.GetObject("_textPage.Visible")));
			this._textPage.WordWrap = ((bool)(resources.GetObject("_textPage.WordWrap")));
			// 
			// _macroPage
			// 
			this._macroPage.AccessibleDescription = resources.GetString("_macroPage.AccessibleDescription");
			this._macroPage.AccessibleName = resources.GetString("_macroPage.AccessibleName");
			this._macroPage.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_macroPage.Anchor")));
			this._macroPage.AutoSize = ((bool)(resources.GetObject("_macroPage.AutoSize")));
			this._macroPage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._macroPage.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_macroPage.Dock")));
			this._macroPage.Enabled = ((bool)(resources.GetObject("_macroPage.Enabled")));
			this._macroPage.Font = ((System.Drawing.Font)(resources.GetObject("_macroPage.Font")));
			this._macroPage.Image = ((System.Drawing.Image)(resources.GetObject("_macroPage.Image")));
			this._macroPage.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroPage.ImageAlign")));
			this._macroPage.ImageIndex = ((int)(resources.GetObject("_macroPage.ImageIndex")));
			this._macroPage.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_macroPage.ImeMode")));
			this._macroPage.Location = ((System.Drawing.Point)(resources.GetObject("_macroPage.Location")));
			this._macroPage.Name = "_macroPage";
			this._macroPage.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_macroPage.RightToLeft")));
			this._macroPage.Size = ((System.Drawing.Size)(resources.GetObject("_macroPage.Size")));
			this._macroPage.TabIndex = ((int)(resources.GetObject("_macroPage.TabIndex")));
			this._macroPage.Text = resources.GetString("_macroPage.Text");
			this._macroPage.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroPage.TextAlign")));
			this._macroPage.Visible = ((bool)(resources.GetObject("_macroPage.Visible")));
			// 
			// _labelPage
			// 
			this._labelPage.AccessibleDescription = resources.GetString("_labelPage.AccessibleDescription");
			this._labelPage.AccessibleName = resources.GetString("_labelPage.AccessibleName");
			this._labelPage.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelPage.Anchor")));
			this._labelPage.AutoSize = ((bool)(resources.GetObject("_labelPage.AutoSize")));
			this._labelPage.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelPage.Dock")));
			this._labelPage.Enabled = ((bool)(resources.GetObject("_labelPage.Enabled")));
			this._labelPage.Font = ((System.Drawing.Font)(resources.GetObject("_labelPage.Font")));
			this._labelPage.Image = ((System.Drawing.Image)(resources.GetObject("_labelPage.Image")));
			this._labelPage.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPage.ImageAlign")));
			this._labelPage.ImageIndex = ((int)(resources.GetObject("_labelPage.ImageIndex")));
			this._labelPage.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelPage.ImeMode")));
			this._labelPage.Location = ((System.Drawing.Point)(resources.GetObject("_labelPage.Location")));
			this._labelPage.Name = "_labelPage";
			this._labelPage.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelPage.RightToLeft")));
			this._labelPage.Size = ((System.Drawing.Size)(resources.GetObject("_labelPage.Size")));
			this._labelPage.TabIndex = ((int)(resources.GetObject("_labelPage.TabIndex")));
			this._labelPage.Text = resources.GetString("_labelPage.Text");
			this._labelPage.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPage.TextAlign")));
			this._labelPage.Visible = ((bool)(resources.GetObject("_labelPage.Visible")));
			// 
			// _groupMacros
			// 
			this._groupMacros.AccessibleDescription = resources.GetString("_groupMacros.AccessibleDescription");
			this._groupMacros.AccessibleName = resources.GetString("_groupMacros.AccessibleName");
			this._groupMacros.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupMacros.Anchor")));
			this._groupMacros.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupMacros.BackgroundImage")));
			this._groupMacros.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._groupMacros.Controls.Add(this._labelInfo);
			this._groupMacros.Controls.Add(this._txtChangeTime);
			this._groupMacros.Controls.Add(this._labelChangeTime);
			this._groupMacros.Controls.Add(this._macroChangeTime);
			this._groupMacros.Controls.Add(this._txtChangeDate);
			this._groupMacros.Controls.Add(this._lableChangeDate);
			this._groupMacros.Controls.Add(this._macroChangeDate);
			this._groupMacros.Controls.Add(this._textPosition);
			this._groupMacros.Controls.Add(this._labelPosition);
			this._groupMacros.Controls.Add(this._macroPosition);
			this._groupMacros.Controls.Add(this._textProject);
			this._groupMacros.Controls.Add(this._labelProject);
			this._groupMacros.Controls.Add(this._macroProject);
			this._groupMacros.Controls.Add(this._textCurTime);
			this._groupMacros.Controls.Add(this._labelCurTime);
			this._groupMacros.Controls.Add(this._macroCurTime);
			this._groupMacros.Controls.Add(this._textCurDate);
			this._groupMacros.Controls.Add(this._labelCurDate);
			this._groupMacros.Controls.Add(this._macroCurDate);
			this._groupMacros.Controls.Add(this._textSheet);
			this._groupMacros.Controls.Add(this._labelSheet);
			this._groupMacros.Controls.Add(this._macroSheet);
			this._groupMacros.Controls.Add(this._textPage);
			this._groupMacros.Controls.Add(this._labelPage);
			this._groupMacros.Controls.Add(this._macroPage);
			this._groupMacros.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupMacros.Dock")));
			this._groupMacros.Enabled = ((bool)(resources.GetObject("_groupMacros.Enabled")));
			this._groupMacros.Font = ((System.Drawing.Font)(resources.GetObject("_groupMacros.Font")));
			this._groupMacros.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupMacros.ImeMode")));
			this._groupMacros.Location = ((System.Drawing.Point)(resources.GetObject("_groupMacros.Location")));
			this._groupMacros.Name = "_groupMacros";
			this._groupMacros.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupMacros.RightToLeft")));
			this._groupMacros.Size = ((System.Drawing.Size)(resources.GetObject("_groupMacros.Size")));
			this._groupMacros.TabIndex = ((int)(resources.GetObject("_groupMacros.TabIndex")));
			this._groupMacros.TabStop = false;
			this._groupMacros.Text = resources.GetString("_groupMacros.Text");
			this._groupMacros.Visible = ((bool)(resources.GetObject("_groupMacros.Visible")));
			// 
			// _labelInfo
			// 
			this._labelInfo.AccessibleDescription = resources.GetString("_labelInfo.AccessibleDescription");
			this._labelInfo.AccessibleName = resources.GetString("_labelInfo.AccessibleName");
			this._labelInfo.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelInfo.Anchor")));
			this._labelInfo.AutoSize = ((bool)(resources.GetObject("_labelInfo.AutoSize")));
			this._labelInfo.BackColor = System.Drawing.SystemColors.Info;
			this._labelInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._labelInfo.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelInfo.Dock")));
			this._labelInfo.Enabled = ((bool)(resources.GetObject("_labelInfo.Enabled")));
			this._labelInfo.Font = ((System.Drawing.Font)(resources.GetObject("_labelInfo.Font")));
			this._labelInfo.Image = ((System.Drawing.Image)(resources.GetObject("_labelInfo.Image")));
			this._labelInfo.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelInfo.ImageAlign")));
			this._labelInfo.ImageIndex = ((int)(resources.GetObject("_labelInfo.ImageIndex")));
			this._labelInfo.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelInfo.ImeMode")));
			this._labelInfo.Location = ((System.Drawing.Point)(resources.GetObject("_labelInfo.Location")));
			this._labelInfo.Name = "_labelInfo";
			this._labelInfo.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelInfo.RightToLeft")));
			this._labelInfo.Size = ((System.Drawing.Size)(resources.GetObject("_labelInfo.Size")));
			this._labelInfo.TabIndex = ((int)(resources.GetObject("_labelInfo.TabIndex")));
			this._labelInfo.Text = resources.GetString("_labelInfo.Text");
			this._labelInfo.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelInfo.TextAlign")));
			this._labelInfo.Visible = ((bool)(resources.GetObject("_labelInfo.Visible")));
			// 
			// _txtChangeTime
			// 
			this._txtChangeTime.AccessibleDescription = resources.GetString("_txtChangeTime.AccessibleDescription");
			this._txtChangeTime.AccessibleName = resources.GetString("_txtChangeTime.AccessibleName");
			this._txtChangeTime.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtChangeTime.Anchor")));
			this._txtChangeTime.AutoSize = ((bool)(resources.GetObject("_txtChangeTime.AutoSize")));
			this._txtChangeTime.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_txtChangeTime.BackgroundImage")));
			this._txtChangeTime.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtChangeTime.Dock")));
			this._txtChangeTime.Enabled = ((bool)(resources.GetObject("_txtChangeTime.Enabled")));
			this._txtChangeTime.Font = ((System.Drawing.Font)(resources.GetObject("_txtChangeTime.Font")));
			this._txtChangeTime.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtChangeTime.ImeMode")));
			this._txtChangeTime.Location = ((System.Drawing.Point)(resources.GetObject("_txtChangeTime.Location")));
			this._txtChangeTime.MaxLength = ((int)(resources.GetObject("_txtChangeTime.MaxLength")));
			this._txtChangeTime.Multiline = ((bool)(resources.GetObject("_txtChangeTime.Multiline")));
			this._txtChangeTime.Name = "_txtChangeTime";
			this._txtChangeTime.PasswordChar = ((char)(resources.GetObject("_txtChangeTime.PasswordChar")));
			this._txtChangeTime.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtChangeTime.RightToLeft")));
			this._txtChangeTime.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_txtChangeTime.ScrollBars")));
			this._txtChangeTime.Size = ((System.Drawing.Size)(resources.GetObject("_txtChangeTime.Size")));
			this._txtChangeTime.TabIndex = ((int)(resources.GetObject("_txtChangeTime.TabIndex")));
			this._txtChangeTime.Text = resources.GetString("_txtChangeTime.Text");
			this._txtChangeTime.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_txtChangeTime.TextAlign")));
			this._txtChangeTime.Visible = ((bool)(resources.GetObject("_txtChangeTime.Visible")));
			this._txtChangeTime.WordWrap = ((bool)(resources.GetObject("_txtChangeTime.WordWrap")));
			// 
			// _labelChangeTime
			// 
			this._labelChangeTime.AccessibleDescription = resources.GetString("_labelChangeTime.AccessibleDescription");
			this._labelChangeTime.AccessibleName = resources.GetString("_labelChangeTime.AccessibleName");
			this._labelChangeTime.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelChangeTime.Anchor")));
			this._labelChangeTime.AutoSize = ((bool)(resources.GetObject("_labelChangeTime.AutoSize")));
			this._labelChangeTime.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelChangeTime.Dock")));
			this._labelChangeTime.Enabled = ((bool)(resources.GetObject("_labelChangeTime.Enabled")));
			this._labelChangeTime.Font = ((System.Drawing.Font)(resources.GetObject("_labelChangeTime.Font")));
			this._labelChangeTime.Image = ((System.Drawing.Image)(resources.GetObject("_labelChangeTime.Image")));
			this._labelChangeTime.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelChangeTime.ImageAlign")));
			this._labelChangeTime.ImageIndex = ((int)(resources.GetObject("_labelChangeTime.ImageIndex")));
			this._labelChangeTime.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelChangeTime.ImeMode")));
			this._labelChangeTime.Location = ((System.Drawing.Point)(resources.GetObject("_labelChangeTime.Location")));
			this._labelChangeTime.Name = "_labelChangeTime";
			this._labelChangeTime.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelChangeTime.RightToLeft")));
			this._labelChangeTime.Size = ((System.Drawing.Size)(resources.GetObject("_labelChangeTime.Size")));
			this._labelChangeTime.TabIndex = ((int)(resources.GetObject("_labelChangeTime.TabIndex")));
			this._labelChangeTime.Text = resources.GetString("_labelChangeTime.Text");
			this._labelChangeTime.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelChangeTime.TextAlign")));
			this._labelChangeTime.Visible = ((bool)(resources.GetObject("_labelChangeTime.Visible")));
			// 
			// _macroChangeTime
			// 
			this._macroChangeTime.AccessibleDescription = resources.GetString("_macroChangeTime.AccessibleDescription");
			this._macroChangeTime.AccessibleName = resources.GetString("_macroChangeTime.AccessibleName");
			this._macroChangeTime.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_macroChangeTime.Anchor")));
			this._macroChangeTime.AutoSize = ((bool)(resources.GetObject("_macroChangeTime.AutoSize")));
			this._macroChangeTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._macroChangeTime.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_macroChangeTime.Dock")));
			this._macroChangeTime.Enabled = ((bool)(resources.GetObject("_macroChangeTime.Enabled")));
			this._macroChangeTime.Font = ((System.Drawing.Font)(resources.GetObject("_macroChangeTime.Font")));
			this._macroChangeTime.Image = ((System.Drawing.Image)(resources.GetObject("_macroChangeTime.Image")));
			this._macroChangeTime.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroChangeTime.ImageAlign")));
			this._macroChangeTime.ImageIndex = ((int)(resources.GetObject("_macroChangeTime.ImageIndex")));
			this._macroChangeTime.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_macroChangeTime.ImeMode")));
			this._macroChangeTime.Location = ((System.Drawing.Point)(resources.GetObject("_macroChangeTime.Location")));
			this._macroChangeTime.Name = "_macroChangeTime";
			this._macroChangeTime.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_macroChangeTime.RightToLeft")));
			this._macroChangeTime.Size = ((System.Drawing.Size)(resources.GetObject("_macroChangeTime.Size")));
			this._macroChangeTime.TabIndex = ((int)(resources.GetObject("_macroChangeTime.TabIndex")));
			this._macroChangeTime.Text = resources.GetString("_macroChangeTime.Text");
			this._macroChangeTime.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroChangeTime.TextAlign")));
			this._macroChangeTime.Visible = ((bool)(resources.GetObject("_macroChangeTime.Visible")));
			// 
			// _txtChangeDate
			// 
			this._txtChangeDate.AccessibleDescription = resources.GetString("_txtChangeDate.AccessibleDescription");
			this._txtChangeDate.AccessibleName = resources.GetString("_txtChangeDate.AccessibleName");
			this._txtChangeDate.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtChangeDate.Anchor")));
			this._txtChangeDate.AutoSize = ((bool)(resources.GetObject("_txtChangeDate.AutoSize")));
			this._txtChangeDate.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_txtChangeDate.BackgroundImage")));
			this._txtChangeDate.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtChangeDate.Dock")));
			this._txtChangeDate.Enabled = ((bool)(resources.GetObject("_txtChangeDate.Enabled")));
			this._txtChangeDate.Font = ((System.Drawing.Font)(resources.GetObject("_txtChangeDate.Font")));
			this._txtChangeDate.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtChangeDate.ImeMode")));
			this._txtChangeDate.Location = ((System.Drawing.Point)(resources.GetObject("_txtChangeDate.Location")));
			this._txtChangeDate.MaxLength = ((int)(resources.GetObject("_txtChangeDate.MaxLength")));
			this._txtChangeDate.Multiline = ((bool)(resources.GetObject("_txtChangeDate.Multiline")));
			this._txtChangeDate.Name = "_txtChangeDate";
			this._txtChangeDate.PasswordChar = ((char)(resources.GetObject("_txtChangeDate.PasswordChar")));
			this._txtChangeDate.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtChangeDate.RightToLeft")));
			this._txtChangeDate.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_txtChangeDate.ScrollBars")));
			this._txtChangeDate.Size = ((System.Drawing.Size)(resources.GetObject("_txtChangeDate.Size")));
			this._txtChangeDate.TabIndex = ((int)(resources.GetObject("_txtChangeDate.TabIndex")));
			this._txtChangeDate.Text = resources.GetString("_txtChangeDate.Text");
			this._txtChangeDate.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_txtChangeDate.TextAlign")));
			this._txtChangeDate.Visible = ((bool)(resources.GetObject("_txtChangeDate.Visible")));
			this._txtChangeDate.WordWrap = ((bool)(resources.GetObject("_txtChangeDate.WordWrap")));
			// 
			// _lableChangeDate
			// 
			this._lableChangeDate.AccessibleDescription = resources.GetString("_lableChangeDate.AccessibleDescription");
			this._lableChangeDate.AccessibleName = resources.GetString("_lableChangeDate.AccessibleName");
			this._lableChangeDate.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lableChangeDate.Anchor")));
			this._lableChangeDate.AutoSize = ((bool)(resources.GetObject("_lableChangeDate.AutoSize")));
			this._lableChangeDate.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lableChangeDate.Dock")));
			this._lableChangeDate.Enabled = ((bool)(resources.GetObject("_lableChangeDate.Enabled")));
			this._lableChangeDate.Font = ((System.Drawing.Font)(resources.GetObject("_lableChangeDate.Font")));
			this._lableChangeDate.Image = ((System.Drawing.Image)(resources.GetObject("_lableChangeDate.Image")));
			this._lableChangeDate.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lableChangeDate.ImageAlign")));
			this._lableChangeDate.ImageIndex = ((int)(resources.GetObject("_lableChangeDate.ImageIndex")));
			this._lableChangeDate.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lableChangeDate.ImeMode")));
			this._lableChangeDate.Location = ((System.Drawing.Point)(resources.GetObject("_lableChangeDate.Location")));
			this._lableChangeDate.Name = "_lableChangeDate";
			this._lableChangeDate.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lableChangeDate.RightToLeft")));
			this._lableChangeDate.Size = ((System.Drawing.Size)(resources.GetObject("_lableChangeDate.Size")));
			this._lableChangeDate.TabIndex = ((int)(resources.GetObject("_lableChangeDate.TabIndex")));
			this._lableChangeDate.Text = resources.GetString("_lableChangeDate.Text");
			this._lableChangeDate.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lableChangeDate.TextAlign")));
			this._lableChangeDate.Visible = ((bool)(resources.GetObject("_lableChangeDate.Visible")));
			// 
			// _macroChangeDate
			// 
			this._macroChangeDate.AccessibleDescription = resources.GetString("_macroChangeDate.AccessibleDescription");
			this._macroChangeDate.AccessibleName = resources.GetString("_macroChangeDate.AccessibleName");
			this._macroChangeDate.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_macroChangeDate.Anchor")));
			this._macroChangeDate.AutoSize = ((bool)(resources.GetObject("_macroChangeDate.AutoSize")));
			this._macroChangeDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._macroChangeDate.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_macroChangeDate.Dock")));
			this._macroChangeDate.Enabled = ((bool)(resources.GetObject("_macroChangeDate.Enabled")));
			this._macroChangeDate.Font = ((System.Drawing.Font)(resources.GetObject("_macroChangeDate.Font")));
			this._macroChangeDate.Image = ((System.Drawing.Image)(resources.GetObject("_macroChangeDate.Image")));
			this._macroChangeDate.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroChangeDate.ImageAlign")));
			this._macroChangeDate.ImageIndex = ((int)(resources.GetObject("_macroChangeDate.ImageIndex")));
			this._macroChangeDate.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_macroChangeDate.ImeMode")));
			this._macroChangeDate.Location = ((System.Drawing.Point)(resources.GetObject("_macroChangeDate.Location")));
			this._macroChangeDate.Name = "_macroChangeDate";
			this._macroChangeDate.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_macroChangeDate.RightToLeft")));
			this._macroChangeDate.Size = ((System.Drawing.Size)(resources.GetObject("_macroChangeDate.Size")));
			this._macroChangeDate.TabIndex = ((int)(resources.GetObject("_macroChangeDate.TabIndex")));
			this._macroChangeDate.Text = resources.GetString("_macroChangeDate.Text");
			this._macroChangeDate.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroChangeDate.TextAlign")));
			this._macroChangeDate.Visible = ((bool)(resources.GetObject("_macroChangeDate.Visible")));
			// 
			// _textPosition
			// 
			this._textPosition.AccessibleDescription = resources.GetString("_textPosition.AccessibleDescription");
			this._textPosition.AccessibleName = resources.GetString("_textPosition.AccessibleName");
			this._textPosition.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textPosition.Anchor")));
			this._textPosition.AutoSize = ((bool)(resources.GetObject("_textPosition.AutoSize")));
			this._textPosition.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textPosition.BackgroundImage")));
			this._textPosition.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textPosition.Dock")));
			this._textPosition.Enabled = ((bool)(resources.GetObject("_textPosition.Enabled")));
			this._textPosition.Font = ((System.Drawing.Font)(resources.GetObject("_textPosition.Font")));
			this._textPosition.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textPosition.ImeMode")));
			this._textPosition.Location = ((System.Drawing.Point)(resources.GetObject("_textPosition.Location")));
			this._textPosition.MaxLength = ((int)(resources.GetObject("_textPosition.MaxLength")));
			this._textPosition.Multiline = ((bool)(resources.GetObject("_textPosition.Multiline")));
			this._textPosition.Name = "_textPosition";
			this._textPosition.PasswordChar = ((char)(resources.GetObject("_textPosition.PasswordChar")));
			this._textPosition.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textPosition.RightToLeft")));
			this._textPosition.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textPosition.ScrollBars")));
			this._textPosition.Size = ((System.Drawing.Size)(resources.GetObject("_textPosition.Size")));
			this._textPosition.TabIndex = ((int)(resources.GetObject("_textPosition.TabIndex")));
			this._textPosition.Text = resources.GetString("_textPosition.Text");
			this._textPosition.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textPosition.TextAlign")));
			this._textPosition.Visible = ((bool)(resources.GetObject("_textPosition.Visible")));
			this._textPosition.WordWrap = ((bool)(resources.GetObject("_textPosition.WordWrap")));
			// 
			// _labelPosition
			// 
			this._labelPosition.AccessibleDescription = resources.GetString("_labelPosition.AccessibleDescription");
			this._labelPosition.AccessibleName = resources.GetString("_labelPosition.AccessibleName");
			this._labelPosition.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelPosition.Anchor")));
			this._labelPosition.AutoSize = ((bool)(resources.GetObject("_labelPosition.AutoSize")));
			this._labelPosition.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelPosition.Dock")));
			this._labelPosition.Enabled = ((bool)(resources.GetObject("_labelPosition.Enabled")));
			this._labelPosition.Font = ((System.Drawing.Font)(resources.GetObject("_labelPosition.Font")));
			this._labelPosition.Image = ((System.Drawing.Image)(resources.GetObject("_labelPosition.Image")));
			this._labelPosition.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPosition.ImageAlign")));
			this._labelPosition.ImageIndex = ((int)(resources.GetObject("_labelPosition.ImageIndex")));
			this._labelPosition.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelPosition.ImeMode")));
			this._labelPosition.Location = ((System.Drawing.Point)(resources.GetObject("_labelPosition.Location")));
			this._labelPosition.Name = "_labelPosition";
			this._labelPosition.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelPosition.RightToLeft")));
			this._labelPosition.Size = ((System.Drawing.Size)(resources.GetObject("_labelPosition.Size")));
			this._labelPosition.TabIndex = ((int)(resources.GetObject("_labelPosition.TabIndex")));
			this._labelPosition.Text = resources.GetString("_labelPosition.Text");
			this._labelPosition.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPosition.TextAlign")));
			this._labelPosition.Visible = ((bool)(resources.GetObject("_labelPosition.Visible")));
			// 
			// _macroPosition
			// 
			this._macroPosition.AccessibleDescription = resources.GetString("_macroPosition.AccessibleDescription");
			this._macroPosition.AccessibleName = resources.GetString("_macroPosition.AccessibleName");
			this._macroPosition.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_macroPosition.Anchor")));
			this._macroPosition.AutoSize = ((bool)(resources.GetObject("_macroPosition.AutoSize")));
			this._macroPosition.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._macroPosition.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_macroPosition.Dock")));
			this._macroPosition.Enabled = ((bool)(resources.GetObject("_macroPosition.Enabled")));
			this._macroPosition.Font = ((System.Drawing.Font)(resources.GetObject("_macroPosition.Font")));
			this._macroPosition.Image = ((System.Drawing.Image)(resources.GetObject("_macroPosition.Image")));
			this._macroPosition.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroPosition.ImageAlign")));
			this._macroPosition.ImageIndex = ((int)(resources.GetObject("_macroPosition.ImageIndex")));
			this._macroPosition.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_macroPosition.ImeMode")));
			this._macroPosition.Location = ((System.Drawing.Point)(resources.GetObject("_macroPosition.Location")));
			this._macroPosition.Name = "_macroPosition";
			this._macroPosition.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_macroPosition.RightToLeft")));
			this._macroPosition.Size = ((System.Drawing.Size)(resources.GetObject("_macroPosition.Size")));
			this._macroPosition.TabIndex = ((int)(resources.GetObject("_macroPosition.TabIndex")));
			this._macroPosition.Text = resources.GetString("_macroPosition.Text");
			this._macroPosition.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroPosition.TextAlign")));
			this._macroPosition.Visible = ((bool)(resources.GetObject("_macroPosition.Visible")));
			// 
			// _textProject
			// 
			this._textProject.AccessibleDescription = resources.GetString("_textProject.AccessibleDescription");
			this._textProject.AccessibleName = resources.GetString("_textProject.AccessibleName");
			this._textProject.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textProject.Anchor")));
			this._textProject.AutoSize = ((bool)(resources.GetObject("_textProject.AutoSize")));
			this._textProject.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textProject.BackgroundImage")));
			this._textProject.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textProject.Dock")));
			this._textProject.Enabled = ((bool)(resources.GetObject("_textProject.Enabled")));
			this._textProject.Font = ((System.Drawing.Font)(resources.GetObject("_textProject.Font")));
			this._textProject.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textProject.ImeMode")));
			this._textProject.Location = ((System.Drawing.Point)(resources.GetObject("_textProject.Location")));
			this._textProject.MaxLength = ((int)(resources.GetObject("_textProject.MaxLength")));
			this._textProject.Multiline = ((bool)(resources.GetObject("_textProject.Multiline")));
			this._textProject.Name = "_textProject";
			this._textProject.PasswordChar = ((char)(resources.GetObject("_textProject.PasswordChar")));
			this._textProject.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textProject.RightToLeft")));
			this._textProject.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textProject.ScrollBars")));
			this._textProject.Size = ((System.Drawing.Size)(resources.GetObject("_textProject.Size")));
			this._textProject.TabIndex = ((int)(resources.GetObject("_textProject.TabIndex")));
			this._textProject.Text = resources.GetString("_textProject.Text");
			this._textProject.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textProject.TextAlign")));
			this._textProject.Visible = ((bool)(resources.GetObject("_textProject.Visible")));
			this._textProject.WordWrap = ((bool)(resources.GetObject("_textProject.WordWrap")));
			// 
			// _labelProject
			// 
			this._labelProject.AccessibleDescription = resources.GetString("_labelProject.AccessibleDescription");
			this._labelProject.AccessibleName = resources.GetString("_labelProject.AccessibleName");
			this._labelProject.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelProject.Anchor")));
			this._labelProject.AutoSize = ((bool)(resources.GetObject("_labelProject.AutoSize")));
			this._labelProject.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelProject.Dock")));
			this._labelProject.Enabled = ((bool)(resources.GetObject("_labelProject.Enabled")));
			this._labelProject.Font = ((System.Drawing.Font)(resources.GetObject("_labelProject.Font")));
			this._labelProject.Image = ((System.Drawing.Image)(resources.GetObject("_labelProject.Image")));
			this._labelProject.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelProject.ImageAlign")));
			this._labelProject.ImageIndex = ((int)(resources.GetObject("_labelProject.ImageIndex")));
			this._labelProject.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelProject.ImeMode")));
			this._labelProject.Location = ((System.Drawing.Point)(resources.GetObject("_labelProject.Location")));
			this._labelProject.Name = "_labelProject";
			this._labelProject.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelProject.RightToLeft")));
			this._labelProject.Size = ((System.Drawing.Size)(resources.GetObject("_labelProject.Size")));
			this._labelProject.TabIndex = ((int)(resources.GetObject("_labelProject.TabIndex")));
			this._labelProject.Text = resources.GetString("_labelProject.Text");
			this._labelProject.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelProject.TextAlign")));
			this._labelProject.Visible = ((bool)(resources.GetObject("_labelProject.Visible")));
			// 
			// _macroProject
			// 
			this._macroProject.AccessibleDescription = resources.GetString("_macroProject.AccessibleDescription");
			this._macroProject.AccessibleName = resources.GetString("_macroProject.AccessibleName");
			this._macroProject.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_macroProject.Anchor")));
			this._macroProject.AutoSize = ((bool)(resources.GetObject("_macroProject.AutoSize")));
			this._macroProject.BackColor = System.Drawing.SystemColors.Control;
			this._macroProject.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._macroProject.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_macroProject.Dock")));
			this._macroProject.Enabled = ((bool)(resources.GetObject("_macroProject.Enabled")));
			this._macroProject.Font = ((System.Drawing.Font)(resources.GetObject("_macroProject.Font")));
			this._macroProject.Image = ((System.Drawing.Image)(resources.GetObject("_macroProject.Image")));
			this._macroProject.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroProject.ImageAlign")));
			this._macroProject.ImageIndex = ((int)(resources.GetObject("_macroProject.ImageIndex")));
			this._macroProject.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_macroProject.ImeMode")));
			this._macroProject.Location = ((System.Drawing.Point)(resources.GetObject("_macroProject.Location")));
			this._macroProject.Name = "_macroProject";
			this._macroProject.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_macroProject.RightToLeft")));
			this._macroProject.Size = ((System.Drawing.Size)(resources.GetObject("_macroProject.Size")));
			this._macroProject.TabIndex = ((int)(resources.GetObject("_macroProject.TabIndex")));
			this._macroProject.Text = resources.GetString("_macroProject.Text");
			this._macroProject.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroProject.TextAlign")));
			this._macroProject.Visible = ((bool)(resources.GetObject("_macroProject.Visible")));
			// 
			// _textCurTime
			// 
			this._textCurTime.AccessibleDescription = resources.GetString("_textCurTime.AccessibleDescription");
			this._textCurTime.AccessibleName = resources.GetString("_textCurTime.AccessibleName");
			this._textCurTime.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textCurTime.Anchor")));
			this._textCurTime.AutoSize = ((bool)(resources.GetObject("_textCurTime.AutoSize")));
			this._textCurTime.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textCurTime.BackgroundImage")));
			this._textCurTime.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textCurTime.Dock")));
			this._textCurTime.Enabled = ((bool)(resources.GetObject("_textCurTime.Enabled")));
			this._textCurTime.Font = ((System.Drawing.Font)(resources.GetObject("_textCurTime.Font")));
			this._textCurTime.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textCurTime.ImeMode")));
			this._textCurTime.Location = ((System.Drawing.Point)(resources.GetObject("_textCurTime.Location")));
			this._textCurTime.MaxLength = ((int)(resources.GetObject("_textCurTime.MaxLength")));
			this._textCurTime.Multiline = ((bool)(resources.GetObject("_textCurTime.Multiline")));
			this._textCurTime.Name = "_textCurTime";
			this._textCurTime.PasswordChar = ((char)(resources.GetObject("_textCurTime.PasswordChar")));
			this._textCurTime.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textCurTime.RightToLeft")));
			this._textCurTime.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textCurTime.ScrollBars")));
			this._textCurTime.Size = ((System.Drawing.Size)(resources.GetObject("_textCurTime.Size")));
			this._textCurTime.TabIndex = ((int)(resources.GetObject("_textCurTime.TabIndex")));
			this._textCurTime.Text = resources.GetString("_textCurTime.Text");
			this._textCurTime.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textCurTime.TextAlign")));
			this._textCurTime.Visible = ((bool)(resources.GetObject("_textCurTime.Visible")));
			this._textCurTime.WordWrap = ((bool)(resources.GetObject("_textCurTime.WordWrap")));
			// 
			// _labelCurTime
			// 
			this._labelCurTime.AccessibleDescription = resources.GetString("_labelCurTime.AccessibleDescription");
			this._labelCurTime.AccessibleName = resources.GetString("_labelCurTime.AccessibleName");
			this._labelCurTime.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelCurTime.Anchor")));
			this._labelCurTime.AutoSize = ((bool)(resources.GetObject("_labelCurTime.AutoSize")));
			this._labelCurTime.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelCurTime.Dock")));
			this._labelCurTime.Enabled = ((bool)(resources.GetObject("_labelCurTime.Enabled")));
			this._labelCurTime.Font = ((System.Drawing.Font)(resources.GetObject("_labelCurTime.Font")));
			this._labelCurTime.Image = ((System.Drawing.Image)(resources.GetObject("_labelCurTime.Image")));
			this._labelCurTime.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelCurTime.ImageAlign")));
			this._labelCurTime.ImageIndex = ((int)(resources.GetObject("_labelCurTime.ImageIndex")));
			this._labelCurTime.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelCurTime.ImeMode")));
			this._labelCurTime.Location = ((System.Drawing.Point)(resources.GetObject("_labelCurTime.Location")));
			this._labelCurTime.Name = "_labelCurTime";
			this._labelCurTime.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelCurTime.RightToLeft")));
			this._labelCurTime.Size = ((System.Drawing.Size)(resources.GetObject("_labelCurTime.Size")));
			this._labelCurTime.TabIndex = ((int)(resources.GetObject("_labelCurTime.TabIndex")));
			this._labelCurTime.Text = resources.GetString("_labelCurTime.Text");
			this._labelCurTime.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelCurTime.TextAlign")));
			this._labelCurTime.Visible = ((bool)(resources.GetObject("_labelCurTime.Visible")));
			// 
			// _macroCurTime
			// 
			this._macroCurTime.AccessibleDescription = resources.GetString("_macroCurTime.AccessibleDescription");
			this._macroCurTime.AccessibleName = resources.GetString("_macroCurTime.AccessibleName");
			this._macroCurTime.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_macroCurTime.Anchor")));
			this._macroCurTime.AutoSize = ((bool)(resources.GetObject("_macroCurTime.AutoSize")));
			this._macroCurTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._macroCurTime.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_macroCurTime.Dock")));
			this._macroCurTime.Enabled = ((bool)(resources.GetObject("_macroCurTime.Enabled")));
			this._macroCurTime.Font = ((System.Drawing.Font)(resources.GetObject("_macroCurTime.Font")));
			this._macroCurTime.Image = ((System.Drawing.Image)(resources.GetObject("_macroCurTime.Image")));
			this._macroCurTime.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroCurTime.ImageAlign")));
			this._macroCurTime.ImageIndex = ((int)(resources.GetObject("_macroCurTime.ImageIndex")));
			this._macroCurTime.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_macroCurTime.ImeMode")));
			this._macroCurTime.Location = ((System.Drawing.Point)(resources.GetObject("_macroCurTime.Location")));
			this._macroCurTime.Name = "_macroCurTime";
			this._macroCurTime.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_macroCurTime.RightToLeft")));
			this._macroCurTime.Size = ((System.Drawing.Size)(resources.GetObject("_macroCurTime.Size")));
			this._macroCurTime.TabIndex = ((int)(resources.GetObject("_macroCurTime.TabIndex")));
			this._macroCurTime.Text = resources.GetString("_macroCurTime.Text");
			this._macroCurTime.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroCurTime.TextAlign")));
			this._macroCurTime.Visible = ((bool)(resources.GetObject("_macroCurTime.Visible")));
			// 
			// _textCurDate
			// 
			this._textCurDate.AccessibleDescription = resources.GetString("_textCurDate.AccessibleDescription");
			this._textCurDate.AccessibleName = resources.GetString("_textCurDate.AccessibleName");
			this._textCurDate.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textCurDate.Anchor")));
			this._textCurDate.AutoSize = ((bool)(resources.GetObject("_textCurDate.AutoSize")));
			this._textCurDate.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textCurDate.BackgroundImage")));
			this._textCurDate.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textCurDate.Dock")));
			this._textCurDate.Enabled = ((bool)(resources.GetObject("_textCurDate.Enabled")));
			this._textCurDate.Font = ((System.Drawing.Font)(resources.GetObject("_textCurDate.Font")));
			this._textCurDate.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textCurDate.ImeMode")));
			this._textCurDate.Location = ((System.Drawing.Point)(resources.GetObject("_textCurDate.Location")));
			this._textCurDate.MaxLength = ((int)(resources.GetObject("_textCurDate.MaxLength")));
			this._textCurDate.Multiline = ((bool)(resources.GetObject("_textCurDate.Multiline")));
			this._textCurDate.Name = "_textCurDate";
			this._textCurDate.PasswordChar = ((char)(resources.GetObject("_textCurDate.PasswordChar")));
			this._textCurDate.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textCurDate.RightToLeft")));
			this._textCurDate.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textCurDate.ScrollBars")));
			this._textCurDate.Size = ((System.Drawing.Size)(resources.GetObject("_textCurDate.Size")));
			this._textCurDate.TabIndex = ((int)(resources.GetObject("_textCurDate.TabIndex")));
			this._textCurDate.Text = resources.GetString("_textCurDate.Text");
			this._textCurDate.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textCurDate.TextAlign")));
			this._textCurDate.Visible = ((bool)(resources.GetObject("_textCurDate.Visible")));
			this._textCurDate.WordWrap = ((bool)(resources.GetObject("_textCurDate.WordWrap")));
			// 
			// _labelCurDate
			// 
			this._labelCurDate.AccessibleDescription = resources.GetString("_labelCurDate.AccessibleDescription");
			this._labelCurDate.AccessibleName = resources.GetString("_labelCurDate.AccessibleName");
			this._labelCurDate.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelCurDate.Anchor")));
			this._labelCurDate.AutoSize = ((bool)(resources.GetObject("_labelCurDate.AutoSize")));
			this._labelCurDate.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelCurDate.Dock")));
			this._labelCurDate.Enabled = ((bool)(resources.GetObject("_labelCurDate.Enabled")));
			this._labelCurDate.Font = ((System.Drawing.Font)(resources.GetObject("_labelCurDate.Font")));
			this._labelCurDate.Image = ((System.Drawing.Image)(resources.GetObject("_labelCurDate.Image")));
			this._labelCurDate.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelCurDate.ImageAlign")));
			this._labelCurDate.ImageIndex = ((int)(resources.GetObject("_labelCurDate.ImageIndex")));
			this._labelCurDate.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelCurDate.ImeMode")));
			this._labelCurDate.Location = ((System.Drawing.Point)(resources.GetObject("_labelCurDate.Location")));
			this._labelCurDate.Name = "_labelCurDate";
			this._labelCurDate.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelCurDate.RightToLeft")));
			this._labelCurDate.Size = ((System.Drawing.Size)(resources.GetObject("_labelCurDate.Size")));
			this._labelCurDate.TabIndex = ((int)(resources.GetObject("_labelCurDate.TabIndex")));
			this._labelCurDate.Text = resources.GetString("_labelCurDate.Text");
			this._labelCurDate.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelCurDate.TextAlign")));
			this._labelCurDate.Visible = ((bool)(resources.GetObject("_labelCurDate.Visible")));
			// 
			// _macroCurDate
			// 
			this._macroCurDate.AccessibleDescription = resources.GetString("_macroCurDate.AccessibleDescription");
			this._macroCurDate.AccessibleName = resources.GetString("_macroCurDate.AccessibleName");
			this._macroCurDate.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_macroCurDate.Anchor")));
			this._macroCurDate.AutoSize = ((bool)(resources.GetObject("_macroCurDate.AutoSize")));
			this._macroCurDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._macroCurDate.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_macroCurDate.Dock")));
			this._macroCurDate.Enabled = ((bool)(resources.GetObject("_macroCurDate.Enabled")));
			this._macroCurDate.Font = ((System.Drawing.Font)(resources.GetObject("_macroCurDate.Font")));
			this._macroCurDate.Image = ((System.Drawing.Image)(resources.GetObject("_macroCurDate.Image")));
			this._macroCurDate.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroCurDate.ImageAlign")));
			this._macroCurDate.ImageIndex = ((int)(resources.GetObject("_macroCurDate.ImageIndex")));
			this._macroCurDate.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_macroCurDate.ImeMode")));
			this._macroCurDate.Location = ((System.Drawing.Point)(resources.GetObject("_macroCurDate.Location")));
			this._macroCurDate.Name = "_macroCurDate";
			this._macroCurDate.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_macroCurDate.RightToLeft")));
			this._macroCurDate.Size = ((System.Drawing.Size)(resources.GetObject("_macroCurDate.Size")));
			this._macroCurDate.TabIndex = ((int)(resources.GetObject("_macroCurDate.TabIndex")));
			this._macroCurDate.Text = resources.GetString("_macroCurDate.Text");
			this._macroCurDate.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroCurDate.TextAlign")));
			this._macroCurDate.Visible = ((bool)(resources.GetObject("_macroCurDate.Visible")));
			// 
			// _textSheet
			// 
			this._textSheet.AccessibleDescription = resources.GetString("_textSheet.AccessibleDescription");
			this._textSheet.AccessibleName = resources.GetString("_textSheet.AccessibleName");
			this._textSheet.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textSheet.Anchor")));
			this._textSheet.AutoSize = ((bool)(resources.GetObject("_textSheet.AutoSize")));
			this._textSheet.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textSheet.BackgroundImage")));
			this._textSheet.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textSheet.Dock")));
			this._textSheet.Enabled = ((bool)(resources.GetObject("_textSheet.Enabled")));
			this._textSheet.Font = ((System.Drawing.Font)(resources.GetObject("_textSheet.Font")));
			this._textSheet.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textSheet.ImeMode")));
			this._textSheet.Location = ((System.Drawing.Point)(resources.GetObject("_textSheet.Location")));
			this._textSheet.MaxLength = ((int)(resources.GetObject("_textSheet.MaxLength")));
			this._textSheet.Multiline = ((bool)(resources.GetObject("_textSheet.Multiline")));
			this._textSheet.Name = "_textSheet";
			this._textSheet.PasswordChar = ((char)(resources.GetObject("_textSheet.PasswordChar")));
			this._textSheet.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textSheet.RightToLeft")));
			this._textSheet.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textSheet.ScrollBars")));
			this._textSheet.Size = ((System.Drawing.Size)(resources.GetObject("_textSheet.Size")));
			this._textSheet.TabIndex = ((int)(resources.GetObject("_textSheet.TabIndex")));
			this._textSheet.Text = resources.GetString("_textSheet.Text");
			this._textSheet.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textSheet.TextAlign")));
			this._textSheet.Visible = ((bool)(resources.GetObject("_textSheet.Visible")));
			this._textSheet.WordWrap = ((bool)(resources.GetObject("_textSheet.WordWrap")));
			// 
			// _labelSheet
			// 
			this._labelSheet.AccessibleDescription = resources.GetString("_labelSheet.AccessibleDescription");
			this._labelSheet.AccessibleName = resources.GetString("_labelSheet.AccessibleName");
			this._labelSheet.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelSheet.Anchor")));
			this._labelSheet.AutoSize = ((bool)(resources.GetObject("_labelSheet.AutoSize")));
			this._labelSheet.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelSheet.Dock")));
			this._labelSheet.Enabled = ((bool)(resources.GetObject("_labelSheet.Enabled")));
			this._labelSheet.Font = ((System.Drawing.Font)(resources.GetObject("_labelSheet.Font")));
			this._labelSheet.Image = ((System.Drawing.Image)(resources.GetObject("_labelSheet.Image")));
			this._labelSheet.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelSheet.ImageAlign")));
			this._labelSheet.ImageIndex = ((int)(resources.GetObject("_labelSheet.ImageIndex")));
			this._labelSheet.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelSheet.ImeMode")));
			this._labelSheet.Location = ((System.Drawing.Point)(resources.GetObject("_labelSheet.Location")));
			this._labelSheet.Name = "_labelSheet";
			this._labelSheet.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelSheet.RightToLeft")));
			this._labelSheet.Size = ((System.Drawing.Size)(resources.GetObject("_labelSheet.Size")));
			this._labelSheet.TabIndex = ((int)(resources.GetObject("_labelSheet.TabIndex")));
			this._labelSheet.Text = resources.GetString("_labelSheet.Text");
			this._labelSheet.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelSheet.TextAlign")));
			this._labelSheet.Visible = ((bool)(resources.GetObject("_labelSheet.Visible")));
			// 
			// _macroSheet
			// 
			this._macroSheet.AccessibleDescription = resources.GetString("_macroSheet.AccessibleDescription");
			this._macroSheet.AccessibleName = resources.GetString("_macroSheet.AccessibleName");
			this._macroSheet.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_macroSheet.Anchor")));
			this._macroSheet.AutoSize = ((bool)(resources.GetObject("_macroSheet.AutoSize")));
			this._macroSheet.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._macroSheet.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_macroSheet.Dock")));
			this._macroSheet.Enabled = ((bool)(resources.GetObject("_macroSheet.Enabled")));
			this._macroSheet.Font = ((System.Drawing.Font)(resources.GetObject("_macroSheet.Font")));
			this._macroSheet.Image = ((System.Drawing.Image)(resources.GetObject("_macroSheet.Image")));
			this._macroSheet.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroSheet.ImageAlign")));
			this._macroSheet.ImageIndex = ((int)(resources.GetObject("_macroSheet.ImageIndex")));
			this._macroSheet.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_macroSheet.ImeMode")));
			this._macroSheet.Location = ((System.Drawing.Point)(resources.GetObject("_macroSheet.Location")));
			this._macroSheet.Name = "_macroSheet";
			this._macroSheet.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_macroSheet.RightToLeft")));
			this._macroSheet.Size = ((System.Drawing.Size)(resources.GetObject("_macroSheet.Size")));
			this._macroSheet.TabIndex = ((int)(resources.GetObject("_macroSheet.TabIndex")));
			this._macroSheet.Text = resources.GetString("_macroSheet.Text");
			this._macroSheet.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_macroSheet.TextAlign")));
			this._macroSheet.Visible = ((bool)(resources.GetObject("_macroSheet.Visible")));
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
			// Macros
			// 
			this.AcceptButton = this._buttonOK;
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.CancelButton = this._buttonESC;
			this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.Add(this._buttonESC);
			this.Controls.Add(this._buttonOK);
			this.Controls.Add(this._groupMacros);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximizeBox = false;
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimizeBox = false;
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "Macros";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this._groupMacros.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion
		#endregion

		/// <summary>
		/// Appends "#" only when the text has none anywhere: "AB" becomes "AB#", "A#B" stays
		/// unchanged, and an empty box yields "#".
		/// </summary>
		private string AssureSharp(string macro)
		{
			// Falls kein Schluszzeichen vorhanden, wird es ergänzt.
			if ( macro.IndexOf("#") < 0 )
				macro += "#";

			return macro;
 		}
	}
}
