/*
 * Runs a three-page wizard that lists project files found under a chosen folder, lets the user
 * tick some of them, and converts the ticked ones into a destination folder. CreateProjects fills
 * the grid from newline-separated text in the shared _stream. That text comes from one folder, or,
 * when the subdirectory box is ticked, from a recursive search (DoSearchProjects, CheckDirectory)
 * that runs on a pool thread while a modal ProgessBusy dialog is shown. CheckSelected enables Next
 * and Finish only while at least one grid row is ticked. On Finish, the ticked rows are copied
 * into _listSelected, each one is converted and swapped into MainFrame.ProjectList, and the static
 * ProjectsChanged event is raised.
 */
using System;
using System.Drawing;
using System.Resources;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.IO;
using System.Text;
using System.Threading;

namespace AlvaNo.Common.Dialog
{
	public class ConvertWizard : System.Windows.Forms.Form
	{
		#region Event-Deklaration
		public delegate void ProjectsChanged (object sender, EventArgs e);
		/// <summary>
		/// The event is static, so a subscriber is notified by every wizard instance and stays
		/// referenced until it removes itself.
		/// </summary>
		private static event ProjectsChanged _projectsChanged;
		/// <summary>
		/// ProjectsChanged wird aufgerufen, wenn Projekte eingefügt wurden.
		/// </summary>
		public static event ProjectsChanged OnProjectsChanged
		{
			add { _projectsChanged += value; }
			remove { _projectsChanged -= value; }
      }
		#endregion

		#region Member
		/// <summary>
		/// Holds the search text only while CreateProjects runs. When it is null, CheckDirectory
		/// stops appending and CreateProjects discards the result.
		/// </summary>
		private System.Text.StringBuilder			 _stream;
		private Crownwood.DotNetMagic.Controls.WizardPage _pageBeginConvert;
		private Crownwood.DotNetMagic.Controls.WizardPage _pageProjectSelect;
		private System.Windows.Forms.Label _labelPath;
		private System.Windows.Forms.Label _labelSelectProject;
		private Crownwood.DotNetMagic.Controls.WizardControl _wizardControl;
		private Crownwood.DotNetMagic.Controls.WizardPage _pageConvert;
		private System.Windows.Forms.ColumnHeader columnHeader1;
		private System.Windows.Forms.ColumnHeader columnHeader2;
		private C1.Win.C1FlexGrid.C1FlexGrid _listProjects;
		private System.Windows.Forms.CheckBox _checkSubDirectories;
		private System.Windows.Forms.PictureBox pictureBox1;
		private System.Windows.Forms.Label _labelStatement5;
		private System.Windows.Forms.Label _labelProjectList;
		private Zennelia.Controls.PathSelect _pathSelect;
		private System.Windows.Forms.Label _labelDestination;
		private System.Windows.Forms.Label _labelContinue;
		private System.Windows.Forms.Label _labelStatement4;
		private System.Windows.Forms.Label _labelStatement3;
		private System.Windows.Forms.Label _labelStatement2;
		private System.Windows.Forms.Label _labelStatement1;
		private System.Windows.Forms.Label label1;
		private Zennelia.Controls.PathSelect _pathDestination;
		private Zennelia.Controls.SortListView _listSelected;
		private System.Windows.Forms.ColumnHeader _columenProject;
		private System.Windows.Forms.ColumnHeader _columnPath;
		/// <summary>
		/// Erforderliche Designervariable.
		/// </summary>
		private System.ComponentModel.Container components = null;
		#endregion

		#region Konstruktion
		public ConvertWizard()
		{
			InitializeComponent();
			// Finish starts disabled; CheckSelected enables it once a row is ticked.
			_wizardControl.EnableFinishButton = Crownwood.DotNetMagic.Controls.Status.No;
			_wizardControl.EnableNextButton = Crownwood.DotNetMagic.Controls.Status.Yes;
			_pathSelect.SelectedLocation = Zennelia.Environment.DataPath;
			_stream = null;
		}
		#endregion

		#region Dispose
		/// <summary>
		/// Die verwendeten Ressourcen bereinigen.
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
		#endregion

		#region Vom Windows Form-Designer generierter Code
		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung. 
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ConvertWizard));
			this._wizardControl = new Crownwood.DotNetMagic.Controls.WizardControl();
			this._pageBeginConvert = new Crownwood.DotNetMagic.Controls.WizardPage();
			this.label1 = new System.Windows.Forms.Label();
			this._labelStatement4 = new System.Windows.Forms.Label();
			this._labelStatement3 = new System.Windows.Forms.Label();
			this._labelStatement2 = new System.Windows.Forms.Label();
			this._labelStatement1 = new System.Windows.Forms.Label();
			this.pictureBox1 = new System.Windows.Forms.PictureBox();
			this._labelStatement5 = new System.Windows.Forms.Label();
			this._pageProjectSelect = new Crownwood.DotNetMagic.Controls.WizardPage();
			this._pathSelect = new Zennelia.Controls.PathSelect();
			this._listProjects = new C1.Win.C1FlexGrid.C1FlexGrid();
			this._labelPath = new System.Windows.Forms.Label();
			this._checkSubDirectories = new System.Windows.Forms.CheckBox();
			this._labelSelectProject = new System.Windows.Forms.Label();
			this._pageConvert = new Crownwood.DotNetMagic.Controls.WizardPage();
			this._listSelected = new Zennelia.Controls.SortListView();
			this._columenProject = new System.Windows.Forms.ColumnHeader();
			this._columnPath = new System.Windows.Forms.ColumnHeader();
			this._pathDestination = new Zennelia.Controls.PathSelect();
			this._labelDestination = new System.Windows.Forms.Label();
			this._labelContinue = new System.Windows.Forms.Label();
			this._labelProjectList = new System.Windows.Forms.Label();
			this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
			this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
			this._pageBeginConvert.SuspendLayout();
			this._pageProjectSelect.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this._listProjects)).BeginInit();
			this._pageConvert.SuspendLayout();
			this.SuspendLayout();
			// 
			// _wizardControl
			// 
			this._wizardControl.AccessibleDescription = resources.GetString("_wizardControl.AccessibleDescription");
			this._wizardControl.AccessibleName = resources.GetString("_wizardControl.AccessibleName");
			this._wizardControl.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_wizardControl.Anchor")));
			this._wizardControl.AutoScroll = ((bool)(resources.GetObject("_wizardControl.AutoScroll")));
			this._wizardControl.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_wizardControl.AutoScrollMargin")));
			this._wizardControl.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_wizardControl.AutoScrollMinSize")));
			this._wizardControl.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_wizardControl.BackgroundImage")));
			this._wizardControl.ButtonBackText = resources.GetString("_wizardControl.ButtonBackText");
			this._wizardControl.ButtonCancelText = resources.GetString("_wizardControl.ButtonCancelText");
			this._wizardControl.ButtonCloseText = resources.GetString("_wizardControl.ButtonCloseText");
			this._wizardControl.ButtonFinishText = resources.GetString("_wizardControl.ButtonFinishText");
			this._wizardControl.ButtonHelpText = resources.GetString("_wizardControl.ButtonHelpText");
			this._wizardControl.ButtonNextText = resources.GetString("_wizardControl.ButtonNextText");
			this._wizardControl.ButtonUpdateText = resources.GetString("_wizardControl.ButtonUpdateText");
			this._wizardControl.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_wizardControl.Dock")));
			this._wizardControl.Enabled = ((bool)(resources.GetObject("_wizardControl.Enabled")));
			this._wizardControl.Font = ((System.Drawing.Font)(resources.GetObject("_wizardControl.Font")));
			this._wizardControl.HeaderPanel.AccessibleDescription = resources.GetString("_wizardControl.HeaderPanel.AccessibleDescription");
			this._wizardControl.HeaderPanel.AccessibleName = resources.GetString("_wizardControl.HeaderPanel.AccessibleName");
			this._wizardControl.HeaderPanel.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_wizardControl.HeaderPanel.Anchor")));
			this._wizardControl.HeaderPanel.AutoScroll = ((bool)(resources.GetObject("_wizardControl.HeaderPanel.AutoScroll")));
			this._wizardControl.HeaderPanel.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_wizardControl.HeaderPanel.AutoScrollMargin")));
			this._wizardControl.HeaderPanel.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_wizardControl.HeaderPanel.AutoScrollMinSize")));
			this._wizardControl.HeaderPanel.BackColor = System.Drawing.SystemColors.Window;
			this._wizardControl.HeaderPanel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_wizardControl.HeaderPanel.BackgroundImage")));
			this._wizardControl.HeaderPanel.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_wizardControl.HeaderPanel.Dock")));
			this._wizardControl.HeaderPanel.Enabled = ((bool)(resources.GetObject("_wizardControl.HeaderPanel.Enabled")));
			this._wizardControl.HeaderPanel.Font = ((System.Drawing.Font)(resources.GetObject("_wizardControl.HeaderPanel.Font")));
			this._wizardControl.HeaderPanel.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_wizardControl.HeaderPanel.ImeMode")));
			this._wizardControl.HeaderPanel.Location = ((System.Drawing.Point)(resources.GetObject("_wizardControl.HeaderPanel.Location")));
			this._wizardControl.HeaderPanel.Name = "_panelTop";
			this._wizardControl.HeaderPanel.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_wizardControl.HeaderPanel.RightToLeft")));
			this._wizardControl.HeaderPanel.Size = ((System.Drawing.Size)(resources.GetObject("_wizardControl.HeaderPanel.Size")));
			this._wizardControl.HeaderPanel.TabIndex = ((int)(resources.GetObject("_wizardControl.HeaderPanel.TabIndex")));
			this._wizardControl.HeaderPanel.Text = resources.GetString("_wizardControl.HeaderPanel.Text");
			this._wizardControl.HeaderPanel.Visible = ((bool)(resources.GetObject("_wizardControl.HeaderPanel.Visible")));
			this._wizardControl.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_wizardControl.ImeMode")));
			this._wizardControl.Location = ((System.Drawing.Point)(resources.GetObject("_wizardControl.Location")));
			this._wizardControl.Name = "_wizardControl";
			this._wizardControl.Picture = ((System.Drawing.Image)(resources.GetObject("_wizardControl.Picture")));
			this._wizardControl.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_wizardControl.RightToLeft")));
			this._wizardControl.SelectedIndex = 0;
			this._wizardControl.Size = ((System.Drawing.Size)(resources.GetObject("_wizardControl.Size")));
			this._wizardControl.TabIndex = ((int)(resources.GetObject("_wizardControl.TabIndex")));
			this._wizardControl.Title = resources.GetString("_wizardControl.Title");
			this._wizardControl.TrailerPanel.AccessibleDescription = resources.GetString("_wizardControl.TrailerPanel.AccessibleDescription");
			this._wizardControl.TrailerPanel.AccessibleName = resources.GetString("_wizardControl.TrailerPanel.AccessibleName");
			this._wizardControl.TrailerPanel.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_wizardControl.TrailerPanel.Anchor")));
			this._wizardControl.TrailerPanel.AutoScroll = ((bool)(resources.GetObject("_wizardControl.TrailerPanel.AutoScroll")));
			this._wizardControl.TrailerPanel.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_wizardControl.TrailerPanel.AutoScrollMargin")));
			this._wizardControl.TrailerPanel.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_wizardControl.TrailerPanel.AutoScrollMinSize")));
			this._wizardControl.TrailerPanel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_wizardControl.TrailerPanel.BackgroundImage")));
			this._wizardControl.TrailerPanel.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_wizardControl.TrailerPanel.Dock")));
			this._wizardControl.TrailerPanel.Enabled = ((bool)(resources.GetObject("_wizardControl.TrailerPanel.Enabled")));
			this._wizardControl.TrailerPanel.Font = ((System.Drawing.Font)(resources.GetObject("_wizardControl.TrailerPanel.Font")));
			this._wizardControl.TrailerPanel.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_wizardControl.TrailerPanel.ImeMode")));
			this._wizardControl.TrailerPanel.Location = ((System.Drawing.Point)(resources.GetObject("_wizardControl.TrailerPanel.Location")));
			this._wizardControl.TrailerPanel.Name = "_panelBottom";
			this._wizardControl.TrailerPanel.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_wizardControl.TrailerPanel.RightToLeft")));
			this._wizardControl.TrailerPanel.Size = ((System.Drawing.Size)(resources.GetObject("_wizardControl.TrailerPanel.Size")));
			this._wizardControl.TrailerPanel.TabIndex = ((int)(resources.GetObject("_wizardControl.TrailerPanel.TabIndex")));
			this._wizardControl.TrailerPanel.Text = resources.GetString("_wizardControl.TrailerPanel.Text");
			this._wizardControl.TrailerPanel.Visible = ((bool)(resources.GetObject("_wizardControl.TrailerPanel.Visible")));
			this._wizardControl.Visible = ((bool)(resources.GetObject("_wizardControl.Visible")));
			this._wizardControl.WizardPages.AddRange(new Crownwood.DotNetMagic.Controls.WizardPage[] {
																										 this._pageBeginConvert,
																										 this._pageProjectSelect,
																										 this._pageConvert});
			this._wizardControl.CancelClick += new System.EventHandler(this._wizardControl_CancelClick);
			this._wizardControl.Load += new System.EventHandler(this.ConvertWizard_Load);
			this._wizardControl.FinishClick += new System.EventHandler(this._wizardControl_FinishClick);
			this._wizardControl.WizardPageEnter += new Crownwood.DotNetMagic.Controls.WizardControl.WizardPageHandler(this.wizardControl1_WizardPageEnter);
			this._wizardControl.WizardPageLeave += new Crownwood.DotNetMagic.Controls.WizardControl.WizardPageHandler(this.wizardControl1_WizardPageLeave);
			// 
			// _pageBeginConvert
			// 
			this._pageBeginConvert.AccessibleDescription = resources.GetString("_pageBeginConvert.AccessibleDescription");
			this._pageBeginConvert.AccessibleName = resources.GetString("_pageBeginConvert.AccessibleName");
			this._pageBeginConvert.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_pageBeginConvert.Anchor")));
			this._pageBeginConvert.AutoScroll = ((bool)(resources.GetObject("_pageBeginConvert.AutoScroll")));
			this._pageBeginConvert.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_pageBeginConvert.AutoScrollMargin")));
			this._pageBeginConvert.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_pageBeginConvert.AutoScrollMinSize")));
			this._pageBeginConvert.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_pageBeginConvert.BackgroundImage")));
			this._pageBeginConvert.CaptionTitle = resources.GetString("_pageBeginConvert.CaptionTitle");
			this._pageBeginConvert.Controls.Add(this.label1);
			this._pageBeginConvert.Controls.Add(this._labelStatement4);
			this._pageBeginConvert.Controls.Add(this._labelStatement3);
			this._pageBeginConvert.Controls.Add(this._labelStatement2);
			this._pageBeginConvert.Controls.Add(this._labelStatement1);
			this._pageBeginConvert.Controls.Add(this.pictureBox1);
			this._pageBeginConvert.Controls.Add(this._labelStatement5);
			this._pageBeginConvert.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_pageBeginConvert.Dock")));
			this._pageBeginConvert.Enabled = ((bool)(resources.GetObject("_pageBeginConvert.Enabled")));
			this._pageBeginConvert.Font = ((System.Drawing.Font)(resources.GetObject("_pageBeginConvert.Font")));
			this._pageBeginConvert.FullPage = false;
			this._pageBeginConvert.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_pageBeginConvert.ImeMode")));
			this._pageBeginConvert.InactiveBackColor = System.Drawing.Color.Empty;
			this._pageBeginConvert.InactiveTextBackColor = System.Drawing.Color.Empty;
			this._pageBeginConvert.InactiveTextColor = System.Drawing.Color.Empty;
			this._pageBeginConvert.Location = ((System.Drawing.Point)(resources.GetObject("_pageBeginConvert.Location")));
			this._pageBeginConvert.Name = "_pageBeginConvert";
			this._pageBeginConvert.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_pageBeginConvert.RightToLeft")));
			this._pageBeginConvert.SelectBackColor = System.Drawing.Color.Empty;
			this._pageBeginConvert.SelectTextBackColor = System.Drawing.Color.Empty;
			this._pageBeginConvert.SelectTextColor = System.Drawing.Color.Empty;
			this._pageBeginConvert.Size = ((System.Drawing.Size)(resources.GetObject("_pageBeginConvert.Size")));
			this._pageBeginConvert.SubTitle = resources.GetString("_pageBeginConvert.SubTitle");
			this._pageBeginConvert.TabIndex = ((int)(resources.GetObject("_pageBeginConvert.TabIndex")));
			this._pageBeginConvert.Text = resources.GetString("_pageBeginConvert.Text");
			this._pageBeginConvert.Title = resources.GetString("_pageBeginConvert.Title");
			this._pageBeginConvert.ToolTip = resources.GetString("_pageBeginConvert.ToolTip");
			this._pageBeginConvert.Visible = ((bool)(resources.GetObject("_pageBeginConvert.Visible")));
			// 
			// label1
			// 
			this.label1.AccessibleDescription = resources.GetString("label1.AccessibleDescription");
			this.label1.AccessibleName = resources.GetString("label1.AccessibleName");
			this.label1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("label1.Anchor")));
			this.label1.AutoSize = ((bool)(resources.GetObject("label1.AutoSize")));
			this.label1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("label1.Dock")));
			this.label1.Enabled = ((bool)(resources.GetObject("label1.Enabled")));
			this.label1.Font = ((System.Drawing.Font)(resources.GetObject("label1.Font")));
			this.label1.Image = ((System.Drawing.Image)(resources.GetObject("label1.Image")));
			this.label1.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("label1.ImageAlign")));
			this.label1.ImageIndex = ((int)(resources.GetObject("label1.ImageIndex")));
			this.label1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("label1.ImeMode")));
			this.label1.Location = ((System.Drawing.Point)(resources.GetObject("label1.Location")));
			this.label1.Name = "label1";
			this.label1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("label1.RightToLeft")));
			this.label1.Size = ((System.Drawing.Size)(resources.GetObject("label1.Size")));
			this.label1.TabIndex = ((int)(resources.GetObject("label1.TabIndex")));
			this.label1.Text = resources.GetString("label1.Text");
			this.label1.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("label1.TextAlign")));
			this.label1.Visible = ((bool)(resources.GetObject("label1.Visible")));
			// 
			// _labelStatement4
			// 
			this._labelStatement4.AccessibleDescription = resources.GetString("_labelStatement4.AccessibleDescription");
			this._labelStatement4.AccessibleName = resources.GetString("_labelStatement4.AccessibleName");
			this._labelStatement4.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelStatement4.Anchor")));
			this._labelStatement4.AutoSize = ((bool)(resources.GetObject("_labelStatement4.AutoSize")));
			this._labelStatement4.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelStatement4.Dock")));
			this._labelStatement4.Enabled = ((bool)(resources.GetObject("_labelStatement4.Enabled")));
			this._labelStatement4.Font = ((System.Drawing.Font)(resources.GetObject("_labelStatement4.Font")));
			this._labelStatement4.Image = ((System.Drawing.Image)(resources.GetObject("_labelStatement4.Image")));
			this._labelStatement4.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelStatement4.ImageAlign")));
			this._labelStatement4.ImageIndex = ((int)(resources.GetObject("_labelStatement4.ImageIndex")));
			this._labelStatement4.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelStatement4.ImeMode")));
			this._labelStatement4.Location = ((System.Drawing.Point)(resources.GetObject("_labelStatement4.Location")));
			this._labelStatement4.Name = "_labelStatement4";
			this._labelStatement4.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelStatement4.RightToLeft")));
			this._labelStatement4.Size = ((System.Drawing.Size)(resources.GetObject("_labelStatement4.Size")));
			this._labelStatement4.TabIndex = ((int)(resources.GetObject("_labelStatement4.TabIndex")));
			this._labelStatement4.Text = resources.GetString("_labelStatement4.Text");
			this._labelStatement4.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelStatement4.TextAlign")));
			this._labelStatement4.Visible = ((bool)(resources.GetObject("_labelStatement4.Visible")));
			// 
			// _labelStatement3
			// 
			this._labelStatement3.AccessibleDescription = resources.GetString("_labelStatement3.AccessibleDescription");
			this._labelStatement3.AccessibleName = resources.GetString("_labelStatement3.AccessibleName");
			this._labelStatement3.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelStatement3.Anchor")));
			this._labelStatement3.AutoSize = ((bool)(resources.GetObject("_labelStatement3.AutoSize")));
			this._labelStatement3.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelStatement3.Dock")));
			this._labelStatement3.Enabled = ((bool)(resources.GetObject("_labelStatement3.Enabled")));
			this._labelStatement3.Font = ((System.Drawing.Font)(resources.GetObject("_labelStatement3.Font")));
			this._labelStatement3.Image = ((System.Drawing.Image)(resources.GetObject("_labelStatement3.Image")));
			this._labelStatement3.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelStatement3.ImageAlign")));
			this._labelStatement3.ImageIndex = ((int)(resources.GetObject("_labelStatement3.ImageIndex")));
			this._labelStatement3.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelStatement3.ImeMode")));
			this._labelStatement3.Location = ((System.Drawing.Point)(resources.GetObject("_labelStatement3.Location")));
			this._labelStatement3.Name = "_labelStatement3";
			this._labelStatement3.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelStatement3.RightToLeft")));
			this._labelStatement3.Size = ((System.Drawing.Size)(resources.GetObject("_labelStatement3.Size")));
			this._labelStatement3.TabIndex = ((int)(resources.GetObject("_labelStatement3.TabIndex")));
			this._labelStatement3.Text = resources.GetString("_labelStatement3.Text");
			this._labelStatement3.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelStatement3.TextAlign")));
			this._labelStatement3.Visible = ((bool)(resources.GetObject("_labelStatement3.Visible")));
			// 
			// _labelStatement2
			// 
			this._labelStatement2.AccessibleDescription = resources.GetString("_labelStatement2.AccessibleDescription");
			this._labelStatement2.AccessibleName = resources.GetString("_labelStatement2.AccessibleName");
			this._labelStatement2.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelStatement2.Anchor")));
			this._labelStatement2.AutoSize = ((bool)(resources.GetObject("_labelStatement2.AutoSize")));
			this._labelStatement2.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelStatement2.Dock")));
			this._labelStatement2.Enabled = ((bool)(resources.GetObject("_labelStatement2.Enabled")));
			this._labelStatement2.Font = ((System.Drawing.Font)(resources.GetObject("_labelStatement2.Font")));
			this._labelStatement2.Image = ((System.Drawing.Image)(resources.GetObject("_labelStatement2.Image")));
			this._labelStatement2.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelStatement2.ImageAlign")));
			this._labelStatement2.ImageIndex = ((int)(resources.GetObject("_labelStatement2.ImageIndex")));
			this._labelStatement2.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelStatement2.ImeMode")));
			this._labelStatement2.Location = ((System.Drawing.Point)(resources.GetObject("_labelStatement2.Location")));
			this._labelStatement2.Name = "_labelStatement2";
			this._labelStatement2.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelStatement2.RightToLeft")));
			this._labelStatement2.Size = ((System.Drawing.Size)(resources.GetObject("_labelStatement2.Size")));
			this._labelStatement2.TabIndex = ((int)(resources.GetObject("_labelStatement2.TabIndex")));
			this._labelStatement2.Text = resources.GetString("_labelStatement2.Text");
			this._labelStatement2.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelStatement2.TextAlign")));
			this._labelStatement2.Visible = ((bool)(resources.GetObject("_labelStatement2.Visible")));
			// 
			// _labelStatement1
			// 
			this._labelStatement1.AccessibleDescription = resources.GetString("_labelStatement1.AccessibleDescription");
			this._labelStatement1.AccessibleName = resources.GetString("_labelStatement1.AccessibleName");
			this._labelStatement1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelStatement1.Anchor")));
			this._labelStatement1.AutoSize = ((bool)(resources.GetObject("_labelStatement1.AutoSize")));
			this._labelStatement1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelStatement1.Dock")));
			this._labelStatement1.Enabled = ((bool)(resources.GetObject("_labelStatement1.Enabled")));
			this._labelStatement1.Font = ((System.Drawing.Font)(resources.GetObject("_labelStatement1.Font")));
			this._labelStatement1.Image = ((System.Drawing.Image)(resources.GetObject("_labelStatement1.Image")));
			this._labelStatement1.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelStatement1.ImageAlign")));
			this._labelStatement1.ImageIndex = ((int)(resources.GetObject("_labelStatement1.ImageIndex")));
			this._labelStatement1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelStatement1.ImeMode")));
			this._labelStatement1.Location = ((System.Drawing.Point)(resources.GetObject("_labelStatement1.Location")));
			this._labelStatement1.Name = "_labelStatement1";
			this._labelStatement1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelStatement1.RightToLeft")));
			this._labelStatement1.Size = ((System.Drawing.Size)(resources.GetObject("_labelStatement1.Size")));
			this._labelStatement1.TabIndex = ((int)(resources.GetObject("_labelStatement1.TabIndex")));
			this._labelStatement1.Text = resources.GetString("_labelStatement1.Text");
			this._labelStatement1.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelStatement1.TextAlign")));
			this._labelStatement1.Visible = ((bool)(resources.GetObject("_labelStatement1.Visible")));
			// 
			// pictureBox1
			// 
			this.pictureBox1.AccessibleDescription = resources.GetString("pictureBox1.AccessibleDescription");
			this.pictureBox1.AccessibleName = resources.GetString("pictureBox1.AccessibleName");
			this.pictureBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("pictureBox1.Anchor")));
			this.pictureBox1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("pictureBox1.BackgroundImage")));
			this.pictureBox1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("pictureBox1.Dock")));
			this.pictureBox1.Enabled = ((bool)(resources.GetObject("pictureBox1.Enabled")));
			this.pictureBox1.Font = ((System.Drawing.Font)(resources.GetObject("pictureBox1.Font")));
			this.pictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1.Image")));
			this.pictureBox1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("pictureBox1.ImeMode")));
			this.pictureBox1.Location = ((System.Drawing.Point)(resources.GetObject("pictureBox1.Location")));
			this.pictureBox1.Name = "pictureBox1";
			this.pictureBox1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("pictureBox1.RightToLeft")));
			this.pictureBox1.Size = ((System.Drawing.Size)(resources.GetObject("pictureBox1.Size")));
			this.pictureBox1.SizeMode = ((System.Windows.Forms.PictureBoxSizeMode)(resources.GetObject("pictureBox1.SizeMode")));
			this.pictureBox1.TabIndex = ((int)(resources.GetObject("pictureBox1.TabIndex")));
			this.pictureBox1.TabStop = false;
			this.pictureBox1.Text = resources.GetString("pictureBox1.Text");
			this.pictureBox1.Visible = ((bool)(resources.GetObject("pictureBox1.Visible")));
			// 
			// _labelStatement5
			// 
			this._labelStatement5.AccessibleDescription = resources.GetString("_labelStatement5.AccessibleDescription");
			this._labelStatement5.AccessibleName = resources.GetString("_labelStatement5.AccessibleName");
			this._labelStatement5.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelStatement5.Anchor")));
			this._labelStatement5.AutoSize = ((bool)(resources.GetObject("_labelStatement5.AutoSize")));
			this._labelStatement5.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelStatement5.Dock")));
			this._labelStatement5.Enabled = ((bool)(resources.GetObject("_labelStatement5.Enabled")));
			this._labelStatement5.Font = ((System.Drawing.Font)(resources.GetObject("_labelStatement5.Font")));
			this._labelStatement5.Image = ((System.Drawing.Image)(resources.GetObject("_labelStatement5.Image")));
			this._labelStatement5.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelStatement5.ImageAlign")));
			this._labelStatement5.ImageIndex = ((int)(resources.GetObject("_labelStatement5.ImageIndex")));
			this._labelStatement5.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelStatement5.ImeMode")));
			this._labelStatement5.Location = ((System.Drawing.Point)(resources.GetObject("_labelStatement5.Location")));
			this._labelStatement5.Name = "_labelStatement5";
			this._labelStatement5.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelStatement5.RightToLeft")));
			this._labelStatement5.Size = ((System.Drawing.Size)(resources.GetObject("_labelStatement5.Size")));
			this._labelStatement5.TabIndex = ((int)(resources.GetObject("_labelStatement5.TabIndex")));
			this._labelStatement5.Text = resources.GetString("_labelStatement5.Text");
			this._labelStatement5.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelStatement5.TextAlign")));
			this._labelStatement5.Visible = ((bool)(resources.GetObject("_labelStatement5.Visible")));
			// 
			// _pageProjectSelect
			// 
			this._pageProjectSelect.AccessibleDescription = resources.GetString("_pageProjectSelect.AccessibleDescription");
			this._pageProjectSelect.AccessibleName = resources.GetString("_pageProjectSelect.AccessibleName");
			this._pageProjectSelect.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_pageProjectSelect.Anchor")));
			this._pageProjectSelect.AutoScroll = ((bool)(resources.GetObject("_pageProjectSelect.AutoScroll")));
			this._pageProjectSelect.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_pageProjectSelect.AutoScrollMargin")));
			this._pageProjectSelect.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_pageProjectSelect.AutoScrollMinSize")));
			this._pageProjectSelect.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_pageProjectSelect.BackgroundImage")));
			this._pageProjectSelect.CaptionTitle = resources.GetString("_pageProjectSelect.CaptionTitle");
			this._pageProjectSelect.Controls.Add(this._pathSelect);
			this._pageProjectSelect.Controls.Add(this._listProjects);
			this._pageProjectSelect.Controls.Add(this._labelPath);
			this._pageProjectSelect.Controls.Add(this._checkSubDirectories);
			this._pageProjectSelect.Controls.Add(this._labelSelectProject);
			this._pageProjectSelect.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_pageProjectSelect.Dock")));
			this._pageProjectSelect.Enabled = ((bool)(resources.GetObject("_pageProjectSelect.Enabled")));
			this._pageProjectSelect.Font = ((System.Drawing.Font)(resources.GetObject("_pageProjectSelect.Font")));
			this._pageProjectSelect.FullPage = false;
			this._pageProjectSelect.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_pageProjectSelect.ImeMode")));
			this._pageProjectSelect.InactiveBackColor = System.Drawing.Color.Empty;
			this._pageProjectSelect.InactiveTextBackColor = System.Drawing.Color.Empty;
			this._pageProjectSelect.InactiveTextColor = System.Drawing.Color.Empty;
			this._pageProjectSelect.Location = ((System.Drawing.Point)(resources.GetObject("_pageProjectSelect.Location")));
			this._pageProjectSelect.Name = "_pageProjectSelect";
			this._pageProjectSelect.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_pageProjectSelect.RightToLeft")));
			this._pageProjectSelect.SelectBackColor = System.Drawing.Color.Empty;
			this._pageProjectSelect.Selected = false;
			this._pageProjectSelect.SelectTextBackColor = System.Drawing.Color.Empty;
			this._pageProjectSelect.SelectTextColor = System.Drawing.Color.Empty;
			this._pageProjectSelect.Size = ((System.Drawing.Size)(resources.GetObject("_pageProjectSelect.Size")));
			this._pageProjectSelect.SubTitle = resources.GetString("_pageProjectSelect.SubTitle");
			this._pageProjectSelect.TabIndex = ((int)(resources.GetObject("_pageProjectSelect.TabIndex")));
			this._pageProjectSelect.Text = resources.GetString("_pageProjectSelect.Text");
			this._pageProjectSelect.Title = resources.GetString("_pageProjectSelect.Title");
			this._pageProjectSelect.ToolTip = resources.GetString("_pageProjectSelect.ToolTip");
			this._pageProjectSelect.Visible = ((bool)(resources.GetObject("_pageProjectSelect.Visible")));
			// 
			// _pathSelect
			// 
			this._pathSelect.AccessibleDescription = resources.GetString("_pathSelect.AccessibleDescription");
			this._pathSelect.AccessibleName = resources.GetString("_pathSelect.AccessibleName");
			this._pathSelect.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_pathSelect.Anchor")));
			this._pathSelect.AutoScroll = ((bool)(resources.GetObject("_pathSelect.AutoScroll")));
			this._pathSelect.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_pathSelect.AutoScrollMargin")));
			this._pathSelect.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_pathSelect.AutoScrollMinSize")));
			this._pathSelect.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_pathSelect.BackgroundImage")));
			this._pathSelect.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_pathSelect.Dock")));
			this._pathSelect.Enabled = ((bool)(resources.GetObject("_pathSelect.Enabled")));
			this._pathSelect.Font = ((System.Drawing.Font)(resources.GetObject("_pathSelect.Font")));
			this._pathSelect.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_pathSelect.ImeMode")));
			this._pathSelect.Location = ((System.Drawing.Point)(resources.GetObject("_pathSelect.Location")));
			this._pathSelect.Name = "_pathSelect";
			this._pathSelect.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_pathSelect.RightToLeft")));
			this._pathSelect.SelectedLocation = @"\";
			this._pathSelect.Size = ((System.Drawing.Size)(resources.GetObject("_pathSelect.Size")));
			this._pathSelect.TabIndex = ((int)(resources.GetObject("_pathSelect.TabIndex")));
			this._pathSelect.Visible = ((bool)(resources.GetObject("_pathSelect.Visible")));
			this._pathSelect.OnPathSelected += new Zennelia.Controls.PathSelect.PathSelected(this._pathSelect_OnPathSelected);
			// 
			// _listProjects
			// 
			this._listProjects.AccessibleDescription = resources.GetString("_listProjects.AccessibleDescription");
			this._listProjects.AccessibleName = resources.GetString("_listProjects.AccessibleName");
			this._listProjects.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_listProjects.Anchor")));
			this._listProjects.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_listProjects.BackgroundImage")));
			this._listProjects.ColumnInfo = resources.GetString("_listProjects.ColumnInfo");
			this._listProjects.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_listProjects.Dock")));
			this._listProjects.Enabled = ((bool)(resources.GetObject("_listProjects.Enabled")));
			this._listProjects.Font = ((System.Drawing.Font)(resources.GetObject("_listProjects.Font")));
			this._listProjects.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_listProjects.ImeMode")));
			this._listProjects.Location = ((System.Drawing.Point)(resources.GetObject("_listProjects.Location")));
			this._listProjects.Name = "_listProjects";
			this._listProjects.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_listProjects.RightToLeft")));
			this._listProjects.Rows.Count = 1;
			this._listProjects.Rows.DefaultSize = 18;
			this._listProjects.Size = ((System.Drawing.Size)(resources.GetObject("_listProjects.Size")));
			this._listProjects.StyleInfo = "Normal{Font:Tahoma, 11world;}\tAlternate{}\tFixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}\tHighlight{BackColor:Highlight;ForeColor:HighlightText;}\tFocus{}\tEditor{}\tSearch{BackColor:Highlight;ForeColor:HighlightText;}\tFrozen{BackColor:Beige;}\tNewRow{}\tEmptyArea{BackColor:AppWorkspace;Border:Flat,1,ControlDarkDark,Both;}\tGrandTotal{BackColor:Black;ForeColor:White;}\tSubtotal0{BackColor:ControlDarkDark;ForeColor:White;}\tSubtotal1{BackColor:ControlDarkDark;ForeColor:White;}\tSubtotal2{BackColor:ControlDarkDark;ForeColor:White;}\tSubtotal3{BackColor:ControlDarkDark;ForeColor:White;}\tSubtotal4{BackColor:ControlDarkDark;ForeColor:White;}\tSubtotal5{BackColor:ControlDarkDark;ForeColor:White;}\t";
			this._listProjects.TabIndex = ((int)(resources.GetObject("_listProjects.TabIndex")));
			this._listProjects.Text = resources.GetString("_listProjects.Text");
			this._listProjects.Visible = ((bool)(resources.GetObject("_listProjects.Visible")));
			this._listProjects.AfterEdit += new C1.Win.C1FlexGrid.RowColEventHandler(this._listProjects_AfterEdit);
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
			// _checkSubDirectories
			// 
			this._checkSubDirectories.AccessibleDescription = resources.GetString("_checkSubDirectories.AccessibleDescription");
			this._checkSubDirectories.AccessibleName = resources.GetString("_checkSubDirectories.AccessibleName");
			this._checkSubDirectories.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_checkSubDirectories.Anchor")));
			this._checkSubDirectories.Appearance = ((System.Windows.Forms.Appearance)(resources.GetObject("_checkSubDirectories.Appearance")));
			this._checkSubDirectories.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_checkSubDirectories.BackgroundImage")));
			this._checkSubDirectories.CheckAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkSubDirectories.CheckAlign")));
			this._checkSubDirectories.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_checkSubDirectories.Dock")));
			this._checkSubDirectories.Enabled = ((bool)(resources.GetObject("_checkSubDirectories.Enabled")));
			this._checkSubDirectories.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_checkSubDirectories.FlatStyle")));
			this._checkSubDirectories.Font = ((System.Drawing.Font)(resources.GetObject("_checkSubDirectories.Font")));
			this._checkSubDirectories.Image = ((System.Drawing.Image)(resources.GetObject("_checkSubDirectories.Image")));
			this._checkSubDirectories.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkSubDirectories.ImageAlign")));
			this._checkSubDirectories.ImageIndex = ((int)(resources.GetObject("_checkSubDirectories.ImageIndex")));
			this._checkSubDirectories.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_checkSubDirectories.ImeMode")));
			this._checkSubDirectories.Location = ((System.Drawing.Point)(resources.GetObject("_checkSubDirectories.Location")));
			this._checkSubDirectories.Name = "_checkSubDirectories";
			this._checkSubDirectories.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_checkSubDirectories.RightToLeft")));
			this._checkSubDirectories.Size = ((System.Drawing.Size)(resources.GetObject("_checkSubDirectories.Size")));
			this._checkSubDirectories.TabIndex = ((int)(resources.GetObject("_checkSubDirectories.TabIndex")));
			this._checkSubDirectories.Text = resources.GetString("_checkSubDirectories.Text");
			this._checkSubDirectories.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_checkSubDirectories.TextAlign")));
			this._checkSubDirectories.Visible = ((bool)(resources.GetObject("_checkSubDirectories.Visible")));
			this._checkSubDirectories.CheckedChanged += new System.EventHandler(this._checkSubDirectories_CheckedChanged);
			// 
			// _labelSelectProject
			// 
			this._labelSelectProject.AccessibleDescription = resources.GetString("_labelSelectProject.AccessibleDescription");
			this._labelSelectProject.AccessibleName = resources.GetString("_labelSelectProject.AccessibleName");
			this._labelSelectProject.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelSelectProject.Anchor")));
			this._labelSelectProject.AutoSize = ((bool)(resources.GetObject("_labelSelectProject.AutoSize")));
			this._labelSelectProject.BackColor = System.Drawing.Color.Transparent;
			this._labelSelectProject.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelSelectProject.Dock")));
			this._labelSelectProject.Enabled = ((bool)(resources.GetObject("_labelSelectProject.Enabled")));
			this._labelSelectProject.Font = ((System.Drawing.Font)(resources.GetObject("_labelSelectProject.Font")));
			this._labelSelectProject.Image = ((System.Drawing.Image)(resources.GetObject("_labelSelectProject.Image")));
			this._labelSelectProject.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelSelectProject.ImageAlign")));
			this._labelSelectProject.ImageIndex = ((int)(resources.GetObject("_labelSelectProject.ImageIndex")));
			this._labelSelectProject.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelSelectProject.ImeMode")));
			this._labelSelectProject.Location = ((System.Drawing.Point)(resources.GetObject("_labelSelectProject.Location")));
			this._labelSelectProject.Name = "_labelSelectProject";
			this._labelSelectProject.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelSelectProject.RightToLeft")));
			this._labelSelectProject.Size = ((System.Drawing.Size)(resources.GetObject("_labelSelectProject.Size")));
			this._labelSelectProject.TabIndex = ((int)(resources.GetObject("_labelSelectProject.TabIndex")));
			this._labelSelectProject.Text = resources.GetString("_labelSelectProject.Text");
			this._labelSelectProject.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelSelectProject.TextAlign")));
			this._labelSelectProject.Visible = ((bool)(resources.GetObject("_labelSelectProject.Visible")));
			// 
			// _pageConvert
			// 
			this._pageConvert.AccessibleDescription = resources.GetString("_pageConvert.AccessibleDescription");
			this._pageConvert.AccessibleName = resources.GetString("_pageConvert.AccessibleName");
			this._pageConvert.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_pageConvert.Anchor")));
			this._pageConvert.AutoScroll = ((bool)(resources.GetObject("_pageConvert.AutoScroll")));
			this._pageConvert.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_pageConvert.AutoScrollMargin")));
			this._pageConvert.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_pageConvert.AutoScrollMinSize")));
			this._pageConvert.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_pageConvert.BackgroundImage")));
			this._pageConvert.CaptionTitle = resources.GetString("_pageConvert.CaptionTitle");
			this._pageConvert.Controls.Add(this._listSelected);
			this._pageConvert.Controls.Add(this._pathDestination);
			this._pageConvert.Controls.Add(this._labelDestination);
			this._pageConvert.Controls.Add(this._labelContinue);
			this._pageConvert.Controls.Add(this._labelProjectList);
			this._pageConvert.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_pageConvert.Dock")));
			this._pageConvert.Enabled = ((bool)(resources.GetObject("_pageConvert.Enabled")));
			this._pageConvert.Font = ((System.Drawing.Font)(resources.GetObject("_pageConvert.Font")));
			this._pageConvert.FullPage = false;
			this._pageConvert.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_pageConvert.ImeMode")));
			this._pageConvert.InactiveBackColor = System.Drawing.Color.Empty;
			this._pageConvert.InactiveTextBackColor = System.Drawing.Color.Empty;
			this._pageConvert.InactiveTextColor = System.Drawing.Color.Empty;
			this._pageConvert.Location = ((System.Drawing.Point)(resources.GetObject("_pageConvert.Location")));
			this._pageConvert.Name = "_pageConvert";
			this._pageConvert.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_pageConvert.RightToLeft")));
			this._pageConvert.SelectBackColor = System.Drawing.Color.Empty;
			this._pageConvert.Selected = false;
			this._pageConvert.SelectTextBackColor = System.Drawing.Color.Empty;
			this._pageConvert.SelectTextColor = System.Drawing.Color.Empty;
			this._pageConvert.Size = ((System.Drawing.Size)(resources.GetObject("_pageConvert.Size")));
			this._pageConvert.SubTitle = resources.GetString("_pageConvert.SubTitle");
			this._pageConvert.TabIndex = ((int)(resources.GetObject("_pageConvert.TabIndex")));
			this._pageConvert.Text = resources.GetString("_pageConvert.Text");
			this._pageConvert.Title = resources.GetString("_pageConvert.Title");
			this._pageConvert.ToolTip = resources.GetString("_pageConvert.ToolTip");
			this._pageConvert.Visible = ((bool)(resources.GetObject("_pageConvert.Visible")));
			// 
			// _listSelected
			// 
			this._listSelected.AccessibleDescription = resources.GetString("_listSelected.AccessibleDescription");
			this._listSelected.AccessibleName = resources.GetString("_listSelected.AccessibleName");
			this._listSelected.Alignment = ((System.Windows.Forms.ListViewAlignment)(resources.GetObject("_listSelected.Alignment")));
			this._listSelected.AllwaysHighlight = true;
			this._listSelected.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_listSelected.Anchor")));
			this._listSelected.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_listSelected.BackgroundImage")));
			this._listSelected.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
																							this._columenProject,
																							this._columnPath});
			this._listSelected.ColumnSorters = new Zennelia.Controls.EnumSorter[] {
																				   Zennelia.Controls.EnumSorter.TextNocase,
																				   Zennelia.Controls.EnumSorter.TextNocase};
			this._listSelected.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_listSelected.Dock")));
			this._listSelected.Enabled = ((bool)(resources.GetObject("_listSelected.Enabled")));
			this._listSelected.Font = ((System.Drawing.Font)(resources.GetObject("_listSelected.Font")));
			this._listSelected.FullRowSelect = true;
			this._listSelected.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_listSelected.ImeMode")));
			this._listSelected.LabelWrap = ((bool)(resources.GetObject("_listSelected.LabelWrap")));
			this._listSelected.Location = ((System.Drawing.Point)(resources.GetObject("_listSelected.Location")));
			this._listSelected.Name = "_listSelected";
			this._listSelected.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_listSelected.RightToLeft")));
			this._listSelected.ShadeColor = System.Drawing.SystemColors.ControlLight;
			this._listSelected.Size = ((System.Drawing.Size)(resources.GetObject("_listSelected.Size")));
			this._listSelected.SortColumn = 0;
			this._listSelected.TabIndex = ((int)(resources.GetObject("_listSelected.TabIndex")));
			this._listSelected.Text = resources.GetString("_listSelected.Text");
			this._listSelected.View = System.Windows.Forms.View.Details;
			this._listSelected.Visible = ((bool)(resources.GetObject("_listSelected.Visible")));
			// 
			// _columenProject
			// 
			this._columenProject.Text = resources.GetString("_columenProject.Text");
			this._columenProject.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_columenProject.TextAlign")));
			this._columenProject.Width = ((int)(resources.GetObject("_columenProject.Width")));
			// 
			// _columnPath
			// 
			this._columnPath.Text = resources.GetString("_columnPath.Text");
			this._columnPath.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_columnPath.TextAlign")));
			this._columnPath.Width = ((int)(resources.GetObject("_columnPath.Width")));
			// 
			// _pathDestination
			// 
			this._pathDestination.AccessibleDescription = resources.GetString("_pathDestination.AccessibleDescription");
			this._pathDestination.AccessibleName = resources.GetString("_pathDestination.AccessibleName");
			this._pathDestination.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_pathDestination.Anchor")));
			this._pathDestination.AutoScroll = ((bool)(resources.GetObject("_pathDestination.AutoScroll")));
			this._pathDestination.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_pathDestination.AutoScrollMargin")));
			this._pathDestination.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_pathDestination.AutoScrollMinSize")));
			this._pathDestination.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_pathDestination.BackgroundImage")));
			this._pathDestination.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_pathDestination.Dock")));
			this._pathDestination.Enabled = ((bool)(resources.GetObject("_pathDestination.Enabled")));
			this._pathDestination.Font = ((System.Drawing.Font)(resources.GetObject("_pathDestination.Font")));
			this._pathDestination.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_pathDestination.ImeMode")));
			this._pathDestination.Location = ((System.Drawing.Point)(resources.GetObject("_pathDestination.Location")));
			this._pathDestination.Name = "_pathDestination";
			this._pathDestination.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_pathDestination.RightToLeft")));
			this._pathDestination.SelectedLocation = @"\";
			this._pathDestination.Size = ((System.Drawing.Size)(resources.GetObject("_pathDestination.Size")));
			this._pathDestination.TabIndex = ((int)(resources.GetObject("_pathDestination.TabIndex")));
			this._pathDestination.Visible = ((bool)(resources.GetObject("_pathDestination.Visible")));
			this._pathDestination.OnPathSelected += new Zennelia.Controls.PathSelect.PathSelected(this._pathDestination_OnPathSelected);
			// 
			// _labelDestination
			// 
			this._labelDestination.AccessibleDescription = resources.GetString("_labelDestination.AccessibleDescription");
			this._labelDestination.AccessibleName = resources.GetString("_labelDestination.AccessibleName");
			this._labelDestination.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelDestination.Anchor")));
			this._labelDestination.AutoSize = ((bool)(resources.GetObject("_labelDestination.AutoSize")));
			this._labelDestination.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelDestination.Dock")));
			this._labelDestination.Enabled = ((bool)(resources.GetObject("_labelDestination.Enabled")));
			this._labelDestination.Font = ((System.Drawing.Font)(resources.GetObject("_labelDestination.Font")));
			this._labelDestination.Image = ((System.Drawing.Image)(resources.GetObject("_labelDestination.Image")));
			this._labelDestination.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDestination.ImageAlign")));
			this._labelDestination.ImageIndex = ((int)(resources.GetObject("_labelDestination.ImageIndex")));
			this._labelDestination.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelDestination.ImeMode")));
			this._labelDestination.Location = ((System.Drawing.Point)(resources.GetObject("_labelDestination.Location")));
			this._labelDestination.Name = "_labelDestination";
			this._labelDestination.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelDestination.RightToLeft")));
			this._labelDestination.Size = ((System.Drawing.Size)(resources.GetObject("_labelDestination.Size")));
			this._labelDestination.TabIndex = ((int)(resources.GetObject("_labelDestination.TabIndex")));
			this._labelDestination.Text = resources.GetString("_labelDestination.Text");
			this._labelDestination.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelDestination.TextAlign")));
			this._labelDestination.Visible = ((bool)(resources.GetObject("_labelDestination.Visible")));
			// 
			// _labelContinue
			// 
			this._labelContinue.AccessibleDescription = resources.GetString("_labelContinue.AccessibleDescription");
			this._labelContinue.AccessibleName = resources.GetString("_labelContinue.AccessibleName");
			this._labelContinue.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelContinue.Anchor")));
			this._labelContinue.AutoSize = ((bool)(resources.GetObject("_labelContinue.AutoSize")));
			this._labelContinue.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelContinue.Dock")));
			this._labelContinue.Enabled = ((bool)(resources.GetObject("_labelContinue.Enabled")));
			this._labelContinue.Font = ((System.Drawing.Font)(resources.GetObject("_labelContinue.Font")));
			this._labelContinue.Image = ((System.Drawing.Image)(resources.GetObject("_labelContinue.Image")));
			this._labelContinue.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelContinue.ImageAlign")));
			this._labelContinue.ImageIndex = ((int)(resources.GetObject("_labelContinue.ImageIndex")));
			this._labelContinue.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelContinue.ImeMode")));
			this._labelContinue.Location = ((System.Drawing.Point)(resources.GetObject("_labelContinue.Location")));
			this._labelContinue.Name = "_labelContinue";
			this._labelContinue.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelContinue.RightToLeft")));
			this._labelContinue.Size = ((System.Drawing.Size)(resources.GetObject("_labelContinue.Size")));
			this._labelContinue.TabIndex = ((int)(resources.GetObject("_labelContinue.TabIndex")));
			this._labelContinue.Text = resources.GetString("_labelContinue.Text");
			this._labelContinue.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelContinue.TextAlign")));
			this._labelContinue.Visible = ((bool)(resources.GetObject("_labelContinue.Visible")));
			// 
			// _labelProjectList
			// 
			this._labelProjectList.AccessibleDescription = resources.GetString("_labelProjectList.AccessibleDescription");
			this._labelProjectList.AccessibleName = resources.GetString("_labelProjectList.AccessibleName");
			this._labelProjectList.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelProjectList.Anchor")));
			this._labelProjectList.AutoSize = ((bool)(resources.GetObject("_labelProjectList.AutoSize")));
			this._labelProjectList.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelProjectList.Dock")));
			this._labelProjectList.Enabled = ((bool)(resources.GetObject("_labelProjectList.Enabled")));
			this._labelProjectList.Font = ((System.Drawing.Font)(resources.GetObject("_labelProjectList.Font")));
			this._labelProjectList.Image = ((System.Drawing.Image)(resources.GetObject("_labelProjectList.Image")));
			this._labelProjectList.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelProjectList.ImageAlign")));
			this._labelProjectList.ImageIndex = ((int)(resources.GetObject("_labelProjectList.ImageIndex")));
			this._labelProjectList.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelProjectList.ImeMode")));
			this._labelProjectList.Location = ((System.Drawing.Point)(resources.GetObject("_labelProjectList.Location")));
			this._labelProjectList.Name = "_labelProjectList";
			this._labelProjectList.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelProjectList.RightToLeft")));
			this._labelProjectList.Size = ((System.Drawing.Size)(resources.GetObject("_labelProjectList.Size")));
			this._labelProjectList.TabIndex = ((int)(resources.GetObject("_labelProjectList.TabIndex")));
			this._labelProjectList.Text = resources.GetString("_labelProjectList.Text");
			this._labelProjectList.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelProjectList.TextAlign")));
			this._labelProjectList.Visible = ((bool)(resources.GetObject("_labelProjectList.Visible")));
			// 
			// columnHeader1
			// 
			this.columnHeader1.Text = resources.GetString("columnHeader1.Text");
			this.columnHeader1.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("columnHeader1.TextAlign")));
			this.columnHeader1.Width = ((int)(resources.GetObject("columnHeader1.Width")));
			// 
			// columnHeader2
			// 
			this.columnHeader2.Text = resources.GetString("columnHeader2.Text");
			this.columnHeader2.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("columnHeader2.TextAlign")));
			this.columnHeader2.Width = ((int)(resources.GetObject("columnHeader2.Width")));
			// 
			// ConvertWizard
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.Add(this._wizardControl);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "ConvertWizard";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this._pageBeginConvert.ResumeLayout(false);
			this._pageProjectSelect.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this._listProjects)).EndInit();
			this._pageConvert.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Each line of the text must hold a name, a doubled backslash, then the file path. For
		/// example, "Alpha\\D:\p\a.pro" gives name "Alpha" and file "D:\p\a.pro". Lines without the
		/// separator, or with it at position 0, are skipped, and so are files that do not exist on
		/// disk.
		/// </summary>
		private void CreateProjects ()
		{
			// A fresh buffer on every call; 10000 is only the starting capacity.
			_stream = new System.Text.StringBuilder ( 10000 );
			if ( _checkSubDirectories.Checked )
			{
				ProgessBusy bp = new ProgessBusy ();
				bp.Title = "Verzeichnisse werden durchsucht .... " ;
				// The worker appends to _stream while ShowDialog blocks here, so the text is read
				// only after the dialog has closed.
				ThreadPool.QueueUserWorkItem ( new WaitCallback ( DoSearchProjects ), bp );
				bp.ShowDialog ();
			}
			else
			{
				_stream.Append ( Zennelia.API.DB.Interface.Project.GetStreamPRO ( _pathSelect.SelectedLocation, false )  );
			}
			// A null buffer means the search was aborted; the grid then keeps its previous rows.
			if ( _stream != null )
			{
				// Row 0 is the header row, so only the data rows from index 1 are removed.
				_listProjects.Rows.RemoveRange(1, _listProjects.Rows.Count - 1 );
				string[] pfad = _stream.ToString ().Split ( '\n' );
				foreach ( string P in pfad )
				{
					string ps = P.Trim ('\r');
					int pos = ps.IndexOf ( @"\\" );
					if ( pos > 0 )
					{
						string projectName = ps.Substring ( 0, pos );
						pos += 2;
						string file = ps.Substring ( pos );
						if ( File.Exists ( file ) )
						{
							C1.Win.C1FlexGrid.Row r = _listProjects.Rows.Add();
							// The file path kept in UserData is later passed through the list
							// item's Tag and used by Finish as the conversion source.
							r.UserData = file;
							// Column 0 holds the tick as a bool; CheckSelected and
							// CreateSelectedList cast it directly.
							_listProjects [ r.Index, 0 ] = false;
							_listProjects [ r.Index, 1 ] = projectName;
							_listProjects [ r.Index, 2 ] = file;
						}
					}
				}
				// Each refresh resets the destination to the search folder, replacing any earlier
				// choice.
				_pathDestination.SelectedLocation = _pathSelect.SelectedLocation;
				_stream = null;
			}
		}
		
		/// <summary>
		/// Runs on a pool thread. Thread abort and interrupt exceptions are swallowed so that the
		/// finally block still calls End on the progress dialog.
		/// </summary>
		private void DoSearchProjects ( object control )
		{
			ProgessBusy progress = ( ProgessBusy )control;
			try
			{
				progress.Begin ();
				CheckDirectory ( _pathSelect.SelectedLocation, progress );
			}
			catch ( System.Threading.ThreadAbortException )
			{
			}
			catch ( System.Threading.ThreadInterruptedException )
			{
			}
			finally
			{
				if ( progress != null )
					progress.End ();
			}
		}
		
		
		/// <summary>
		/// Depth-first: all subfolders are searched before the folder's own results are appended,
		/// so deeper results come earlier in the text. A folder that raises
		/// UnauthorizedAccessException is skipped together with its whole subtree.
		/// </summary>
		private void CheckDirectory ( string path, ProgessBusy progress )
		{
			string[] dirs;
			try
			{
				dirs = Directory.GetDirectories ( path);
			}
			catch ( UnauthorizedAccessException )
			{
				return;
			}
			progress.Info = path;
			
			for ( int i = 0; i < dirs.Length; i++ )
			{
				if ( progress.IsAborting )
				{
					// Clearing the buffer stops appends in every pending recursion level (see the
					// null check below) and also tells CreateProjects to discard the search.
					_stream = null;
					return;
				}
				CheckDirectory ( dirs [ i ], progress );
			}
			if ( _stream != null )
			{
				string sf = Zennelia.API.DB.Interface.Project.GetStreamPRO ( path, false );
				_stream.Append ( sf );
			}
		}

		/// <summary>
		/// Rebuilds the list from scratch, so repeated calls produce no duplicates. Each item gets
		/// the name, the path, and the file path as Tag.
		/// </summary>
		private void CreateSelectedList()
		{
			_listSelected.Items.Clear ();
			for ( int i = 1; i < _listProjects.Rows.Count; i++ )
			{
				if ( ( bool )_listProjects [ i, 0 ] )
				{
					ListViewItem item = _listSelected.Items.Add ( ( string ) _listProjects [ i, 1 ] );
					item.SubItems.Add ( ( string ) _listProjects [ i, 2 ] );
					item.Tag = _listProjects.Rows [ i ].UserData;
				}
			}
		}

		/// <summary>
		/// For example, with three data rows where only row 2 is ticked, the loop stops at row 2
		/// and both buttons become Yes; with no ticks, both stay No.
		/// </summary>
		private void CheckSelected ()
		{
			Crownwood.DotNetMagic.Controls.Status state = Crownwood.DotNetMagic.Controls.Status.No;
			for ( int i = 1 ; i < _listProjects.Rows.Count; i++ )
			{
				if ( (bool)_listProjects [ i, 0 ] )
				{
					state = Crownwood.DotNetMagic.Controls.Status.Yes;
					break;
				}
			}
			_wizardControl.EnableNextButton = state;
			_wizardControl.EnableFinishButton = state;
		}

		public string SearchPath
		{
			get { return _pathSelect.SelectedLocation; }
			// Setting the search path also moves the destination to the same folder.
			set { _pathSelect.SelectedLocation = value; _pathDestination.SelectedLocation = value; }
		}

		/// <summary>
		/// Ruft den Pfad ab in den die Projekte umgewandelt werden sollen.
		/// </summary>
		public string DestinationPath
		{
			get { return _pathDestination.SelectedLocation; }
		}

		#region Event_Processing
		#region _wizardControl_Load
		
		private void ConvertWizard_Load(object sender, System.EventArgs e)
		{
			CreateProjects ();
		}
		#endregion

		#region wizardControl1_WizardPageEnter
		private void wizardControl1_WizardPageEnter(Crownwood.DotNetMagic.Controls.WizardPage wp, Crownwood.DotNetMagic.Controls.WizardControl wc)
		{
			switch ( wc.SelectedIndex )
			{
				case 0:
					wc.EnableNextButton = Crownwood.DotNetMagic.Controls.Status.Yes;
					break;
				case 1:
					CheckSelected ();
					break;
				case 2:
					// The last page has no next page, so Finish is the only way forward; its state
					// stays as CheckSelected last set it.
					wc.EnableNextButton = Crownwood.DotNetMagic.Controls.Status.No;
					break;
				default:
					break;
			}
		}
		#endregion

		#region wizardControl1_WizardPageLeave
		private void wizardControl1_WizardPageLeave(Crownwood.DotNetMagic.Controls.WizardPage wp, Crownwood.DotNetMagic.Controls.WizardControl wc)
		{
			switch ( wc.SelectedIndex )
			{
				case 0:
				case 1:
					break;
				case 2:
					// Fills the overview list from the grid when this handler sees index 2.
					CreateSelectedList ();
					break;
				default:
					break;
			}
		}
		#endregion
		#endregion

		#region _listProjects_AfterEdit
		private void _listProjects_AfterEdit(object sender, C1.Win.C1FlexGrid.RowColEventArgs e)
		{
			CheckSelected ();
		}
		#endregion

		#region _wizardControl_FinishClick
		private void _wizardControl_FinishClick(object sender, System.EventArgs e)
		{
			int result = 0;
			// Rebuilt here because Finish can be enabled on the selection page, before the list
			// has ever been filled.
			CreateSelectedList ();

			try
			{
				// If the destination is missing, the user is asked. Answering No returns and keeps
				// the wizard open; a failed creation is reported and also returns.
				if ( ! Directory.Exists ( _pathDestination.SelectedLocation ) )
				{
					if ( MessageBox.Show ( this, "Der Pfad " + _pathDestination.SelectedLocation + 
						"\nin den die Projekte konvertiert werden sollen exisiert nicht\n" +
						"Soll er angelegt werden ?", "Meldung", MessageBoxButtons.YesNo ) == DialogResult.No )
					{
						return;
					}
					else
					{
						Directory.CreateDirectory ( _pathDestination.SelectedLocation );
					}
				}
			}
			catch ( Exception ex )
			{				
				MessageBox.Show ( this, "Der gewählte Pfad konnte nicht angelegt werden!\n"
					+ ex.Message , "Fehler", MessageBoxButtons.OK );
				return;
			}
			System.Collections.ArrayList pl = new System.Collections.ArrayList ( _listSelected.Items.Count );
			int n = _listSelected.Items.Count;
			int i = 0;

			Zennelia.Dialog.InfoBox ib = new Zennelia.Dialog.InfoBox ();
			ib.ShowRTFVisible = false;
			if (n > 0)
			{
				Zennelia.Common.ProgramList pList = MainFrame.ProgramList;
				ib.AppendChapter ( "Es wurden die folgenden Projekte in den angezeigten Verzeichnissen angelegt.", false );
				ib.AppendTitle ("Liste der Projekte", true);
				for ( int j = 0; j < n; j++ )
				{
					string filePath = ( string ) _listSelected.Items [ j ].Tag;
					string projectName = _listSelected.Items [ j ].SubItems [ 0 ].Text;
					Zennelia.API.DB.Structs.ProjectRecord pr;
					pr = new Zennelia.API.DB.Structs.ProjectRecord ();
						// Any exception from Convert is counted as a failure (0). Only a result
						// above zero continues.
						try
						{
							result = Zennelia.API.DB.Interface.Project.Convert ( filePath, _pathDestination.SelectedLocation, ref pr );
						}
						catch ( Exception )
						{
							result = 0;
						}
					if ( result > 0 )
					{
						// An existing entry with the same source file is removed first, so the
						// converted project replaces it rather than sitting beside it.
						Zennelia.DB.Project oldPro = MainFrame.ProjectList.FromPathAndFile ( filePath );
						if (oldPro != null)
						{
							MainFrame.ProjectList.Remove ( oldPro );
						}
						Zennelia.DB.Project pro = new Zennelia.DB.Project ( ref pr, pList );
						string key = pro.PathAndFile;
						result = Zennelia.API.DB.Interface.Project.ToActiv ( pro.PathAndFile, pro.Name );
						// A negative result from ToActiv leaves the project out of the list, even
						// though the old entry has already been removed.
						if ( result >= 0 )
						{
							MainFrame.ProjectList.Add ( pro );
							System.Threading.Thread.Sleep ( 50 );
							ib.AppendChapter ( pr.Name + "\t" +  pr.Path , true);
							i++;
						}
						else
						{
							MessageBox.Show ( this, "Die FL-Datenverwaltung kann das Projekt " + projectName + 
								" nicht in die Projekliste einfügen", "Interner Fehler" );
						}
					}
					else
					{
							MessageBox.Show ( this, "Die FL-Datenverwaltung kann das Projekt " + projectName + 
							" nicht konvertieren", "Interner Fehler" );
					}
				}
				// Refresh and the event happen once after the loop, whenever the list was
				// non-empty, even if every item failed.
				MainFrame.ProjectList.Refresh ( true );
				if (_projectsChanged != null)
					_projectsChanged(this, new EventArgs());
			}
			
			// The dialog closes with OK whether or not anything was converted. The summary box is
			// shown afterwards, and only if at least one project was added.
			this.DialogResult = DialogResult.OK;
			Close ();
			if (i > 0)
			{
				ib.ShowDialog ( this );
			}
		}
		#endregion

		private void _checkSubDirectories_CheckedChanged(object sender, System.EventArgs e)
		{
			CreateProjects ();
		}

		private void _wizardControl_CancelClick(object sender, System.EventArgs e)
		{
			this.DialogResult = DialogResult.Cancel;
			this.Close();
		}

		private void _pathSelect_OnPathSelected(object sender, Zennelia.Controls.PathSelectedEventArgs e)
		{
			if (e.PathValid)
			{
				CreateProjects ();
			}
			else
			{
				// An invalid path clears all data rows and keeps the header row.
				if ( _listProjects.Rows.Count > 1 )
				{
					_listProjects.Rows.RemoveRange (1 , _listProjects.Rows.Count -1);
				}
			}
		}

		private void _pathDestination_OnPathSelected(object sender, Zennelia.Controls.PathSelectedEventArgs e)
		{
		
		}
	}
}
