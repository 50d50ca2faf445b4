/*
 * Lets the user pick a license file, reads it through Licens, shows its customer number and time
 * limit, and shows OK only when the license passes every check. Constructors and LicenseFile set
 * the path. Setting LicensePath writes the directory into the text box and hides OK, and
 * TextChanged then enables OK if the file exists. KUNR and a browse selection run MyUpdate, which
 * checks the license against the expected customer number and the LIMIT date. SearchLicense picks
 * a file without showing the form, and SearchFile shows the form modally.
 */
using System;
using System.IO;
using System.Windows.Forms;
using C1.Win.C1Ribbon;

namespace JALDERO.Install.License
{
	public class LicenseDialog : C1RibbonForm
	{
		private System.ComponentModel.IContainer components;
		
		protected override void Dispose( bool disposing )
		{
			if( disposing && components != null)
				components.Dispose();
			base.Dispose( disposing );
		}

		private System.Windows.Forms.Button _btnOK;
		private System.Windows.Forms.Button _btnESC;
		private System.Windows.Forms.TextBox _txtLicenseFile;
		private System.Windows.Forms.Button _btnBrowser;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.OpenFileDialog _openFileDialog;
		private System.Windows.Forms.Label _labelLicense;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label _lbKuNr;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Label _lbLimit;
		private System.Windows.Forms.Label KuNrfor;
		private System.Windows.Forms.Label ValideMin;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label _lbKuNrFor;
        private System.Windows.Forms.Label _lbLimitMin;

		#region Design

		private void InitializeComponent()
		{
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(LicenseDialog));
            this._btnOK = new System.Windows.Forms.Button();
            this._btnESC = new System.Windows.Forms.Button();
            this._txtLicenseFile = new System.Windows.Forms.TextBox();
            this._btnBrowser = new System.Windows.Forms.Button();
            this.label1 = new System.Windows.Forms.Label();
            this._openFileDialog = new System.Windows.Forms.OpenFileDialog();
            this._labelLicense = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this._lbKuNr = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this._lbLimit = new System.Windows.Forms.Label();
            this.KuNrfor = new System.Windows.Forms.Label();
            this.ValideMin = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this._lbKuNrFor = new System.Windows.Forms.Label();
            this._lbLimitMin = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // _btnOK
            // 
            resources.ApplyResources(this._btnOK, "_btnOK");
            this._btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this._btnOK.Name = "_btnOK";
            this._btnOK.UseVisualStyleBackColor = true;
            this._btnOK.Click += new System.EventHandler(this._btnOK_Click);
            // 
            // _btnESC
            // 
            resources.ApplyResources(this._btnESC, "_btnESC");
            this._btnESC.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this._btnESC.Name = "_btnESC";
            this._btnESC.UseVisualStyleBackColor = true;
            this._btnESC.Click += new System.EventHandler(this._btnESC_Click);
            // 
            // _txtLicenseFile
            // 
            resources.ApplyResources(this._txtLicenseFile, "_txtLicenseFile");
            this._txtLicenseFile.Name = "_txtLicenseFile";
            this._txtLicenseFile.TextChanged += new System.EventHandler(this._txtLicenseFile_TextChanged);
            // 
            // _btnBrowser
            // 
            resources.ApplyResources(this._btnBrowser, "_btnBrowser");
            this._btnBrowser.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(234)))), ((int)(((byte)(241)))), ((int)(((byte)(250)))));
            this._btnBrowser.Name = "_btnBrowser";
            this._btnBrowser.UseVisualStyleBackColor = false;
            this._btnBrowser.Click += new System.EventHandler(this._btnBrowser_Click);
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            // 
            // _openFileDialog
            // 
            this._openFileDialog.DefaultExt = "flz";
            this._openFileDialog.FileName = "FLDisk.FLZ";
            resources.ApplyResources(this._openFileDialog, "_openFileDialog");
            // 
            // _labelLicense
            // 
            resources.ApplyResources(this._labelLicense, "_labelLicense");
            this._labelLicense.Name = "_labelLicense";
            this._labelLicense.Click += new System.EventHandler(this._labelLicense_Click);
            // 
            // label3
            // 
            resources.ApplyResources(this.label3, "label3");
            this.label3.Name = "label3";
            // 
            // _lbKuNr
            // 
            resources.ApplyResources(this._lbKuNr, "_lbKuNr");
            this._lbKuNr.Name = "_lbKuNr";
            // 
            // label4
            // 
            resources.ApplyResources(this.label4, "label4");
            this.label4.Name = "label4";
            // 
            // _lbLimit
            // 
            resources.ApplyResources(this._lbLimit, "_lbLimit");
            this._lbLimit.Name = "_lbLimit";
            // 
            // KuNrfor
            // 
            resources.ApplyResources(this.KuNrfor, "KuNrfor");
            this.KuNrfor.Name = "KuNrfor";
            // 
            // ValideMin
            // 
            resources.ApplyResources(this.ValideMin, "ValideMin");
            this.ValideMin.Name = "ValideMin";
            // 
            // label2
            // 
            resources.ApplyResources(this.label2, "label2");
            this.label2.Name = "label2";
            // 
            // _lbKuNrFor
            // 
            resources.ApplyResources(this._lbKuNrFor, "_lbKuNrFor");
            this._lbKuNrFor.Name = "_lbKuNrFor";
            // 
            // _lbLimitMin
            // 
            resources.ApplyResources(this._lbLimitMin, "_lbLimitMin");
            this._lbLimitMin.Name = "_lbLimitMin";
            // 
            // LicenseDialog
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackgroundColor = System.Drawing.Color.AliceBlue;
            this.Controls.Add(this._lbLimitMin);
            this.Controls.Add(this._lbKuNrFor);
            this.Controls.Add(this.ValideMin);
            this.Controls.Add(this.KuNrfor);
            this.Controls.Add(this._lbLimit);
            this.Controls.Add(this.label4);
            this.Controls.Add(this.label2);
            this.Controls.Add(this._lbKuNr);
            this.Controls.Add(this.label3);
            this.Controls.Add(this._labelLicense);
            this.Controls.Add(this.label1);
            this.Controls.Add(this._btnBrowser);
            this.Controls.Add(this._txtLicenseFile);
            this.Controls.Add(this._btnESC);
            this.Controls.Add(this._btnOK);
            this.ForeColor = System.Drawing.Color.DarkBlue;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "LicenseDialog";
            this.ShowInTaskbar = false;
            this.TopMost = true;
            this.TransparencyKey = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(192)))));
            this.Load += new System.EventHandler(this.LicenseDialog_Load);
            this.ResumeLayout(false);
            this.PerformLayout();

		}
		#endregion

		#region Build

		/// <summary>
		/// Minimum date that MyUpdate passes to CheckTimeLimit; until LIMIT is set it is the moment
		/// the dialog was created.
		/// </summary>
		DateTime MinLimit = DateTime.Now;
		public LicenseDialog()
		{
			InitializeComponent();
			MyInitialize();
		}

		public LicenseDialog(string path)
		{
			InitializeComponent();
			MyInitialize();
			// The default name is stored in filename first and then read as the second argument of
			// Combine.
			filename = "FLDisk.FLZ";
			LicenseFile = System.IO.Path.Combine(path, filename);
		}
		public LicenseDialog(string path, string name)
		{
			InitializeComponent();
			MyInitialize();
			LicenseFile = System.IO.Path.Combine(path, name);
		}

		/// <summary>
		/// Blanks and hides the expected-customer and minimum-date rows; KUNR and LIMIT make them
		/// visible once a caller sets them.
		/// </summary>
		private void MyInitialize()
		{
			_lbKuNr.Text = "";
			_lbLimit.Text = "";

			KuNrfor.Visible = false;
			_lbKuNrFor.Visible = false;
			_lbKuNrFor.Text = "";

			ValideMin.Visible = false;
			_lbLimitMin.Visible = false;
			_lbLimitMin.Text = "";
		}

		public Int64 KUNR
		{
			get{return KuNrFor;}
			// Setting a customer number re-reads the file currently in filename through MyUpdate,
			// so LicenseFile should be set before KUNR.
			set 
			{
				KuNrFor = value;
				_lbKuNrFor.Text = KuNrFor.ToString();
				KuNrfor.Visible = true;
				_lbKuNrFor.Visible = true;
				MyUpdate();
			}
		}
		public DateTime LIMIT
		{
			get{return MinLimit;}
			// Unlike KUNR, this does not rerun MyUpdate; the new date takes effect only at the
			// next validation.
			set 
			{
				MinLimit= value;
				_lbLimitMin.Text = MinLimit.ToShortDateString();
				_lbLimitMin.Visible = true;
				ValideMin.Visible = true;
			}
		}

		public bool IsValid
		{
			get{return false;}
		}

		#endregion

		#region property

		public string LicenseFile
		{
			get{return this.filename;}
			// The LicensePath setter only updates the text box and hides OK; the path itself is
			// always derived from filename.
			set 
			{
				filename = value;
				LicensePath = System.IO.Path.GetDirectoryName(filename);
			}
		}
		public string LicensePath
		{
			get{return System.IO.Path.GetDirectoryName(filename);}
			// Writing the text box fires _txtLicenseFile_TextChanged, which tests filename, so
			// filename must already hold the new value, as LicenseFile ensures by assigning it
			// first.
			set
			{
				this._txtLicenseFile.Text = value;
				_lbKuNr.Visible = false;
				_lbKuNrFor.Visible = false;
				_btnOK.Visible = false;
			}
		}

		#endregion

		#region event

		private void _txtLicenseFile_TextChanged(object sender, System.EventArgs e)
		{
			// Tests the stored filename, not the text box, which holds only the directory.
			_btnOK.Enabled = File.Exists(filename);
			if (_btnOK.Enabled)
				_btnOK.Select();
		}

		private void _btnBrowser_Click(object sender, System.EventArgs e)
		{
			// Initial folder is the startup path, or the current license directory if the box is
			// filled, or the user's documents folder if that directory does not exist.
			string s = "";
			s = Application.StartupPath;

			if (this._txtLicenseFile.Text!="")
				s = System.IO.Path.GetDirectoryName(filename);
			if (!System.IO.Directory.Exists(s)) 
				s = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
			this._openFileDialog.InitialDirectory = s;

			this._openFileDialog.Filter = JALDERO.Install.Properties.Resources.lic + "(*.flz)|*.flz|" + JALDERO.Install.Properties.Resources.AllFiles + " (*.*)|*.*";

			if (_openFileDialog.ShowDialog() == DialogResult.OK)
			{
				LicenseFile = _openFileDialog.FileName;
				MyUpdate();
			}
			else
			{
				MessageBox.Show(JALDERO.Install.Properties.Resources.licNoZennelia);
				this._btnOK.Visible=false;
			}
			Refresh();
		}

		private void MyUpdate()
		{
			// OK starts visible, and each failed check below hides it again.
			_btnOK.Visible=true;

			Licens li = new Licens();
			// A false result from ReadInfo refuses installation with a message instead of showing
			// license data.
			if(li.ReadInfo(filename))
			{
				_lbKuNr.Text = li.ClNr.ToString();

				// A license without SSV stops validation here with OK hidden and the limit text
				// left as it was.
				if (!li.Info.Is_SSV)
				{
					MessageBox.Show(JALDERO.Install.Properties.Resources.licNoSSV, 
						JALDERO.Install.Properties.Resources.installNotPossible); 
					_btnOK.Visible = false;
					return;
				}
				else
					_lbKuNr.Text += "/SSV";

				// neu am 20.01.2009
				_lbLimit.Text = li.Info.TimeLimitStr;
				// Two more checks can hide OK. One is an expected customer number above 0 that
				// differs from ClNr; with KuNrFor 0 that check is skipped. The other is a nonzero
				// CheckTimeLimit result against LIMIT. The &= true keeps OK hidden if the customer
				// check already hid it.
				_lbKuNr.Visible= true;

				// neu: Laufzeitabgleich aus Lizenz und neuer Installation
				if (KuNrFor>0 && li.ClNr != KuNrFor)
					_btnOK.Visible=false;

				// Vergleich Lizenzinstall und aktuell
				if (li.CheckTimeLimit(LIMIT) == 0)
					this._btnOK.Visible&=true;
				else // Lizenzinstall < neue Version
					_btnOK.Visible = false;
			}
			else
			{
				MessageBox.Show(JALDERO.Install.Properties.Resources.licNoZennelia, JALDERO.Install.Properties.Resources.installNotPossible);
				_btnOK.Visible = false;
			}
			
		}
		#endregion
		
		/// <summary>
		/// MyInitialize blanked these labels, and LicensePath may have hidden _lbKuNr; loading
		/// makes both visible again.
		/// </summary>
		private void LicenseDialog_Load(object sender, System.EventArgs e)
		{
			_lbKuNr.Visible = true;
			_lbLimit.Visible = true;
		}

		#region used
		public DialogResult SearchLicense(string path, bool ZenneliaNet)
		{
			DialogResult ret = DialogResult.None;

			// A new OpenFileDialog replaces the designer instance, and the browse button then uses
			// this one too.
			this._openFileDialog = new OpenFileDialog();
			
			_openFileDialog.CheckPathExists = true;

			_openFileDialog.Title = "ZENNELIA " + JALDERO.Install.Properties.Resources.lic;
			_openFileDialog.FileName = "FLDisk.FLZ";
			_openFileDialog.InitialDirectory = path; 
			_openFileDialog.Filter = JALDERO.Install.Properties.Resources.lic + "|*.flz| FLDisk|FLDisk.*| " + JALDERO.Install.Properties.Resources.AllFiles + " (*.*)|*.*";
			_openFileDialog.FilterIndex = 0;
			ret =  _openFileDialog.ShowDialog();

			// Only an OK choice updates LicenseFile; MyUpdate is not run here, so nothing is
			// validated.
			if (ret == DialogResult.OK)
				LicenseFile = _openFileDialog.FileName;

			return ret;
		}

		public DialogResult SearchFile(string source, string name, bool MsgBox)
		{
			string s = System.IO.Path.Combine(source, name); 
			DialogResult ret = DialogResult.Ignore;

			LicenseFile = s;
			_btnOK.Visible = false;
			bool myfind = true;
			// Both branches clear myfind, so the form is shown once and its DialogResult returned;
			// OK and ESC close it because InitializeComponent sets their DialogResult properties.
			do
			{
				ret = ShowDialog();
				if(ret == System.Windows.Forms.DialogResult.Cancel)
				{
					myfind = false;
				}
				else
				{
					s = LicenseFile;
					myfind = false;
				}

			}while(myfind);

			
			return ret;
		}


		public string FileName()
		{
			return filename;
		}

		private void _btnOK_Click(object sender, System.EventArgs e)
		{
			
			// Records the choice for callers that read OKClick; the button's own DialogResult is
			// what closes the modal form.
			OKClick = System.Windows.Forms.DialogResult.OK;
		}

		private void _btnESC_Click(object sender, System.EventArgs e)
		{
			OKClick = System.Windows.Forms.DialogResult.Cancel;
		}

		private void _labelLicense_Click(object sender, System.EventArgs e)
		{
		}
		#endregion used

		private string filename;
		public System.Windows.Forms.DialogResult OKClick;

		/// <summary>
		/// Expected customer number set through KUNR; the default 0 turns off the customer match in
		/// MyUpdate.
		/// </summary>
		private Int64	KuNrFor;
	}
}
