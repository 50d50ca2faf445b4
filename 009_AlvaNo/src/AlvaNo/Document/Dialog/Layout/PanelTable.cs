/*
 * Lets the user edit two table print styles, one for header rows and one for the remaining rows,
 * using sample labels, color buttons, bold and italic boxes, line-spacing lists and border-side
 * controls. Styles given through HeadStyle and BodyStyle are copied into the controls on Load, so
 * they must be set before the panel loads. Each edit handler updates a sample label and sets the
 * inherited Modified flag. Reading either property writes the control state back into the style,
 * but only when Modified is set and a style was given. Font family, size, frame color and frame
 * width are shared by both styles.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Data;
using System.Windows.Forms;
using Zennelia.Common;
using Zennelia.Controls;
using Zennelia.Printing;

namespace AlvaNo.Document.Dialog.Layout
{
	/// <summary>
	/// Er bietet einen für Tabellens passenden Zeichensatz,Hintergrundfarbe,Zeilenabstand und Randfaben
	/// </summary>
	public class PanelTable : ButtonListPanel
	{
		#region Variables
		/// <summary>
		/// Wird für die Kopfzeilen verwendet
		/// </summary>
		Zennelia.Printing.Style _headStyle;
		/// <summary>
		/// Wird für den Rest verwendet
		/// </summary>
		Zennelia.Printing.Style _bodyStyle;

		private System.Windows.Forms.Label _labelSize;
		private System.Windows.Forms.CheckBox _checkItalicHead;
		private System.Windows.Forms.CheckBox _checkBoldHead;
		private System.Windows.Forms.ComboBox _comboSize;
		private ColorButton _colorForeHead;
		private System.Windows.Forms.ComboBox _comboSpaceHead;
		private System.Windows.Forms.Label _labelForeHead;
		private ColorButton _colorBackHead;
		private System.Windows.Forms.Label _labelBackHead;
		private System.Windows.Forms.Label _labelSpaceHead;
		private System.Windows.Forms.Label _labelSampleBody;
		private System.Windows.Forms.Label _labelSpaceBody;
		private ColorButton _colorBackBody;
		private System.Windows.Forms.Label _labelBackBody;
		private System.Windows.Forms.CheckBox _checkItalicBody;
		private System.Windows.Forms.CheckBox _checkBoldBody;
		private ColorButton _colorForeBody;
		private System.Windows.Forms.ComboBox _comboSpaceBody;
		private System.Windows.Forms.Label _labelForeBody;
		/// <summary>
		/// Frame color written into both styles' borders, but loaded into this button only from the
		/// header style.
		/// </summary>
		private ColorButton _colorFrame;
		/// <summary>
		/// Frame width for both styles; InitializeComponent gives it one decimal place, steps of
		/// 0.1 and a maximum of 2.
		/// </summary>
		private System.Windows.Forms.NumericUpDown _numericThick;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label _labelSampleHead;
		/// <summary>
		/// Configured in InitializeComponent to offer fixed-pitch fonts only, up to size 12 and
		/// without effects.
		/// </summary>
		private System.Windows.Forms.FontDialog _fontDialog;
		private StripLabel stripLabel2;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label4;
		private System.ComponentModel.IContainer components;
		#endregion
		#region Konstruktoren,Destruktoren
		/// <summary>
		/// Erzeugt ein neues <see cref="PanelTable"/>
		/// </summary>
		public PanelTable()
		{
			// 
			// Erforderlich für die Windows Form-Designerunterstützung
			//
			InitializeComponent();
		}
		#endregion
		#region Methoden
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Child components are released only on an explicit Dispose, not on the finalizer
			// path.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		#region Vom Windows-Formular-Designer generierter Code
		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung. 
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(PanelTable));
			this._labelSize = new System.Windows.Forms.Label();
			this._checkItalicHead = new System.Windows.Forms.CheckBox();
			this._checkBoldHead = new System.Windows.Forms.CheckBox();
			this._comboSize = new System.Windows.Forms.ComboBox();
			this._colorForeHead = new Zennelia.Controls.ColorButton();
			this._comboSpaceHead = new System.Windows.Forms.ComboBox();
			this._labelForeHead = new System.Windows.Forms.Label();
			this._colorBackHead = new Zennelia.Controls.ColorButton();
			this._labelBackHead = new System.Windows.Forms.Label();
			this._labelSpaceHead = new System.Windows.Forms.Label();
			this._labelSampleHead = new System.Windows.Forms.Label();
			this._labelSampleBody = new System.Windows.Forms.Label();
			this._labelSpaceBody = new System.Windows.Forms.Label();
			this._colorBackBody = new Zennelia.Controls.ColorButton();
			this._labelBackBody = new System.Windows.Forms.Label();
			this._checkItalicBody = new System.Windows.Forms.CheckBox();
			this._checkBoldBody = new System.Windows.Forms.CheckBox();
			this._colorForeBody = new Zennelia.Controls.ColorButton();
			this._comboSpaceBody = new System.Windows.Forms.ComboBox();
			this._labelForeBody = new System.Windows.Forms.Label();
			this._colorFrame = new Zennelia.Controls.ColorButton();
			this._numericThick = new System.Windows.Forms.NumericUpDown();
			this.label1 = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this._fontDialog = new System.Windows.Forms.FontDialog();
			this.stripLabel2 = new Zennelia.Controls.StripLabel();
			this.label3 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this._buttonFont = new Zennelia.Controls.XPButton();
			this._groupFont = new Zennelia.Controls.RoundGroupBox();
			this._groupHeader = new Zennelia.Controls.RoundGroupBox();
			this._ctrlBorderHead = new Zennelia.Controls.BorderControl();
			this._groupBody = new Zennelia.Controls.RoundGroupBox();
			this._ctrlBorderBody = new Zennelia.Controls.BorderControl();
			((System.ComponentModel.ISupportInitialize)(this._numericThick)).BeginInit();
			this._groupFont.SuspendLayout();
			this._groupHeader.SuspendLayout();
			this._groupBody.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// _labelSize
			// 
			resources.ApplyResources(this._labelSize, "_labelSize");
			this._labelSize.Name = "_labelSize";
			// 
			// _checkItalicHead
			// 
			resources.ApplyResources(this._checkItalicHead, "_checkItalicHead");
			this._checkItalicHead.Name = "_checkItalicHead";
			this._checkItalicHead.CheckedChanged += new System.EventHandler(this._checkHead_CheckedChanged);
			// 
			// _checkBoldHead
			// 
			resources.ApplyResources(this._checkBoldHead, "_checkBoldHead");
			this._checkBoldHead.Name = "_checkBoldHead";
			this._checkBoldHead.CheckedChanged += new System.EventHandler(this._checkHead_CheckedChanged);
			// 
			// _comboSize
			// 
			resources.ApplyResources(this._comboSize, "_comboSize");
			this._comboSize.Items.AddRange(new object[] {
															resources.GetString("_comboSize.Items"),
															resources.GetString("_comboSize.Items1"),
															resources.GetString("_comboSize.Items2"),
															resources.GetString("_comboSize.Items3"),
															resources.GetString("_comboSize.Items4")});
			this._comboSize.Name = "_comboSize";
			this._comboSize.SelectedIndexChanged += new System.EventHandler(this._comboSize_SelectedIndexChanged);
			// 
			// _colorForeHead
			// 
			resources.ApplyResources(this._colorForeHead, "_colorForeHead");
			this._colorForeHead.CenterColor = System.Drawing.Color.Black;
			this._colorForeHead.Name = "_colorForeHead";
			this._colorForeHead.OnColorChanged += new Zennelia.Controls.ColorButton.ColorChanged(this._colorForeHead_OnColorChanged);
			// 
			// _comboSpaceHead
			// 
			resources.ApplyResources(this._comboSpaceHead, "_comboSpaceHead");
			this._comboSpaceHead.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this._comboSpaceHead.Items.AddRange(new object[] {
																 resources.GetString("_comboSpaceHead.Items"),
																 resources.GetString("_comboSpaceHead.Items1"),
																 resources.GetString("_comboSpaceHead.Items2"),
																 resources.GetString("_comboSpaceHead.Items3"),
																 resources.GetString("_comboSpaceHead.Items4"),
																 resources.GetString("_comboSpaceHead.Items5"),
																 resources.GetString("_comboSpaceHead.Items6"),
																 resources.GetString("_comboSpaceHead.Items7"),
																 resources.GetString("_comboSpaceHead.Items8"),
																 resources.GetString("_comboSpaceHead.Items9"),
																 resources.GetString("_comboSpaceHead.Items10"),
																 resources.GetString("_comboSpaceHead.Items11"),
																 resources.GetString("_comboSpaceHead.Items12")});
			this._comboSpaceHead.Name = "_comboSpaceHead";
			this._comboSpaceHead.SelectedIndexChanged += new System.EventHandler(this._checkHead_CheckedChanged);
			// 
			// _labelForeHead
			// 
			resources.ApplyResources(this._labelForeHead, "_labelForeHead");
			this._labelForeHead.Name = "_labelForeHead";
			// 
			// _colorBackHead
			// 
			resources.ApplyResources(this._colorBackHead, "_colorBackHead");
			this._colorBackHead.CenterColor = System.Drawing.Color.White;
			this._colorBackHead.Name = "_colorBackHead";
			this._colorBackHead.OnColorChanged += new Zennelia.Controls.ColorButton.ColorChanged(this._colorBackHead_OnColorChanged);
			// 
			// _labelBackHead
			// 
			resources.ApplyResources(this._labelBackHead, "_labelBackHead");
			this._labelBackHead.Name = "_labelBackHead";
			// 
			// _labelSpaceHead
			// 
			resources.ApplyResources(this._labelSpaceHead, "_labelSpaceHead");
			this._labelSpaceHead.Name = "_labelSpaceHead";
			// 
			// _labelSampleHead
			// 
			resources.ApplyResources(this._labelSampleHead, "_labelSampleHead");
			this._labelSampleHead.BackColor = System.Drawing.SystemColors.Window;
			this._labelSampleHead.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this._labelSampleHead.Name = "_labelSampleHead";
			// 
			// _labelSampleBody
			// 
			resources.ApplyResources(this._labelSampleBody, "_labelSampleBody");
			this._labelSampleBody.BackColor = System.Drawing.SystemColors.Window;
			this._labelSampleBody.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this._labelSampleBody.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this._labelSampleBody.Name = "_labelSampleBody";
			// 
			// _labelSpaceBody
			// 
			resources.ApplyResources(this._labelSpaceBody, "_labelSpaceBody");
			this._labelSpaceBody.Name = "_labelSpaceBody";
			// 
			// _colorBackBody
			// 
			resources.ApplyResources(this._colorBackBody, "_colorBackBody");
			this._colorBackBody.CenterColor = System.Drawing.Color.White;
			this._colorBackBody.Name = "_colorBackBody";
			this._colorBackBody.OnColorChanged += new Zennelia.Controls.ColorButton.ColorChanged(this._colorBackBody_OnColorChanged);
			// 
			// _labelBackBody
			// 
			resources.ApplyResources(this._labelBackBody, "_labelBackBody");
			this._labelBackBody.Name = "_labelBackBody";
			// 
			// _checkItalicBody
			// 
			resources.ApplyResources(this._checkItalicBody, "_checkItalicBody");
			this._checkItalicBody.Name = "_checkItalicBody";
			this._checkItalicBody.CheckedChanged += new System.EventHandler(this._checkBody_CheckedChanged);
			// 
			// _checkBoldBody
			// 
			resources.ApplyResources(this._checkBoldBody, "_checkBoldBody");
			this._checkBoldBody.Name = "_checkBoldBody";
			this._checkBoldBody.CheckedChanged += new System.EventHandler(this._checkBody_CheckedChanged);
			// 
			// _colorForeBody
			// 
			resources.ApplyResources(this._colorForeBody, "_colorForeBody");
			this._colorForeBody.CenterColor = System.Drawing.Color.Black;
			this._colorForeBody.Name = "_colorForeBody";
			this._colorForeBody.OnColorChanged += new Zennelia.Controls.ColorButton.ColorChanged(this._colorForeBody_OnColorChanged);
			// 
			// _comboSpaceBody
			// 
			resources.ApplyResources(this._comboSpaceBody, "_comboSpaceBody");
			this._comboSpaceBody.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this._comboSpaceBody.Items.AddRange(new object[] {
																 resources.GetString("_comboSpaceBody.Items"),
																 resources.GetString("_comboSpaceBody.Items1"),
																 resources.GetString("_comboSpaceBody.Items2"),
																 resources.GetString("_comboSpaceBody.Items3"),
																 resources.GetString("_comboSpaceBody.Items4"),
																 resources.GetString("_comboSpaceBody.Items5"),
																 resources.GetString("_comboSpaceBody.Items6"),
																 resources.GetString("_comboSpaceBody.Items7"),
																 resources.GetString("_comboSpaceBody.Items8"),
																 resources.GetString("_comboSpaceBody.Items9"),
																 resources.GetString("_comboSpaceBody.Items10"),
																 resources.GetString("_comboSpaceBody.Items11"),
																 resources.GetString("_comboSpaceBody.Items12")});
			this._comboSpaceBody.Name = "_comboSpaceBody";
			this._comboSpaceBody.SelectedIndexChanged += new System.EventHandler(this._checkBody_CheckedChanged);
			// 
			// _labelForeBody
			// 
			resources.ApplyResources(this._labelForeBody, "_labelForeBody");
			this._labelForeBody.Name = "_labelForeBody";
			// 
			// _colorFrame
			// 
			resources.ApplyResources(this._colorFrame, "_colorFrame");
			this._colorFrame.CenterColor = System.Drawing.Color.Black;
			this._colorFrame.Name = "_colorFrame";
			this._colorFrame.OnColorChanged += new Zennelia.Controls.ColorButton.ColorChanged(this._colorFrame_OnColorChanged);
			// 
			// _numericThick
			// 
			resources.ApplyResources(this._numericThick, "_numericThick");
			this._numericThick.DecimalPlaces = 1;
			this._numericThick.Increment = new decimal(new int[] {
																	 1,
																	 0,
																	 0,
																	 65536});
			this._numericThick.Maximum = new decimal(new int[] {
																   2,
																   0,
																   0,
																   0});
			this._numericThick.Name = "_numericThick";
			this._numericThick.ValueChanged += new System.EventHandler(this._numericThick_ValueChanged);
			// 
			// label1
			// 
			resources.ApplyResources(this.label1, "label1");
			this.label1.Name = "label1";
			// 
			// label2
			// 
			resources.ApplyResources(this.label2, "label2");
			this.label2.Name = "label2";
			// 
			// _fontDialog
			// 
			this._fontDialog.FixedPitchOnly = true;
			this._fontDialog.MaxSize = 12;
			this._fontDialog.ShowEffects = false;
			// 
			// stripLabel2
			// 
			resources.ApplyResources(this.stripLabel2, "stripLabel2");
			this.stripLabel2.Name = "stripLabel2";
			this.stripLabel2.TabStop = false;
			// 
			// label3
			// 
			resources.ApplyResources(this.label3, "label3");
			this.label3.Name = "label3";
			// 
			// label4
			// 
			resources.ApplyResources(this.label4, "label4");
			this.label4.Name = "label4";
			// 
			// _buttonFont
			// 
			this._buttonFont.AdjustImageLocation = new System.Drawing.Point(0, 0);
			this._buttonFont.BtnShape = Zennelia.Controls.XPButton.EnumBtnShape.Standard;
			this._buttonFont.BtnStyle = Zennelia.Controls.XPButton.EnumXPStyle.Standard;
			resources.ApplyResources(this._buttonFont, "_buttonFont");
			this._buttonFont.Name = "_buttonFont";
			this._buttonFont.Click += new System.EventHandler(this._buttonFont_Click);
			// 
			// _groupFont
			// 
			resources.ApplyResources(this._groupFont, "_groupFont");
			this._groupFont.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._groupFont.Controls.Add(this.label2);
			this._groupFont.Controls.Add(this._comboSize);
			this._groupFont.Controls.Add(this._buttonFont);
			this._groupFont.Controls.Add(this._labelSize);
			this._groupFont.Controls.Add(this._colorFrame);
			this._groupFont.Controls.Add(this._numericThick);
			this._groupFont.Controls.Add(this.label1);
			this._groupFont.Name = "_groupFont";
			this._groupFont.TabStop = false;
			// 
			// _groupHeader
			// 
			resources.ApplyResources(this._groupHeader, "_groupHeader");
			this._groupHeader.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._groupHeader.Controls.Add(this._colorBackHead);
			this._groupHeader.Controls.Add(this._colorForeHead);
			this._groupHeader.Controls.Add(this._ctrlBorderHead);
			this._groupHeader.Controls.Add(this._checkBoldHead);
			this._groupHeader.Controls.Add(this._labelSampleHead);
			this._groupHeader.Controls.Add(this._comboSpaceHead);
			this._groupHeader.Controls.Add(this.label3);
			this._groupHeader.Controls.Add(this._labelBackHead);
			this._groupHeader.Controls.Add(this._labelForeHead);
			this._groupHeader.Controls.Add(this._checkItalicHead);
			this._groupHeader.Controls.Add(this._labelSpaceHead);
			this._groupHeader.Name = "_groupHeader";
			this._groupHeader.TabStop = false;
			// 
			// _ctrlBorderHead
			// 
			resources.ApplyResources(this._ctrlBorderHead, "_ctrlBorderHead");
			this._ctrlBorderHead.Name = "_ctrlBorderHead";
			this._ctrlBorderHead.BorderChanged += new Zennelia.Controls.BorderControl.ChangedBorder(this._ctrlBorderHead_BorderChanged);
			// 
			// _groupBody
			// 
			resources.ApplyResources(this._groupBody, "_groupBody");
			this._groupBody.BorderColor = System.Drawing.SystemColors.ControlDark;
			this._groupBody.Controls.Add(this._ctrlBorderBody);
			this._groupBody.Controls.Add(this._labelSpaceBody);
			this._groupBody.Controls.Add(this._labelForeBody);
			this._groupBody.Controls.Add(this._checkItalicBody);
			this._groupBody.Controls.Add(this._colorForeBody);
			this._groupBody.Controls.Add(this._comboSpaceBody);
			this._groupBody.Controls.Add(this._colorBackBody);
			this._groupBody.Controls.Add(this._labelBackBody);
			this._groupBody.Controls.Add(this._labelSampleBody);
			this._groupBody.Controls.Add(this._checkBoldBody);
			this._groupBody.Controls.Add(this.label4);
			this._groupBody.Name = "_groupBody";
			this._groupBody.TabStop = false;
			// 
			// _ctrlBorderBody
			// 
			resources.ApplyResources(this._ctrlBorderBody, "_ctrlBorderBody");
			this._ctrlBorderBody.Name = "_ctrlBorderBody";
			this._ctrlBorderBody.BorderChanged += new Zennelia.Controls.BorderControl.ChangedBorder(this._ctrlBorderBody_BorderChanged);
			// 
			// PanelTable
			// 
			resources.ApplyResources(this, "$this");
			this.Controls.Add(this._groupBody);
			this.Controls.Add(this._groupHeader);
			this.Controls.Add(this._groupFont);
			this.Controls.Add(this.stripLabel2);
			this.Name = "PanelTable";
			this.Load += new System.EventHandler(this.PanelTable_Load);
			((System.ComponentModel.ISupportInitialize)(this._numericThick)).EndInit();
			this._groupFont.ResumeLayout(false);
			this._groupHeader.ResumeLayout(false);
			this._groupBody.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Der Style-Header
		/// </summary>
		public Zennelia.Printing.Style HeadStyle
		{
			get
			{
				// Reading the property first copies the current control state into _headStyle, so
				// a getter call can change the stored style.
				GetHeadStyle();
				return _headStyle;
			}
			set
			{
				// Stores the reference only; the controls show it when Load calls SetHeadStyle.
				_headStyle = value;
			}
		}

		/// <summary>
		/// Der Style-Rest
		/// </summary>
		public Zennelia.Printing.Style BodyStyle
		{
			get
			{
				// Reading the property may replace _bodyStyle with a newly built style.
				GetBodyStyle();
				return _bodyStyle;
			}
			set
			{
				// Stores the reference only; the controls show it when Load calls SetBodyStyle.
				_bodyStyle = value;
			}
		}
		
		/// <summary>
		/// Liest die Informationen für den Kopfstyle ein
		/// </summary>
		private void GetHeadStyle()
		{
			// The existing header style object is changed in place, whereas GetBodyStyle builds a
			// new object.
			if( Modified && _headStyle != null )
			{
				_headStyle.Font = _labelSampleHead.Font;
				_headStyle.Border.Side = _ctrlBorderHead.BorderSide;
				_headStyle.Border.Color = _colorFrame.CenterColor;

				_headStyle.Border.Width = (float)_numericThick.Value;
				_headStyle.TextColor = _labelSampleHead.ForeColor;
				_headStyle.BackColor = _labelSampleHead.BackColor;
				// Line spacing is stored in tenths: the list entry "1.5" parses to 1.5, times 10
				// gives 15. The int cast drops any further fraction.
				_headStyle.LineSpacing = (float)(int)(double.Parse( _comboSpaceHead.Text, Facilities.PointFormatter) * 10);
				// Either style having a border gives the header a padding of 1 on every side; with
				// no border anywhere it is reset to 0.
				if( _ctrlBorderHead.BorderSide != 0 || _ctrlBorderBody.BorderSide != 0 )
				{
					_headStyle.Padding = new Zennelia.Printing.Padding(1,1,1,1);
				}	
				else
				{
					_headStyle.Padding = new Zennelia.Printing.Padding(0,0,0,0);
				}
			}
		}


		/// <summary>
		/// Setzt die Informationen für den Kopfstyle ein
		/// </summary>
		private void SetHeadStyle()
		{
			if( _headStyle != null )
			{
				// Controls are filled between BeginInit and EndInit, the same bracket
				// InitializeComponent uses around setup.
				this.BeginInit();	
				_colorFrame.CenterColor = _headStyle.Border.Color;
				_colorForeHead.CenterColor = _headStyle.TextColor;

				// The width must lie inside the up-down's range of 0 to 2, or assigning Value
				// throws.
				_numericThick.Value = (decimal)_headStyle.Border.Width;
				_comboSize.Text = _headStyle.Font.Size.ToString();
				// A clone is used so the sample label does not share the style's Font instance.
				_labelSampleHead.Font = (Font)_headStyle.Font.Clone();
				_ctrlBorderHead.BorderSide = _headStyle.Border.Side;
				_checkBoldHead.Checked = _headStyle.Font.Bold;
				_checkItalicHead.Checked = _headStyle.Font.Italic;
				_labelSampleHead.ForeColor = _headStyle.TextColor;
				_labelSampleHead.BackColor = _headStyle.BackColor;
				_labelSampleHead.Text = _headStyle.Font.Name;
				_colorBackHead.CenterColor  = _headStyle.BackColor;
				// Converts tenths back for display: 15 becomes 1.5 and is shown as "1.5" by the
				// "{0:0.0}" format.
				double f = _headStyle.LineSpacing*0.1;
				_comboSpaceHead.Text = string.Format( Facilities.PointFormatter,
					 "{0:0.0}",
					 f );

				this.EndInit();	

			}
		}

		/// <summary>
		/// Vergleicht zwei Styles
		/// </summary>
		/// <param name="style1">Style1</param>
		/// <param name="style2">Style2</param>
		/// <returns>true wenn gleich</returns>
		private bool EqualStyle(Zennelia.Printing.Style style1,Zennelia.Printing.Style style2)
		{
			// Padding is not part of the comparison, so two styles differing only in padding count
			// as equal.
			if(	style1.Font.Equals(style2.Font) &&
				style1.Border.Equals(style2.Border) &&
				style1.TextColor.Equals(style2.TextColor) &&
				style1.BackColor.Equals(style2.BackColor) &&
				style1.LineSpacing == style2.LineSpacing)
					return true;
			else
				return false;
		}

		/// <summary>
		/// Rückgabe des Styles.Für den Rest
		/// </summary>
		private void GetBodyStyle()
		{
			if( Modified && _bodyStyle != null )
			{
				// The comparison style is built fresh from the body sample label's font and
				// colors.
				Zennelia.Printing.Style style = new Zennelia.Printing.Style(	_labelSampleBody.Font,
																_labelSampleBody.ForeColor,
																_labelSampleBody.BackColor );
				style.Border.Side = _ctrlBorderBody.BorderSide;
				style.Border.Color = _colorFrame.CenterColor;
				style.Border.Width = (float)_numericThick.Value;
				// Same tenths encoding as the header spacing, for example "2.0" gives 20.
				style.LineSpacing = (float)(int)(double.Parse( _comboSpaceBody.Text, Facilities.PointFormatter) * 10);
				// Padding is set only when a border exists; otherwise it keeps whatever the Style
				// constructor gives.
				if( _ctrlBorderBody.BorderSide != 0 || _ctrlBorderHead.BorderSide != 0 )
				{
					style.Padding = new Zennelia.Printing.Padding(1,1,1,1);
				}
				// Nur einen neuen Style setzen, wenn dr Style verändert wurde.
				// Sonst ist der Style nur geklont und das würde Modifyed wieder auf TRUE setzen
				if(!EqualStyle(style,_bodyStyle))
					_bodyStyle = style;
			}
		}


		/// <summary>
		/// Übernahme der Informationen für den Rest
		/// </summary>
		private void SetBodyStyle()
		{
			// Frame color, frame width and size list are not set here; SetHeadStyle fills those
			// shared controls.
			if( _bodyStyle != null )
			{
				this.BeginInit();	

				_labelSampleBody.Font = (Font)_bodyStyle.Font.Clone();
				_ctrlBorderBody.BorderSide = _bodyStyle.Border.Side;
				_checkBoldBody.Checked = _bodyStyle.Font.Bold;
				_checkItalicBody.Checked = _bodyStyle.Font.Italic;
				_labelSampleBody.ForeColor = _bodyStyle.TextColor;
				_labelSampleBody.BackColor = _bodyStyle.BackColor;
				_labelSampleBody.Text = _bodyStyle.Font.Name;
				_colorBackBody.CenterColor  = _bodyStyle.BackColor;
				_colorForeBody.CenterColor = _bodyStyle.TextColor;
				double f = _bodyStyle.LineSpacing*0.1;
				_comboSpaceBody.Text = string.Format( Facilities.PointFormatter,
					 "{0:0.0}",
					 f );
				this.EndInit();	
			}

		}
		#endregion
		#region Ereignisse
		/// <summary>
		/// EventHandler
		/// </summary>
		private void _buttonFont_Click(object sender, System.EventArgs e)
		{
			// The dialog opens with the body font. The chosen family and size go to both samples,
			// and each keeps the bold and italic state of its own check boxes.
			_fontDialog.Font = _labelSampleBody.Font;
			if( _fontDialog.ShowDialog() == DialogResult.OK )
			{
				CreateBodyFont( _fontDialog.Font );
				CreateHeadFont( _fontDialog.Font );
				_labelSampleBody.Text = _labelSampleBody.Font.Name;
				_labelSampleHead.Text = _labelSampleHead.Font.Name;
				Modified = true;

			}
		}

		/// <summary>
		/// Erzeuge Body-Font
		/// </summary>
		private void CreateBodyFont(Font font)
		{
			CreateBodyFont( font.FontFamily.Name, font.Size );
				
		}

		/// <summary>
		/// Erzeuge Body-Font
		/// </summary>
		private void CreateBodyFont(string familyName,float size)
		{
			// The style comes only from the check boxes, so the passed font's own bold or italic
			// flags are ignored. For example, Bold checked and Italic unchecked gives
			// FontStyle.Bold.
			FontStyle fontStyle= FontStyle.Regular;
			if( _checkBoldBody.Checked )
				fontStyle |= FontStyle.Bold;
			if( _checkItalicBody.Checked )
				fontStyle |= FontStyle.Italic;
			
			_labelSampleBody.Font = new Font( familyName, size,fontStyle);
		}


		/// <summary>
		/// Erzeuge Header-Font
		/// </summary>
		private void CreateHeadFont(Font font)
		{
			CreateHeadFont( font.FontFamily.Name, font.Size );
				
		}

		/// <summary>
		/// Erzeuge Header-Font
		/// </summary>
		private void CreateHeadFont(string familyName,float size)
		{
			// Same rule as the body font, using the header check boxes.
			FontStyle fontStyle= FontStyle.Regular;
			if( _checkBoldHead.Checked )
				fontStyle |= FontStyle.Bold;
			if( _checkItalicHead.Checked )
				fontStyle |= FontStyle.Italic;
			
			_labelSampleHead.Font = new Font( familyName, size,fontStyle);
		}



		/// <summary>
		/// EventHandler
		/// </summary>
		private void _colorFrame_OnColorChanged(object sender, System.EventArgs e)
		{
			Modified = true;
		}
		/// <summary>
		/// EventHandler
		/// </summary>
		private void _colorForeHead_OnColorChanged(object sender, System.EventArgs e)
		{
			_labelSampleHead.ForeColor = _colorForeHead.CenterColor;
			Modified = true;
		}
		/// <summary>
		/// EventHandler
		/// </summary>
		private void _colorBackHead_OnColorChanged(object sender, System.EventArgs e)
		{
			_labelSampleHead.BackColor = _colorBackHead.CenterColor;
			Modified = true;
		}
		/// <summary>
		/// EventHandler
		/// </summary>
		private void _colorForeBody_OnColorChanged(object sender, System.EventArgs e)
		{
			_labelSampleBody.ForeColor = _colorForeBody.CenterColor;
			Modified = true;
			
		}
		/// <summary>
		/// EventHandler
		/// </summary>
		private void _colorBackBody_OnColorChanged(object sender, System.EventArgs e)
		{
			_labelSampleBody.BackColor = _colorBackBody.CenterColor;
			Modified = true;
		}

		/// <summary>
		/// EventHandler
		/// </summary>
		private void PanelTable_Load(object sender, System.EventArgs e)
		{
			// The header is set last because SetHeadStyle also fills the shared frame and size
			// controls.
			SetBodyStyle();	
			SetHeadStyle();	
		}

		/// <summary>
		/// EventHandler
		/// </summary>
		private void _checkHead_CheckedChanged(object sender, System.EventArgs e)
		{
			// The spacing list also triggers this handler, so a spacing change rebuilds the font
			// with unchanged values and marks the panel modified.
			CreateHeadFont( _labelSampleHead.Font );
			Modified = true;
		}

		/// <summary>
		/// EventHandler
		/// </summary>
		private void _checkBody_CheckedChanged(object sender, System.EventArgs e)
		{
			CreateBodyFont( _labelSampleBody.Font );
			Modified = true;
		}


		/// <summary>
		/// EventHandler
		/// </summary>
		private void _comboSize_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// The size text is parsed with the current culture, not with
			// Facilities.PointFormatter.
			float fontSize = float.Parse(_comboSize.Text );
			// Both samples take the body font's family, so the header follows the body family even
			// if they differed.
			CreateHeadFont( _labelSampleBody.Font.FontFamily.Name ,fontSize  );
			CreateBodyFont( _labelSampleBody.Font.FontFamily.Name ,fontSize  );
			Modified = true;
		}

		/// <summary>
		/// EventHandler
		/// </summary>
		private void _ctrlBorderHead_BorderChanged(object sender, System.EventArgs e)
		{
			// Only marks the change; the border side is read later by GetHeadStyle and
			// GetBodyStyle, where it also affects both paddings.
			Modified = true;
		}

		/// <summary>
		/// EventHandler
		/// </summary>
		private void _ctrlBorderBody_BorderChanged(object sender, System.EventArgs e)
		{
			Modified = true;
		}

		private void _numericThick_ValueChanged(object sender, System.EventArgs e)
		{
			// The new width is read only when a style property is next read.
			Modified = true;
		}

		#endregion

		/// <summary>
		/// These controls are created and placed in InitializeComponent together with the fields at
		/// the top.
		/// </summary>
		private XPButton _buttonFont;
		private RoundGroupBox _groupFont;
		private RoundGroupBox _groupHeader;
		private RoundGroupBox _groupBody;
		private BorderControl _ctrlBorderHead;
		private BorderControl _ctrlBorderBody;
	}
}
