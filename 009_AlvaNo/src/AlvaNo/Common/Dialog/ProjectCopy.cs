/*
 * Shows a dialog for copying or moving a project. The source project's path, name and author sit
 * in the upper group, and the target values are edited in an embedded project control in the lower
 * group. A caller builds the form with the copy flag, fills the From properties, and shows the
 * form modally. On OK it reads the To properties; Cancel returns through the button's preset
 * DialogResult.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Resources;

namespace AlvaNo.Common.Dialog
{
  //********************************************************************
  public class ProjectCopy : System.Windows.Forms.Form
  {
    #region enum EnumType
    public enum EnumType
    {
      Copy,
      Move,
      Unknown
    }
    #endregion

    # region Controls
    private System.Windows.Forms.Button _buttonCancel;
    private System.Windows.Forms.Button _buttonOk;
    private System.Windows.Forms.Label _labelMove;
    private System.Windows.Forms.Label _labelCopy;
    private System.Windows.Forms.GroupBox _groupFrom;
    private System.Windows.Forms.Label _lblPath;
    private System.Windows.Forms.Label _labelPath;
    private System.Windows.Forms.Label _labelProject;
    private System.Windows.Forms.TextBox _textProject;
    private System.Windows.Forms.Label _labelAutor;
    private System.Windows.Forms.TextBox _textAutor;
    private System.Windows.Forms.GroupBox _groupTo;
    
    /// <summary>
    /// Holds every target value; PathTo, NameTo and AutorTo forward to it, and its designer
    /// defaults are "\\", "Projekt" and "Autor" until the caller overrides them.
    /// </summary>
    private AlvaNo.Common.Controls.ProjectControl _projectTo;
    # endregion

    private System.ComponentModel.Container components;

    private EnumType _type = EnumType.Unknown;
    //****************************************************************
    public ProjectCopy(bool copy)
    {
      // Must run first, because the lines below read resource-loaded label and caption texts and
      // would otherwise hit null controls.
      InitializeComponent();

      // Starts the target path picker at the application's data folder.
      _projectTo.PathSelectCombo.SelectedPath = Zennelia.Environment.DataPath;

      // The copy and move labels serve as localized text sources for the mode word.
      string title = copy ? _labelCopy.Text : _labelMove.Text;
      // The form and group captions gain the mode word through concatenation, so this constructor
      // is the only place they are set.
      this.Text += " " + title;
      _groupFrom.Text = title + " " + _groupFrom.Text;
      _groupTo.Text = title + " " + _groupTo.Text;
    }

    //****************************************************************
    protected override void Dispose(bool disposing)
    {
      if (disposing)
      {
        if (components != null)
        {
          components.Dispose();
        }
      }
      base.Dispose(disposing);
    }

    //****************************************************************
    #region Vom Designer generierte Methode - Der Code-Editor darf diese Methode NICHT modifizieren.
    private void InitializeComponent()
    {
      System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof (ProjectCopy));
      this._buttonCancel = new System.Windows.Forms.Button();
      this._buttonOk = new System.Windows.Forms.Button();
      this._labelMove = new System.Windows.Forms.Label();
      this._labelCopy = new System.Windows.Forms.Label();
      this._groupFrom = new System.Windows.Forms.GroupBox();
      this._lblPath = new System.Windows.Forms.Label();
      this._labelPath = new System.Windows.Forms.Label();
      this._labelProject = new System.Windows.Forms.Label();
      this._textProject = new System.Windows.Forms.TextBox();
      this._labelAutor = new System.Windows.Forms.Label();
      this._textAutor = new System.Windows.Forms.TextBox();
      this._groupTo = new System.Windows.Forms.GroupBox();
      this._projectTo = new AlvaNo.Common.Controls.ProjectControl();
      this._groupFrom.SuspendLayout();
      this._groupTo.SuspendLayout();
      this.SuspendLayout();
      // 
      // _buttonCancel
      // 
      this._buttonCancel.AccessibleDescription = ((string)(resources.GetObject("_buttonCancel.AccessibleDescription")));
      this._buttonCancel.AccessibleName = ((string)(resources.GetObject("_buttonCancel.AccessibleName")));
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
      // _buttonOk
      // 
      this._buttonOk.AccessibleDescription = ((string)(resources.GetObject("_buttonOk.AccessibleDescription")));
      this._buttonOk.AccessibleName = ((string)(resources.GetObject("_buttonOk.AccessibleName")));
      this._buttonOk.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonOk.Anchor")));
      this._buttonOk.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonOk.BackgroundImage")));
      this._buttonOk.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonOk.Dock")));
      this._buttonOk.Enabled = ((bool)(resources.GetObject("_buttonOk.Enabled")));
      this._buttonOk.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonOk.FlatStyle")));
      this._buttonOk.Font = ((System.Drawing.Font)(resources.GetObject("_buttonOk.Font")));
      this._buttonOk.Image = ((System.Drawing.Image)(resources.GetObject("_buttonOk.Image")));
      this._buttonOk.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonOk.ImageAlign")));
      this._buttonOk.ImageIndex = ((int)(resources.GetObject("_buttonOk.ImageIndex")));
      this._buttonOk.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonOk.ImeMode")));
      this._buttonOk.Location = ((System.Drawing.Point)(resources.GetObject("_buttonOk.Location")));
      this._buttonOk.Name = "_buttonOk";
      this._buttonOk.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonOk.RightToLeft")));
      this._buttonOk.Size = ((System.Drawing.Size)(resources.GetObject("_buttonOk.Size")));
      this._buttonOk.TabIndex = ((int)(resources.GetObject("_buttonOk.TabIndex")));
      this._buttonOk.Text = resources.GetString("_buttonOk.Text");
      this._buttonOk.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonOk.TextAlign")));
      this._buttonOk.Visible = ((bool)(resources.GetObject("_buttonOk.Visible")));
      this._buttonOk.Click += new System.EventHandler(this._buttonOk_Click);
      // 
      // _labelMove
      // 
      this._labelMove.AccessibleDescription = ((string)(resources.GetObject("_labelMove.AccessibleDescription")));
      this._labelMove.AccessibleName = ((string)(resources.GetObject("_labelMove.AccessibleName")));
      this._labelMove.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelMove.Anchor")));
      this._labelMove.AutoSize = ((bool)(resources.GetObject("_labelMove.AutoSize")));
      this._labelMove.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelMove.Dock")));
      this._labelMove.Enabled = ((bool)(resources.GetObject("_labelMove.Enabled")));
      this._labelMove.Font = ((System.Drawing.Font)(resources.GetObject("_labelMove.Font")));
      this._labelMove.Image = ((System.Drawing.Image)(resources.GetObject("_labelMove.Image")));
      this._labelMove.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelMove.ImageAlign")));
      this._labelMove.ImageIndex = ((int)(resources.GetObject("_labelMove.ImageIndex")));
      this._labelMove.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelMove.ImeMode")));
      this._labelMove.Location = ((System.Drawing.Point)(resources.GetObject("_labelMove.Location")));
      this._labelMove.Name = "_labelMove";
      this._labelMove.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelMove.RightToLeft")));
      this._labelMove.Size = ((System.Drawing.Size)(resources.GetObject("_labelMove.Size")));
      this._labelMove.TabIndex = ((int)(resources.GetObject("_labelMove.TabIndex")));
      this._labelMove.Text = resources.GetString("_labelMove.Text");
      this._labelMove.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelMove.TextAlign")));
      this._labelMove.Visible = ((bool)(resources.GetObject("_labelMove.Visible")));
      // 
      // _labelCopy
      // 
      this._labelCopy.AccessibleDescription = ((string)(resources.GetObject("_labelCopy.AccessibleDescription")));
      this._labelCopy.AccessibleName = ((string)(resources.GetObject("_labelCopy.AccessibleName")));
      this._labelCopy.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelCopy.Anchor")));
      this._labelCopy.AutoSize = ((bool)(resources.GetObject("_labelCopy.AutoSize")));
      this._labelCopy.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelCopy.Dock")));
      this._labelCopy.Enabled = ((bool)(resources.GetObject("_labelCopy.Enabled")));
      this._labelCopy.Font = ((System.Drawing.Font)(resources.GetObject("_labelCopy.Font")));
      this._labelCopy.Image = ((System.Drawing.Image)(resources.GetObject("_labelCopy.Image")));
      this._labelCopy.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelCopy.ImageAlign")));
      this._labelCopy.ImageIndex = ((int)(resources.GetObject("_labelCopy.ImageIndex")));
      this._labelCopy.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelCopy.ImeMode")));
      this._labelCopy.Location = ((System.Drawing.Point)(resources.GetObject("_labelCopy.Location")));
      this._labelCopy.Name = "_labelCopy";
      this._labelCopy.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelCopy.RightToLeft")));
      this._labelCopy.Size = ((System.Drawing.Size)(resources.GetObject("_labelCopy.Size")));
      this._labelCopy.TabIndex = ((int)(resources.GetObject("_labelCopy.TabIndex")));
      this._labelCopy.Text = resources.GetString("_labelCopy.Text");
      this._labelCopy.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelCopy.TextAlign")));
      this._labelCopy.Visible = ((bool)(resources.GetObject("_labelCopy.Visible")));
      // 
      // _groupFrom
      // 
      this._groupFrom.AccessibleDescription = ((string)(resources.GetObject("_groupFrom.AccessibleDescription")));
      this._groupFrom.AccessibleName = ((string)(resources.GetObject("_groupFrom.AccessibleName")));
      this._groupFrom.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupFrom.Anchor")));
      this._groupFrom.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupFrom.BackgroundImage")));
      this._groupFrom.Controls.Add(this._lblPath);
      this._groupFrom.Controls.Add(this._labelPath);
      this._groupFrom.Controls.Add(this._labelProject);
      this._groupFrom.Controls.Add(this._textProject);
      this._groupFrom.Controls.Add(this._labelAutor);
      this._groupFrom.Controls.Add(this._textAutor);
      this._groupFrom.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupFrom.Dock")));
      this._groupFrom.Enabled = ((bool)(resources.GetObject("_groupFrom.Enabled")));
      this._groupFrom.Font = ((System.Drawing.Font)(resources.GetObject("_groupFrom.Font")));
      this._groupFrom.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupFrom.ImeMode")));
      this._groupFrom.Location = ((System.Drawing.Point)(resources.GetObject("_groupFrom.Location")));
      this._groupFrom.Name = "_groupFrom";
      this._groupFrom.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupFrom.RightToLeft")));
      this._groupFrom.Size = ((System.Drawing.Size)(resources.GetObject("_groupFrom.Size")));
      this._groupFrom.TabIndex = ((int)(resources.GetObject("_groupFrom.TabIndex")));
      this._groupFrom.TabStop = false;
      this._groupFrom.Text = resources.GetString("_groupFrom.Text");
      this._groupFrom.Visible = ((bool)(resources.GetObject("_groupFrom.Visible")));
      // 
      // _lblPath
      // 
      this._lblPath.AccessibleDescription = ((string)(resources.GetObject("_lblPath.AccessibleDescription")));
      this._lblPath.AccessibleName = ((string)(resources.GetObject("_lblPath.AccessibleName")));
      this._lblPath.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lblPath.Anchor")));
      this._lblPath.AutoSize = ((bool)(resources.GetObject("_lblPath.AutoSize")));
      this._lblPath.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lblPath.Dock")));
      this._lblPath.Enabled = ((bool)(resources.GetObject("_lblPath.Enabled")));
      this._lblPath.Font = ((System.Drawing.Font)(resources.GetObject("_lblPath.Font")));
      this._lblPath.Image = ((System.Drawing.Image)(resources.GetObject("_lblPath.Image")));
      this._lblPath.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblPath.ImageAlign")));
      this._lblPath.ImageIndex = ((int)(resources.GetObject("_lblPath.ImageIndex")));
      this._lblPath.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lblPath.ImeMode")));
      this._lblPath.Location = ((System.Drawing.Point)(resources.GetObject("_lblPath.Location")));
      this._lblPath.Name = "_lblPath";
      this._lblPath.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lblPath.RightToLeft")));
      this._lblPath.Size = ((System.Drawing.Size)(resources.GetObject("_lblPath.Size")));
      this._lblPath.TabIndex = ((int)(resources.GetObject("_lblPath.TabIndex")));
      this._lblPath.Text = resources.GetString("_lblPath.Text");
      this._lblPath.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblPath.TextAlign")));
      this._lblPath.Visible = ((bool)(resources.GetObject("_lblPath.Visible")));
      // 
      // _labelPath
      // 
      this._labelPath.AccessibleDescription = ((string)(resources.GetObject("_labelPath.AccessibleDescription")));
      this._labelPath.AccessibleName = ((string)(resources.GetObject("_labelPath.AccessibleName")));
      this._labelPath.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelPath.Anchor")));
      this._labelPath.AutoSize = ((bool)(resources.GetObject("_labelPath.AutoSize")));
      this._labelPath.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelPath.Dock")));
      this._labelPath.Enabled = ((bool)(resources.GetObject("_labelPath.Enabled")));
      this._labelPath.Font = ((System.Drawing.Font)(resources.GetObject("_labelPath.Font")));
      this._labelPath.Image = ((System.Drawing.Image)(resources.GetObject("_labelPath.Image")));
      this._labelPath.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPath.ImageAlign")));
      this._labelPath.ImageIndex = ((int)(resources.GetObject("_labelPath.ImageIndex")));
      this._labelPath.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelPath.ImeMode")));
      this._labelPath.Location = ((System.Drawing.Point)(resources.GetObject("_labelPath.Location")));
      this._labelPath.Name = "_labelPath";
      this._labelPath.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelPath.RightToLeft")));
      this._labelPath.Size = ((System.Drawing.Size)(resources.GetObject("_labelPath.Size")));
      this._labelPath.TabIndex = ((int)(resources.GetObject("_labelPath.TabIndex")));
      this._labelPath.Text = resources.GetString("_labelPath.Text");
      this._labelPath.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPath.TextAlign")));
      this._labelPath.Visible = ((bool)(resources.GetObject("_labelPath.Visible")));
      // 
      // _labelProject
      // 
      this._labelProject.AccessibleDescription = ((string)(resources.GetObject("_labelProject.AccessibleDescription")));
      this._labelProject.AccessibleName = ((string)(resources.GetObject("_labelProject.AccessibleName")));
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
      // _textProject
      // 
      this._textProject.AccessibleDescription = ((string)(resources.GetObject("_textProject.AccessibleDescription")));
      this._textProject.AccessibleName = ((string)(resources.GetObject("_textProject.AccessibleName")));
      this._textProject.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textProject.Anchor")));
      this._textProject.AutoSize = ((bool)(resources.GetObject("_textProject.AutoSize")));
      this._textProject.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textProject.BackgroundImage")));
      this._textProject.BorderStyle = System.Windows.Forms.BorderStyle.None;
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
      // _labelAutor
      // 
      this._labelAutor.AccessibleDescription = ((string)(resources.GetObject("_labelAutor.AccessibleDescription")));
      this._labelAutor.AccessibleName = ((string)(resources.GetObject("_labelAutor.AccessibleName")));
      this._labelAutor.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelAutor.Anchor")));
      this._labelAutor.AutoSize = ((bool)(resources.GetObject("_labelAutor.AutoSize")));
      this._labelAutor.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelAutor.Dock")));
      this._labelAutor.Enabled = ((bool)(resources.GetObject("_labelAutor.Enabled")));
      this._labelAutor.Font = ((System.Drawing.Font)(resources.GetObject("_labelAutor.Font")));
      this._labelAutor.Image = ((System.Drawing.Image)(resources.GetObject("_labelAutor.Image")));
      this._labelAutor.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelAutor.ImageAlign")));
      this._labelAutor.ImageIndex = ((int)(resources.GetObject("_labelAutor.ImageIndex")));
      this._labelAutor.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelAutor.ImeMode")));
      this._labelAutor.Location = ((System.Drawing.Point)(resources.GetObject("_labelAutor.Location")));
      this._labelAutor.Name = "_labelAutor";
      this._labelAutor.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelAutor.RightToLeft")));
      this._labelAutor.Size = ((System.Drawing.Size)(resources.GetObject("_labelAutor.Size")));
      this._labelAutor.TabIndex = ((int)(resources.GetObject("_labelAutor.TabIndex")));
      this._labelAutor.Text = resources.GetString("_labelAutor.Text");
      this._labelAutor.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelAutor.TextAlign")));
      this._labelAutor.Visible = ((bool)(resources.GetObject("_labelAutor.Visible")));
      // 
      // _textAutor
      // 
      this._textAutor.AccessibleDescription = ((string)(resources.GetObject("_textAutor.AccessibleDescription")));
      this._textAutor.AccessibleName = ((string)(resources.GetObject("_textAutor.AccessibleName")));
      this._textAutor.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textAutor.Anchor")));
      this._textAutor.AutoSize = ((bool)(resources.GetObject("_textAutor.AutoSize")));
      this._textAutor.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textAutor.BackgroundImage")));
      this._textAutor.BorderStyle = System.Windows.Forms.BorderStyle.None;
      this._textAutor.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textAutor.Dock")));
      this._textAutor.Enabled = ((bool)(resources.GetObject("_textAutor.Enabled")));
      this._textAutor.Font = ((System.Drawing.Font)(resources.GetObject("_textAutor.Font")));
      this._textAutor.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textAutor.ImeMode")));
      this._textAutor.Location = ((System.Drawing.Point)(resources.GetObject("_textAutor.Location")));
      this._textAutor.MaxLength = ((int)(resources.GetObject("_textAutor.MaxLength")));
      this._textAutor.Multiline = ((bool)(resources.GetObject("_textAutor.Multiline")));
      this._textAutor.Name = "_textAutor";
      this._textAutor.PasswordChar = ((char)(resources.GetObject("_textAutor.PasswordChar")));
      this._textAutor.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textAutor.RightToLeft")));
      this._textAutor.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textAutor.ScrollBars")));
      this._textAutor.Size = ((System.Drawing.Size)(resources.GetObject("_textAutor.Size")));
      this._textAutor.TabIndex = ((int)(resources.GetObject("_textAutor.TabIndex")));
      this._textAutor.Text = resources.GetString("_textAutor.Text");
      this._textAutor.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textAutor.TextAlign")));
      this._textAutor.Visible = ((bool)(resources.GetObject("_textAutor.Visible")));
      this._textAutor.WordWrap = ((bool)(resources.GetObject("_textAutor.WordWrap")));
      // 
      // _groupTo
      // 
      this._groupTo.AccessibleDescription = ((string)(resources.GetObject("_groupTo.AccessibleDescription")));
      this._groupTo.AccessibleName = ((string)(resources.GetObject("_groupTo.AccessibleName")));
      this._groupTo.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_groupTo.Anchor")));
      this._groupTo.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_groupTo.BackgroundImage")));
      this._groupTo.Controls.Add(this._projectTo);
      this._groupTo.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_groupTo.Dock")));
      this._groupTo.Enabled = ((bool)(resources.GetObject("_groupTo.Enabled")));
      this._groupTo.Font = ((System.Drawing.Font)(resources.GetObject("_groupTo.Font")));
      this._groupTo.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_groupTo.ImeMode")));
      this._groupTo.Location = ((System.Drawing.Point)(resources.GetObject("_groupTo.Location")));
      this._groupTo.Name = "_groupTo";
      this._groupTo.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_groupTo.RightToLeft")));
      this._groupTo.Size = ((System.Drawing.Size)(resources.GetObject("_groupTo.Size")));
      this._groupTo.TabIndex = ((int)(resources.GetObject("_groupTo.TabIndex")));
      this._groupTo.TabStop = false;
      this._groupTo.Text = resources.GetString("_groupTo.Text");
      this._groupTo.Visible = ((bool)(resources.GetObject("_groupTo.Visible")));
      // 
      // _projectTo
      // 
      this._projectTo.AccessibleDescription = ((string)(resources.GetObject("_projectTo.AccessibleDescription")));
      this._projectTo.AccessibleName = ((string)(resources.GetObject("_projectTo.AccessibleName")));
      this._projectTo.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_projectTo.Anchor")));
      this._projectTo.Autor = "Autor";
      this._projectTo.AutoScroll = ((bool)(resources.GetObject("_projectTo.AutoScroll")));
      this._projectTo.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_projectTo.AutoScrollMargin")));
      this._projectTo.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_projectTo.AutoScrollMinSize")));
      this._projectTo.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_projectTo.BackgroundImage")));
      this._projectTo.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_projectTo.Dock")));
      this._projectTo.Enabled = ((bool)(resources.GetObject("_projectTo.Enabled")));
      this._projectTo.Font = ((System.Drawing.Font)(resources.GetObject("_projectTo.Font")));
      this._projectTo.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_projectTo.ImeMode")));
      this._projectTo.Location = ((System.Drawing.Point)(resources.GetObject("_projectTo.Location")));
      this._projectTo.Name = "_projectTo";
      this._projectTo.Path = "\\";
      this._projectTo.ProjectName = "Projekt";
      this._projectTo.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_projectTo.RightToLeft")));
      this._projectTo.Size = ((System.Drawing.Size)(resources.GetObject("_projectTo.Size")));
      this._projectTo.TabIndex = ((int)(resources.GetObject("_projectTo.TabIndex")));
      this._projectTo.Visible = ((bool)(resources.GetObject("_projectTo.Visible")));
      // 
      // ProjectCopy
      // 
      this.AccessibleDescription = ((string)(resources.GetObject("$this.AccessibleDescription")));
      this.AccessibleName = ((string)(resources.GetObject("$this.AccessibleName")));
      this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
      this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
      this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
      this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
      this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
      this.CancelButton = this._buttonCancel;
      this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
      this.Controls.Add(this._groupTo);
      this.Controls.Add(this._groupFrom);
      this.Controls.Add(this._labelCopy);
      this.Controls.Add(this._labelMove);
      this.Controls.Add(this._buttonCancel);
      this.Controls.Add(this._buttonOk);
      this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
      this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
      this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
      this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
      this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
      this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
      this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
      this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
      this.Name = "ProjectCopy";
      this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
      this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
      this.Text = resources.GetString("$this.Text");
      this._groupFrom.ResumeLayout(false);
      this._groupTo.ResumeLayout(false);
      this.ResumeLayout(false);
    }
    #endregion

    private void _textProject_TextChanged(object sender, System.EventArgs e)
    {
    
    }

    private void _textAutor_TextChanged(object sender, System.EventArgs e)
    {
    
    }

    private void _buttonOk_Click(object sender, System.EventArgs e)
    {
      // Setting DialogResult lets ShowDialog return OK; Close then ends the modal loop.
      this.DialogResult = DialogResult.OK;
      this.Close();
    }

    //****************************************************************
    public AlvaNo.Common.Controls.ProjectControl ProjectTo
    {
      // Exposes the whole control so callers can reach members such as its path picker that have
      // no wrapper here.
      get { return _projectTo; }
    }

    //****************************************************************
    public string PathFrom
    {
      // The source path is shown in a label, so only the caller can change it.
      get { return _lblPath.Text; }
      set { _lblPath.Text = value; }
    }

    //****************************************************************
    public string NameFrom
    {
      get { return _textProject.Text; }
      set { _textProject.Text = value; }
    }

    //****************************************************************
    public string AutorFrom
    {
      get { return _textAutor.Text; }
      set { _textAutor.Text = value; }
    }

    //****************************************************************
    public string PathTo
    {
      get { return _projectTo.Path; }
      set { _projectTo.Path = value; }
    }

    //****************************************************************
    public string NameTo
    {
      get { return _projectTo.ProjectName; }
      set { _projectTo.ProjectName = value; }
    }

    //****************************************************************
    public string AutorTo
    {
      get { return _projectTo.Autor; }
      set { _projectTo.Autor = value; }
    }
  }
}
