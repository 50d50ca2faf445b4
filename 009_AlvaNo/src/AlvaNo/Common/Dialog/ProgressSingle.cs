/*
 * A progress dialog with one bar, an info line and an action line, driven by a worker thread
 * through IProgressCallback. Every change to the display goes through Run onto the dialog's
 * thread. The part methods are empty, so callers written for two bars can use it too. End decides
 * the result, and Finish holds it back until the form has been shown, after which OnShown replays
 * it.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace AlvaNo.Common.Dialog
{
	/// <summary>
	/// Fortschrittsdialog mit einem Balken. Die Arbeit läuft in einem anderen Thread und meldet
	/// sich über IProgressCallback; End schliesst den Dialog (OK, Abort bei Fehler, Cancel bei Abbruch).
	/// </summary>
	public class ProgressSingle : Form, IProgressCallback
	{
		private Label _labelInfo;
		private Label _labelAction;
		private ProgressBar _progressBar;
		private Button _buttonCancel;
		private volatile bool _aborting;
		private bool _shown;
		/// <summary>
		/// None means no End is pending; otherwise it holds the result of an End that came before
		/// the form was shown.
		/// </summary>
		private DialogResult _pendingResult = DialogResult.None;
		private object _userData;
		private string _partInfoText;
		private bool _dualProgress;

		public ProgressSingle()
		{
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.ControlBox = false;
			this.ShowInTaskbar = false;
			this.StartPosition = FormStartPosition.CenterParent;
			ComponentResourceManager resources = new ComponentResourceManager(typeof(ProgressSingle));

			Place(resources, _labelInfo = new Label(), "_labelInfo");
			Place(resources, _labelAction = new Label(), "_labelAction");
			Place(resources, _progressBar = new ProgressBar(), "_progressBar");
			Place(resources, _buttonCancel = new Button(), "_buttonCancel");
			_buttonCancel.Click += new EventHandler(_buttonCancel_Click);
			resources.ApplyResources(this, "$this");
		}

		private void Place(ComponentResourceManager resources, Control control, string name)
		{
			control.Name = name;
			resources.ApplyResources(control, name);
			this.Controls.Add(control);
		}

		protected override void OnShown(EventArgs e)
		{
			base.OnShown(e);
			_shown = true;
			// Replays a result that End delivered before the form was visible.
			if (_pendingResult != DialogResult.None)
				Finish(_pendingResult);
		}

		private void _buttonCancel_Click(object sender, EventArgs e)
		{
			_aborting = true;
			// Disabling the button keeps it from being pressed again; EnableAbort also leaves it
			// disabled once aborting.
			_buttonCancel.Enabled = false;
		}

		// führt eine Änderung der Anzeige im Thread des Dialogs aus
		private void Run(MethodInvoker action)
		{
			if (this.IsHandleCreated && this.InvokeRequired)
				this.BeginInvoke(action);
			else
				action();
		}

		private void Finish(DialogResult result)
		{
			// Before the form is shown, closing it is put off: the result is kept and OnShown
			// applies it.
			if (!_shown)
			{
				_pendingResult = result;
				return;
			}
			this.DialogResult = result;
			this.Close();
		}

		public void SetInfoText(string text)
		{
			Run(delegate { _labelInfo.Text = text; });
		}

		public void SetActionText(string text)
		{
			Run(delegate { _labelAction.Text = text; });
		}

		public void EnableAbort(bool enable)
		{
			// Once the user has cancelled, even enable = true leaves the button disabled.
			Run(delegate { _buttonCancel.Enabled = enable && !_aborting; });
		}

		#region IProgressCallback
		public void Begin(int minimum, int maximum)
		{
			SetRange(minimum, maximum);
			Begin();
		}

		public void Begin()
		{
			Run(delegate { _progressBar.Value = _progressBar.Minimum; });
		}

		/// <summary>
		/// This dialog has only one bar, so this method and the other part methods do nothing;
		/// PartInfoText is only stored.
		/// </summary>
		public void SetPartRange(int minimum, int maximum)
		{
		}

		public void SetRange(int minimum, int maximum)
		{
			Run(delegate
			{
				_progressBar.Minimum = minimum;
				// Maximum is never below Minimum: (10, 5) gives a range of 10 to 10.
				_progressBar.Maximum = Math.Max(minimum, maximum);
				_progressBar.Value = minimum;
			});
		}

		public string Title
		{
			get { return this.Text; }
			set { Run(delegate { this.Text = value; }); }
		}

		public string InfoText
		{
			get { return _labelInfo.Text; }
			set { SetInfoText(value); }
		}

		public string PartInfoText
		{
			get { return _partInfoText; }
			set { _partInfoText = value; }
		}

		public void PartStepTo(int val)
		{
		}

		public void StepTo(int val)
		{
			// Clamped like Increment: with a range of 0 to 100, 130 shows 100.
			Run(delegate { _progressBar.Value = Math.Max(_progressBar.Minimum, Math.Min(_progressBar.Maximum, val)); });
		}

		public void PartIncrement(int val)
		{
		}

		public void Increment(int val)
		{
			Run(delegate { _progressBar.Value = Math.Max(_progressBar.Minimum, Math.Min(_progressBar.Maximum, _progressBar.Value + val)); });
		}

		public bool IsAborting
		{
			get { return _aborting; }
		}

		/// <summary>
		/// Only stored and returned; this dialog's layout does not depend on it.
		/// </summary>
		public bool DualProgress
		{
			get { return _dualProgress; }
			set { _dualProgress = value; }
		}

		public void End(bool success)
		{
			// The result is computed on the caller's thread, and cancelling wins: when the user
			// has cancelled, End(true) still gives Cancel; without cancelling, true gives OK and
			// false gives Abort.
			DialogResult result = _aborting ? DialogResult.Cancel : (success ? DialogResult.OK : DialogResult.Abort);
			Run(delegate { Finish(result); });
		}

		/// <summary>
		/// Any object the caller wants to keep with the dialog; the dialog itself never reads it.
		/// </summary>
		public object UserData
		{
			get { return _userData; }
			set { _userData = value; }
		}
		#endregion
	}
}
