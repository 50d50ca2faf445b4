/*
 * Runs as a progress dialog with two bars, one for the whole job and one for its current part,
 * driven from a worker thread through IProgressCallback. Every worker call is marshalled to the UI
 * thread with Invoke. Begin and both range setters first block on _initEvent, which OnLoad sets,
 * so they wait until the form has loaded. Updates to the total bar also rewrite the caption with a
 * percentage. Closing the form, through the Esc button or End, takes the dialog result from the
 * success flag and signals _abortEvent, which the worker polls through IsAborting.
 */
using System;
using System.Threading;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Zennelia.Interfaces;
using Zennelia.Components;


namespace Zennelia.UI.Dialogs
{
	/// <summary>
	/// Zum Darstellen ausgelagerter Routinen wie Massenimporte oder -exporte, die ihren Zustand
	/// in einem Fortschrittsbalken darstellen. Via <see cref="IProgressCallback"/> kann die Ausführung
	/// direkt in die Routine zurückkehren.<br/>
	/// Pro Zeitdauer sollten eine Hand voll Charaktere in den Labels dargestellt werden, kürzere News kann
	/// man dann über den Balken/Balkenpart verfolgen.
	/// </summary>
    public class ProgressDual : FLRibbonForm, IProgressCallback
	{
	    private System.Windows.Forms.ProgressBar _progressPart;
	    private System.Windows.Forms.ProgressBar _progressTotal;
	    private System.Windows.Forms.Button _buttonEsc;
	    private System.Windows.Forms.Label _labelPart;
	    private System.Windows.Forms.Label _userInfoLabel;
        private System.Windows.Forms.GroupBox _grpBoxProgress;
	    private Zennelia.UI.Components.StyleManager _styleManager;
	    private System.ComponentModel.IContainer components;

	    private string _title;
	    private string _titlePart;
	    private string _titleTotal;
	    private object _userData;
	    /// <summary>
	    /// Written by End and read in OnClosing: true gives DialogResult.OK, false gives Cancel.
	    /// </summary>
	    private bool _success = false;

	    /// <summary>
	    /// Manual-reset and set once in OnLoad; after that, every wait in Begin, SetRange and
	    /// SetPartRange returns at once.
	    /// </summary>
	    private ManualResetEvent _initEvent = new ManualResetEvent(false);
	    /// <summary>
	    /// Set while closing and never reset, so IsAborting stays true from then on.
	    /// </summary>
	    private ManualResetEvent _abortEvent = new ManualResetEvent(false);
	    /// <summary>
	    /// Cleared in OnClosing so that a later End does not Invoke Close on a form that is already
	    /// closing.
	    /// </summary>
	    private bool _requiresClose = true;
	    
	    public delegate void ProgressInvoker(int val, bool step);
		public delegate void RangeInvoker(int minimum, int maximum);
		public delegate void SetTextInvoker(string text);
		
        public ProgressDual()
	    {
	        InitializeComponent();
	        // The designer caption becomes the prefix that UpdateStatusText puts before the
	        // percentage.
	        _title = Text;
	        _titlePart = _labelPart.Text;
	        _titleTotal = _userInfoLabel.Text;
	        _userData = null;
	        _success = false;
	    }

	    private void InitializeComponent()
	    {
	        this.components = new System.ComponentModel.Container();
	        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ProgressDual));
            Zennelia.UI.Components.StyleEngine styleEngine = new Zennelia.UI.Components.StyleEngine();
            this._buttonEsc = new System.Windows.Forms.Button();
            this._userInfoLabel = new System.Windows.Forms.Label();
            this._labelPart = new System.Windows.Forms.Label();
            this._progressPart = new System.Windows.Forms.ProgressBar();
            this._progressTotal = new System.Windows.Forms.ProgressBar();
            this._grpBoxProgress = new System.Windows.Forms.GroupBox();
            this._styleManager = new Zennelia.UI.Components.StyleManager(this.components);
            this._grpBoxProgress.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize) (this._styleManager)).BeginInit();
            this.SuspendLayout();
            // 
            // buttonEsc
            // 
            resources.ApplyResources(this._buttonEsc, "_buttonESC");
            this._buttonEsc.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this._buttonEsc.ForeColor = System.Drawing.Color.DarkBlue;
            this._buttonEsc.Name = "_buttonESC";
            // 
            // userInfo_label
            // 
            resources.ApplyResources(this._userInfoLabel, "_labelTotal");
            this._userInfoLabel.BackColor = System.Drawing.Color.AliceBlue;
            this._userInfoLabel.ForeColor = System.Drawing.Color.DarkBlue;
            this._userInfoLabel.Name = "_labelTotal";
            this._styleManager.SetStyleLight(this._userInfoLabel, false);
            // 
            // label_part
            // 
            resources.ApplyResources(this._labelPart, "_labelPart");
            this._labelPart.BackColor = System.Drawing.Color.AliceBlue;
            this._labelPart.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this._labelPart.ForeColor = System.Drawing.Color.DarkBlue;
            this._labelPart.Name = "_labelPart";
            this._styleManager.SetStyleLight(this._labelPart, false);
            // 
            // progressPart
            // 
            resources.ApplyResources(this._progressPart, "_progressPart");
            this._progressPart.Name = "_progressPart";
            this._progressPart.Style = System.Windows.Forms.ProgressBarStyle.Continuous;
            // 
            // progressTotal
            // 
            resources.ApplyResources(this._progressTotal, "_progressTotal");
            this._progressTotal.Name = "_progressTotal";
            this._progressTotal.Style = System.Windows.Forms.ProgressBarStyle.Continuous;
            // 
            // grpBoxProgress
            // 
            resources.ApplyResources(this._grpBoxProgress, "_grpBoxProgress");
            this._grpBoxProgress.BackColor = System.Drawing.Color.AliceBlue;
            this._grpBoxProgress.Controls.Add(this._userInfoLabel);
            this._grpBoxProgress.Controls.Add(this._labelPart);
            this._grpBoxProgress.Controls.Add(this._progressTotal);
            this._grpBoxProgress.Controls.Add(this._progressPart);
            this._grpBoxProgress.ForeColor = System.Drawing.Color.DarkBlue;
            this._grpBoxProgress.Name = "_grpBoxProgress";
            this._grpBoxProgress.TabStop = false;
            // 
            // styleManager
            // 
            styleEngine.Style = Zennelia.Components.ZenneliaStyle.Office12;
            this._styleManager.Engine = styleEngine;
            this._styleManager.Parent = this;
            this._styleManager.Style = Zennelia.Components.ZenneliaStyle.Office12;
            resources.ApplyResources(this, "$this");
            this.BackColor = System.Drawing.Color.AliceBlue;
            this.Controls.Add(this._grpBoxProgress);
            this.Controls.Add(this._buttonEsc);
            this.ForeColor = System.Drawing.Color.DarkBlue;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ProgressDual";
            this.ShowInTaskbar = false;
            this._grpBoxProgress.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize) (this._styleManager)).EndInit();
            this.ResumeLayout(false);
	    }
	    
	    public object UserData {
	        get { return _userData; }
	        set { _userData = value; }
	    }
	    
	    public string Title {
	        get { return _title; }
	        set {
	            // Stored before the caption is updated, so later percentage captions use the new
	            // prefix.
	            _title = value;
				if (InvokeRequired) {
					SetTextInvoker d = DoSetTitle;
					Invoke(d, value);
				}
				else {
					Text = value;
				}
	        }
	    }
	    
	     public string PartInfoText {
	        get { return _labelPart.Text; }
	        set {
				if (InvokeRequired) {
					SetTextInvoker d = DoSetPartInfo;
					Invoke(d, value);
				}
				else {
					_labelPart.Text = value;
				}
	        }
	    }
	    
	    public string InfoText {
	        get { return _userInfoLabel.Text; }
	        set {
				if (InvokeRequired) {
					SetTextInvoker d = DoSetInfoText;
					Invoke(d, value);
				}
				else {
                    _userInfoLabel.Text = value;
				}
	        }
	    }
		
		/// <param name="minimum"></param>
		/// <param name="maximum"></param>
		public void Begin(int minimum, int maximum)
		{
			_initEvent.WaitOne();

			RangeInvoker d = DoBegin;
			Invoke(d, minimum, maximum);
		}

		
		public void Begin()
		{
			_initEvent.WaitOne();

            MethodInvoker i = DoBegin;
			Invoke(i);
		}

		
		/// <param name="minimum"></param>
		/// <param name="maximum"></param>
		public void SetPartRange(int minimum, int maximum)
		{
			_initEvent.WaitOne();

			RangeInvoker d = DoSetPartRange;
			Invoke(d, minimum, maximum);
		}
		
		/// <param name="minimum"></param>
		/// <param name="maximum"></param>
		public void SetRange(int minimum, int maximum)
		{
			_initEvent.WaitOne();

			RangeInvoker d = DoSetRange;
			Invoke(d, minimum, maximum);
		}
		
		/// <summary>
		/// Erhöht relativ in kleinen Schritten beginned von einem bis hin zum Total.
		/// </summary>
		/// <param name="val"></param>
		public void PartIncrement(int val)
		{
			ProgressInvoker d = DoProgressPart;
			Invoke(d, val, false);
		}
		
		/// <summary>
		/// Ausfüllen bis zur höhe des Werts "val"
		/// </summary>
		/// <param name="val"></param>
		public void PartStepTo(int val)
		{
			ProgressInvoker d = DoProgressPart;
            Invoke(d, val, true);
		}

		/// <summary>
		/// Erhöht relativ in kleinen Schritten beginned von einem bis hin zum Total.
		/// </summary>
		/// <param name="val"></param>
		public void Increment(int val)
		{
			ProgressInvoker d = DoProgress;
            Invoke(d, val, false);
		}

        /// <summary>
        /// Ausfüllen bis zur höhe des Werts "val"
        /// </summary>
        /// <param name="val"></param>
        public void StepTo(int val)
        {
            ProgressInvoker d = DoProgress;
            Invoke(d, val, true);
        }

        public bool IsAborting
		{
			// A zero timeout makes this a non-blocking poll of the abort signal.
			get { return _abortEvent.WaitOne(0, false); }
		}

	    public bool DualProgress
	    {
	        // Always reports true; assignments are ignored.
	        get { return true; }
	        set { }
	    }

		/// <param name="success"></param>
		public void End(bool success)
		{
			// Stored before Close, because OnClosing reads it to choose the dialog result.
			_success = success;
			if (_requiresClose)
				Invoke(new MethodInvoker(DoEnd));
		}

		/// <param name="minimum"></param>
		/// <param name="maximum"></param>
        private void DoBegin(int minimum, int maximum)
		{
            DoBegin();
            DoSetRange(minimum, maximum);
		}
		
		private void DoBegin()
		{
			// Enables Esc again and restores the control box that OnLoad hid.
			_buttonEsc.Enabled = true;
            ControlBox = true;
		}

		/// <param name="minimum"></param>
		/// <param name="maximum"></param>
		private void DoSetPartRange(int minimum, int maximum)
		{
			_progressPart.Minimum = minimum;
			_progressPart.Maximum = maximum;
			// Setting a range also resets the bar to its minimum.
			_progressPart.Value = minimum;
		}
		

		/// <param name="minimum"></param>
		/// <param name="maximum"></param>
		private void DoSetRange(int minimum, int maximum)
		{
			_progressTotal.Minimum = minimum;
			_progressTotal.Maximum = maximum;
			_progressTotal.Value = minimum;
		}
		
		/// <param name="text"></param>
		private void DoSetTitle(string text)
		{
			Text = text;
		}
		
		/// <param name="text"></param>
		private void DoSetPartInfo(string text)
		{
			_labelPart.Text = text;
		}
		
		/// <param name="text"></param>
		private void DoSetInfoText(string text)
		{
            _userInfoLabel.Text = text;
		}
		
		private void DoIncrementPart(int val)
		{
			_progressPart.Increment (val);
		}
		
		private void DoProgress(int val, bool step)
		{
			// When step is true the value is absolute, and ProgressBar rejects values outside
			// Minimum..Maximum; otherwise Increment adds the value and clamps it to the range.
			if (step)
				_progressTotal.Value = val;
			else
				_progressTotal.Increment (val);
			UpdateStatusText ();
		}
		
		private void DoProgressPart(int val, bool step)
		{
			if (step) {
				_progressPart.Value = val;
				return;
			}
			_progressPart.Increment (val);
		}
		
		private void DoEnd()
		{
			Close();
		}

	    public void EnableAbort(bool enabled)
	    {
            _buttonEsc.Enabled = enabled;
	    }
		
		/// <param name="e"></param>
		protected override void OnLoad(EventArgs e)
		{
			base.OnLoad (e);
			// The control box stays hidden until Begin, and setting _initEvent here releases
			// worker calls that are waiting.
			ControlBox = false;
			_initEvent.Set ();
		}
		
		/// <param name="disposing"></param>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
				components.Dispose();
			base.Dispose(disposing);
		}
		
		/// <param name="e"></param>
		protected override void OnClosing(CancelEventArgs e)
		{
			// Runs on every close path, so a user close counts as Cancel unless End(true) came
			// first, and the worker sees IsAborting.
			DialogResult = _success ? DialogResult.OK : DialogResult.Cancel;
			_requiresClose = false;
			AbortWork();
			base.OnClosing(e);
		}

		private void UpdateStatusText()
		{
			int range = _progressTotal.Maximum - _progressTotal.Minimum;
			// Example: Minimum 0, Maximum 200 and Value 50 give 50*100/200 = 25, so the caption
			// reads "Title - 25% komplett". An empty range shows 100.
			int percent = range > 0 ? (_progressTotal.Value - _progressTotal.Minimum) * 100 / range : 100;
			Text = $"{_title} - {percent}% komplett";
		}

		private void AbortWork()
		{
			_abortEvent.Set();
		}
	}
}
