/*
 * A progress dialog shown on the UI thread and driven by a worker thread. OnLoad hides the control
 * box and signals _initEvent. Begin waits for that signal and then marshals DoBegin to enable
 * Cancel. Title and Info forward updates to the UI thread when needed. Closing sets _abortEvent,
 * which the worker polls through IsAborting, and clears _requiresClose so End skips a second
 * Close.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
namespace AlvaNo.Common.Dialog
{
	public class ProgessBusy : System.Windows.Forms.Form
	{
		private string				_title;
		private object				_userData;

		/// <summary>
		/// Manual-reset, so once OnLoad sets it, every later Begin passes straight through.
		/// </summary>
		private System.Threading.ManualResetEvent _initEvent= new System.Threading.ManualResetEvent(false);
		/// <summary>
		/// Only ever set, never reset here, so IsAborting stays true after the dialog closes.
		/// </summary>
		private System.Threading.ManualResetEvent _abortEvent = new System.Threading.ManualResetEvent(false);
		private int					_increment = 5;
		private bool				_requiresClose = true;

		// Controls on dialog box
		private System.Windows.Forms.Label				_labelInfo;
		private System.Windows.Forms.Button				_buttonCancel;
		private AlvaNo.Common.Controls.BusyProgressControl	_busyProgress;

		// Required designer variable.
		private System.ComponentModel.IContainer components = null;

		// Constructor
		public ProgessBusy()
		{
			InitializeComponent();
			_title		= Title;
		}

		/// <summary>
		/// Indicates whether the cancel button has been clicked.  It is the responsibility of the
		/// progress routine to check this property and to quit when it is true.
		/// </summary>
		public bool IsAborting
		{
			get
			{
				// A zero timeout tests the signal without blocking the caller.
				return _abortEvent.WaitOne(0, false);
			}
		}

		/// <summary>
		/// The caller can invoke this once the dialog is loading; it waits for the load and then enables cancelling.
		/// </summary>
		public void Begin()
		{
			_requiresClose = true;
			// Blocks until OnLoad signals, so it must be called from a thread other than the one
			// that loads the form.
			_initEvent.WaitOne();

			this.Invoke(new MethodInvoker(DoBegin));
		}

		/// <summary>
		/// The caller can invoke this thread safely to end the control.  The call is remoted as necessary.
		/// </summary>
		public void End()
		{
			// Skips the invoke once closing has begun, for example after the user cancels.
			if(_requiresClose)
				this.Invoke(new MethodInvoker(DoEnd));
		}

		
		// Delegates
		public delegate void DelegateBegin(
								int			minimum, 
								int			maximum);
		public delegate void DelegateSetText(
								string		text);

		// Properties
		public string Title
		{
			set
			{
				// The field is stored before marshalling, so the getter returns the new title at
				// once on any thread.
				_title = value;

				// If we are calling from another thread, we must invoke change
				if(this.InvokeRequired)
				{	
					this.Invoke(
						new DelegateSetText(this.DoSetTitle),
						new object[] {value});
				}
				else
				{
					this.Text = value;
				}
				
			}

			get
			{
				return _title;
			}
		}

		public string Info
		{
			set
			{
				// If we are calling from another thread, we must invoke change
				if(this.InvokeRequired)
				{	
					this.Invoke(
							new DelegateSetText(this.DoSetInfoText),
							new object[] {value});
				}
				else
				{
					_labelInfo.Text =  value ;
				}
			}
			get
			{
				return _labelInfo.Text;
			}

		}

		public object UserData
		{
			set
			{
				_userData = value;
			}
			get 
			{
				return _userData;
			}
			}

		private void DoBegin()
		{
			_buttonCancel.Enabled	= true;
			ControlBox = true;
		}

		private void DoSetTitle(string text)
		{
			Text = text;
		}

		private void DoSetInfoText(string text)
		{
			_labelInfo.Text = text ;
		}

		private void DoEnd()
		{
			Close();
		}

		#region Event Handlers
		protected override void OnLoad(EventArgs e)
		{
			base.OnLoad (e);
			// Keeps the box hidden until Begin restores it, so the dialog cannot be closed early.
			ControlBox = false;
			_initEvent.Set();
		}

		#endregion

		#region Windows Form Designer generated code
		
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ProgessBusy));
			this._labelInfo = new System.Windows.Forms.Label();
			this._buttonCancel = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// _labelInfo
			// 
			this._labelInfo.AccessibleDescription = resources.GetString("_labelInfo.AccessibleDescription");
			this._labelInfo.AccessibleName = resources.GetString("_labelInfo.AccessibleName");
			this._labelInfo.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelInfo.Anchor")));
			this._labelInfo.AutoSize = ((bool)(resources.GetObject("_labelInfo.AutoSize")));
			this._labelInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this._labelInfo.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelInfo.Dock")));
			this._labelInfo.Enabled = ((bool)(resources.GetObject("_labelInfo.Enabled")));
			this._labelInfo.Font = ((System.Drawing.Font)(resources.GetObject("_labelInfo.Font")));
			this._labelInfo.Image = ((System.Drawing.Image)(resources.GetObject("_labelInfo.Image")));
			this._labelInfo.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelInfo.ImageAlign")));
			this._labelInfo.ImageIndex = ((int)(resources.GetObject("_labelInfo.ImageIndex")));
			this._labelInfo.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelInfo.ImeMode")));
			this._labelInfo.Location = ((System.Drawing.Point)(resources.GetObject("_labelInfo.Location")));
			this._labelInfo.Name = "_labelInfo";
			this._labelInfo.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelInfo.RightToLeft")));
			this._labelInfo.Size = ((System.Drawing.Size)(resources.GetObject("_labelInfo.Size")));
			this._labelInfo.TabIndex = ((int)(resources.GetObject("_labelInfo.TabIndex")));
			this._labelInfo.Text = resources.GetString("_labelInfo.Text");
			this._labelInfo.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelInfo.TextAlign")));
			this._labelInfo.Visible = ((bool)(resources.GetObject("_labelInfo.Visible")));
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
			// ProgessBusy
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
			this.Controls.Add(this._labelInfo);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximizeBox = false;
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimizeBox = false;
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "ProgessBusy";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this.ResumeLayout(false);

		}
		#endregion

		#region Dispose

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
				components.Dispose();

			base.Dispose(disposing);
		}
		#endregion

		#region Closing behavior
		protected override void OnClosing(CancelEventArgs e)
		{
			// Runs on every close, whether from End or the user, so the worker always sees
			// IsAborting afterwards.
			_requiresClose = false;
			_abortEvent.Set();
			base.OnClosing (e);
		}
		#endregion

	}
}
