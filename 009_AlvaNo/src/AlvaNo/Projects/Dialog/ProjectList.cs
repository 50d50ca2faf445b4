/*
 * Builds a dialog from the form's localized resources that holds a list box, a borderless
 * Info-coloured message box, a label and one button. Callers fill the exposed ListBox and set
 * Message and Title before showing it.
 */
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace AlvaNo.Projects.Dialog
{
  public class ProjectList : System.Windows.Forms.Form
  {
    private System.Windows.Forms.ListBox _lstBoxList;
    private System.Windows.Forms.TextBox _txtBoxMessage;
    private System.Windows.Forms.Label _lblTitle;
    /// <summary>
    /// This button returns DialogResult.Cancel and is the form's CancelButton, so a click and
    /// Escape both close the dialog the same way.
    /// </summary>
    private System.Windows.Forms.Button _btnContinue;

    /// <summary>
    /// Variable nécessaire au concepteur.
    /// </summary>
    private System.ComponentModel.Container components = null;

    public ProjectList()
    {
      //
      // Requis pour la prise en charge du Concepteur Windows Forms
      //
      InitializeComponent();
    }

    /// <summary>
    /// Nettoyage des ressources utilisées.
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

    #region Code généré par le Concepteur Windows Form
    /// <summary>
    /// Méthode requise pour la prise en charge du concepteur - ne modifiez pas
    /// le contenu de cette méthode avec l'éditeur de code.
    /// </summary>
    private void InitializeComponent()
    {
      System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ProjectList));
      this._lstBoxList = new System.Windows.Forms.ListBox();
      this._txtBoxMessage = new System.Windows.Forms.TextBox();
      this._lblTitle = new System.Windows.Forms.Label();
      this._btnContinue = new System.Windows.Forms.Button();
      this.SuspendLayout();
      // 
      // _lstBoxList
      // 
      this._lstBoxList.AccessibleDescription = resources.GetString("_lstBoxList.AccessibleDescription");
      this._lstBoxList.AccessibleName = resources.GetString("_lstBoxList.AccessibleName");
      this._lstBoxList.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lstBoxList.Anchor")));
      this._lstBoxList.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_lstBoxList.BackgroundImage")));
      this._lstBoxList.ColumnWidth = ((int)(resources.GetObject("_lstBoxList.ColumnWidth")));
      this._lstBoxList.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lstBoxList.Dock")));
      this._lstBoxList.Enabled = ((bool)(resources.GetObject("_lstBoxList.Enabled")));
      this._lstBoxList.Font = ((System.Drawing.Font)(resources.GetObject("_lstBoxList.Font")));
      this._lstBoxList.HorizontalExtent = ((int)(resources.GetObject("_lstBoxList.HorizontalExtent")));
      this._lstBoxList.HorizontalScrollbar = ((bool)(resources.GetObject("_lstBoxList.HorizontalScrollbar")));
      this._lstBoxList.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lstBoxList.ImeMode")));
      this._lstBoxList.IntegralHeight = ((bool)(resources.GetObject("_lstBoxList.IntegralHeight")));
      this._lstBoxList.ItemHeight = ((int)(resources.GetObject("_lstBoxList.ItemHeight")));
      this._lstBoxList.Location = ((System.Drawing.Point)(resources.GetObject("_lstBoxList.Location")));
      this._lstBoxList.Name = "_lstBoxList";
      this._lstBoxList.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lstBoxList.RightToLeft")));
      this._lstBoxList.ScrollAlwaysVisible = ((bool)(resources.GetObject("_lstBoxList.ScrollAlwaysVisible")));
      this._lstBoxList.Size = ((System.Drawing.Size)(resources.GetObject("_lstBoxList.Size")));
      this._lstBoxList.TabIndex = ((int)(resources.GetObject("_lstBoxList.TabIndex")));
      this._lstBoxList.Visible = ((bool)(resources.GetObject("_lstBoxList.Visible")));
      // 
      // _txtBoxMessage
      // 
      this._txtBoxMessage.AcceptsReturn = true;
      this._txtBoxMessage.AccessibleDescription = resources.GetString("_txtBoxMessage.AccessibleDescription");
      this._txtBoxMessage.AccessibleName = resources.GetString("_txtBoxMessage.AccessibleName");
      this._txtBoxMessage.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtBoxMessage.Anchor")));
      this._txtBoxMessage.AutoSize = ((bool)(resources.GetObject("_txtBoxMessage.AutoSize")));
      this._txtBoxMessage.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_txtBoxMessage.BackgroundImage")));
      this._txtBoxMessage.BackColor = SystemColors.Info;
      this._txtBoxMessage.BorderStyle = System.Windows.Forms.BorderStyle.None;
      this._txtBoxMessage.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtBoxMessage.Dock")));
      this._txtBoxMessage.Enabled = ((bool)(resources.GetObject("_txtBoxMessage.Enabled")));
      this._txtBoxMessage.Font = ((System.Drawing.Font)(resources.GetObject("_txtBoxMessage.Font")));
      this._txtBoxMessage.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtBoxMessage.ImeMode")));
      this._txtBoxMessage.Location = ((System.Drawing.Point)(resources.GetObject("_txtBoxMessage.Location")));
      this._txtBoxMessage.MaxLength = ((int)(resources.GetObject("_txtBoxMessage.MaxLength")));
      this._txtBoxMessage.Multiline = ((bool)(resources.GetObject("_txtBoxMessage.Multiline")));
      this._txtBoxMessage.Name = "_txtBoxMessage";
      this._txtBoxMessage.PasswordChar = ((char)(resources.GetObject("_txtBoxMessage.PasswordChar")));
      this._txtBoxMessage.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtBoxMessage.RightToLeft")));
      this._txtBoxMessage.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_txtBoxMessage.ScrollBars")));
      this._txtBoxMessage.Size = ((System.Drawing.Size)(resources.GetObject("_txtBoxMessage.Size")));
      this._txtBoxMessage.TabIndex = ((int)(resources.GetObject("_txtBoxMessage.TabIndex")));
      this._txtBoxMessage.Text = resources.GetString("_txtBoxMessage.Text");
      this._txtBoxMessage.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_txtBoxMessage.TextAlign")));
      this._txtBoxMessage.Visible = ((bool)(resources.GetObject("_txtBoxMessage.Visible")));
      this._txtBoxMessage.WordWrap = ((bool)(resources.GetObject("_txtBoxMessage.WordWrap")));
      // 
      // _lblTitle
      // 
      this._lblTitle.AccessibleDescription = resources.GetString("_lblTitle.AccessibleDescription");
      this._lblTitle.AccessibleName = resources.GetString("_lblTitle.AccessibleName");
      this._lblTitle.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lblTitle.Anchor")));
      this._lblTitle.AutoSize = ((bool)(resources.GetObject("_lblTitle.AutoSize")));
      this._lblTitle.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lblTitle.Dock")));
      this._lblTitle.Enabled = ((bool)(resources.GetObject("_lblTitle.Enabled")));
      this._lblTitle.Font = ((System.Drawing.Font)(resources.GetObject("_lblTitle.Font")));
      this._lblTitle.Image = ((System.Drawing.Image)(resources.GetObject("_lblTitle.Image")));
      this._lblTitle.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblTitle.ImageAlign")));
      this._lblTitle.ImageIndex = ((int)(resources.GetObject("_lblTitle.ImageIndex")));
      this._lblTitle.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lblTitle.ImeMode")));
      this._lblTitle.Location = ((System.Drawing.Point)(resources.GetObject("_lblTitle.Location")));
      this._lblTitle.Name = "_lblTitle";
      this._lblTitle.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lblTitle.RightToLeft")));
      this._lblTitle.Size = ((System.Drawing.Size)(resources.GetObject("_lblTitle.Size")));
      this._lblTitle.TabIndex = ((int)(resources.GetObject("_lblTitle.TabIndex")));
      this._lblTitle.Text = resources.GetString("_lblTitle.Text");
      this._lblTitle.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblTitle.TextAlign")));
      this._lblTitle.Visible = ((bool)(resources.GetObject("_lblTitle.Visible")));
      // 
      // _btnContinue
      // 
      this._btnContinue.AccessibleDescription = resources.GetString("_btnContinue.AccessibleDescription");
      this._btnContinue.AccessibleName = resources.GetString("_btnContinue.AccessibleName");
      this._btnContinue.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_btnContinue.Anchor")));
      this._btnContinue.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_btnContinue.BackgroundImage")));
      this._btnContinue.DialogResult = System.Windows.Forms.DialogResult.Cancel;
      this._btnContinue.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_btnContinue.Dock")));
      this._btnContinue.Enabled = ((bool)(resources.GetObject("_btnContinue.Enabled")));
      this._btnContinue.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_btnContinue.FlatStyle")));
      this._btnContinue.Font = ((System.Drawing.Font)(resources.GetObject("_btnContinue.Font")));
      this._btnContinue.Image = ((System.Drawing.Image)(resources.GetObject("_btnContinue.Image")));
      this._btnContinue.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_btnContinue.ImageAlign")));
      this._btnContinue.ImageIndex = ((int)(resources.GetObject("_btnContinue.ImageIndex")));
      this._btnContinue.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_btnContinue.ImeMode")));
      this._btnContinue.Location = ((System.Drawing.Point)(resources.GetObject("_btnContinue.Location")));
      this._btnContinue.Name = "_btnContinue";
      this._btnContinue.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_btnContinue.RightToLeft")));
      this._btnContinue.Size = ((System.Drawing.Size)(resources.GetObject("_btnContinue.Size")));
      this._btnContinue.TabIndex = ((int)(resources.GetObject("_btnContinue.TabIndex")));
      this._btnContinue.Text = resources.GetString("_btnContinue.Text");
      this._btnContinue.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_btnContinue.TextAlign")));
      this._btnContinue.Visible = ((bool)(resources.GetObject("_btnContinue.Visible")));
      // 
      // ProjectList
      // 
      this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
      this.AccessibleName = resources.GetString("$this.AccessibleName");
      this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
      this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
      this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
      this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
      this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
      this.CancelButton = this._btnContinue;
      this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
      this.Controls.Add(this._btnContinue);
      this.Controls.Add(this._lblTitle);
      this.Controls.Add(this._txtBoxMessage);
      this.Controls.Add(this._lstBoxList);
      this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
      this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
      this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
      this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
      this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
      this.MaximizeBox = false;
      this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
      this.MinimizeBox = false;
      this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
      this.Name = "ProjectList";
      this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
      this.ShowInTaskbar = false;
      this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
      this.Text = resources.GetString("$this.Text");
      this.ResumeLayout(false);
    }
    #endregion

    /// <summary>
    /// Callers add and read items on this control directly; the form keeps no copy.
    /// </summary>
    public System.Windows.Forms.ListBox ListBox
    {
      get
      {
        return _lstBoxList;
      }
    }

    public string Message
    {
      get
      {
        return _txtBoxMessage.Text;
      }
      set
      {
        _txtBoxMessage.Text = value;
      }
    }

    /// <summary>
    /// This sets the window caption, not _lblTitle, whose text stays the resource value.
    /// </summary>
    public string Title
    {
      get
      {
        return this.Text;
      }
      set
      {
        this.Text = value;
      }
    }
  }
}
