/*
 * A modal dialog for editing the column visibility, widths, sort and auto-adjust setting of the
 * FlexGridEx passed in through Grid. On load, each grid column becomes a checked list item whose
 * Tag holds a pending width, and the column names fill the sort combo. Selecting an item shows its
 * width in the spin box, and editing the spin box writes the new width back to that item's Tag. OK
 * copies the list state onto the columns by position, applies the sort and repaints the grid. Grid
 * must be set before Load, or nothing is edited.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

using C1.Win.C1FlexGrid;

namespace AlvaNo.Common.Dialog
{
	/// <summary>
	/// ColumnSettings ‚Ìà–¾ÌB
	/// </summary>
	public class ColumnSettings : System.Windows.Forms.Form
	{
		//----------------------------------------------------------------------
		// ‚u‚h
		//----------------------------------------------------------------------
		private	AlvaNo.Controls.FlexGridEx	_grid;
		/// <summary>
		/// Width editor for the selected column; its maximum is 2000.
		/// </summary>
		private System.Windows.Forms.NumericUpDown _upDownWidth;
		private System.Windows.Forms.Label _labelWidth;
		private System.Windows.Forms.Label _labelSort;
		private System.Windows.Forms.CheckBox _checkDescent;
		private System.Windows.Forms.Button _buttonOK;
		private System.Windows.Forms.Button _buttonESC;
		private System.Windows.Forms.Panel _panel;
		private System.Windows.Forms.CheckBox _checkAutoResize;
		/// <summary>
		/// Each item's check is the column's visibility and its Tag is the pending width as a boxed
		/// int.
		/// </summary>
		private System.Windows.Forms.ListView _listColumns;
		private System.Windows.Forms.ColumnHeader _columnHeaderName;
		private System.Windows.Forms.ComboBox _comboSort;
		private System.Windows.Forms.Button _buttonDefault;
		private System.ComponentModel.IContainer components;

		//----------------------------------------------------------------------
		// ‚d‚r
		//----------------------------------------------------------------------
		public ColumnSettings()
		{
			//
			// Windows Form ƒfƒUƒCƒiƒTƒ|[ƒg‚É•K—v‚Ìƒƒ\ƒbƒhB
			//
			InitializeComponent();
			//
			// Šm•Ûsave‚·‚éƒIƒuƒWƒFƒNƒgŒ^‚É‚Íƒ_ƒ~[’l‚ðÝ’è
			_grid = null;
		}

		//----------------------------------------------------------------------
		/// <summary>
		/// Žg—p’†‚Ì‚·‚×‚Ä‚ÌƒŠƒ\[ƒXfB
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Only explicit disposal releases the designer-owned components.
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose( disposing );
		}

		//----------------------------------------------------------------------
		#region ƒtƒH[ƒ€ ƒfƒUƒCƒi ‚Å¶¬‚³‚ê‚½ƒR[ƒh 
		//----------------------------------------------------------------------
		/// <summary>
		/// fƒUƒCƒi ƒTƒ|[ƒg‚É•K—v‚Èƒƒ\ƒbƒhB
		/// ‚±‚Ìƒƒ\ƒbƒh‚Ì“à—e‚ðƒR[ƒ h ƒGƒfƒBƒ^‚ÅC³‚µ‚È‚¢‚Å‚­‚¾‚³‚¢B
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager( typeof( ColumnSettings ) );
			this._upDownWidth = new System.Windows.Forms.NumericUpDown();
			this._labelWidth = new System.Windows.Forms.Label();
			this._panel = new System.Windows.Forms.Panel();
			this._buttonDefault = new System.Windows.Forms.Button();
			this._listColumns = new System.Windows.Forms.ListView();
			this._columnHeaderName = new System.Windows.Forms.ColumnHeader();
			this._checkAutoResize = new System.Windows.Forms.CheckBox();
			this._checkDescent = new System.Windows.Forms.CheckBox();
			this._comboSort = new System.Windows.Forms.ComboBox();
			this._labelSort = new System.Windows.Forms.Label();
			this._buttonOK = new System.Windows.Forms.Button();
			this._buttonESC = new System.Windows.Forms.Button();
			((System.ComponentModel.ISupportInitialize)(this._upDownWidth)).BeginInit();
			this._panel.SuspendLayout();
			this.SuspendLayout();
			// 
			// _upDownWidth
			// 
			this._upDownWidth.AccessibleDescription = resources.GetString( "_upDownWidth.AccessibleDescription" );
			this._upDownWidth.AccessibleName = resources.GetString( "_upDownWidth.AccessibleName" );
			this._upDownWidth.Anchor = ( (System.Windows.Forms.AnchorStyles)( resources.GetObject( "_upDownWidth.Anchor" ) ) );
			this._upDownWidth.Dock = ( (System.Windows.Forms.DockStyle)( resources.GetObject( "_upDownWidth.Dock" ) ) );
			this._upDownWidth.Enabled = ( (bool)( resources.GetObject( "_upDownWidth.Enabled" ) ) );
			this._upDownWidth.Font = ( (System.Drawing.Font)( resources.GetObject( "_upDownWidth.Font" ) ) );
			this._upDownWidth.ImeMode = ( (System.Windows.Forms.ImeMode)( resources.GetObject( "_upDownWidth.ImeMode" ) ) );
			this._upDownWidth.Location = ( (System.Drawing.Point)( resources.GetObject( "_upDownWidth.Location" ) ) );
			this._upDownWidth.Maximum = new System.Decimal( new int[] {
																		  2000,
																		  0,
																		  0,
																		  0} );
			this._upDownWidth.Name = "_upDownWidth";
			this._upDownWidth.RightToLeft = ( (System.Windows.Forms.RightToLeft)( resources.GetObject( "_upDownWidth.RightToLeft" ) ) );
			this._upDownWidth.Size = ( (System.Drawing.Size)( resources.GetObject( "_upDownWidth.Size" ) ) );
			this._upDownWidth.TabIndex = ( (int)( resources.GetObject( "_upDownWidth.TabIndex" ) ) );
			this._upDownWidth.TextAlign = ( (System.Windows.Forms.HorizontalAlignment)( resources.GetObject( "_upDownWidth.TextAlign" ) ) );
			this._upDownWidth.ThousandsSeparator = ( (bool)( resources.GetObject( "_upDownWidth.ThousandsSeparator" ) ) );
			this._upDownWidth.UpDownAlign = ( (System.Windows.Forms.LeftRightAlignment)( resources.GetObject( "_upDownWidth.UpDownAlign" ) ) );
			this._upDownWidth.Visible = ( (bool)( resources.GetObject( "_upDownWidth.Visible" ) ) );
			this._upDownWidth.ValueChanged += new System.EventHandler(this._upDownWidth_ValueChanged);
			// 
			// _labelWidth
			// 
			this._labelWidth.AccessibleDescription = resources.GetString( "_labelWidth.AccessibleDescription" );
			this._labelWidth.AccessibleName = resources.GetString( "_labelWidth.AccessibleName" );
			this._labelWidth.Anchor = ( (System.Windows.Forms.AnchorStyles)( resources.GetObject( "_labelWidth.Anchor" ) ) );
			this._labelWidth.AutoSize = ( (bool)( resources.GetObject( "_labelWidth.AutoSize" ) ) );
			this._labelWidth.Dock = ( (System.Windows.Forms.DockStyle)( resources.GetObject( "_labelWidth.Dock" ) ) );
			this._labelWidth.Enabled = ( (bool)( resources.GetObject( "_labelWidth.Enabled" ) ) );
			this._labelWidth.Font = ( (System.Drawing.Font)( resources.GetObject( "_labelWidth.Font" ) ) );
			this._labelWidth.Image = ( (System.Drawing.Image)( resources.GetObject( "_labelWidth.Image" ) ) );
			this._labelWidth.ImageAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_labelWidth.ImageAlign" ) ) );
			this._labelWidth.ImageIndex = ( (int)( resources.GetObject( "_labelWidth.ImageIndex" ) ) );
			this._labelWidth.ImeMode = ( (System.Windows.Forms.ImeMode)( resources.GetObject( "_labelWidth.ImeMode" ) ) );
			this._labelWidth.Location = ( (System.Drawing.Point)( resources.GetObject( "_labelWidth.Location" ) ) );
			this._labelWidth.Name = "_labelWidth";
			this._labelWidth.RightToLeft = ( (System.Windows.Forms.RightToLeft)( resources.GetObject( "_labelWidth.RightToLeft" ) ) );
			this._labelWidth.Size = ( (System.Drawing.Size)( resources.GetObject( "_labelWidth.Size" ) ) );
			this._labelWidth.TabIndex = ( (int)( resources.GetObject( "_labelWidth.TabIndex" ) ) );
			this._labelWidth.Text = resources.GetString( "_labelWidth.Text" );
			this._labelWidth.TextAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_labelWidth.TextAlign" ) ) );
			this._labelWidth.Visible = ( (bool)( resources.GetObject( "_labelWidth.Visible" ) ) );
			// 
			// _panel
			// 
			this._panel.AccessibleDescription = resources.GetString( "_panel.AccessibleDescription" );
			this._panel.AccessibleName = resources.GetString( "_panel.AccessibleName" );
			this._panel.Anchor = ( (System.Windows.Forms.AnchorStyles)( resources.GetObject( "_panel.Anchor" ) ) );
			this._panel.AutoScroll = ( (bool)( resources.GetObject( "_panel.AutoScroll" ) ) );
			this._panel.AutoScrollMargin = ( (System.Drawing.Size)( resources.GetObject( "_panel.AutoScrollMargin" ) ) );
			this._panel.AutoScrollMinSize = ( (System.Drawing.Size)( resources.GetObject( "_panel.AutoScrollMinSize" ) ) );
			this._panel.BackColor = System.Drawing.SystemColors.ControlLight;
			this._panel.BackgroundImage = ( (System.Drawing.Image)( resources.GetObject( "_panel.BackgroundImage" ) ) );
			this._panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this._panel.Controls.Add(this._buttonDefault);
			this._panel.Controls.Add(this._listColumns);
			this._panel.Controls.Add(this._checkAutoResize);
			this._panel.Controls.Add(this._checkDescent);
			this._panel.Controls.Add(this._comboSort);
			this._panel.Controls.Add(this._labelSort);
			this._panel.Controls.Add(this._upDownWidth);
			this._panel.Controls.Add(this._labelWidth);
			this._panel.Dock = ( (System.Windows.Forms.DockStyle)( resources.GetObject( "_panel.Dock" ) ) );
			this._panel.Enabled = ( (bool)( resources.GetObject( "_panel.Enabled" ) ) );
			this._panel.Font = ( (System.Drawing.Font)( resources.GetObject( "_panel.Font" ) ) );
			this._panel.ImeMode = ( (System.Windows.Forms.ImeMode)( resources.GetObject( "_panel.ImeMode" ) ) );
			this._panel.Location = ( (System.Drawing.Point)( resources.GetObject( "_panel.Location" ) ) );
			this._panel.Name = "_panel";
			this._panel.RightToLeft = ( (System.Windows.Forms.RightToLeft)( resources.GetObject( "_panel.RightToLeft" ) ) );
			this._panel.Size = ( (System.Drawing.Size)( resources.GetObject( "_panel.Size" ) ) );
			this._panel.TabIndex = ( (int)( resources.GetObject( "_panel.TabIndex" ) ) );
			this._panel.Text = resources.GetString( "_panel.Text" );
			this._panel.Visible = ( (bool)( resources.GetObject( "_panel.Visible" ) ) );
			// 
			// _buttonDefault
			// 
			this._buttonDefault.AccessibleDescription = resources.GetString( "_buttonDefault.AccessibleDescription" );
			this._buttonDefault.AccessibleName = resources.GetString( "_buttonDefault.AccessibleName" );
			this._buttonDefault.Anchor = ( (System.Windows.Forms.AnchorStyles)( resources.GetObject( "_buttonDefault.Anchor" ) ) );
			this._buttonDefault.BackgroundImage = ( (System.Drawing.Image)( resources.GetObject( "_buttonDefault.BackgroundImage" ) ) );
			this._buttonDefault.Dock = ( (System.Windows.Forms.DockStyle)( resources.GetObject( "_buttonDefault.Dock" ) ) );
			this._buttonDefault.Enabled = ( (bool)( resources.GetObject( "_buttonDefault.Enabled" ) ) );
			this._buttonDefault.FlatStyle = ( (System.Windows.Forms.FlatStyle)( resources.GetObject( "_buttonDefault.FlatStyle" ) ) );
			this._buttonDefault.Font = ( (System.Drawing.Font)( resources.GetObject( "_buttonDefault.Font" ) ) );
			this._buttonDefault.Image = ( (System.Drawing.Image)( resources.GetObject( "_buttonDefault.Image" ) ) );
			this._buttonDefault.ImageAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_buttonDefault.ImageAlign" ) ) );
			this._buttonDefault.ImageIndex = ( (int)( resources.GetObject( "_buttonDefault.ImageIndex" ) ) );
			this._buttonDefault.ImeMode = ( (System.Windows.Forms.ImeMode)( resources.GetObject( "_buttonDefault.ImeMode" ) ) );
			this._buttonDefault.Location = ( (System.Drawing.Point)( resources.GetObject( "_buttonDefault.Location" ) ) );
			this._buttonDefault.Name = "_buttonDefault";
			this._buttonDefault.RightToLeft = ( (System.Windows.Forms.RightToLeft)( resources.GetObject( "_buttonDefault.RightToLeft" ) ) );
			this._buttonDefault.Size = ( (System.Drawing.Size)( resources.GetObject( "_buttonDefault.Size" ) ) );
			this._buttonDefault.TabIndex = ( (int)( resources.GetObject( "_buttonDefault.TabIndex" ) ) );
			this._buttonDefault.Text = resources.GetString( "_buttonDefault.Text" );
			this._buttonDefault.TextAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_buttonDefault.TextAlign" ) ) );
			this._buttonDefault.Visible = ( (bool)( resources.GetObject( "_buttonDefault.Visible" ) ) );
			this._buttonDefault.Click += new System.EventHandler(this._buttonDefault_Click);
			// 
			// _listColumns
			// 
			this._listColumns.AccessibleDescription = resources.GetString( "_listColumns.AccessibleDescription" );
			this._listColumns.AccessibleName = resources.GetString( "_listColumns.AccessibleName" );
			this._listColumns.Alignment = ( (System.Windows.Forms.ListViewAlignment)( resources.GetObject( "_listColumns.Alignment" ) ) );
			this._listColumns.Anchor = ( (System.Windows.Forms.AnchorStyles)( resources.GetObject( "_listColumns.Anchor" ) ) );
			this._listColumns.BackgroundImage = ( (System.Drawing.Image)( resources.GetObject( "_listColumns.BackgroundImage" ) ) );
			this._listColumns.CheckBoxes = true;
			this._listColumns.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
																							this._columnHeaderName});
			this._listColumns.Dock = ( (System.Windows.Forms.DockStyle)( resources.GetObject( "_listColumns.Dock" ) ) );
			this._listColumns.Enabled = ( (bool)( resources.GetObject( "_listColumns.Enabled" ) ) );
			this._listColumns.Font = ( (System.Drawing.Font)( resources.GetObject( "_listColumns.Font" ) ) );
			this._listColumns.FullRowSelect = true;
			this._listColumns.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
			this._listColumns.HideSelection = false;
			this._listColumns.ImeMode = ( (System.Windows.Forms.ImeMode)( resources.GetObject( "_listColumns.ImeMode" ) ) );
			this._listColumns.LabelWrap = ( (bool)( resources.GetObject( "_listColumns.LabelWrap" ) ) );
			this._listColumns.Location = ( (System.Drawing.Point)( resources.GetObject( "_listColumns.Location" ) ) );
			this._listColumns.MultiSelect = false;
			this._listColumns.Name = "_listColumns";
			this._listColumns.RightToLeft = ( (System.Windows.Forms.RightToLeft)( resources.GetObject( "_listColumns.RightToLeft" ) ) );
			this._listColumns.Size = ( (System.Drawing.Size)( resources.GetObject( "_listColumns.Size" ) ) );
			this._listColumns.TabIndex = ( (int)( resources.GetObject( "_listColumns.TabIndex" ) ) );
			this._listColumns.Text = resources.GetString( "_listColumns.Text" );
			this._listColumns.View = System.Windows.Forms.View.Details;
			this._listColumns.Visible = ( (bool)( resources.GetObject( "_listColumns.Visible" ) ) );
			this._listColumns.SelectedIndexChanged += new System.EventHandler(this._listColumns_SelectedIndexChanged);
			// 
			// _columnHeaderName
			// 
			this._columnHeaderName.Text = resources.GetString( "_columnHeaderName.Text" );
			this._columnHeaderName.TextAlign = ( (System.Windows.Forms.HorizontalAlignment)( resources.GetObject( "_columnHeaderName.TextAlign" ) ) );
			this._columnHeaderName.Width = ( (int)( resources.GetObject( "_columnHeaderName.Width" ) ) );
			// 
			// _checkAutoResize
			// 
			this._checkAutoResize.AccessibleDescription = resources.GetString( "_checkAutoResize.AccessibleDescription" );
			this._checkAutoResize.AccessibleName = resources.GetString( "_checkAutoResize.AccessibleName" );
			this._checkAutoResize.Anchor = ( (System.Windows.Forms.AnchorStyles)( resources.GetObject( "_checkAutoResize.Anchor" ) ) );
			this._checkAutoResize.Appearance = ( (System.Windows.Forms.Appearance)( resources.GetObject( "_checkAutoResize.Appearance" ) ) );
			this._checkAutoResize.BackgroundImage = ( (System.Drawing.Image)( resources.GetObject( "_checkAutoResize.BackgroundImage" ) ) );
			this._checkAutoResize.CheckAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_checkAutoResize.CheckAlign" ) ) );
			this._checkAutoResize.Dock = ( (System.Windows.Forms.DockStyle)( resources.GetObject( "_checkAutoResize.Dock" ) ) );
			this._checkAutoResize.Enabled = ( (bool)( resources.GetObject( "_checkAutoResize.Enabled" ) ) );
			this._checkAutoResize.FlatStyle = ( (System.Windows.Forms.FlatStyle)( resources.GetObject( "_checkAutoResize.FlatStyle" ) ) );
			this._checkAutoResize.Font = ( (System.Drawing.Font)( resources.GetObject( "_checkAutoResize.Font" ) ) );
			this._checkAutoResize.Image = ( (System.Drawing.Image)( resources.GetObject( "_checkAutoResize.Image" ) ) );
			this._checkAutoResize.ImageAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_checkAutoResize.ImageAlign" ) ) );
			this._checkAutoResize.ImageIndex = ( (int)( resources.GetObject( "_checkAutoResize.ImageIndex" ) ) );
			this._checkAutoResize.ImeMode = ( (System.Windows.Forms.ImeMode)( resources.GetObject( "_checkAutoResize.ImeMode" ) ) );
			this._checkAutoResize.Location = ( (System.Drawing.Point)( resources.GetObject( "_checkAutoResize.Location" ) ) );
			this._checkAutoResize.Name = "_checkAutoResize";
			this._checkAutoResize.RightToLeft = ( (System.Windows.Forms.RightToLeft)( resources.GetObject( "_checkAutoResize.RightToLeft" ) ) );
			this._checkAutoResize.Size = ( (System.Drawing.Size)( resources.GetObject( "_checkAutoResize.Size" ) ) );
			this._checkAutoResize.TabIndex = ( (int)( resources.GetObject( "_checkAutoResize.TabIndex" ) ) );
			this._checkAutoResize.Text = resources.GetString( "_checkAutoResize.Text" );
			this._checkAutoResize.TextAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_checkAutoResize.TextAlign" ) ) );
			this._checkAutoResize.Visible = ( (bool)( resources.GetObject( "_checkAutoResize.Visible" ) ) );
			// 
			// _checkDescent
			// 
			this._checkDescent.AccessibleDescription = resources.GetString( "_checkDescent.AccessibleDescription" );
			this._checkDescent.AccessibleName = resources.GetString( "_checkDescent.AccessibleName" );
			this._checkDescent.Anchor = ( (System.Windows.Forms.AnchorStyles)( resources.GetObject( "_checkDescent.Anchor" ) ) );
			this._checkDescent.Appearance = ( (System.Windows.Forms.Appearance)( resources.GetObject( "_checkDescent.Appearance" ) ) );
			this._checkDescent.BackgroundImage = ( (System.Drawing.Image)( resources.GetObject( "_checkDescent.BackgroundImage" ) ) );
			this._checkDescent.CheckAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_checkDescent.CheckAlign" ) ) );
			this._checkDescent.Dock = ( (System.Windows.Forms.DockStyle)( resources.GetObject( "_checkDescent.Dock" ) ) );
			this._checkDescent.Enabled = ( (bool)( resources.GetObject( "_checkDescent.Enabled" ) ) );
			this._checkDescent.FlatStyle = ( (System.Windows.Forms.FlatStyle)( resources.GetObject( "_checkDescent.FlatStyle" ) ) );
			this._checkDescent.Font = ( (System.Drawing.Font)( resources.GetObject( "_checkDescent.Font" ) ) );
			this._checkDescent.Image = ( (System.Drawing.Image)( resources.GetObject( "_checkDescent.Image" ) ) );
			this._checkDescent.ImageAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_checkDescent.ImageAlign" ) ) );
			this._checkDescent.ImageIndex = ( (int)( resources.GetObject( "_checkDescent.ImageIndex" ) ) );
			this._checkDescent.ImeMode = ( (System.Windows.Forms.ImeMode)( resources.GetObject( "_checkDescent.ImeMode" ) ) );
			this._checkDescent.Location = ( (System.Drawing.Point)( resources.GetObject( "_checkDescent.Location" ) ) );
			this._checkDescent.Name = "_checkDescent";
			this._checkDescent.RightToLeft = ( (System.Windows.Forms.RightToLeft)( resources.GetObject( "_checkDescent.RightToLeft" ) ) );
			this._checkDescent.Size = ( (System.Drawing.Size)( resources.GetObject( "_checkDescent.Size" ) ) );
			this._checkDescent.TabIndex = ( (int)( resources.GetObject( "_checkDescent.TabIndex" ) ) );
			this._checkDescent.Text = resources.GetString( "_checkDescent.Text" );
			this._checkDescent.TextAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_checkDescent.TextAlign" ) ) );
			this._checkDescent.Visible = ( (bool)( resources.GetObject( "_checkDescent.Visible" ) ) );
			// 
			// _comboSort
			// 
			this._comboSort.AccessibleDescription = resources.GetString( "_comboSort.AccessibleDescription" );
			this._comboSort.AccessibleName = resources.GetString( "_comboSort.AccessibleName" );
			this._comboSort.Anchor = ( (System.Windows.Forms.AnchorStyles)( resources.GetObject( "_comboSort.Anchor" ) ) );
			this._comboSort.BackgroundImage = ( (System.Drawing.Image)( resources.GetObject( "_comboSort.BackgroundImage" ) ) );
			this._comboSort.Dock = ( (System.Windows.Forms.DockStyle)( resources.GetObject( "_comboSort.Dock" ) ) );
			this._comboSort.Enabled = ( (bool)( resources.GetObject( "_comboSort.Enabled" ) ) );
			this._comboSort.Font = ( (System.Drawing.Font)( resources.GetObject( "_comboSort.Font" ) ) );
			this._comboSort.ImeMode = ( (System.Windows.Forms.ImeMode)( resources.GetObject( "_comboSort.ImeMode" ) ) );
			this._comboSort.IntegralHeight = ( (bool)( resources.GetObject( "_comboSort.IntegralHeight" ) ) );
			this._comboSort.ItemHeight = ( (int)( resources.GetObject( "_comboSort.ItemHeight" ) ) );
			this._comboSort.Location = ( (System.Drawing.Point)( resources.GetObject( "_comboSort.Location" ) ) );
			this._comboSort.MaxDropDownItems = ( (int)( resources.GetObject( "_comboSort.MaxDropDownItems" ) ) );
			this._comboSort.MaxLength = ( (int)( resources.GetObject( "_comboSort.MaxLength" ) ) );
			this._comboSort.Name = "_comboSort";
			this._comboSort.RightToLeft = ( (System.Windows.Forms.RightToLeft)( resources.GetObject( "_comboSort.RightToLeft" ) ) );
			this._comboSort.Size = ( (System.Drawing.Size)( resources.GetObject( "_comboSort.Size" ) ) );
			this._comboSort.TabIndex = ( (int)( resources.GetObject( "_comboSort.TabIndex" ) ) );
			this._comboSort.Text = resources.GetString( "_comboSort.Text" );
			this._comboSort.Visible = ( (bool)( resources.GetObject( "_comboSort.Visible" ) ) );
			// 
			// _labelSort
			// 
			this._labelSort.AccessibleDescription = resources.GetString( "_labelSort.AccessibleDescription" );
			this._labelSort.AccessibleName = resources.GetString( "_labelSort.AccessibleName" );
			this._labelSort.Anchor = ( (System.Windows.Forms.AnchorStyles)( resources.GetObject( "_labelSort.Anchor" ) ) );
			this._labelSort.AutoSize = ( (bool)( resources.GetObject( "_labelSort.AutoSize" ) ) );
			this._labelSort.Dock = ( (System.Windows.Forms.DockStyle)( resources.GetObject( "_labelSort.Dock" ) ) );
			this._labelSort.Enabled = ( (bool)( resources.GetObject( "_labelSort.Enabled" ) ) );
			this._labelSort.Font = ( (System.Drawing.Font)( resources.GetObject( "_labelSort.Font" ) ) );
			this._labelSort.Image = ( (System.Drawing.Image)( resources.GetObject( "_labelSort.Image" ) ) );
			this._labelSort.ImageAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_labelSort.ImageAlign" ) ) );
			this._labelSort.ImageIndex = ( (int)( resources.GetObject( "_labelSort.ImageIndex" ) ) );
			this._labelSort.ImeMode = ( (System.Windows.Forms.ImeMode)( resources.GetObject( "_labelSort.ImeMode" ) ) );
			this._labelSort.Location = ( (System.Drawing.Point)( resources.GetObject( "_labelSort.Location" ) ) );
			this._labelSort.Name = "_labelSort";
			this._labelSort.RightToLeft = ( (System.Windows.Forms.RightToLeft)( resources.GetObject( "_labelSort.RightToLeft" ) ) );
			this._labelSort.Size = ( (System.Drawing.Size)( resources.GetObject( "_labelSort.Size" ) ) );
			this._labelSort.TabIndex = ( (int)( resources.GetObject( "_labelSort.TabIndex" ) ) );
			this._labelSort.Text = resources.GetString( "_labelSort.Text" );
			this._labelSort.TextAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_labelSort.TextAlign" ) ) );
			this._labelSort.Visible = ( (bool)( resources.GetObject( "_labelSort.Visible" ) ) );
			// 
			// _buttonOK
			// 
			this._buttonOK.AccessibleDescription = resources.GetString( "_buttonOK.AccessibleDescription" );
			this._buttonOK.AccessibleName = resources.GetString( "_buttonOK.AccessibleName" );
			this._buttonOK.Anchor = ( (System.Windows.Forms.AnchorStyles)( resources.GetObject( "_buttonOK.Anchor" ) ) );
			this._buttonOK.BackgroundImage = ( (System.Drawing.Image)( resources.GetObject( "_buttonOK.BackgroundImage" ) ) );
			this._buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this._buttonOK.Dock = ( (System.Windows.Forms.DockStyle)( resources.GetObject( "_buttonOK.Dock" ) ) );
			this._buttonOK.Enabled = ( (bool)( resources.GetObject( "_buttonOK.Enabled" ) ) );
			this._buttonOK.FlatStyle = ( (System.Windows.Forms.FlatStyle)( resources.GetObject( "_buttonOK.FlatStyle" ) ) );
			this._buttonOK.Font = ( (System.Drawing.Font)( resources.GetObject( "_buttonOK.Font" ) ) );
			this._buttonOK.Image = ( (System.Drawing.Image)( resources.GetObject( "_buttonOK.Image" ) ) );
			this._buttonOK.ImageAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_buttonOK.ImageAlign" ) ) );
			this._buttonOK.ImageIndex = ( (int)( resources.GetObject( "_buttonOK.ImageIndex" ) ) );
			this._buttonOK.ImeMode = ( (System.Windows.Forms.ImeMode)( resources.GetObject( "_buttonOK.ImeMode" ) ) );
			this._buttonOK.Location = ( (System.Drawing.Point)( resources.GetObject( "_buttonOK.Location" ) ) );
			this._buttonOK.Name = "_buttonOK";
			this._buttonOK.RightToLeft = ( (System.Windows.Forms.RightToLeft)( resources.GetObject( "_buttonOK.RightToLeft" ) ) );
			this._buttonOK.Size = ( (System.Drawing.Size)( resources.GetObject( "_buttonOK.Size" ) ) );
			this._buttonOK.TabIndex = ( (int)( resources.GetObject( "_buttonOK.TabIndex" ) ) );
			this._buttonOK.Text = resources.GetString( "_buttonOK.Text" );
			this._buttonOK.TextAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_buttonOK.TextAlign" ) ) );
			this._buttonOK.Visible = ( (bool)( resources.GetObject( "_buttonOK.Visible" ) ) );
			this._buttonOK.Click += new System.EventHandler(this._buttonOK_Click);
			// 
			// _buttonESC
			// 
			this._buttonESC.AccessibleDescription = resources.GetString( "_buttonESC.AccessibleDescription" );
			this._buttonESC.AccessibleName = resources.GetString( "_buttonESC.AccessibleName" );
			this._buttonESC.Anchor = ( (System.Windows.Forms.AnchorStyles)( resources.GetObject( "_buttonESC.Anchor" ) ) );
			this._buttonESC.BackgroundImage = ( (System.Drawing.Image)( resources.GetObject( "_buttonESC.BackgroundImage" ) ) );
			this._buttonESC.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this._buttonESC.Dock = ( (System.Windows.Forms.DockStyle)( resources.GetObject( "_buttonESC.Dock" ) ) );
			this._buttonESC.Enabled = ( (bool)( resources.GetObject( "_buttonESC.Enabled" ) ) );
			this._buttonESC.FlatStyle = ( (System.Windows.Forms.FlatStyle)( resources.GetObject( "_buttonESC.FlatStyle" ) ) );
			this._buttonESC.Font = ( (System.Drawing.Font)( resources.GetObject( "_buttonESC.Font" ) ) );
			this._buttonESC.Image = ( (System.Drawing.Image)( resources.GetObject( "_buttonESC.Image" ) ) );
			this._buttonESC.ImageAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_buttonESC.ImageAlign" ) ) );
			this._buttonESC.ImageIndex = ( (int)( resources.GetObject( "_buttonESC.ImageIndex" ) ) );
			this._buttonESC.ImeMode = ( (System.Windows.Forms.ImeMode)( resources.GetObject( "_buttonESC.ImeMode" ) ) );
			this._buttonESC.Location = ( (System.Drawing.Point)( resources.GetObject( "_buttonESC.Location" ) ) );
			this._buttonESC.Name = "_buttonESC";
			this._buttonESC.RightToLeft = ( (System.Windows.Forms.RightToLeft)( resources.GetObject( "_buttonESC.RightToLeft" ) ) );
			this._buttonESC.Size = ( (System.Drawing.Size)( resources.GetObject( "_buttonESC.Size" ) ) );
			this._buttonESC.TabIndex = ( (int)( resources.GetObject( "_buttonESC.TabIndex" ) ) );
			this._buttonESC.Text = resources.GetString( "_buttonESC.Text" );
			this._buttonESC.TextAlign = ( (System.Drawing.ContentAlignment)( resources.GetObject( "_buttonESC.TextAlign" ) ) );
			this._buttonESC.Visible = ( (bool)( resources.GetObject( "_buttonESC.Visible" ) ) );
			// 
			// ColumnSettings
			// 
			this.AccessibleDescription = resources.GetString( "$this.AccessibleDescription" );
			this.AccessibleName = resources.GetString( "$this.AccessibleName" );
			this.AutoScaleBaseSize = ( (System.Drawing.Size)( resources.GetObject( "$this.AutoScaleBaseSize" ) ) );
			this.AutoScroll = ( (bool)( resources.GetObject( "$this.AutoScroll" ) ) );
			this.AutoScrollMargin = ( (System.Drawing.Size)( resources.GetObject( "$this.AutoScrollMargin" ) ) );
			this.AutoScrollMinSize = ( (System.Drawing.Size)( resources.GetObject( "$this.AutoScrollMinSize" ) ) );
			this.BackgroundImage = ( (System.Drawing.Image)( resources.GetObject( "$this.BackgroundImage" ) ) );
			this.ClientSize = ( (System.Drawing.Size)( resources.GetObject( "$this.ClientSize" ) ) );
			this.Controls.Add(this._buttonESC);
			this.Controls.Add(this._buttonOK);
			this.Controls.Add(this._panel);
			this.Enabled = ( (bool)( resources.GetObject( "$this.Enabled" ) ) );
			this.Font = ( (System.Drawing.Font)( resources.GetObject( "$this.Font" ) ) );
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Icon = ( (System.Drawing.Icon)( resources.GetObject( "$this.Icon" ) ) );
			this.ImeMode = ( (System.Windows.Forms.ImeMode)( resources.GetObject( "$this.ImeMode" ) ) );
			this.Location = ( (System.Drawing.Point)( resources.GetObject( "$this.Location" ) ) );
			this.MaximumSize = ( (System.Drawing.Size)( resources.GetObject( "$this.MaximumSize" ) ) );
			this.MinimumSize = ( (System.Drawing.Size)( resources.GetObject( "$this.MinimumSize" ) ) );
			this.Name = "ColumnSettings";
			this.RightToLeft = ( (System.Windows.Forms.RightToLeft)( resources.GetObject( "$this.RightToLeft" ) ) );
			this.StartPosition = ( (System.Windows.Forms.FormStartPosition)( resources.GetObject( "$this.StartPosition" ) ) );
			this.Text = resources.GetString( "$this.Text" );
			this.Load += new System.EventHandler(this.ColumnSettings_Load);
			this.Closed += new System.EventHandler(this.ColumnSettings_Closed);
			((System.ComponentModel.ISupportInitialize)(this._upDownWidth)).EndInit();
			this._panel.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion
		//----------------------------------------------------------------------

		//----------------------------------------------------------------------
		#region ƒvƒƒpƒeƒB
		//----------------------------------------------------------------------
		//----------------------------------------------------------------------
		/// <summary>
		/// €–Ú‚ðÝ’è‚·‚éFlexGridEx‚ðŽæ“¾l‘ã“üB
		/// </summary>
		public AlvaNo.Controls.FlexGridEx Grid {
			// Write-only; Load reads the columns once, so setting it later has no effect.
			set {
				_grid = value;
			}
		}
		#endregion
		#region ƒƒ\ƒbƒh
		//----------------------------------------------------------------------
		private void ColumnSettings_Load(object sender, System.EventArgs e)
		{
			if (_grid != null)
			{
				foreach (Column c in _grid.Cols)
				{
					// Items are added in column order, so item i stands for column i, which OK and
					// Default rely on.
					ListViewItem lvi = _listColumns.Items.Add(c.Name);
					lvi.Checked = c.Visible;
					lvi.Tag = c.Width;
					_comboSort.Items.Add(c.Name);

					SortFlags sort = c.Sort;
					// If several columns are sorted, the last one in the loop sets the combo text
					// and the descending check.
					if (sort != SortFlags.None)
					{
						_checkDescent.Checked = (sort == SortFlags.Descending);
						_comboSort.SelectedText = c.Name;
					}
				}
				_checkAutoResize.Checked = _grid.AutoAdjust;
			}
		}

		//----------------------------------------------------------------------
		private void ColumnSettings_Closed(object sender, System.EventArgs e)
		{
		}

		//----------------------------------------------------------------------
		private void _listColumns_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (_listColumns.SelectedIndices.Count == 1)
			{
				int index = _listColumns.SelectedIndices[0];
				int width = (int)_listColumns.Items[index].Tag;
				// Clamps the width into the spin box's range, e.g. 2500 shows as 2000.
				_upDownWidth.Value = Math.Max(_upDownWidth.Minimum, Math.Min(_upDownWidth.Maximum, width));
				// Setting Value raised ValueChanged, which stored the clamped 2000 in the Tag;
				// this puts the real 2500 back, so selecting an item alone never changes a width.
				_listColumns.Items[index].Tag = width;
			}
		}

		//----------------------------------------------------------------------
		private void _upDownWidth_ValueChanged(object sender, System.EventArgs e)
		{
			if (_listColumns.SelectedIndices.Count == 1)
			{
				int index = _listColumns.SelectedIndices[0];
				int orgWidth = (int)_listColumns.Items[index].Tag;
				int newWidth = (int)_upDownWidth.Value;
				// Equal widths are left untouched.
				if (orgWidth != newWidth)
				{
					_listColumns.Items[index].Tag = newWidth;
				}
			}
		}

		//----------------------------------------------------------------------
		private void _buttonOK_Click(object sender, System.EventArgs e)
		{
			if (_grid != null)
			{
				int sortIndex = -1;
				foreach (Column c in _grid.Cols)
				{
					// Depends on the item order built in Load.
					ListViewItem lvi = _listColumns.Items[c.Index];

					c.Visible = lvi.Checked;
					c.Width = (int)lvi.Tag;

					// Matches on the combo text; if two columns share a name, the later one wins.
					if (_comboSort.Text == c.Name)
					{
						sortIndex = c.Index;
					}
				}

				// A value of -1 means no column matched, so the grid's current sort is kept.
				if (sortIndex >= 0)
				{
					SortFlags sort = (_checkDescent.Checked) ? SortFlags.Descending : SortFlags.Ascending;
					_grid.Sort(sort, sortIndex);
				}

				_grid.AutoAdjust = _checkAutoResize.Checked;
				_grid.Invalidate();
			}
		}

		//----------------------------------------------------------------------
		private void _buttonDefault_Click(object sender, System.EventArgs e)
		{
			if (_grid != null)
			{
				for (int i = 0; i < _grid.Cols.Count; i++)
				{
					Column c = _grid.Cols[i];
					// UserData must hold a boxed int. The width is applied to the grid
					// immediately, not only on OK.
					c.Width = (int)c.UserData;

					ListViewItem lvi = _listColumns.Items[c.Index];
					// Refreshes the Tag so a later OK keeps the default width instead of the
					// earlier pending one.
					lvi.Tag = c.Width;
				}
			}
		}
		#endregion
	}
}
