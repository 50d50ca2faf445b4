/*
 * Shows the program options in a settings panel (hatching mode, toolbar look, smart apply, always
 * redraw, undo depth) and stores them through FLDisk integer settings. The Load handler reads each
 * stored value, with a default, into the controls and then sets _load. Save writes the controls
 * back only once that flag is set. The public properties map straight to the controls, and
 * Hatching turns the three radio buttons into a Hatch value.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;

using Zennelia.API;

namespace AlvaNo.Common.Dialog.Settings
{
	/// <summary>
	/// Summary description for PanelProgram.
	/// </summary>
	public class PanelProgram : Zennelia.Controls.ButtonListPanel
	{
		/// <summary>
		/// These numeric values are the ints that Save stores under "UseGrayHatch" and that the
		/// Load handler casts back.
		/// </summary>
		public enum Hatch { Always = 0, Print = 1, Never = 2 }
		private System.Windows.Forms.RadioButton _radioHatchNever;
		private System.Windows.Forms.RadioButton _radioHatchPrint;
		private System.Windows.Forms.RadioButton _radioHatchAlways;
		private Zennelia.Controls.StripLabel _stripHatching;
		private System.Windows.Forms.CheckBox _checkCoolLook;
		private Zennelia.Controls.StripLabel _stripToolbar;
		private System.Windows.Forms.Label _labelCountUndo;
		private System.Windows.Forms.CheckBox _checkGraficAlways;
		private System.Windows.Forms.CheckBox _checkSmartUpdate;
		private Zennelia.Controls.StripLabel _stripDiverse;
		private System.Windows.Forms.NumericUpDown _upDownCountUndo;
		/// <summary>
		/// Only the Load handler sets this to true, and Save checks it before writing anything.
		/// </summary>
		private bool _load;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		public PanelProgram()
		{
			InitializeComponent();
			_load = false;
		}

		protected override void Dispose( bool disposing )
		{
			if( disposing )
				if(components != null)
					components.Dispose();
			base.Dispose( disposing );
		}

		private void InitializeComponent()
		{
			this._radioHatchNever = new RadioButton();
			this._radioHatchPrint = new RadioButton();
			this._radioHatchAlways = new RadioButton();
			this._stripHatching = new Zennelia.Controls.StripLabel();
			this._checkCoolLook = new CheckBox();
			this._stripToolbar = new Zennelia.Controls.StripLabel();
			this._labelCountUndo = new Label();
			this._checkGraficAlways = new CheckBox();
			this._checkSmartUpdate = new CheckBox();
			this._stripDiverse = new Zennelia.Controls.StripLabel();
			this._upDownCountUndo = new NumericUpDown();
			this._stripHatching.SuspendLayout();
			this._stripToolbar.SuspendLayout();
			this._stripDiverse.SuspendLayout();
			((ISupportInitialize)(this._upDownCountUndo)).BeginInit();
			((ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// _radioHatchNever
			// 
			this._radioHatchNever.Location = new System.Drawing.Point(16, 72);
			this._radioHatchNever.Name = "_radioHatchNever";
			this._radioHatchNever.Size = new System.Drawing.Size(160, 24);
			this._radioHatchNever.TabIndex = 11;
			this._radioHatchNever.Text = "nie";
			// 
			// _radioHatchPrint
			// 
			this._radioHatchPrint.Location = new System.Drawing.Point(16, 48);
			this._radioHatchPrint.Name = "_radioHatchPrint";
			this._radioHatchPrint.Size = new System.Drawing.Size(168, 24);
			this._radioHatchPrint.TabIndex = 10;
			this._radioHatchPrint.Text = "nur beim Drucken";
			// 
			// _radioHatchAlways
			// 
			this._radioHatchAlways.Checked = true;
			this._radioHatchAlways.Location = new System.Drawing.Point(16, 24);
			this._radioHatchAlways.Name = "_radioHatchAlways";
			this._radioHatchAlways.Size = new System.Drawing.Size(168, 24);
			this._radioHatchAlways.TabIndex = 9;
			this._radioHatchAlways.TabStop = true;
			this._radioHatchAlways.Text = "immer (auch auf Bildschirm)";
			// 
			// _stripHatching
			// 
			this._stripHatching.Controls.AddRange(new System.Windows.Forms.Control[] {this._radioHatchAlways,
																					this._radioHatchPrint,
																					this._radioHatchNever});
			this._stripHatching.Location = new System.Drawing.Point(8, 72);
			this._stripHatching.Name = "_stripHatching";
			this._stripHatching.Size = new System.Drawing.Size(384, 96);
			this._stripHatching.TabIndex = 8;
			this._stripHatching.TabStop = false;
			this._stripHatching.Text = "Grafikschraffuren verwenden";
			// 
			// _checkCoolLook
			// 
			this._checkCoolLook.Checked = true;
			this._checkCoolLook.CheckState = System.Windows.Forms.CheckState.Checked;
			this._checkCoolLook.Location = new System.Drawing.Point(16, 24);
			this._checkCoolLook.Name = "_checkCoolLook";
			this._checkCoolLook.TabIndex = 7;
			this._checkCoolLook.Text = "CoolLook";
			// 
			// _stripToolbar
			// 
			this._stripToolbar.Controls.AddRange(new System.Windows.Forms.Control[] {this._checkCoolLook});
			this._stripToolbar.Location = new System.Drawing.Point(8, 8);
			this._stripToolbar.Name = "_stripToolbar";
			this._stripToolbar.Size = new System.Drawing.Size(384, 56);
			this._stripToolbar.TabIndex = 6;
			this._stripToolbar.TabStop = false;
			this._stripToolbar.Text = "Toolbar";
			// 
			// _labelCountUndo
			// 
			this._labelCountUndo.Location = new System.Drawing.Point(184, 24);
			this._labelCountUndo.Name = "_labelCountUndo";
			this._labelCountUndo.Size = new System.Drawing.Size(176, 24);
			this._labelCountUndo.TabIndex = 4;
			this._labelCountUndo.Text = "Anzahl der Schritte die rückgängig gemacht werden können";
			this._labelCountUndo.TextAlign = ContentAlignment.TopCenter;
			// 
			// _checkGraficAlways
			// 
			this._checkGraficAlways.Checked = true;
			this._checkGraficAlways.CheckState = System.Windows.Forms.CheckState.Checked;
			this._checkGraficAlways.Location = new System.Drawing.Point(16, 48);
			this._checkGraficAlways.Name = "_checkGraficAlways";
			this._checkGraficAlways.Size = new System.Drawing.Size(160, 24);
			this._checkGraficAlways.TabIndex = 3;
			this._checkGraficAlways.Text = "Grafik ständig aktualisieren";
			// 
			// _checkSmartUpdate
			// 
			this._checkSmartUpdate.Location = new System.Drawing.Point(16, 24);
			this._checkSmartUpdate.Name = "_checkSmartUpdate";
			this._checkSmartUpdate.Size = new System.Drawing.Size(136, 24);
			this._checkSmartUpdate.TabIndex = 2;
			this._checkSmartUpdate.Text = "Schlaues übernehmen";
			// 
			// _stripDiverse
			// 
			this._stripDiverse.Controls.AddRange(new System.Windows.Forms.Control[] {
																					this._checkSmartUpdate,
																					this._checkGraficAlways,
																					this._upDownCountUndo,
																					this._labelCountUndo			});
			this._stripDiverse.Location = new System.Drawing.Point(8, 184);
			this._stripDiverse.Name = "_stripDiverse";
			this._stripDiverse.Size = new System.Drawing.Size(384, 88);
			this._stripDiverse.TabIndex = 1;
			this._stripDiverse.TabStop = false;
			this._stripDiverse.Text = "Verschiedenes";
			// 
			// _upDownCountUndo
			// 
			this._upDownCountUndo.Location = new System.Drawing.Point(248, 56);
			this._upDownCountUndo.Name = "_upDownCountUndo";
			this._upDownCountUndo.Size = new System.Drawing.Size(48, 20);
			this._upDownCountUndo.TabIndex = 5;
			this._upDownCountUndo.Value = new decimal(10);
			// 
			// PanelProgram
			// 
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		this._stripHatching,
																		this._stripToolbar,
																		this._stripDiverse			});
			this.Name = "PanelProgram";
			this.Size = new System.Drawing.Size(400, 300);
			this.Load += new System.EventHandler(this.PanelUser_Load);
			this._stripHatching.ResumeLayout(false);
			this._stripToolbar.ResumeLayout(false);
			this._stripDiverse.ResumeLayout(false);
			((ISupportInitialize)(this._upDownCountUndo)).EndInit();
			((ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);
		}

		public void Save()
		{
			// Until Load has run, the controls hold designer defaults. Writing them would replace
			// the stored settings with those defaults.
			if (_load)
			{
				FLDisk.SetSetting("UseGrayHatch", (int)Hatching);
				FLDisk.SetSetting("SmartApply", SmartApply ? 1 : 0);
				FLDisk.SetSetting("UndoStackSize", (int)_upDownCountUndo.Value);
				FLDisk.SetSetting("GrfAlwaysRedraw", GraficAlwaysRedraw ? 1 : 0);
				FLDisk.SetSetting("CoolLook", CoolLook ? 1 : 0);
			}
		}

		private void PanelUser_Load(object sender, System.EventArgs e)
		{
			// Default 1 selects Print. A stored number outside 0–2 casts without error, and the
			// Hatching setter then checks Never.
			Hatching = (PanelProgram.Hatch) FLDisk.Setting("UseGrayHatch", 1);
			// Only a stored 1 counts as true. For example, 2 leaves the box unchecked.
			SmartApply = FLDisk.Setting("SmartApply", 0) == 1 ? true : false;
			// The NumericUpDown keeps its default 0–100 range here, so a stored value outside that
			// range throws when assigned.
			_upDownCountUndo.Value = (uint)FLDisk.Setting("UndoStackSize", 10);
			GraficAlwaysRedraw = FLDisk.Setting("GrfAlwaysRedraw", 1) == 1 ? true : false;
			CoolLook = FLDisk.Setting("CoolLook", 1) == 1 ? true : false;
			_load = true;
		}

		#region Properties
		[Category("Zennelia"), Description("Schlaues übernehmen (Kai)")]
		public bool SmartApply
		{
			get{return _checkSmartUpdate.Checked;}
			set{_checkSmartUpdate.Checked = value;}
		}

		[Category("Zennelia"), Description("Bestimmt ob der Grafikview immer aktualisiert wird")]
		public bool GraficAlwaysRedraw
		{
			get{return _checkGraficAlways.Checked;}
			set{_checkGraficAlways.Checked = value;}
		}

		[Category("Zennelia"), Description("Bestimmt die Anzahl der möglichen Undoschritte")]
		public int CountUndo
		{
			get{return (int) _upDownCountUndo.Value;}
			set{_upDownCountUndo.Value = value;}
		}

		[Category("Zennelia"), Description("Bestimmt wie Toolbars dargestellt werden")]
		public bool CoolLook
		{
			get{return _checkCoolLook.Checked;}
			set{_checkCoolLook.Checked = value;}
		}

		[Category("Zennelia"), Description("Bestimmt wie Schraffuren bei Ausgabe behandelt werden")]
		public PanelProgram.Hatch Hatching
		{
			get
			{
				// Starting at Never makes that the result whenever neither Always nor Print is
				// checked.
				PanelProgram.Hatch h = 
					PanelProgram.Hatch.Never;
				if (_radioHatchAlways.Checked) 
					h = PanelProgram.Hatch.Always;
				else if (_radioHatchPrint.Checked) 
					h = PanelProgram.Hatch.Print;
				return h;
			}
			set
			{
				switch (value) 
				{
					case PanelProgram.Hatch.Always:
						_radioHatchAlways.Checked = true;
						break;
					case PanelProgram.Hatch.Print:
						_radioHatchPrint.Checked = true;
						break;
					// Handles Never and any out-of-range Hatch value.
					default:
						_radioHatchNever.Checked = true;
						break;
				}
			}
		}
		#endregion
	}
}
