/*
 * A WinForms user control for editing page-header settings: a header name, row and column counts,
 * a frame flag, an optional bitmap with its alignment and width, and a background color.
 * InitializeComponent creates the child controls, lays them out and wires their change handlers.
 * The public properties read and write those child controls directly, so the controls themselves
 * hold all the state. Each handler raises DesignChanged with an EnumDesignChange value that names
 * the setting that changed.
 */
namespace AlvaNo.Document.Dialog.Header
{
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Windows.Forms;

	/// <summary>
	/// common page-header infos
	/// </summary>
	public class PanelCommon : System.Windows.Forms.UserControl
	{
		# region members

		/// <summary>
		/// Signature of DesignChanged; the args carry which setting changed, not its new value.
		/// </summary>
		public delegate void DesignChangedEvent(object sender, DesignChangedEventArgs e);
		[
			Category("State"),
			Description("Raised when desigm has changed.")
		]

		public event DesignChangedEvent DesignChanged;

		private System.Windows.Forms.Label _labelBack;
		private System.Windows.Forms.Label _labelBitmapPosition;
		private System.Windows.Forms.PictureBox _pictureLogo;
		private System.Windows.Forms.Button _buttonSelect;
		private System.Windows.Forms.Label _labelWidth;
		private System.Windows.Forms.Label _labelCountRows;
		private System.Windows.Forms.CheckBox _checkBitmap;
		private System.Windows.Forms.CheckBox _checkFrame;
		private System.Windows.Forms.RadioButton _radioLeft;
		private System.Windows.Forms.RadioButton _radioRight;
		private System.Windows.Forms.NumericUpDown _upDownCols;
		private System.Windows.Forms.Label _labelCountCols;
		private System.Windows.Forms.NumericUpDown _upDownRows;
		private System.Windows.Forms.NumericUpDown _upDownWidth;
		private System.Windows.Forms.OpenFileDialog _openFileDialog;
		private Zennelia.Controls.ColorButton _colorBack;
		private System.Windows.Forms.TextBox _textHeaderName;
		/// <summary>
		/// Declared internal rather than private, so other types in the same assembly can reach
		/// this warning label.
		/// </summary>
		internal System.Windows.Forms.Label _labelHeadName;
		private Zennelia.Controls.RoundGroupBox _groupHeaderName;
		private Zennelia.Controls.RoundGroupBox _groupDesign;
		private Zennelia.Controls.RoundGroupBox _groupBitmap;
		/// <summary>
		/// Erforderliche Designervariable.
		/// </summary>
		private System.ComponentModel.Container components = null;
		#endregion members

		# region construction

		public PanelCommon()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();

		}

		/// <summary>
		/// Die verwendeten Ressourcen bereinigen.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// The designer container is released only on an explicit Dispose, not when called from
			// a finalizer.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Vom Komponenten-Designer generierter Code
		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung. 
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(PanelCommon));
			this._upDownCols = new System.Windows.Forms.NumericUpDown();
			this._labelCountCols = new System.Windows.Forms.Label();
			this._labelBack = new System.Windows.Forms.Label();
			this._labelBitmapPosition = new System.Windows.Forms.Label();
			this._pictureLogo = new System.Windows.Forms.PictureBox();
			this._buttonSelect = new System.Windows.Forms.Button();
			this._labelWidth = new System.Windows.Forms.Label();
			this._upDownWidth = new System.Windows.Forms.NumericUpDown();
			this._upDownRows = new System.Windows.Forms.NumericUpDown();
			this._labelCountRows = new System.Windows.Forms.Label();
			this._checkBitmap = new System.Windows.Forms.CheckBox();
			this._checkFrame = new System.Windows.Forms.CheckBox();
			this._radioLeft = new System.Windows.Forms.RadioButton();
			this._radioRight = new System.Windows.Forms.RadioButton();
			this._openFileDialog = new System.Windows.Forms.OpenFileDialog();
			this._colorBack = new Zennelia.Controls.ColorButton();
			this._textHeaderName = new System.Windows.Forms.TextBox();
			this._labelHeadName = new System.Windows.Forms.Label();
			this._groupHeaderName = new Zennelia.Controls.RoundGroupBox();
			this._groupDesign = new Zennelia.Controls.RoundGroupBox();
			this._groupBitmap = new Zennelia.Controls.RoundGroupBox();
			((System.ComponentModel.ISupportInitialize)(this._upDownCols)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this._upDownWidth)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this._upDownRows)).BeginInit();
			this._groupHeaderName.SuspendLayout();
			this._groupDesign.SuspendLayout();
			this._groupBitmap.SuspendLayout();
			this.SuspendLayout();
			// 
			// _upDownCols
			// 
			this._upDownCols.Location = new System.Drawing.Point(320, 24);
			this._upDownCols.Maximum = new decimal(new int[] {
																 3,
																 0,
																 0,
																 0});
			this._upDownCols.Minimum = new decimal(new int[] {
																 1,
																 0,
																 0,
																 0});
			this._upDownCols.Name = "_upDownCols";
			this._upDownCols.Size = new System.Drawing.Size(32, 20);
			this._upDownCols.TabIndex = 112;
			this._upDownCols.Value = new decimal(new int[] {
															   3,
															   0,
															   0,
															   0});
			this._upDownCols.ValueChanged += new System.EventHandler(this._upDownCols_ValueChanged);
			// 
			// _labelCountCols
			// 
			this._labelCountCols.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._labelCountCols.Location = new System.Drawing.Point(208, 24);
			this._labelCountCols.Name = "_labelCountCols";
			this._labelCountCols.Size = new System.Drawing.Size(88, 16);
			this._labelCountCols.TabIndex = 113;
			this._labelCountCols.Text = "Anzahl  Spalten:";
			this._labelCountCols.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// _labelBack
			// 
			this._labelBack.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._labelBack.Location = new System.Drawing.Point(160, 56);
			this._labelBack.Name = "_labelBack";
			this._labelBack.Size = new System.Drawing.Size(96, 16);
			this._labelBack.TabIndex = 109;
			this._labelBack.Text = "Hintergrundfarbe :";
			this._labelBack.Visible = false;
			// 
			// _labelBitmapPosition
			// 
			this._labelBitmapPosition.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._labelBitmapPosition.Location = new System.Drawing.Point(16, 24);
			this._labelBitmapPosition.Name = "_labelBitmapPosition";
			this._labelBitmapPosition.Size = new System.Drawing.Size(120, 16);
			this._labelBitmapPosition.TabIndex = 108;
			this._labelBitmapPosition.Text = "Position im Seitenkopf";
			this._labelBitmapPosition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// _pictureLogo
			// 
			this._pictureLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this._pictureLogo.Image = ((System.Drawing.Image)(resources.GetObject("_pictureLogo.Image")));
			this._pictureLogo.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._pictureLogo.Location = new System.Drawing.Point(320, 24);
			this._pictureLogo.Name = "_pictureLogo";
			this._pictureLogo.Size = new System.Drawing.Size(80, 80);
			this._pictureLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
			this._pictureLogo.TabIndex = 104;
			this._pictureLogo.TabStop = false;
			// 
			// _buttonSelect
			// 
			this._buttonSelect.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._buttonSelect.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._buttonSelect.Location = new System.Drawing.Point(416, 80);
			this._buttonSelect.Name = "_buttonSelect";
			this._buttonSelect.Size = new System.Drawing.Size(128, 23);
			this._buttonSelect.TabIndex = 103;
			this._buttonSelect.Text = "Bitmap auswählen ...";
			this._buttonSelect.Click += new System.EventHandler(this._buttonSelect_Click);
			// 
			// _labelWidth
			// 
			this._labelWidth.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._labelWidth.Location = new System.Drawing.Point(184, 48);
			this._labelWidth.Name = "_labelWidth";
			this._labelWidth.Size = new System.Drawing.Size(64, 16);
			this._labelWidth.TabIndex = 106;
			this._labelWidth.Text = "Breite [mm]";
			// 
			// _upDownWidth
			// 
			this._upDownWidth.Location = new System.Drawing.Point(192, 72);
			this._upDownWidth.Maximum = new decimal(new int[] {
																  30,
																  0,
																  0,
																  0});
			this._upDownWidth.Minimum = new decimal(new int[] {
																  10,
																  0,
																  0,
																  0});
			this._upDownWidth.Name = "_upDownWidth";
			this._upDownWidth.Size = new System.Drawing.Size(56, 20);
			this._upDownWidth.TabIndex = 105;
			this._upDownWidth.Value = new decimal(new int[] {
																20,
																0,
																0,
																0});
			this._upDownWidth.ValueChanged += new System.EventHandler(this._upDownWidth_ValueChanged);
			// 
			// _upDownRows
			// 
			this._upDownRows.Location = new System.Drawing.Point(136, 24);
			this._upDownRows.Maximum = new decimal(new int[] {
																 4,
																 0,
																 0,
																 0});
			this._upDownRows.Minimum = new decimal(new int[] {
																 1,
																 0,
																 0,
																 0});
			this._upDownRows.Name = "_upDownRows";
			this._upDownRows.Size = new System.Drawing.Size(32, 20);
			this._upDownRows.TabIndex = 97;
			this._upDownRows.Value = new decimal(new int[] {
															   3,
															   0,
															   0,
															   0});
			this._upDownRows.ValueChanged += new System.EventHandler(this._upDownRows_ValueChanged);
			// 
			// _labelCountRows
			// 
			this._labelCountRows.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._labelCountRows.Location = new System.Drawing.Point(24, 24);
			this._labelCountRows.Name = "_labelCountRows";
			this._labelCountRows.Size = new System.Drawing.Size(80, 16);
			this._labelCountRows.TabIndex = 99;
			this._labelCountRows.Text = "Anzahl  Zeilen:";
			this._labelCountRows.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// _checkBitmap
			// 
			this._checkBitmap.Checked = true;
			this._checkBitmap.CheckState = System.Windows.Forms.CheckState.Checked;
			this._checkBitmap.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._checkBitmap.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._checkBitmap.Location = new System.Drawing.Point(24, 56);
			this._checkBitmap.Name = "_checkBitmap";
			this._checkBitmap.Size = new System.Drawing.Size(88, 24);
			this._checkBitmap.TabIndex = 96;
			this._checkBitmap.Text = "mit Bitmap";
			this._checkBitmap.CheckedChanged += new System.EventHandler(this._checkBitmap_CheckedChanged);
			// 
			// _checkFrame
			// 
			this._checkFrame.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._checkFrame.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._checkFrame.Location = new System.Drawing.Point(24, 80);
			this._checkFrame.Name = "_checkFrame";
			this._checkFrame.Size = new System.Drawing.Size(120, 24);
			this._checkFrame.TabIndex = 101;
			this._checkFrame.Text = "mit Rahmen";
			this._checkFrame.CheckedChanged += new System.EventHandler(this._checkFrame_CheckedChanged);
			// 
			// _radioLeft
			// 
			this._radioLeft.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._radioLeft.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._radioLeft.Location = new System.Drawing.Point(24, 48);
			this._radioLeft.Name = "_radioLeft";
			this._radioLeft.Size = new System.Drawing.Size(48, 24);
			this._radioLeft.TabIndex = 98;
			this._radioLeft.Text = "links";
			// 
			// _radioRight
			// 
			this._radioRight.Checked = true;
			this._radioRight.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._radioRight.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._radioRight.Location = new System.Drawing.Point(24, 72);
			this._radioRight.Name = "_radioRight";
			this._radioRight.Size = new System.Drawing.Size(56, 24);
			this._radioRight.TabIndex = 100;
			this._radioRight.TabStop = true;
			this._radioRight.Text = "rechts";
			this._radioRight.CheckedChanged += new System.EventHandler(this._radioRight_CheckedChanged);
			// 
			// _openFileDialog
			// 
			this._openFileDialog.DefaultExt = "bmp";
			this._openFileDialog.Filter = "Bitmap-Dateien|*.bmp";
			this._openFileDialog.Title = "Bitmap wählen";
			// 
			// _colorBack
			// 
			this._colorBack.CenterColor = System.Drawing.Color.Transparent;
			this._colorBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this._colorBack.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._colorBack.Location = new System.Drawing.Point(160, 72);
			this._colorBack.Name = "_colorBack";
			this._colorBack.TabIndex = 114;
			this._colorBack.Visible = false;
			this._colorBack.OnColorChanged += new Zennelia.Controls.ColorButton.ColorChanged(this._colorBack_OnColorChanged);
			// 
			// _textHeaderName
			// 
			this._textHeaderName.Location = new System.Drawing.Point(24, 24);
			this._textHeaderName.Name = "_textHeaderName";
			this._textHeaderName.Size = new System.Drawing.Size(208, 20);
			this._textHeaderName.TabIndex = 116;
			this._textHeaderName.Text = "Standard";
			this._textHeaderName.TextChanged += new System.EventHandler(this._textHeaderName_TextChanged);
			// 
			// _labelHeadName
			// 
			this._labelHeadName.ForeColor = System.Drawing.SystemColors.Highlight;
			this._labelHeadName.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this._labelHeadName.Location = new System.Drawing.Point(248, 24);
			this._labelHeadName.Name = "_labelHeadName";
			this._labelHeadName.Size = new System.Drawing.Size(160, 20);
			this._labelHeadName.TabIndex = 117;
			this._labelHeadName.Text = "Kopfname nicht eindeutig !";
			this._labelHeadName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// _groupHeaderName
			// 
			this._groupHeaderName.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._groupHeaderName.Controls.AddRange(new System.Windows.Forms.Control[] {
																						   this._labelHeadName,
																						   this._textHeaderName});
			this._groupHeaderName.Location = new System.Drawing.Point(8, 0);
			this._groupHeaderName.Name = "_groupHeaderName";
			this._groupHeaderName.Size = new System.Drawing.Size(632, 56);
			this._groupHeaderName.TabIndex = 118;
			this._groupHeaderName.TabStop = false;
			this._groupHeaderName.Text = "Bezeichnung des Firmenkopfes";
			// 
			// _groupDesign
			// 
			this._groupDesign.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._groupDesign.Controls.AddRange(new System.Windows.Forms.Control[] {
																					   this._upDownCols,
																					   this._checkFrame,
																					   this._labelCountCols,
																					   this._labelBack,
																					   this._checkBitmap,
																					   this._upDownRows,
																					   this._labelCountRows,
																					   this._colorBack});
			this._groupDesign.Location = new System.Drawing.Point(8, 60);
			this._groupDesign.Name = "_groupDesign";
			this._groupDesign.Size = new System.Drawing.Size(632, 116);
			this._groupDesign.TabIndex = 119;
			this._groupDesign.TabStop = false;
			this._groupDesign.Text = "Kopf Design";
			// 
			// _groupBitmap
			// 
			this._groupBitmap.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._groupBitmap.Controls.AddRange(new System.Windows.Forms.Control[] {
																					   this._radioLeft,
																					   this._radioRight,
																					   this._labelBitmapPosition,
																					   this._pictureLogo,
																					   this._buttonSelect,
																					   this._labelWidth,
																					   this._upDownWidth});
			this._groupBitmap.Location = new System.Drawing.Point(8, 180);
			this._groupBitmap.Name = "_groupBitmap";
			this._groupBitmap.Size = new System.Drawing.Size(632, 124);
			this._groupBitmap.TabIndex = 118;
			this._groupBitmap.TabStop = false;
			this._groupBitmap.Text = "Bitmap";
			// 
			// PanelCommon
			// 
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this._groupHeaderName,
																		  this._groupBitmap,
																		  this._groupDesign});
			this.Name = "PanelCommon";
			this.Size = new System.Drawing.Size(648, 312);
			((System.ComponentModel.ISupportInitialize)(this._upDownCols)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this._upDownWidth)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this._upDownRows)).EndInit();
			this._groupHeaderName.ResumeLayout(false);
			this._groupDesign.ResumeLayout(false);
			this._groupBitmap.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		#endregion construction

		#region properties

		public TextBox HeaderNameCtrl
		{
			get
			{
				return _textHeaderName;
			}
		}

		/// <summary>
		/// Reflects only the checkbox; Image can still hold a picture while this is false.
		/// </summary>
		public bool IsBitmap() 
		{
			return _checkBitmap.Checked;
		}

		public bool IsFrame() 
		{
			return _checkFrame.Checked;
		}

		/// <summary>
		/// _radioLeft has no handler of its own: switching between the two radios toggles
		/// _radioRight as well, so its CheckedChanged covers both directions.
		/// </summary>
		public bool BitmapAlignRight
		{
			get
			{
				return _radioRight.Checked;
			}
		}
		public Color HeaderColor 
		{
			get
			{
				return _colorBack.CenterColor;
			}
			set 
			{
				_colorBack.CenterColor = value;
			}
		}
		/// <summary>
		/// Returns 0 while the bitmap is disabled. For example, with the box unchecked and 20 mm
		/// stored, the getter returns 0. The setter always writes through; values outside 10..30
		/// make NumericUpDown throw, and a real change raises DesignChanged.
		/// </summary>
		public int BitmapWidth
		{
			get
			{
				if(!_checkBitmap.Checked) 
				{
					return 0;
				}
				return (int) _upDownWidth.Value;
			}
			set 
			{
				_upDownWidth.Value = (decimal) value;
			}
		}

		/// <summary>
		/// Holds the resource image until a file is chosen through _buttonSelect.
		/// </summary>
		public Image Image
		{
			get 
			{
				return _pictureLogo.Image;
			}
		}

		/// <summary>
		/// Valid range is 1..4. Setting a different value raises DesignChanged(CountRows) through
		/// the ValueChanged handler.
		/// </summary>
		public int RowCount
		{
			get 
			{
				return (int) _upDownRows.Value;
			}
			set 
			{
				_upDownRows.Value = (decimal) value;
			}
		}
		/// <summary>
		/// Valid range is 1..3, starting at 3. Setting a different value raises
		/// DesignChanged(CountColumns).
		/// </summary>
		public int ColumnCount
		{
			get 
			{
				return (int) _upDownCols.Value;
			}
			set 
			{
				_upDownCols.Value = (decimal) value;
			}
		}

		#endregion properties

		#region events

		private void _upDownCols_ValueChanged(object sender, System.EventArgs e)
		{
			if(DesignChanged != null) 
			{
				DesignChanged(this, new DesignChangedEventArgs(EnumDesignChange.CountColumns));
			}
		}

		private void _upDownRows_ValueChanged(object sender, System.EventArgs e)
		{
			if(DesignChanged != null) 
			{
				DesignChanged(this, new DesignChangedEventArgs(EnumDesignChange.CountRows));
			}
		}

		private void _upDownWidth_ValueChanged(object sender, System.EventArgs e)
		{
			if(DesignChanged != null) 
			{
				DesignChanged(this, new DesignChangedEventArgs(EnumDesignChange.BitmapWidth));
			}
		}

		/// <summary>
		/// If the chosen file cannot be loaded as a Bitmap, the exception text is shown, the
		/// previous image stays in place and no event is raised.
		/// </summary>
		private void _buttonSelect_Click(object sender, System.EventArgs e)
		{
			if(_openFileDialog.ShowDialog() == DialogResult.OK)
			{
				try
				{
					Bitmap b = new Bitmap(_openFileDialog.FileName);
					_pictureLogo.Image = b;
					_pictureLogo.Invalidate();

					if(DesignChanged != null) 
					{
						DesignChanged(this, new DesignChangedEventArgs(EnumDesignChange.Bitmap));
					}

				}
				catch(Exception ex)
				{
					MessageBox.Show(ex.Message);
				}
			}
		}

		private void _colorBack_OnColorChanged(object sender, System.EventArgs e)
		{
			if(DesignChanged != null) 
			{
				DesignChanged(this, new DesignChangedEventArgs(EnumDesignChange.BackColor));
			}
		
		}

		/// <summary>
		/// An alignment change is reported only while the bitmap is enabled; turning the bitmap on
		/// later is reported as BitmapState instead.
		/// </summary>
		private void _radioRight_CheckedChanged(object sender, System.EventArgs e)
		{
			// nur senden wenn bitmap angezeigt
			if(_checkBitmap.Checked && DesignChanged != null) 
			{
				DesignChanged(this, new DesignChangedEventArgs(EnumDesignChange.BitmapAlign));
			}
		}

		private void _checkFrame_CheckedChanged(object sender, System.EventArgs e)
		{
			if(DesignChanged != null) 
			{
				DesignChanged(this, new DesignChangedEventArgs(EnumDesignChange.FrameState));
			}
		}

		private void _checkBitmap_CheckedChanged(object sender, System.EventArgs e)
		{
			if(DesignChanged != null) 
			{
				DesignChanged(this, new DesignChangedEventArgs(EnumDesignChange.BitmapState));
			}
		}

		private void _textHeaderName_TextChanged(object sender, System.EventArgs e)
		{
			if(DesignChanged != null) 
			{
				DesignChanged(this, new DesignChangedEventArgs(EnumDesignChange.HeadNameChanged));
			}
		}

		# endregion events

		#region DesignChanged event class

		/// <summary>
		/// Changed is a public field that is set once, by the constructor.
		/// </summary>
		public class DesignChangedEventArgs : System.EventArgs
		{
			public EnumDesignChange Changed;

			public DesignChangedEventArgs(EnumDesignChange changed)
			{
				this.Changed = changed;
			}
		}
		#endregion event class
	}
}
