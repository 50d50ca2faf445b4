/*
 * Shows a read-only properties dialog for a Zennelia.DB.Project. The constructor first builds all
 * controls from the form's resources via InitializeComponent. It then overwrites their texts with
 * the project's position count, name, creation and change times, author, data path, file name,
 * file size, version and ident. Project values and file values sit in two separate RoundGroupBox
 * panels. Nothing is written back to the project; the OK and Cancel buttons only set the
 * DialogResult the caller reads.
 */
#region Using-Directives
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Zennelia.Controls;
using System.IO;
using Zennelia;

using Zennelia.DB;
#endregion

namespace AlvaNo.Common.Dialog.Property
{
	/// <summary>
	/// Dialog mit den Eigenschaften eines Projekts.
	/// </summary>
	public class Project: System.Windows.Forms.Form
	{
		// Zuordnungen der einzelnen Variablen auf die Controls
		private System.Windows.Forms.Label _lblAutor;
		private System.Windows.Forms.Label _lblCreated;
		private System.Windows.Forms.Label _lblChanged;
		private System.Windows.Forms.TextBox _txtProject;
		private System.Windows.Forms.CheckBox _chkRead;
		private System.Windows.Forms.CheckBox _chkWrite;
		private System.Windows.Forms.Button _buttonCancel;
		private System.Windows.Forms.Button _buttonOK;
		private System.Windows.Forms.TextBox _txtOwner;
		private System.Windows.Forms.Label _txtCountPos;
		private System.Windows.Forms.Label _txtAutor;
		private System.Windows.Forms.Label _lblOwner;
		private System.Windows.Forms.Label _lblCountPos;
		private System.Windows.Forms.Label _lblVersion;
		private System.Windows.Forms.Label _txtVersion;
		private System.Windows.Forms.TextBox _txtCreated;
		private System.Windows.Forms.TextBox _txtChanged;
		private System.Windows.Forms.Label _txtID;
		private System.Windows.Forms.TextBox _txtSize;
		private System.Windows.Forms.TextBox _txtPath;
		private System.Windows.Forms.TextBox _txtFile;

		private Zennelia.Controls.RoundGroupBox _grpBoxProject;

		private System.Windows.Forms.Label _lblID;

		private Zennelia.Controls.RoundGroupBox _grpBoxFile;
		private System.Windows.Forms.Label _lblFile;

		private System.Windows.Forms.Label _lblPath;
		private System.Windows.Forms.Label _lblSize;
		private System.Windows.Forms.PictureBox _pictFLIcon;

		private System.ComponentModel.Container components = null;

		/// <summary>
		/// Konstruktormethode für die Klasse Project
		/// </summary>
		public Project(Zennelia.DB.Project project)
		{
			// Must run first, because the controls are created here and the resource texts it
			// assigns are replaced by the project values below.
			InitializeComponent();

			_txtCountPos.Text = project.CountPositions.ToString();
			_txtProject.Text = project.Name;

			System.DateTime time_created = project.CreateTime;
			System.DateTime time_changed = project.ChangeTime;

			// Long date, a comma, then short time, both in the current culture's format.
			_txtCreated.Text = time_created.ToLongDateString() + "," + time_created.ToShortTimeString();
			_txtChanged.Text = time_changed.ToLongDateString() + "," + time_changed.ToShortTimeString();
			_txtAutor.Text = project.Author;

			{
				_txtPath.Text = project.DataPath;
				string s = project.PathAndFile;
				if (File.Exists(s) == true)
				{
					FileInfo f = new System.IO.FileInfo(s);
					_txtSize.Text = f.Length.ToString();
				}
				else
				{
					_txtSize.Text = "";
				}

				// Cuts the first DataPath.Length characters off the full path, e.g. DataPath
				// "C:\Data\" and "C:\Data\a.prj" give "a.prj"; it removes by length without
				// comparing the prefix.
				_txtFile.Text = s.Remove(0, project.DataPath.Length);
			}

			_txtVersion.Text = project.Version.ToString();
			_txtID.Text = project.Ident;

			// Dateigröße
			FileInfo oFileInfo;
			// Overwrites the size set above with a " bytes" suffix; if the file is missing, Length
			// throws, the error goes to the console, and the earlier empty text stays.
			try 
			{
				oFileInfo = new FileInfo(project.PathAndFile);
				_txtSize.Text = oFileInfo.Length.ToString() + " bytes";
			}
			catch (System.Exception e) 
			{
				System.Console.WriteLine("The process failed: {0}", e.ToString());
			}
		}

		/// <summary>
		/// Verwendete Ressourcen bereinigen.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// The container's components are released only when disposing is true; base.Dispose
			// runs in both cases.
			if( disposing )
			{
				if( components != null )
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Vom Windows Form-Designer generierter Code

		/// <summary>
		/// Initialisiert die Form.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Project));
			this._lblVersion = new System.Windows.Forms.Label();
			this._txtVersion = new System.Windows.Forms.Label();
			this._txtPath = new System.Windows.Forms.TextBox();
			this._lblAutor = new System.Windows.Forms.Label();
			this._txtOwner = new System.Windows.Forms.TextBox();
			this._pictFLIcon = new System.Windows.Forms.PictureBox();
			this._txtProject = new System.Windows.Forms.TextBox();
			this._lblCreated = new System.Windows.Forms.Label();
			this._txtCreated = new System.Windows.Forms.TextBox();
			this._lblChanged = new System.Windows.Forms.Label();
			this._txtChanged = new System.Windows.Forms.TextBox();
			this._grpBoxProject = new Zennelia.Controls.RoundGroupBox();
			_txtID = new System.Windows.Forms.Label();
			_lblID = new System.Windows.Forms.Label();
			_txtAutor = new System.Windows.Forms.Label();
			_txtCountPos = new System.Windows.Forms.Label();
			_lblCountPos = new System.Windows.Forms.Label();
			this._grpBoxFile = new Zennelia.Controls.RoundGroupBox();
			this._lblFile = new System.Windows.Forms.Label();
			this._lblPath = new System.Windows.Forms.Label();
			this._txtFile = new System.Windows.Forms.TextBox();
			this._txtSize = new System.Windows.Forms.TextBox();
			this._lblSize = new System.Windows.Forms.Label();
			this._lblOwner = new System.Windows.Forms.Label();
			this._chkWrite = new System.Windows.Forms.CheckBox();
			this._chkRead = new System.Windows.Forms.CheckBox();
			this._buttonCancel = new System.Windows.Forms.Button();
			this._buttonOK = new System.Windows.Forms.Button();
			this._grpBoxProject.SuspendLayout();
			this._grpBoxFile.SuspendLayout();
			this.SuspendLayout();
			// 
			// _lblVersion
			// 
			this._lblVersion.AccessibleDescription = resources.GetString("_lblVersion.AccessibleDescription");
			this._lblVersion.AccessibleName = resources.GetString("_lblVersion.AccessibleName");
			this._lblVersion.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lblVersion.Anchor")));
			this._lblVersion.AutoSize = ((bool)(resources.GetObject("_lblVersion.AutoSize")));
			this._lblVersion.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lblVersion.Dock")));
			this._lblVersion.Enabled = ((bool)(resources.GetObject("_lblVersion.Enabled")));
			this._lblVersion.Font = ((System.Drawing.Font)(resources.GetObject("_lblVersion.Font")));
			this._lblVersion.Image = ((System.Drawing.Image)(resources.GetObject("_lblVersion.Image")));
			this._lblVersion.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblVersion.ImageAlign")));
			this._lblVersion.ImageIndex = ((int)(resources.GetObject("_lblVersion.ImageIndex")));
			this._lblVersion.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lblVersion.ImeMode")));
			this._lblVersion.Location = ((System.Drawing.Point)(resources.GetObject("_lblVersion.Location")));
			this._lblVersion.Name = "_lblVersion";
			this._lblVersion.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lblVersion.RightToLeft")));
			this._lblVersion.Size = ((System.Drawing.Size)(resources.GetObject("_lblVersion.Size")));
			this._lblVersion.TabIndex = ((int)(resources.GetObject("_lblVersion.TabIndex")));
			this._lblVersion.Text = resources.GetString("_lblVersion.Text");
			this._lblVersion.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblVersion.TextAlign")));
			this._lblVersion.Visible = ((bool)(resources.GetObject("_lblVersion.Visible")));
			// 
			// _txtVersion
			// 
			this._txtVersion.AccessibleDescription = resources.GetString("_txtVersion.AccessibleDescription");
			this._txtVersion.AccessibleName = resources.GetString("_txtVersion.AccessibleName");
			this._txtVersion.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtVersion.Anchor")));
			this._txtVersion.AutoSize = ((bool)(resources.GetObject("_txtVersion.AutoSize")));
			this._txtVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._txtVersion.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtVersion.Dock")));
			this._txtVersion.Enabled = ((bool)(resources.GetObject("_txtVersion.Enabled")));
			this._txtVersion.Font = ((System.Drawing.Font)(resources.GetObject("_txtVersion.Font")));
			this._txtVersion.Image = ((System.Drawing.Image)(resources.GetObject("_txtVersion.Image")));
			this._txtVersion.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_txtVersion.ImageAlign")));
			this._txtVersion.ImageIndex = ((int)(resources.GetObject("_txtVersion.ImageIndex")));
			this._txtVersion.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtVersion.ImeMode")));
			this._txtVersion.Location = ((System.Drawing.Point)(resources.GetObject("_txtVersion.Location")));
			this._txtVersion.Name = "_txtVersion";
			this._txtVersion.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtVersion.RightToLeft")));
			this._txtVersion.Size = ((System.Drawing.Size)(resources.GetObject("_txtVersion.Size")));
			this._txtVersion.TabIndex = ((int)(resources.GetObject("_txtVersion.TabIndex")));
			this._txtVersion.Text = resources.GetString("_txtVersion.Text");
			this._txtVersion.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_txtVersion.TextAlign")));
			this._txtVersion.Visible = ((bool)(resources.GetObject("_txtVersion.Visible")));
			// 
			// _txtPath
			// 
			this._txtPath.AccessibleDescription = resources.GetString("_txtPath.AccessibleDescription");
			this._txtPath.AccessibleName = resources.GetString("_txtPath.AccessibleName");
			this._txtPath.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtPath.Anchor")));
			this._txtPath.AutoSize = ((bool)(resources.GetObject("_txtPath.AutoSize")));
			this._txtPath.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_txtPath.BackgroundImage")));
			this._txtPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this._txtPath.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtPath.Dock")));
			this._txtPath.Enabled = ((bool)(resources.GetObject("_txtPath.Enabled")));
			this._txtPath.Font = ((System.Drawing.Font)(resources.GetObject("_txtPath.Font")));
			this._txtPath.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtPath.ImeMode")));
			this._txtPath.Location = ((System.Drawing.Point)(resources.GetObject("_txtPath.Location")));
			this._txtPath.MaxLength = ((int)(resources.GetObject("_txtPath.MaxLength")));
			this._txtPath.Multiline = ((bool)(resources.GetObject("_txtPath.Multiline")));
			this._txtPath.Name = "_txtPath";
			this._txtPath.PasswordChar = ((char)(resources.GetObject("_txtPath.PasswordChar")));
			this._txtPath.ReadOnly = true;
			this._txtPath.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtPath.RightToLeft")));
			this._txtPath.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_txtPath.ScrollBars")));
			this._txtPath.Size = ((System.Drawing.Size)(resources.GetObject("_txtPath.Size")));
			this._txtPath.TabIndex = ((int)(resources.GetObject("_txtPath.TabIndex")));
			this._txtPath.Text = resources.GetString("_txtPath.Text");
			this._txtPath.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_txtPath.TextAlign")));
			this._txtPath.Visible = ((bool)(resources.GetObject("_txtPath.Visible")));
			this._txtPath.WordWrap = ((bool)(resources.GetObject("_txtPath.WordWrap")));
			// 
			// _lblAutor
			// 
			this._lblAutor.AccessibleDescription = resources.GetString("_lblAutor.AccessibleDescription");
			this._lblAutor.AccessibleName = resources.GetString("_lblAutor.AccessibleName");
			this._lblAutor.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lblAutor.Anchor")));
			this._lblAutor.AutoSize = ((bool)(resources.GetObject("_lblAutor.AutoSize")));
			this._lblAutor.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lblAutor.Dock")));
			this._lblAutor.Enabled = ((bool)(resources.GetObject("_lblAutor.Enabled")));
			this._lblAutor.Font = ((System.Drawing.Font)(resources.GetObject("_lblAutor.Font")));
			this._lblAutor.Image = ((System.Drawing.Image)(resources.GetObject("_lblAutor.Image")));
			this._lblAutor.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblAutor.ImageAlign")));
			this._lblAutor.ImageIndex = ((int)(resources.GetObject("_lblAutor.ImageIndex")));
			this._lblAutor.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lblAutor.ImeMode")));
			this._lblAutor.Location = ((System.Drawing.Point)(resources.GetObject("_lblAutor.Location")));
			this._lblAutor.Name = "_lblAutor";
			this._lblAutor.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lblAutor.RightToLeft")));
			this._lblAutor.Size = ((System.Drawing.Size)(resources.GetObject("_lblAutor.Size")));
			this._lblAutor.TabIndex = ((int)(resources.GetObject("_lblAutor.TabIndex")));
			this._lblAutor.Text = resources.GetString("_lblAutor.Text");
			this._lblAutor.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblAutor.TextAlign")));
			this._lblAutor.Visible = ((bool)(resources.GetObject("_lblAutor.Visible")));
			// 
			// _txtOwner
			// 
			this._txtOwner.AccessibleDescription = resources.GetString("_txtOwner.AccessibleDescription");
			this._txtOwner.AccessibleName = resources.GetString("_txtOwner.AccessibleName");
			this._txtOwner.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtOwner.Anchor")));
			this._txtOwner.AutoSize = ((bool)(resources.GetObject("_txtOwner.AutoSize")));
			this._txtOwner.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_txtOwner.BackgroundImage")));
			this._txtOwner.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this._txtOwner.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtOwner.Dock")));
			this._txtOwner.Enabled = ((bool)(resources.GetObject("_txtOwner.Enabled")));
			this._txtOwner.Font = ((System.Drawing.Font)(resources.GetObject("_txtOwner.Font")));
			this._txtOwner.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtOwner.ImeMode")));
			this._txtOwner.Location = ((System.Drawing.Point)(resources.GetObject("_txtOwner.Location")));
			this._txtOwner.MaxLength = ((int)(resources.GetObject("_txtOwner.MaxLength")));
			this._txtOwner.Multiline = ((bool)(resources.GetObject("_txtOwner.Multiline")));
			this._txtOwner.Name = "_txtOwner";
			this._txtOwner.PasswordChar = ((char)(resources.GetObject("_txtOwner.PasswordChar")));
			this._txtOwner.ReadOnly = true;
			this._txtOwner.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtOwner.RightToLeft")));
			this._txtOwner.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_txtOwner.ScrollBars")));
			this._txtOwner.Size = ((System.Drawing.Size)(resources.GetObject("_txtOwner.Size")));
			this._txtOwner.TabIndex = ((int)(resources.GetObject("_txtOwner.TabIndex")));
			this._txtOwner.Text = resources.GetString("_txtOwner.Text");
			this._txtOwner.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_txtOwner.TextAlign")));
			this._txtOwner.Visible = ((bool)(resources.GetObject("_txtOwner.Visible")));
			this._txtOwner.WordWrap = ((bool)(resources.GetObject("_txtOwner.WordWrap")));
			// 
			// _pictFLIcon
			// 
			this._pictFLIcon.AccessibleDescription = resources.GetString("_pictFLIcon.AccessibleDescription");
			this._pictFLIcon.AccessibleName = resources.GetString("_pictFLIcon.AccessibleName");
			this._pictFLIcon.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_pictFLIcon.Anchor")));
			this._pictFLIcon.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_pictFLIcon.BackgroundImage")));
			this._pictFLIcon.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_pictFLIcon.Dock")));
			this._pictFLIcon.Enabled = ((bool)(resources.GetObject("_pictFLIcon.Enabled")));
			this._pictFLIcon.Font = ((System.Drawing.Font)(resources.GetObject("_pictFLIcon.Font")));
			this._pictFLIcon.Image = ((System.Drawing.Image)(resources.GetObject("_pictFLIcon.Image")));
			this._pictFLIcon.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_pictFLIcon.ImeMode")));
			this._pictFLIcon.Location = ((System.Drawing.Point)(resources.GetObject("_pictFLIcon.Location")));
			this._pictFLIcon.Name = "_pictFLIcon";
			this._pictFLIcon.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_pictFLIcon.RightToLeft")));
			this._pictFLIcon.Size = ((System.Drawing.Size)(resources.GetObject("_pictFLIcon.Size")));
			this._pictFLIcon.SizeMode = ((System.Windows.Forms.PictureBoxSizeMode)(resources.GetObject("_pictFLIcon.SizeMode")));
			this._pictFLIcon.TabIndex = ((int)(resources.GetObject("_pictFLIcon.TabIndex")));
			this._pictFLIcon.TabStop = false;
			this._pictFLIcon.Text = resources.GetString("_pictFLIcon.Text");
			this._pictFLIcon.Visible = ((bool)(resources.GetObject("_pictFLIcon.Visible")));
			// 
			// _txtProject
			// 
			this._txtProject.AcceptsReturn = true;
			this._txtProject.AccessibleDescription = resources.GetString("_txtProject.AccessibleDescription");
			this._txtProject.AccessibleName = resources.GetString("_txtProject.AccessibleName");
			this._txtProject.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtProject.Anchor")));
			this._txtProject.AutoSize = ((bool)(resources.GetObject("_txtProject.AutoSize")));
			this._txtProject.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_txtProject.BackgroundImage")));
			this._txtProject.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this._txtProject.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtProject.Dock")));
			this._txtProject.Enabled = ((bool)(resources.GetObject("_txtProject.Enabled")));
			this._txtProject.Font = ((System.Drawing.Font)(resources.GetObject("_txtProject.Font")));
			this._txtProject.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtProject.ImeMode")));
			this._txtProject.Location = ((System.Drawing.Point)(resources.GetObject("_txtProject.Location")));
			this._txtProject.MaxLength = ((int)(resources.GetObject("_txtProject.MaxLength")));
			this._txtProject.Multiline = ((bool)(resources.GetObject("_txtProject.Multiline")));
			this._txtProject.Name = "_txtProject";
			this._txtProject.PasswordChar = ((char)(resources.GetObject("_txtProject.PasswordChar")));
			this._txtProject.ReadOnly = true;
			this._txtProject.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtProject.RightToLeft")));
			this._txtProject.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_txtProject.ScrollBars")));
			this._txtProject.Size = ((System.Drawing.Size)(resources.GetObject("_txtProject.Size")));
			this._txtProject.TabIndex = ((int)(resources.GetObject("_txtProject.TabIndex")));
			this._txtProject.Text = resources.GetString("_txtProject.Text");
			this._txtProject.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_txtProject.TextAlign")));
			this._txtProject.Visible = ((bool)(resources.GetObject("_txtProject.Visible")));
			this._txtProject.WordWrap = ((bool)(resources.GetObject("_txtProject.WordWrap")));
			// 
			// _lblCreated
			// 
			this._lblCreated.AccessibleDescription = resources.GetString("_lblCreated.AccessibleDescription");
			this._lblCreated.AccessibleName = resources.GetString("_lblCreated.AccessibleName");
			this._lblCreated.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lblCreated.Anchor")));
			this._lblCreated.AutoSize = ((bool)(resources.GetObject("_lblCreated.AutoSize")));
			this._lblCreated.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lblCreated.Dock")));
			this._lblCreated.Enabled = ((bool)(resources.GetObject("_lblCreated.Enabled")));
			this._lblCreated.Font = ((System.Drawing.Font)(resources.GetObject("_lblCreated.Font")));
			this._lblCreated.Image = ((System.Drawing.Image)(resources.GetObject("_lblCreated.Image")));
			this._lblCreated.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblCreated.ImageAlign")));
			this._lblCreated.ImageIndex = ((int)(resources.GetObject("_lblCreated.ImageIndex")));
			this._lblCreated.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lblCreated.ImeMode")));
			this._lblCreated.Location = ((System.Drawing.Point)(resources.GetObject("_lblCreated.Location")));
			this._lblCreated.Name = "_lblCreated";
			this._lblCreated.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lblCreated.RightToLeft")));
			this._lblCreated.Size = ((System.Drawing.Size)(resources.GetObject("_lblCreated.Size")));
			this._lblCreated.TabIndex = ((int)(resources.GetObject("_lblCreated.TabIndex")));
			this._lblCreated.Text = resources.GetString("_lblCreated.Text");
			this._lblCreated.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblCreated.TextAlign")));
			this._lblCreated.Visible = ((bool)(resources.GetObject("_lblCreated.Visible")));
			// 
			// _txtCreated
			// 
			this._txtCreated.AccessibleDescription = resources.GetString("_txtCreated.AccessibleDescription");
			this._txtCreated.AccessibleName = resources.GetString("_txtCreated.AccessibleName");
			this._txtCreated.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtCreated.Anchor")));
			this._txtCreated.AutoSize = ((bool)(resources.GetObject("_txtCreated.AutoSize")));
			this._txtCreated.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_txtCreated.BackgroundImage")));
			this._txtCreated.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this._txtCreated.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtCreated.Dock")));
			this._txtCreated.Enabled = ((bool)(resources.GetObject("_txtCreated.Enabled")));
			this._txtCreated.Font = ((System.Drawing.Font)(resources.GetObject("_txtCreated.Font")));
			this._txtCreated.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtCreated.ImeMode")));
			this._txtCreated.Location = ((System.Drawing.Point)(resources.GetObject("_txtCreated.Location")));
			this._txtCreated.MaxLength = ((int)(resources.GetObject("_txtCreated.MaxLength")));
			this._txtCreated.Multiline = ((bool)(resources.GetObject("_txtCreated.Multiline")));
			this._txtCreated.Name = "_txtCreated";
			this._txtCreated.PasswordChar = ((char)(resources.GetObject("_txtCreated.PasswordChar")));
			this._txtCreated.ReadOnly = true;
			this._txtCreated.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtCreated.RightToLeft")));
			this._txtCreated.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_txtCreated.ScrollBars")));
			this._txtCreated.Size = ((System.Drawing.Size)(resources.GetObject("_txtCreated.Size")));
			this._txtCreated.TabIndex = ((int)(resources.GetObject("_txtCreated.TabIndex")));
			this._txtCreated.Text = resources.GetString("_txtCreated.Text");
			this._txtCreated.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_txtCreated.TextAlign")));
			this._txtCreated.Visible = ((bool)(resources.GetObject("_txtCreated.Visible")));
			this._txtCreated.WordWrap = ((bool)(resources.GetObject("_txtCreated.WordWrap")));
			// 
			// _lblChanged
			// 
			this._lblChanged.AccessibleDescription = resources.GetString("_lblChanged.AccessibleDescription");
			this._lblChanged.AccessibleName = resources.GetString("_lblChanged.AccessibleName");
			this._lblChanged.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lblChanged.Anchor")));
			this._lblChanged.AutoSize = ((bool)(resources.GetObject("_lblChanged.AutoSize")));
			this._lblChanged.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lblChanged.Dock")));
			this._lblChanged.Enabled = ((bool)(resources.GetObject("_lblChanged.Enabled")));
			this._lblChanged.Font = ((System.Drawing.Font)(resources.GetObject("_lblChanged.Font")));
			this._lblChanged.Image = ((System.Drawing.Image)(resources.GetObject("_lblChanged.Image")));
			this._lblChanged.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblChanged.ImageAlign")));
			this._lblChanged.ImageIndex = ((int)(resources.GetObject("_lblChanged.ImageIndex")));
			this._lblChanged.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lblChanged.ImeMode")));
			this._lblChanged.Location = ((System.Drawing.Point)(resources.GetObject("_lblChanged.Location")));
			this._lblChanged.Name = "_lblChanged";
			this._lblChanged.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lblChanged.RightToLeft")));
			this._lblChanged.Size = ((System.Drawing.Size)(resources.GetObject("_lblChanged.Size")));
			this._lblChanged.TabIndex = ((int)(resources.GetObject("_lblChanged.TabIndex")));
			this._lblChanged.Text = resources.GetString("_lblChanged.Text");
			this._lblChanged.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblChanged.TextAlign")));
			this._lblChanged.Visible = ((bool)(resources.GetObject("_lblChanged.Visible")));
			// 
			// _txtChanged
			// 
			this._txtChanged.AccessibleDescription = resources.GetString("_txtChanged.AccessibleDescription");
			this._txtChanged.AccessibleName = resources.GetString("_txtChanged.AccessibleName");
			this._txtChanged.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtChanged.Anchor")));
			this._txtChanged.AutoSize = ((bool)(resources.GetObject("_txtChanged.AutoSize")));
			this._txtChanged.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_txtChanged.BackgroundImage")));
			this._txtChanged.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this._txtChanged.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtChanged.Dock")));
			this._txtChanged.Enabled = ((bool)(resources.GetObject("_txtChanged.Enabled")));
			this._txtChanged.Font = ((System.Drawing.Font)(resources.GetObject("_txtChanged.Font")));
			this._txtChanged.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtChanged.ImeMode")));
			this._txtChanged.Location = ((System.Drawing.Point)(resources.GetObject("_txtChanged.Location")));
			this._txtChanged.MaxLength = ((int)(resources.GetObject("_txtChanged.MaxLength")));
			this._txtChanged.Multiline = ((bool)(resources.GetObject("_txtChanged.Multiline")));
			this._txtChanged.Name = "_txtChanged";
			this._txtChanged.PasswordChar = ((char)(resources.GetObject("_txtChanged.PasswordChar")));
			this._txtChanged.ReadOnly = true;
			this._txtChanged.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtChanged.RightToLeft")));
			this._txtChanged.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_txtChanged.ScrollBars")));
			this._txtChanged.Size = ((System.Drawing.Size)(resources.GetObject("_txtChanged.Size")));
			this._txtChanged.TabIndex = ((int)(resources.GetObject("_txtChanged.TabIndex")));
			this._txtChanged.Text = resources.GetString("_txtChanged.Text");
			this._txtChanged.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_txtChanged.TextAlign")));
			this._txtChanged.Visible = ((bool)(resources.GetObject("_txtChanged.Visible")));
			this._txtChanged.WordWrap = ((bool)(resources.GetObject("_txtChanged.WordWrap")));
			// 
			// _grpBoxProject
			// 
			this._grpBoxProject.AccessibleDescription = resources.GetString("_grpBoxProject.AccessibleDescription");
			this._grpBoxProject.AccessibleName = resources.GetString("_grpBoxProject.AccessibleName");
			this._grpBoxProject.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxProject.Anchor")));
			this._grpBoxProject.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxProject.BackgroundImage")));
			this._grpBoxProject.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxProject.Controls.Add(this._txtID);
			this._grpBoxProject.Controls.Add(this._lblID);
			this._grpBoxProject.Controls.Add(this._txtAutor);
			this._grpBoxProject.Controls.Add(this._txtCountPos);
			this._grpBoxProject.Controls.Add(this._lblCountPos);
			this._grpBoxProject.Controls.Add(this._txtProject);
			this._grpBoxProject.Controls.Add(this._pictFLIcon);
			this._grpBoxProject.Controls.Add(this._txtVersion);
			this._grpBoxProject.Controls.Add(this._lblVersion);
			this._grpBoxProject.Controls.Add(this._lblAutor);
			this._grpBoxProject.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxProject.Dock")));
			this._grpBoxProject.Enabled = ((bool)(resources.GetObject("_grpBoxProject.Enabled")));
			this._grpBoxProject.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxProject.Font")));
			this._grpBoxProject.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxProject.ImeMode")));
			this._grpBoxProject.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxProject.Location")));
			this._grpBoxProject.Name = "_grpBoxProject";
			this._grpBoxProject.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxProject.RightToLeft")));
			this._grpBoxProject.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxProject.Size")));
			this._grpBoxProject.TabIndex = ((int)(resources.GetObject("_grpBoxProject.TabIndex")));
			this._grpBoxProject.TabStop = false;
			this._grpBoxProject.Text = resources.GetString("_grpBoxProject.Text");
			this._grpBoxProject.Visible = ((bool)(resources.GetObject("_grpBoxProject.Visible")));
			// 
			// _txtID
			// 
			this._txtID.AccessibleDescription = resources.GetString("_txtID.AccessibleDescription");
			this._txtID.AccessibleName = resources.GetString("_txtID.AccessibleName");
			this._txtID.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtID.Anchor")));
			this._txtID.AutoSize = ((bool)(resources.GetObject("_txtID.AutoSize")));
			this._txtID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._txtID.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtID.Dock")));
			this._txtID.Enabled = ((bool)(resources.GetObject("_txtID.Enabled")));
			this._txtID.Font = ((System.Drawing.Font)(resources.GetObject("_txtID.Font")));
			this._txtID.Image = ((System.Drawing.Image)(resources.GetObject("_txtID.Image")));
			this._txtID.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_txtID.ImageAlign")));
			this._txtID.ImageIndex = ((int)(resources.GetObject("_txtID.ImageIndex")));
			this._txtID.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtID.ImeMode")));
			this._txtID.Location = ((System.Drawing.Point)(resources.GetObject("_txtID.Location")));
			this._txtID.Name = "_txtID";
			this._txtID.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtID.RightToLeft")));
			this._txtID.Size = ((System.Drawing.Size)(resources.GetObject("_txtID.Size")));
			this._txtID.TabIndex = ((int)(resources.GetObject("_txtID.TabIndex")));
			this._txtID.Text = resources.GetString("_txtID.Text");
			this._txtID.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_txtID.TextAlign")));
			this._txtID.Visible = ((bool)(resources.GetObject("_txtID.Visible")));
			// 
			// _lblID
			// 
			this._lblID.AccessibleDescription = resources.GetString("_lblID.AccessibleDescription");
			this._lblID.AccessibleName = resources.GetString("_lblID.AccessibleName");
			this._lblID.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lblID.Anchor")));
			this._lblID.AutoSize = ((bool)(resources.GetObject("_lblID.AutoSize")));
			this._lblID.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lblID.Dock")));
			this._lblID.Enabled = ((bool)(resources.GetObject("_lblID.Enabled")));
			this._lblID.Font = ((System.Drawing.Font)(resources.GetObject("_lblID.Font")));
			this._lblID.Image = ((System.Drawing.Image)(resources.GetObject("_lblID.Image")));
			this._lblID.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblID.ImageAlign")));
			this._lblID.ImageIndex = ((int)(resources.GetObject("_lblID.ImageIndex")));
			this._lblID.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lblID.ImeMode")));
			this._lblID.Location = ((System.Drawing.Point)(resources.GetObject("_lblID.Location")));
			this._lblID.Name = "_lblID";
			this._lblID.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lblID.RightToLeft")));
			this._lblID.Size = ((System.Drawing.Size)(resources.GetObject("_lblID.Size")));
			this._lblID.TabIndex = ((int)(resources.GetObject("_lblID.TabIndex")));
			this._lblID.Text = resources.GetString("_lblID.Text");
			this._lblID.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblID.TextAlign")));
			this._lblID.Visible = ((bool)(resources.GetObject("_lblID.Visible")));
			// 
			// _txtAutor
			// 
			this._txtAutor.AccessibleDescription = resources.GetString("_txtAutor.AccessibleDescription");
			this._txtAutor.AccessibleName = resources.GetString("_txtAutor.AccessibleName");
			this._txtAutor.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtAutor.Anchor")));
			this._txtAutor.AutoSize = ((bool)(resources.GetObject("_txtAutor.AutoSize")));
			this._txtAutor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._txtAutor.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtAutor.Dock")));
			this._txtAutor.Enabled = ((bool)(resources.GetObject("_txtAutor.Enabled")));
			this._txtAutor.Font = ((System.Drawing.Font)(resources.GetObject("_txtAutor.Font")));
			this._txtAutor.Image = ((System.Drawing.Image)(resources.GetObject("_txtAutor.Image")));
			this._txtAutor.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_txtAutor.ImageAlign")));
			this._txtAutor.ImageIndex = ((int)(resources.GetObject("_txtAutor.ImageIndex")));
			this._txtAutor.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtAutor.ImeMode")));
			this._txtAutor.Location = ((System.Drawing.Point)(resources.GetObject("_txtAutor.Location")));
			this._txtAutor.Name = "_txtAutor";
			this._txtAutor.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtAutor.RightToLeft")));
			this._txtAutor.Size = ((System.Drawing.Size)(resources.GetObject("_txtAutor.Size")));
			this._txtAutor.TabIndex = ((int)(resources.GetObject("_txtAutor.TabIndex")));
			this._txtAutor.Text = resources.GetString("_txtAutor.Text");
			this._txtAutor.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_txtAutor.TextAlign")));
			this._txtAutor.Visible = ((bool)(resources.GetObject("_txtAutor.Visible")));
			// 
			// _txtCountPos
			// 
			this._txtCountPos.AccessibleDescription = resources.GetString("_txtCountPos.AccessibleDescription");
			this._txtCountPos.AccessibleName = resources.GetString("_txtCountPos.AccessibleName");
			this._txtCountPos.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtCountPos.Anchor")));
			this._txtCountPos.AutoSize = ((bool)(resources.GetObject("_txtCountPos.AutoSize")));
			this._txtCountPos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._txtCountPos.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtCountPos.Dock")));
			this._txtCountPos.Enabled = ((bool)(resources.GetObject("_txtCountPos.Enabled")));
			this._txtCountPos.Font = ((System.Drawing.Font)(resources.GetObject("_txtCountPos.Font")));
			this._txtCountPos.Image = ((System.Drawing.Image)(resources.GetObject("_txtCountPos.Image")));
			this._txtCountPos.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_txtCountPos.ImageAlign")));
			this._txtCountPos.ImageIndex = ((int)(resources.GetObject("_txtCountPos.ImageIndex")));
			this._txtCountPos.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtCountPos.ImeMode")));
			this._txtCountPos.Location = ((System.Drawing.Point)(resources.GetObject("_txtCountPos.Location")));
			this._txtCountPos.Name = "_txtCountPos";
			this._txtCountPos.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtCountPos.RightToLeft")));
			this._txtCountPos.Size = ((System.Drawing.Size)(resources.GetObject("_txtCountPos.Size")));
			this._txtCountPos.TabIndex = ((int)(resources.GetObject("_txtCountPos.TabIndex")));
			this._txtCountPos.Text = resources.GetString("_txtCountPos.Text");
			this._txtCountPos.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_txtCountPos.TextAlign")));
			this._txtCountPos.Visible = ((bool)(resources.GetObject("_txtCountPos.Visible")));
			// 
			// _lblCountPos
			// 
			this._lblCountPos.AccessibleDescription = resources.GetString("_lblCountPos.AccessibleDescription");
			this._lblCountPos.AccessibleName = resources.GetString("_lblCountPos.AccessibleName");
			this._lblCountPos.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lblCountPos.Anchor")));
			this._lblCountPos.AutoSize = ((bool)(resources.GetObject("_lblCountPos.AutoSize")));
			this._lblCountPos.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lblCountPos.Dock")));
			this._lblCountPos.Enabled = ((bool)(resources.GetObject("_lblCountPos.Enabled")));
			this._lblCountPos.Font = ((System.Drawing.Font)(resources.GetObject("_lblCountPos.Font")));
			this._lblCountPos.Image = ((System.Drawing.Image)(resources.GetObject("_lblCountPos.Image")));
			this._lblCountPos.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblCountPos.ImageAlign")));
			this._lblCountPos.ImageIndex = ((int)(resources.GetObject("_lblCountPos.ImageIndex")));
			this._lblCountPos.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lblCountPos.ImeMode")));
			this._lblCountPos.Location = ((System.Drawing.Point)(resources.GetObject("_lblCountPos.Location")));
			this._lblCountPos.Name = "_lblCountPos";
			this._lblCountPos.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lblCountPos.RightToLeft")));
			this._lblCountPos.Size = ((System.Drawing.Size)(resources.GetObject("_lblCountPos.Size")));
			this._lblCountPos.TabIndex = ((int)(resources.GetObject("_lblCountPos.TabIndex")));
			this._lblCountPos.Text = resources.GetString("_lblCountPos.Text");
			this._lblCountPos.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblCountPos.TextAlign")));
			this._lblCountPos.Visible = ((bool)(resources.GetObject("_lblCountPos.Visible")));
			// 
			// _grpBoxFile
			// 
			this._grpBoxFile.AccessibleDescription = resources.GetString("_grpBoxFile.AccessibleDescription");
			this._grpBoxFile.AccessibleName = resources.GetString("_grpBoxFile.AccessibleName");
			this._grpBoxFile.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_grpBoxFile.Anchor")));
			this._grpBoxFile.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_grpBoxFile.BackgroundImage")));
			this._grpBoxFile.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._grpBoxFile.Controls.Add(this._lblFile);
			this._grpBoxFile.Controls.Add(this._lblPath);
			this._grpBoxFile.Controls.Add(this._txtFile);
			this._grpBoxFile.Controls.Add(this._txtSize);
			this._grpBoxFile.Controls.Add(this._lblSize);
			this._grpBoxFile.Controls.Add(this._lblOwner);
			this._grpBoxFile.Controls.Add(this._chkWrite);
			this._grpBoxFile.Controls.Add(this._chkRead);
			this._grpBoxFile.Controls.Add(this._txtPath);
			this._grpBoxFile.Controls.Add(this._txtChanged);
			this._grpBoxFile.Controls.Add(this._lblChanged);
			this._grpBoxFile.Controls.Add(this._txtCreated);
			this._grpBoxFile.Controls.Add(this._lblCreated);
			this._grpBoxFile.Controls.Add(this._txtOwner);
			this._grpBoxFile.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_grpBoxFile.Dock")));
			this._grpBoxFile.Enabled = ((bool)(resources.GetObject("_grpBoxFile.Enabled")));
			this._grpBoxFile.Font = ((System.Drawing.Font)(resources.GetObject("_grpBoxFile.Font")));
			this._grpBoxFile.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_grpBoxFile.ImeMode")));
			this._grpBoxFile.Location = ((System.Drawing.Point)(resources.GetObject("_grpBoxFile.Location")));
			this._grpBoxFile.Name = "_grpBoxFile";
			this._grpBoxFile.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_grpBoxFile.RightToLeft")));
			this._grpBoxFile.Size = ((System.Drawing.Size)(resources.GetObject("_grpBoxFile.Size")));
			this._grpBoxFile.TabIndex = ((int)(resources.GetObject("_grpBoxFile.TabIndex")));
			this._grpBoxFile.TabStop = false;
			this._grpBoxFile.Text = resources.GetString("_grpBoxFile.Text");
			this._grpBoxFile.Visible = ((bool)(resources.GetObject("_grpBoxFile.Visible")));
			// 
			// _lblFile
			// 
			this._lblFile.AccessibleDescription = resources.GetString("_lblFile.AccessibleDescription");
			this._lblFile.AccessibleName = resources.GetString("_lblFile.AccessibleName");
			this._lblFile.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lblFile.Anchor")));
			this._lblFile.AutoSize = ((bool)(resources.GetObject("_lblFile.AutoSize")));
			this._lblFile.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lblFile.Dock")));
			this._lblFile.Enabled = ((bool)(resources.GetObject("_lblFile.Enabled")));
			this._lblFile.Font = ((System.Drawing.Font)(resources.GetObject("_lblFile.Font")));
			this._lblFile.Image = ((System.Drawing.Image)(resources.GetObject("_lblFile.Image")));
			this._lblFile.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblFile.ImageAlign")));
			this._lblFile.ImageIndex = ((int)(resources.GetObject("_lblFile.ImageIndex")));
			this._lblFile.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lblFile.ImeMode")));
			this._lblFile.Location = ((System.Drawing.Point)(resources.GetObject("_lblFile.Location")));
			this._lblFile.Name = "_lblFile";
			this._lblFile.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lblFile.RightToLeft")));
			this._lblFile.Size = ((System.Drawing.Size)(resources.GetObject("_lblFile.Size")));
			this._lblFile.TabIndex = ((int)(resources.GetObject("_lblFile.TabIndex")));
			this._lblFile.Text = resources.GetString("_lblFile.Text");
			this._lblFile.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblFile.TextAlign")));
			this._lblFile.Visible = ((bool)(resources.GetObject("_lblFile.Visible")));
			// 
			// _lblPath
			// 
			this._lblPath.AccessibleDescription = resources.GetString("_lblPath.AccessibleDescription");
			this._lblPath.AccessibleName = resources.GetString("_lblPath.AccessibleName");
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
			// _txtFile
			// 
			this._txtFile.AccessibleDescription = resources.GetString("_txtFile.AccessibleDescription");
			this._txtFile.AccessibleName = resources.GetString("_txtFile.AccessibleName");
			this._txtFile.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtFile.Anchor")));
			this._txtFile.AutoSize = ((bool)(resources.GetObject("_txtFile.AutoSize")));
			this._txtFile.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_txtFile.BackgroundImage")));
			this._txtFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this._txtFile.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtFile.Dock")));
			this._txtFile.Enabled = ((bool)(resources.GetObject("_txtFile.Enabled")));
			this._txtFile.Font = ((System.Drawing.Font)(resources.GetObject("_txtFile.Font")));
			this._txtFile.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtFile.ImeMode")));
			this._txtFile.Location = ((System.Drawing.Point)(resources.GetObject("_txtFile.Location")));
			this._txtFile.MaxLength = ((int)(resources.GetObject("_txtFile.MaxLength")));
			this._txtFile.Multiline = ((bool)(resources.GetObject("_txtFile.Multiline")));
			this._txtFile.Name = "_txtFile";
			this._txtFile.PasswordChar = ((char)(resources.GetObject("_txtFile.PasswordChar")));
			this._txtFile.ReadOnly = true;
			this._txtFile.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtFile.RightToLeft")));
			this._txtFile.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_txtFile.ScrollBars")));
			this._txtFile.Size = ((System.Drawing.Size)(resources.GetObject("_txtFile.Size")));
			this._txtFile.TabIndex = ((int)(resources.GetObject("_txtFile.TabIndex")));
			this._txtFile.Text = resources.GetString("_txtFile.Text");
			this._txtFile.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_txtFile.TextAlign")));
			this._txtFile.Visible = ((bool)(resources.GetObject("_txtFile.Visible")));
			this._txtFile.WordWrap = ((bool)(resources.GetObject("_txtFile.WordWrap")));
			// 
			// _txtSize
			// 
			this._txtSize.AccessibleDescription = resources.GetString("_txtSize.AccessibleDescription");
			this._txtSize.AccessibleName = resources.GetString("_txtSize.AccessibleName");
			this._txtSize.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_txtSize.Anchor")));
			this._txtSize.AutoSize = ((bool)(resources.GetObject("_txtSize.AutoSize")));
			this._txtSize.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_txtSize.BackgroundImage")));
			this._txtSize.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this._txtSize.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_txtSize.Dock")));
			this._txtSize.Enabled = ((bool)(resources.GetObject("_txtSize.Enabled")));
			this._txtSize.Font = ((System.Drawing.Font)(resources.GetObject("_txtSize.Font")));
			this._txtSize.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_txtSize.ImeMode")));
			this._txtSize.Location = ((System.Drawing.Point)(resources.GetObject("_txtSize.Location")));
			this._txtSize.MaxLength = ((int)(resources.GetObject("_txtSize.MaxLength")));
			this._txtSize.Multiline = ((bool)(resources.GetObject("_txtSize.Multiline")));
			this._txtSize.Name = "_txtSize";
			this._txtSize.PasswordChar = ((char)(resources.GetObject("_txtSize.PasswordChar")));
			this._txtSize.ReadOnly = true;
			this._txtSize.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_txtSize.RightToLeft")));
			this._txtSize.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_txtSize.ScrollBars")));
			this._txtSize.Size = ((System.Drawing.Size)(resources.GetObject("_txtSize.Size")));
			this._txtSize.TabIndex = ((int)(resources.GetObject("_txtSize.TabIndex")));
			this._txtSize.Text = resources.GetString("_txtSize.Text");
			this._txtSize.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_txtSize.TextAlign")));
			this._txtSize.Visible = ((bool)(resources.GetObject("_txtSize.Visible")));
			this._txtSize.WordWrap = ((bool)(resources.GetObject("_txtSize.WordWrap")));
			// 
			// _lblSize
			// 
			this._lblSize.AccessibleDescription = resources.GetString("_lblSize.AccessibleDescription");
			this._lblSize.AccessibleName = resources.GetString("_lblSize.AccessibleName");
			this._lblSize.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lblSize.Anchor")));
			this._lblSize.AutoSize = ((bool)(resources.GetObject("_lblSize.AutoSize")));
			this._lblSize.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lblSize.Dock")));
			this._lblSize.Enabled = ((bool)(resources.GetObject("_lblSize.Enabled")));
			this._lblSize.Font = ((System.Drawing.Font)(resources.GetObject("_lblSize.Font")));
			this._lblSize.Image = ((System.Drawing.Image)(resources.GetObject("_lblSize.Image")));
			this._lblSize.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblSize.ImageAlign")));
			this._lblSize.ImageIndex = ((int)(resources.GetObject("_lblSize.ImageIndex")));
			this._lblSize.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lblSize.ImeMode")));
			this._lblSize.Location = ((System.Drawing.Point)(resources.GetObject("_lblSize.Location")));
			this._lblSize.Name = "_lblSize";
			this._lblSize.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lblSize.RightToLeft")));
			this._lblSize.Size = ((System.Drawing.Size)(resources.GetObject("_lblSize.Size")));
			this._lblSize.TabIndex = ((int)(resources.GetObject("_lblSize.TabIndex")));
			this._lblSize.Text = resources.GetString("_lblSize.Text");
			this._lblSize.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblSize.TextAlign")));
			this._lblSize.Visible = ((bool)(resources.GetObject("_lblSize.Visible")));
			// 
			// _lblOwner
			// 
			this._lblOwner.AccessibleDescription = resources.GetString("_lblOwner.AccessibleDescription");
			this._lblOwner.AccessibleName = resources.GetString("_lblOwner.AccessibleName");
			this._lblOwner.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_lblOwner.Anchor")));
			this._lblOwner.AutoSize = ((bool)(resources.GetObject("_lblOwner.AutoSize")));
			this._lblOwner.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_lblOwner.Dock")));
			this._lblOwner.Enabled = ((bool)(resources.GetObject("_lblOwner.Enabled")));
			this._lblOwner.Font = ((System.Drawing.Font)(resources.GetObject("_lblOwner.Font")));
			this._lblOwner.Image = ((System.Drawing.Image)(resources.GetObject("_lblOwner.Image")));
			this._lblOwner.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblOwner.ImageAlign")));
			this._lblOwner.ImageIndex = ((int)(resources.GetObject("_lblOwner.ImageIndex")));
			this._lblOwner.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_lblOwner.ImeMode")));
			this._lblOwner.Location = ((System.Drawing.Point)(resources.GetObject("_lblOwner.Location")));
			this._lblOwner.Name = "_lblOwner";
			this._lblOwner.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_lblOwner.RightToLeft")));
			this._lblOwner.Size = ((System.Drawing.Size)(resources.GetObject("_lblOwner.Size")));
			this._lblOwner.TabIndex = ((int)(resources.GetObject("_lblOwner.TabIndex")));
			this._lblOwner.Text = resources.GetString("_lblOwner.Text");
			this._lblOwner.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_lblOwner.TextAlign")));
			this._lblOwner.Visible = ((bool)(resources.GetObject("_lblOwner.Visible")));
			// 
			// _chkWrite
			// 
			this._chkWrite.AccessibleDescription = resources.GetString("_chkWrite.AccessibleDescription");
			this._chkWrite.AccessibleName = resources.GetString("_chkWrite.AccessibleName");
			this._chkWrite.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_chkWrite.Anchor")));
			this._chkWrite.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_chkWrite.Appearance")));
			this._chkWrite.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_chkWrite.BackgroundImage")));
			this._chkWrite.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_chkWrite.CheckAlign")));
			this._chkWrite.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_chkWrite.Dock")));
			this._chkWrite.Enabled = ((bool)(resources.GetObject("_chkWrite.Enabled")));
			this._chkWrite.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_chkWrite.FlatStyle")));
			this._chkWrite.Font = ((System.Drawing.Font)(resources.GetObject("_chkWrite.Font")));
			this._chkWrite.Image = ((System.Drawing.Image)(resources.GetObject("_chkWrite.Image")));
			this._chkWrite.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_chkWrite.ImageAlign")));
			this._chkWrite.ImageIndex = ((int)(resources.GetObject("_chkWrite.ImageIndex")));
			this._chkWrite.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_chkWrite.ImeMode")));
			this._chkWrite.Location = ((System.Drawing.Point)(resources.GetObject("_chkWrite.Location")));
			this._chkWrite.Name = "_chkWrite";
			this._chkWrite.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_chkWrite.RightToLeft")));
			this._chkWrite.Size = ((System.Drawing.Size)(resources.GetObject("_chkWrite.Size")));
			this._chkWrite.TabIndex = ((int)(resources.GetObject("_chkWrite.TabIndex")));
			this._chkWrite.Text = resources.GetString("_chkWrite.Text");
			this._chkWrite.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_chkWrite.TextAlign")));
			this._chkWrite.Visible = ((bool)(resources.GetObject("_chkWrite.Visible")));
			// 
			// _chkRead
			// 
			this._chkRead.AccessibleDescription = resources.GetString("_chkRead.AccessibleDescription");
			this._chkRead.AccessibleName = resources.GetString("_chkRead.AccessibleName");
			this._chkRead.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_chkRead.Anchor")));
			this._chkRead.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_chkRead.Appearance")));
			this._chkRead.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_chkRead.BackgroundImage")));
			this._chkRead.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_chkRead.CheckAlign")));
			this._chkRead.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_chkRead.Dock")));
			this._chkRead.Enabled = ((bool)(resources.GetObject("_chkRead.Enabled")));
			this._chkRead.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_chkRead.FlatStyle")));
			this._chkRead.Font = ((System.Drawing.Font)(resources.GetObject("_chkRead.Font")));
			this._chkRead.Image = ((System.Drawing.Image)(resources.GetObject("_chkRead.Image")));
			this._chkRead.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_chkRead.ImageAlign")));
			this._chkRead.ImageIndex = ((int)(resources.GetObject("_chkRead.ImageIndex")));
			this._chkRead.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_chkRead.ImeMode")));
			this._chkRead.Location = ((System.Drawing.Point)(resources.GetObject("_chkRead.Location")));
			this._chkRead.Name = "_chkRead";
			this._chkRead.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_chkRead.RightToLeft")));
			this._chkRead.Size = ((System.Drawing.Size)(resources.GetObject("_chkRead.Size")));
			this._chkRead.TabIndex = ((int)(resources.GetObject("_chkRead.TabIndex")));
			this._chkRead.Text = resources.GetString("_chkRead.Text");
			this._chkRead.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_chkRead.TextAlign")));
			this._chkRead.Visible = ((bool)(resources.GetObject("_chkRead.Visible")));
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
			// Project
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.Add(this._buttonCancel);
			this.Controls.Add(this._buttonOK);
			this.Controls.Add(this._grpBoxFile);
			this.Controls.Add(this._grpBoxProject);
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
			this.Name = "Project";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this._grpBoxProject.ResumeLayout(false);
			this._grpBoxFile.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

	}
}
