/*
 * Collects a path, a project name and an author in three input controls, with layout and texts
 * loaded from resources by InitializeComponent. Set writes all three values through the Path,
 * ProjectName and Autor properties, which read and write the inner controls directly. Every change
 * to the project-name box, whether typed or set in code, raises OnProjectNameChanged with this
 * control as sender.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

using Zennelia.Controls;

namespace AlvaNo.Common.Controls
{
	/// <summary>
	/// Summary description for ProjectControl.
	/// </summary>
	public class ProjectControl : System.Windows.Forms.UserControl
	{
		#region Basisfunktionen

		private System.Windows.Forms.Label _labelAutor;
		private System.Windows.Forms.TextBox _textAutor;
		private System.Windows.Forms.Label _labelProject;
		private System.Windows.Forms.Label _labelPath;
		private System.Windows.Forms.TextBox _textProject;
		private PathSelectCombo _selectPath;

		/// <summary> 
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public ProjectControl()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();

			// Must follow InitializeComponent, which creates _selectPath; the pattern is
			// "FLProjekt_" followed by digit groups of four, two and two, each ending in a hyphen.
			_selectPath.AddFilter("FLProjekt_\\d\\d\\d\\d-\\d\\d-\\d\\d-",true,true);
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

		#region Designer generated code

		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ProjectControl));
			this._selectPath = new Zennelia.Controls.PathSelectCombo();
			this._textAutor = new System.Windows.Forms.TextBox();
			this._labelAutor = new System.Windows.Forms.Label();
			this._labelProject = new System.Windows.Forms.Label();
			this._labelPath = new System.Windows.Forms.Label();
			this._textProject = new System.Windows.Forms.TextBox();
			this.SuspendLayout();
			// 
			// _selectPath
			// 
			this._selectPath.AccessibleDescription = resources.GetString("_selectPath.AccessibleDescription");
			this._selectPath.AccessibleName = resources.GetString("_selectPath.AccessibleName");
			this._selectPath.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_selectPath.Anchor")));
			this._selectPath.AutoScroll = ((bool)(resources.GetObject("_selectPath.AutoScroll")));
			this._selectPath.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_selectPath.AutoScrollMargin")));
			this._selectPath.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_selectPath.AutoScrollMinSize")));
			this._selectPath.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_selectPath.BackgroundImage")));
			this._selectPath.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_selectPath.Dock")));
			this._selectPath.Enabled = ((bool)(resources.GetObject("_selectPath.Enabled")));
			this._selectPath.Font = ((System.Drawing.Font)(resources.GetObject("_selectPath.Font")));
			this._selectPath.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_selectPath.ImeMode")));
			this._selectPath.Location = ((System.Drawing.Point)(resources.GetObject("_selectPath.Location")));
			this._selectPath.Name = "_selectPath";
			this._selectPath.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_selectPath.RightToLeft")));
			this._selectPath.SelectedPath = "\\";
			this._selectPath.Size = ((System.Drawing.Size)(resources.GetObject("_selectPath.Size")));
			this._selectPath.TabIndex = ((int)(resources.GetObject("_selectPath.TabIndex")));
			this._selectPath.Visible = ((bool)(resources.GetObject("_selectPath.Visible")));
			this._selectPath.OnPathSelected += new PathSelectCombo.PathSelected(this._selectPath_OnPathSelected);
			// 
			// _textAutor
			// 
			this._textAutor.AccessibleDescription = resources.GetString("_textAutor.AccessibleDescription");
			this._textAutor.AccessibleName = resources.GetString("_textAutor.AccessibleName");
			this._textAutor.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textAutor.Anchor")));
			this._textAutor.AutoSize = ((bool)(resources.GetObject("_textAutor.AutoSize")));
			this._textAutor.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textAutor.BackgroundImage")));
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
			// _labelAutor
			// 
			this._labelAutor.AccessibleDescription = resources.GetString("_labelAutor.AccessibleDescription");
			this._labelAutor.AccessibleName = resources.GetString("_labelAutor.AccessibleName");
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
			// _labelPath
			// 
			this._labelPath.AccessibleDescription = resources.GetString("_labelPath.AccessibleDescription");
			this._labelPath.AccessibleName = resources.GetString("_labelPath.AccessibleName");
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
			this._textProject.TextChanged += new System.EventHandler(this._textProject_TextChanged);
			// 
			// ProjectControl
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.Controls.Add(this._labelPath);
			this.Controls.Add(this._labelProject);
			this.Controls.Add(this._textProject);
			this.Controls.Add(this._labelAutor);
			this.Controls.Add(this._textAutor);
			this.Controls.Add(this._selectPath);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.Name = "ProjectControl";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.Size = ((System.Drawing.Size)(resources.GetObject("$this.Size")));
			this.ResumeLayout(false);
		}
		#endregion
		#endregion//Basisfunktionen

		#region Eigenschaften
		[Description("Tritt auf, wenn der Projektname eingegeben wurde"),Category("Action")]
		public event ProjectNameChanged OnProjectNameChanged;
		/// <summary>
		/// Left empty, so choosing a path raises no event of this control.
		/// </summary>
		private void _selectPath_OnPathSelected(object sender, Zennelia.Controls.PathSelectedEventArgs e)
		{
		}

		private void _textProject_TextChanged(object sender, System.EventArgs e)
		{
			// The delegate is null while nobody has subscribed.
			if (OnProjectNameChanged != null)
			{
				// The EventArgs come straight from the TextBox event.
				OnProjectNameChanged(this, e);
			}
		}

		public delegate void ProjectNameChanged (object sender, System.EventArgs e);


		/// <summary>
		/// Setting the name here also raises OnProjectNameChanged.
		/// </summary>
		public void Set(string path, string projectName, string autor)
		{
			this.Path = path;
			this.ProjectName = projectName;
			this.Autor = autor;
		}

		[Browsable(false)]
		public string Path
		{
			get
			{
				return _selectPath.SelectedPath;
			}
			set
			{
				_selectPath.SelectedPath = value;
			}
		}

		[Browsable(false)]
		public string ProjectName
		{
			get
			{
				return _textProject.Text;
			}
			set
			{
				int maxLen = _textProject.MaxLength;
				// MaxLength only limits typing, so longer values are cut here: with MaxLength 10,
				// "Projektname1" becomes "Projektnam". A null value throws.
				_textProject.Text = (value.Length > maxLen) ? value.Substring(0, maxLen) : value;
			}
		}

		[Browsable(false)]
		public string Autor
		{
			get
			{
				return _textAutor.Text;
			}
			set
			{
				_textAutor.Text = value;
			}
		}

		/// <summary>
		/// Lets callers configure the inner combo directly, for example to add filters.
		/// </summary>
		public PathSelectCombo PathSelectCombo
		{
			get
			{
				return _selectPath;
			}
		}

		#endregion

	}
}
