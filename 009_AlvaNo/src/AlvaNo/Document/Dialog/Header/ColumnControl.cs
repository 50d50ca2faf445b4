/*
 * A small overlay editor for one grid column: a drop-down picks the text alignment and a numeric
 * box sets the width. Changes are reported through AlignChanged and WidthChanged, each carrying
 * the row and column fixed at construction. UpdatePosition centers the control over that cell of a
 * C1FlexGrid, or hides it when the column is scrolled out of view. Width edits are debounced by a
 * one-second timer, and only edits made while the numeric box has focus are reported.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;

namespace AlvaNo.Document.Dialog.Header
{
	public class ColumnControl : System.Windows.Forms.UserControl
	{
		# region events

		public delegate void AlignChangedEvent(object sender, AlignChangedEventArgs e);
		[Description("Raised when align of text has changed."), Category("State")]
		public event AlignChangedEvent AlignChanged;

		public delegate void WidthChangedEvent(object sender, WidthChangedEventArgs e);
		[Description("Raised when width of tect column has changed."), Category("State")]
		public event WidthChangedEvent WidthChanged;

		# endregion events

		# region event arguments

		/// <summary>
		/// Row and Column are the values passed to the constructor, not the cell last passed to
		/// UpdatePosition.
		/// </summary>
		public class AlignChangedEventArgs : System.EventArgs
		{
			public TextAlignEnum Align;
			public int Row;
			public int Column;

			public AlignChangedEventArgs(TextAlignEnum align, int row, int col) 
			{
				this.Row = row;
				this.Column = col;
				this.Align = align;
			}
		}

		public class WidthChangedEventArgs : System.EventArgs
		{
			public int Width;
			public int Row;
			public int Column;

			public WidthChangedEventArgs(int width, int row, int col) 
			{
				this.Width = width;
				this.Row = row;
				this.Column = col;
			}
		}

		# endregion event arguments

		private System.Windows.Forms.ComboBox _comboAlign;

		private System.Windows.Forms.Label _labelWidth;
		private System.Windows.Forms.Label _labelAlign;
		private System.Windows.Forms.NumericUpDown _upDownWidth;
		private System.Windows.Forms.Timer _timerUpDown;
		private System.ComponentModel.IContainer components;
		/// <summary>
		/// Stays -1 only if never set; the constructor overwrites both, and they are then only
		/// echoed into event arguments.
		/// </summary>
		private int _row = -1;
		private int _col = -1;

		public ColumnControl(int row, int col)
		{
			this._row = row;
			this._col = col;

			InitializeComponent();
			// Items must be added after InitializeComponent, which creates the combo. The three
			// texts must match the literals compared in the selection handler and in Alignment.
			this._comboAlign.Items.AddRange(new object[] {
															"links",
															"mittig",
															"rechts"});
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Component Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{ 
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ColumnControl));
			this._comboAlign = new System.Windows.Forms.ComboBox();
			this._labelWidth = new System.Windows.Forms.Label();
			this._labelAlign = new System.Windows.Forms.Label();
			this._upDownWidth = new System.Windows.Forms.NumericUpDown();
			this._timerUpDown = new System.Windows.Forms.Timer(this.components);
			((System.ComponentModel.ISupportInitialize)(this._upDownWidth)).BeginInit();
			this.SuspendLayout();
			// 
			// _comboAlign
			// 
			this._comboAlign.AccessibleDescription = resources.GetString("_comboAlign.AccessibleDescription");
			this._comboAlign.AccessibleName = resources.GetString("_comboAlign.AccessibleName");
			this._comboAlign.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_comboAlign.Anchor")));
			this._comboAlign.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_comboAlign.BackgroundImage")));
			this._comboAlign.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_comboAlign.Dock")));
			this._comboAlign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this._comboAlign.Enabled = ((bool)(resources.GetObject("_comboAlign.Enabled")));
			this._comboAlign.Font = ((System.Drawing.Font)(resources.GetObject("_comboAlign.Font")));
			this._comboAlign.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_comboAlign.ImeMode")));
			this._comboAlign.IntegralHeight = ((bool)(resources.GetObject("_comboAlign.IntegralHeight")));
			this._comboAlign.ItemHeight = ((int)(resources.GetObject("_comboAlign.ItemHeight")));
			this._comboAlign.Location = ((System.Drawing.Point)(resources.GetObject("_comboAlign.Location")));
			this._comboAlign.MaxDropDownItems = ((int)(resources.GetObject("_comboAlign.MaxDropDownItems")));
			this._comboAlign.MaxLength = ((int)(resources.GetObject("_comboAlign.MaxLength")));
			this._comboAlign.Name = "_comboAlign";
			this._comboAlign.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_comboAlign.RightToLeft")));
			this._comboAlign.Size = ((System.Drawing.Size)(resources.GetObject("_comboAlign.Size")));
			this._comboAlign.TabIndex = ((int)(resources.GetObject("_comboAlign.TabIndex")));
			this._comboAlign.Text = resources.GetString("_comboAlign.Text");
			this._comboAlign.Visible = ((bool)(resources.GetObject("_comboAlign.Visible")));
			this._comboAlign.SelectedIndexChanged += new System.EventHandler(this._comboAlign_SelectedIndexChanged);
			// 
			// _labelWidth
			// 
			this._labelWidth.AccessibleDescription = resources.GetString("_labelWidth.AccessibleDescription");
			this._labelWidth.AccessibleName = resources.GetString("_labelWidth.AccessibleName");
			this._labelWidth.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelWidth.Anchor")));
			this._labelWidth.AutoSize = ((bool)(resources.GetObject("_labelWidth.AutoSize")));
			this._labelWidth.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelWidth.Dock")));
			this._labelWidth.Enabled = ((bool)(resources.GetObject("_labelWidth.Enabled")));
			this._labelWidth.Font = ((System.Drawing.Font)(resources.GetObject("_labelWidth.Font")));
			this._labelWidth.Image = ((System.Drawing.Image)(resources.GetObject("_labelWidth.Image")));
			this._labelWidth.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelWidth.ImageAlign")));
			this._labelWidth.ImageIndex = ((int)(resources.GetObject("_labelWidth.ImageIndex")));
			this._labelWidth.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelWidth.ImeMode")));
			this._labelWidth.Location = ((System.Drawing.Point)(resources.GetObject("_labelWidth.Location")));
			this._labelWidth.Name = "_labelWidth";
			this._labelWidth.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelWidth.RightToLeft")));
			this._labelWidth.Size = ((System.Drawing.Size)(resources.GetObject("_labelWidth.Size")));
			this._labelWidth.TabIndex = ((int)(resources.GetObject("_labelWidth.TabIndex")));
			this._labelWidth.Text = resources.GetString("_labelWidth.Text");
			this._labelWidth.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelWidth.TextAlign")));
			this._labelWidth.Visible = ((bool)(resources.GetObject("_labelWidth.Visible")));
			// 
			// _labelAlign
			// 
			this._labelAlign.AccessibleDescription = resources.GetString("_labelAlign.AccessibleDescription");
			this._labelAlign.AccessibleName = resources.GetString("_labelAlign.AccessibleName");
			this._labelAlign.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelAlign.Anchor")));
			this._labelAlign.AutoSize = ((bool)(resources.GetObject("_labelAlign.AutoSize")));
			this._labelAlign.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelAlign.Dock")));
			this._labelAlign.Enabled = ((bool)(resources.GetObject("_labelAlign.Enabled")));
			this._labelAlign.Font = ((System.Drawing.Font)(resources.GetObject("_labelAlign.Font")));
			this._labelAlign.Image = ((System.Drawing.Image)(resources.GetObject("_labelAlign.Image")));
			this._labelAlign.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelAlign.ImageAlign")));
			this._labelAlign.ImageIndex = ((int)(resources.GetObject("_labelAlign.ImageIndex")));
			this._labelAlign.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelAlign.ImeMode")));
			this._labelAlign.Location = ((System.Drawing.Point)(resources.GetObject("_labelAlign.Location")));
			this._labelAlign.Name = "_labelAlign";
			this._labelAlign.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelAlign.RightToLeft")));
			this._labelAlign.Size = ((System.Drawing.Size)(resources.GetObject("_labelAlign.Size")));
			this._labelAlign.TabIndex = ((int)(resources.GetObject("_labelAlign.TabIndex")));
			this._labelAlign.Text = resources.GetString("_labelAlign.Text");
			this._labelAlign.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelAlign.TextAlign")));
			this._labelAlign.Visible = ((bool)(resources.GetObject("_labelAlign.Visible")));
			// 
			// _upDownWidth
			// 
			this._upDownWidth.AccessibleDescription = resources.GetString("_upDownWidth.AccessibleDescription");
			this._upDownWidth.AccessibleName = resources.GetString("_upDownWidth.AccessibleName");
			this._upDownWidth.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_upDownWidth.Anchor")));
			this._upDownWidth.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_upDownWidth.Dock")));
			this._upDownWidth.Enabled = ((bool)(resources.GetObject("_upDownWidth.Enabled")));
			this._upDownWidth.Font = ((System.Drawing.Font)(resources.GetObject("_upDownWidth.Font")));
			this._upDownWidth.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_upDownWidth.ImeMode")));
			this._upDownWidth.Location = ((System.Drawing.Point)(resources.GetObject("_upDownWidth.Location")));
			this._upDownWidth.Minimum = new System.Decimal(new int[] {
																		 1,
																		 0,
																		 0,
																		 -2147483648});
			this._upDownWidth.Name = "_upDownWidth";
			this._upDownWidth.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_upDownWidth.RightToLeft")));
			this._upDownWidth.Size = ((System.Drawing.Size)(resources.GetObject("_upDownWidth.Size")));
			this._upDownWidth.TabIndex = ((int)(resources.GetObject("_upDownWidth.TabIndex")));
			this._upDownWidth.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_upDownWidth.TextAlign")));
			this._upDownWidth.ThousandsSeparator = ((bool)(resources.GetObject("_upDownWidth.ThousandsSeparator")));
			this._upDownWidth.UpDownAlign = ((System.Windows.Forms.LeftRightAlignment)(resources.GetObject("_upDownWidth.UpDownAlign")));
			this._upDownWidth.Value = new System.Decimal(new int[] {
																	   1,
																	   0,
																	   0,
																	   -2147483648});
			this._upDownWidth.Visible = ((bool)(resources.GetObject("_upDownWidth.Visible")));
			this._upDownWidth.ValueChanged += new System.EventHandler(this._upDownWidth_ValueChanged);
			// 
			// _timerUpDown
			// 
			this._timerUpDown.Interval = 1000;
			this._timerUpDown.Tick += new System.EventHandler(this._timerUpDown_Tick);
			// 
			// ColumnControl
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.Controls.Add(this._upDownWidth);
			this.Controls.Add(this._labelAlign);
			this.Controls.Add(this._labelWidth);
			this.Controls.Add(this._comboAlign);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.Name = "ColumnControl";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.Size = ((System.Drawing.Size)(resources.GetObject("$this.Size")));
			((System.ComponentModel.ISupportInitialize)(this._upDownWidth)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

		public System.Windows.Forms.ComboBox ComboAlignment
		{
			get 
			{
				return this._comboAlign;
			}
		}

		public System.Windows.Forms.NumericUpDown UpDownWidth
		{
			get 
			{
				return this._upDownWidth;
			}
		}

		/// <returns>true if row is allowed and appropriate</returns>
		public bool UpdatePosition(
			C1.Win.C1FlexGrid.C1FlexGrid grid, 
			int col,
			int row) 
		{
			// check if it applies
			if (row < 0 || col < 0) 
			{
				// Reports the position as unusable and leaves visibility untouched.
				return false;
			}
			
			// check visibility
			if ( col < grid.LeftCol || col > grid.RightCol) 
			{
				// The column lies outside the grid's visible LeftCol..RightCol range. The control
				// is hidden, but the call still counts as handled and returns true.
				if (this.Visible) 
				{
					this.Visible = false;				
				}
				return true;
			}
			
			// move inplace
			System.Drawing.Rectangle rc = grid.GetCellRect(row,col,false);
			// Centers the control horizontally over the cell. A 100-wide cell and an 80-wide
			// control give an offset of 10. If the control is wider than the cell, the offset is
			// negative.
			int vOffset = (rc.Width - this.Bounds.Width) / 2;
			this.Left = rc.X + vOffset;
			this.Top = rc.Top;
			
			// make visible
			if (this.Visible == false) 
			{
				this.Visible = true;
			}	
			return true;
		}

		private void _comboAlign_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (this.AlignChanged != null) 
			{
				// create appropriate argument
				TextAlignEnum ax = TextAlignEnum.LeftCenter;
				// Any other text, including an empty one when nothing is selected, keeps
				// LeftCenter.
				if (this._comboAlign.Text == "rechts") 
				{
					ax = TextAlignEnum.RightCenter;
				} 
				else if (this._comboAlign.Text == "mittig") 
				{
					ax = TextAlignEnum.CenterCenter;
				}

				// raise event
				this.AlignChanged(
					this, new AlignChangedEventArgs(ax,this._row, this._col));
			}		
		}

		public System.Drawing.ContentAlignment Alignment 
		{
			get 
			{
				// Same text mapping as the selection handler, but onto System.Drawing alignment
				// values.
				System.Drawing.ContentAlignment ax = System.Drawing.ContentAlignment.MiddleLeft;
				if (this._comboAlign.Text == "rechts") 
				{
					ax = System.Drawing.ContentAlignment.MiddleRight;
				} 
				else if (this._comboAlign.Text == "mittig") 
				{
					ax = System.Drawing.ContentAlignment.MiddleCenter;
				}
				return ax;
			}
		}

		public int ColumnWidth 
		{
			get 
			{
				// The cast truncates any fractional part of the decimal value.
				return (int)this._upDownWidth.Value;
			}
		}

		private void _upDownWidth_ValueChanged(object sender, System.EventArgs e)
		{
			// only on focus raise event
			if (this._upDownWidth.Focused == true) 
			{
				// Restarting the 1000 ms timer on each change means a burst of clicks yields one
				// WidthChanged, a second after the last click. Changes made while unfocused, such
				// as setting Value from code, raise nothing.
				this._timerUpDown.Stop();
				this._timerUpDown.Start();
			}
		}

		private void _timerUpDown_Tick(object sender, System.EventArgs e)
		{
			// Stopping first makes each burst fire once instead of repeating every second.
			this._timerUpDown.Stop();
			if (this.WidthChanged != null) 
			{
				// create appropriate argument
				WidthChangedEventArgs ax = 
					new WidthChangedEventArgs(
					(int)this._upDownWidth.Value,
					this._row, this._col);

				// raise event
				this.WidthChanged(
					this, ax);
			}		
		}
	}
}
