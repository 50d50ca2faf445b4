/*
 * A fixed-size options dialog whose control captions, layouts and sizes are loaded from localized
 * resources. A caller sets Title and Format before showing it and reads them back afterwards. OK
 * and Cancel return their DialogResult and are also bound to the Enter and Escape keys. Format
 * packs the two checkboxes and the line-feed count into one unsigned word and unpacks them again.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

using Grid = C1.Win.C1FlexGrid;
using Zennelia.API;
using Zennelia.Controls;
using Cmd = C1.Win.C1Command;

namespace AlvaNo.Document.Dialog {
   /// <summary>Dialog to declarationen der Content-Print-Options</summary>
   public class FLContent : System.Windows.Forms.Form {
      private System.Windows.Forms.Button _buttonCancel;
      private System.Windows.Forms.Button _buttonOK;
      private System.Windows.Forms.TextBox _textTitle;
      private System.Windows.Forms.CheckBox _checkFormfeed;
      private System.Windows.Forms.CheckBox _checkTitle;
      private System.Windows.Forms.NumericUpDown _numLinefeeds;
      private System.Windows.Forms.Label _labelLinefeed;
      private Zennelia.Controls.RoundGroupBox _groupFormat;
      private Zennelia.Controls.RoundGroupBox _groupTitle;
      private System.ComponentModel.Container components = null;

      public FLContent() {
         InitializeComponent();
      }

      /// <summary>
      /// Clean up any resources being used.
      /// </summary>
      protected override void Dispose(bool disposing) {
         if(disposing) {
            if(components != null) {
               components.Dispose();
            }
         }
         base.Dispose(disposing);
      }

      #region Windows Form Designer generated code

      /// <summary>
      /// Required method for Designer support - do not modify
      /// the contents of this method with the code editor.
      /// </summary>
      private void InitializeComponent() {
         System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(FLContent));
         this._buttonCancel = new System.Windows.Forms.Button();
         this._buttonOK = new System.Windows.Forms.Button();
         this._textTitle = new System.Windows.Forms.TextBox();
         this._checkFormfeed = new System.Windows.Forms.CheckBox();
         this._checkTitle = new System.Windows.Forms.CheckBox();
         this._numLinefeeds = new System.Windows.Forms.NumericUpDown();
         this._labelLinefeed = new System.Windows.Forms.Label();
         this._groupFormat = new Zennelia.Controls.RoundGroupBox();
         this._groupTitle = new Zennelia.Controls.RoundGroupBox();
         ((System.ComponentModel.ISupportInitialize)(this._numLinefeeds)).BeginInit();
         this._groupFormat.SuspendLayout();
         this._groupTitle.SuspendLayout();
         this.SuspendLayout();
         // 
         // _buttonCancel
         // 
         this._buttonCancel.AccessibleDescription = resources.GetString("_buttonCancel.AccessibleDescription");
         this._buttonCancel.AccessibleName = resources.GetString("_buttonCancel.AccessibleName");
         this._buttonCancel.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonCancel.Anchor")));
         this._buttonCancel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonCancel.BackgroundImage")));
         this._buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
         this._buttonCancel.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonCancel.Dock")));
         this._buttonCancel.Enabled = ((bool)(resources.GetObject("_buttonCancel.Enabled")));
         this._buttonCancel.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonCancel.FlatStyle")));
         this._buttonCancel.Font = ((System.Drawing.Font)(resources.GetObject("_buttonCancel.Font")));
         this._buttonCancel.Image = ((System.Drawing.Image)(resources.GetObject("_buttonCancel.Image")));
         this._buttonCancel.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonCancel.ImageAlign")));
         this._buttonCancel.ImageIndex = ((int)(resources.GetObject("_buttonCancel.ImageIndex")));
         this._buttonCancel.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonCancel.ImeMode")));
         this._buttonCancel.Location = ((System.Drawing.Point)(resources.GetObject("_buttonCancel.Location")));
         this._buttonCancel.Name = "_buttonCancel";
         this._buttonCancel.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonCancel.RightToLeft")));
         this._buttonCancel.Size = ((System.Drawing.Size)(resources.GetObject("_buttonCancel.Size")));
         this._buttonCancel.TabIndex = ((int)(resources.GetObject("_buttonCancel.TabIndex")));
         this._buttonCancel.Text = resources.GetString("_buttonCancel.Text");
         this._buttonCancel.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonCancel.TextAlign")));
         this._buttonCancel.Visible = ((bool)(resources.GetObject("_buttonCancel.Visible")));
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
         // _textTitle
         // 
         this._textTitle.AccessibleDescription = resources.GetString("_textTitle.AccessibleDescription");
         this._textTitle.AccessibleName = resources.GetString("_textTitle.AccessibleName");
         this._textTitle.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textTitle.Anchor")));
         this._textTitle.AutoSize = ((bool)(resources.GetObject("_textTitle.AutoSize")));
         this._textTitle.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textTitle.BackgroundImage")));
         this._textTitle.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textTitle.Dock")));
         this._textTitle.Enabled = ((bool)(resources.GetObject("_textTitle.Enabled")));
         this._textTitle.Font = ((System.Drawing.Font)(resources.GetObject("_textTitle.Font")));
         this._textTitle.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textTitle.ImeMode")));
         this._textTitle.Location = ((System.Drawing.Point)(resources.GetObject("_textTitle.Location")));
         this._textTitle.MaxLength = ((int)(resources.GetObject("_textTitle.MaxLength")));
         this._textTitle.Multiline = ((bool)(resources.GetObject("_textTitle.Multiline")));
         this._textTitle.Name = "_textTitle";
         this._textTitle.PasswordChar = ((char)(resources.GetObject("_textTitle.PasswordChar")));
         this._textTitle.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textTitle.RightToLeft")));
         this._textTitle.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textTitle.ScrollBars")));
         this._textTitle.Size = ((System.Drawing.Size)(resources.GetObject("_textTitle.Size")));
         this._textTitle.TabIndex = ((int)(resources.GetObject("_textTitle.TabIndex")));
         this._textTitle.Text = resources.GetString("_textTitle.Text");
         this._textTitle.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textTitle.TextAlign")));
         this._textTitle.Visible = ((bool)(resources.GetObject("_textTitle.Visible")));
         this._textTitle.WordWrap = ((bool)(resources.GetObject("_textTitle.WordWrap")));
         // 
         // _checkFormfeed
         // 
         this._checkFormfeed.AccessibleDescription = resources.GetString("_checkFormfeed.AccessibleDescription");
         this._checkFormfeed.AccessibleName = resources.GetString("_checkFormfeed.AccessibleName");
         this._checkFormfeed.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkFormfeed.Anchor")));
         this._checkFormfeed.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkFormfeed.Appearance")));
         this._checkFormfeed.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkFormfeed.BackgroundImage")));
         this._checkFormfeed.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFormfeed.CheckAlign")));
         this._checkFormfeed.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkFormfeed.Dock")));
         this._checkFormfeed.Enabled = ((bool)(resources.GetObject("_checkFormfeed.Enabled")));
         this._checkFormfeed.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkFormfeed.FlatStyle")));
         this._checkFormfeed.Font = ((System.Drawing.Font)(resources.GetObject("_checkFormfeed.Font")));
         this._checkFormfeed.Image = ((System.Drawing.Image)(resources.GetObject("_checkFormfeed.Image")));
         this._checkFormfeed.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFormfeed.ImageAlign")));
         this._checkFormfeed.ImageIndex = ((int)(resources.GetObject("_checkFormfeed.ImageIndex")));
         this._checkFormfeed.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkFormfeed.ImeMode")));
         this._checkFormfeed.Location = ((System.Drawing.Point)(resources.GetObject("_checkFormfeed.Location")));
         this._checkFormfeed.Name = "_checkFormfeed";
         this._checkFormfeed.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkFormfeed.RightToLeft")));
         this._checkFormfeed.Size = ((System.Drawing.Size)(resources.GetObject("_checkFormfeed.Size")));
         this._checkFormfeed.TabIndex = ((int)(resources.GetObject("_checkFormfeed.TabIndex")));
         this._checkFormfeed.Text = resources.GetString("_checkFormfeed.Text");
         this._checkFormfeed.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkFormfeed.TextAlign")));
         this._checkFormfeed.Visible = ((bool)(resources.GetObject("_checkFormfeed.Visible")));
         // 
         // _checkTitle
         // 
         this._checkTitle.AccessibleDescription = resources.GetString("_checkTitle.AccessibleDescription");
         this._checkTitle.AccessibleName = resources.GetString("_checkTitle.AccessibleName");
         this._checkTitle.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkTitle.Anchor")));
         this._checkTitle.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkTitle.Appearance")));
         this._checkTitle.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkTitle.BackgroundImage")));
         this._checkTitle.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkTitle.CheckAlign")));
         this._checkTitle.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkTitle.Dock")));
         this._checkTitle.Enabled = ((bool)(resources.GetObject("_checkTitle.Enabled")));
         this._checkTitle.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkTitle.FlatStyle")));
         this._checkTitle.Font = ((System.Drawing.Font)(resources.GetObject("_checkTitle.Font")));
         this._checkTitle.Image = ((System.Drawing.Image)(resources.GetObject("_checkTitle.Image")));
         this._checkTitle.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkTitle.ImageAlign")));
         this._checkTitle.ImageIndex = ((int)(resources.GetObject("_checkTitle.ImageIndex")));
         this._checkTitle.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkTitle.ImeMode")));
         this._checkTitle.Location = ((System.Drawing.Point)(resources.GetObject("_checkTitle.Location")));
         this._checkTitle.Name = "_checkTitle";
         this._checkTitle.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkTitle.RightToLeft")));
         this._checkTitle.Size = ((System.Drawing.Size)(resources.GetObject("_checkTitle.Size")));
         this._checkTitle.TabIndex = ((int)(resources.GetObject("_checkTitle.TabIndex")));
         this._checkTitle.Text = resources.GetString("_checkTitle.Text");
         this._checkTitle.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkTitle.TextAlign")));
         this._checkTitle.Visible = ((bool)(resources.GetObject("_checkTitle.Visible")));
         // 
         // _numLinefeeds
         // 
         this._numLinefeeds.AccessibleDescription = resources.GetString("_numLinefeeds.AccessibleDescription");
         this._numLinefeeds.AccessibleName = resources.GetString("_numLinefeeds.AccessibleName");
         this._numLinefeeds.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_numLinefeeds.Anchor")));
         this._numLinefeeds.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_numLinefeeds.Dock")));
         this._numLinefeeds.Enabled = ((bool)(resources.GetObject("_numLinefeeds.Enabled")));
         this._numLinefeeds.Font = ((System.Drawing.Font)(resources.GetObject("_numLinefeeds.Font")));
         this._numLinefeeds.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_numLinefeeds.ImeMode")));
         this._numLinefeeds.Location = ((System.Drawing.Point)(resources.GetObject("_numLinefeeds.Location")));
         this._numLinefeeds.Maximum = new System.Decimal(new int[] {
                                                                      8,
                                                                      0,
                                                                      0,
                                                                      0});
         this._numLinefeeds.Name = "_numLinefeeds";
         this._numLinefeeds.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_numLinefeeds.RightToLeft")));
         this._numLinefeeds.Size = ((System.Drawing.Size)(resources.GetObject("_numLinefeeds.Size")));
         this._numLinefeeds.TabIndex = ((int)(resources.GetObject("_numLinefeeds.TabIndex")));
         this._numLinefeeds.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_numLinefeeds.TextAlign")));
         this._numLinefeeds.ThousandsSeparator = ((bool)(resources.GetObject("_numLinefeeds.ThousandsSeparator")));
         this._numLinefeeds.UpDownAlign = ((System.Windows.Forms.LeftRightAlignment)(resources.GetObject("_numLinefeeds.UpDownAlign")));
         this._numLinefeeds.Visible = ((bool)(resources.GetObject("_numLinefeeds.Visible")));
         // 
         // _labelLinefeed
         // 
         this._labelLinefeed.AccessibleDescription = resources.GetString("_labelLinefeed.AccessibleDescription");
         this._labelLinefeed.AccessibleName = resources.GetString("_labelLinefeed.AccessibleName");
         this._labelLinefeed.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelLinefeed.Anchor")));
         this._labelLinefeed.AutoSize = ((bool)(resources.GetObject("_labelLinefeed.AutoSize")));
         this._labelLinefeed.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelLinefeed.Dock")));
         this._labelLinefeed.Enabled = ((bool)(resources.GetObject("_labelLinefeed.Enabled")));
         this._labelLinefeed.Font = ((System.Drawing.Font)(resources.GetObject("_labelLinefeed.Font")));
         this._labelLinefeed.Image = ((System.Drawing.Image)(resources.GetObject("_labelLinefeed.Image")));
         this._labelLinefeed.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelLinefeed.ImageAlign")));
         this._labelLinefeed.ImageIndex = ((int)(resources.GetObject("_labelLinefeed.ImageIndex")));
         this._labelLinefeed.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelLinefeed.ImeMode")));
         this._labelLinefeed.Location = ((System.Drawing.Point)(resources.GetObject("_labelLinefeed.Location")));
         this._labelLinefeed.Name = "_labelLinefeed";
         this._labelLinefeed.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelLinefeed.RightToLeft")));
         this._labelLinefeed.Size = ((System.Drawing.Size)(resources.GetObject("_labelLinefeed.Size")));
         this._labelLinefeed.TabIndex = ((int)(resources.GetObject("_labelLinefeed.TabIndex")));
         this._labelLinefeed.Text = resources.GetString("_labelLinefeed.Text");
         this._labelLinefeed.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelLinefeed.TextAlign")));
         this._labelLinefeed.Visible = ((bool)(resources.GetObject("_labelLinefeed.Visible")));
         // 
         // _groupFormat
         // 
         this._groupFormat.AccessibleDescription = resources.GetString("_groupFormat.AccessibleDescription");
         this._groupFormat.AccessibleName = resources.GetString("_groupFormat.AccessibleName");
         this._groupFormat.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupFormat.Anchor")));
         this._groupFormat.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupFormat.BackgroundImage")));
         this._groupFormat.BorderColor = System.Drawing.SystemColors.ControlDark;
         this._groupFormat.Controls.Add(this._checkFormfeed);
         this._groupFormat.Controls.Add(this._numLinefeeds);
         this._groupFormat.Controls.Add(this._labelLinefeed);
         this._groupFormat.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupFormat.Dock")));
         this._groupFormat.Enabled = ((bool)(resources.GetObject("_groupFormat.Enabled")));
         this._groupFormat.Font = ((System.Drawing.Font)(resources.GetObject("_groupFormat.Font")));
         this._groupFormat.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupFormat.ImeMode")));
         this._groupFormat.Location = ((System.Drawing.Point)(resources.GetObject("_groupFormat.Location")));
         this._groupFormat.Name = "_groupFormat";
         this._groupFormat.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupFormat.RightToLeft")));
         this._groupFormat.Size = ((System.Drawing.Size)(resources.GetObject("_groupFormat.Size")));
         this._groupFormat.TabIndex = ((int)(resources.GetObject("_groupFormat.TabIndex")));
         this._groupFormat.TabStop = false;
         this._groupFormat.Text = resources.GetString("_groupFormat.Text");
         this._groupFormat.Visible = ((bool)(resources.GetObject("_groupFormat.Visible")));
         // 
         // _groupTitle
         // 
         this._groupTitle.AccessibleDescription = resources.GetString("_groupTitle.AccessibleDescription");
         this._groupTitle.AccessibleName = resources.GetString("_groupTitle.AccessibleName");
         this._groupTitle.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupTitle.Anchor")));
         this._groupTitle.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupTitle.BackgroundImage")));
         this._groupTitle.BorderColor = System.Drawing.SystemColors.ControlDark;
         this._groupTitle.Controls.Add(this._checkTitle);
         this._groupTitle.Controls.Add(this._textTitle);
         this._groupTitle.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupTitle.Dock")));
         this._groupTitle.Enabled = ((bool)(resources.GetObject("_groupTitle.Enabled")));
         this._groupTitle.Font = ((System.Drawing.Font)(resources.GetObject("_groupTitle.Font")));
         this._groupTitle.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupTitle.ImeMode")));
         this._groupTitle.Location = ((System.Drawing.Point)(resources.GetObject("_groupTitle.Location")));
         this._groupTitle.Name = "_groupTitle";
         this._groupTitle.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupTitle.RightToLeft")));
         this._groupTitle.Size = ((System.Drawing.Size)(resources.GetObject("_groupTitle.Size")));
         this._groupTitle.TabIndex = ((int)(resources.GetObject("_groupTitle.TabIndex")));
         this._groupTitle.TabStop = false;
         this._groupTitle.Text = resources.GetString("_groupTitle.Text");
         this._groupTitle.Visible = ((bool)(resources.GetObject("_groupTitle.Visible")));
         // 
         // FLContent
         // 
         this.AcceptButton = this._buttonOK;
         this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
         this.AccessibleName = resources.GetString("$this.AccessibleName");
         this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
         this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
         this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
         this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
         this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
         this.CancelButton = this._buttonCancel;
         this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
         this.Controls.AddRange(new System.Windows.Forms.Control[] {
                                                                      this._groupTitle,
                                                                      this._groupFormat,
                                                                      this._buttonCancel,
                                                                      this._buttonOK});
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
         this.Name = "FLContent";
         this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
         this.ShowInTaskbar = false;
         this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
         this.Text = resources.GetString("$this.Text");
         ((System.ComponentModel.ISupportInitialize)(this._numLinefeeds)).EndInit();
         this._groupFormat.ResumeLayout(false);
         this._groupTitle.ResumeLayout(false);
         this.ResumeLayout(false);

      }
      #endregion

      /// <summary>Title of the document page</summary>
      public string Title {
         get {return this._textTitle.Text;}
         set {this._textTitle.Text = value;}
      }

      /// <summary>Bit configured caption format</summary>
      public uint Format {
         get {
            uint n = 0;
            // The two flag bits lie above the line-feed count, which is ORed into the low bits;
            // with the designer Maximum of 8 the count never reaches them, e.g. form feed plus 3
            // line feeds gives 0x0103.
            if (this._checkFormfeed.Checked) n |= 0x0100;
            if (this._checkTitle.Checked) n |= 0x0200;
            if (this._numLinefeeds.Value > 0) n |= (uint) this._numLinefeeds.Value;
            return n;
         }
         set {
            uint n = (uint) value;
            this._checkTitle.Checked    = ((n & 0x0200) != 0); 
            this._checkFormfeed.Checked = ((n & 0x0100) != 0); 
            // Only the low four bits are read back as the count, so a value should hold 0 to 8 to
            // stay within the control's Maximum.
            this._numLinefeeds.Value    = n & 0x000f;
         }
      }

   }

}
