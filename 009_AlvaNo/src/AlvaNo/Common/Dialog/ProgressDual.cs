/*
 * A progress dialog with two bars, one for the current part and one for the whole. The worker
 * thread calls the public methods, and Run queues each change on the dialog's thread with
 * BeginInvoke. The cancel button only sets a volatile flag, which the worker polls through
 * IsAborting. End may arrive before the form is shown; the _ended and _shown flags let End and
 * OnShown meet in either order, so whichever runs second closes the form.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace AlvaNo.Common.Dialog
{
	/// <summary>
	/// Fortschrittsdialog mit einem Balken für den Teil (z.B. eine Datei) und einem für das Ganze.
	/// Die Arbeit läuft in einem anderen Thread; End schliesst den Dialog.
	/// </summary>
	public class ProgressDual : Form, IProgressCallbackDual
	{
		private Label _labelPart;
		private Label _labelTotal;
		private ProgressBar _progressPart;
		private ProgressBar _progressTotal;
		private Button _buttonCancel;
		/// <summary>
		/// volatile because the worker thread reads it while the UI thread writes it.
		/// </summary>
		private volatile bool _aborting;
		private bool _shown;
		private bool _ended;

		public ProgressDual()
		{
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.ControlBox = false;
			this.ShowInTaskbar = false;
			this.StartPosition = FormStartPosition.CenterParent;
			ComponentResourceManager resources = new ComponentResourceManager(typeof(ProgressDual));

			Place(resources, _labelPart = new Label(), "_labelPart");
			Place(resources, _progressPart = new ProgressBar(), "_progressPart");
			Place(resources, _labelTotal = new Label(), "_labelTotal");
			Place(resources, _progressTotal = new ProgressBar(), "_progressTotal");
			Place(resources, _buttonCancel = new Button(), "_buttonCancel");
			_buttonCancel.Click += delegate { _aborting = true; _buttonCancel.Enabled = false; };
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
			// End came before the form was shown, so the close it put off happens now.
			if (_ended)
				Close();
		}

		private void Run(MethodInvoker action)
		{
			// Without a window handle BeginInvoke is not possible, so the action runs directly on
			// the caller's thread; otherwise it is queued and the caller does not wait.
			if (this.IsHandleCreated && this.InvokeRequired)
				this.BeginInvoke(action);
			else
				action();
		}

		private static void SetBar(ProgressBar bar, int val)
		{
			// Clamps the value to the bar's range to avoid ArgumentOutOfRangeException: with a
			// range of 0 to 100, 130 becomes 100 and -5 becomes 0.
			bar.Value = Math.Max(bar.Minimum, Math.Min(bar.Maximum, val));
		}

		private static void SetBarRange(ProgressBar bar, int minimum, int maximum)
		{
			bar.Minimum = minimum;
			// Maximum is never below Minimum: (10, 5) gives a range of 10 to 10. The value
			// restarts at the minimum.
			bar.Maximum = Math.Max(minimum, maximum);
			bar.Value = minimum;
		}

		public void Begin(int minimum, int maximum)
		{
			// Only the total bar gets the range; the part bar keeps its range and value.
			SetTotalRange(minimum, maximum);
		}

		public void Begin()
		{
			Run(delegate { _progressPart.Value = _progressPart.Minimum; _progressTotal.Value = _progressTotal.Minimum; });
		}

		public void SetPartRange(int minimum, int maximum)
		{
			Run(delegate { SetBarRange(_progressPart, minimum, maximum); });
		}

		public void SetTotalRange(int minimum, int maximum)
		{
			Run(delegate { SetBarRange(_progressTotal, minimum, maximum); });
		}

		public string Title
		{
			get { return this.Text; }
			set { Run(delegate { this.Text = value; }); }
		}

		public string TitlePart
		{
			get { return _labelPart.Text; }
			set { Run(delegate { _labelPart.Text = value; }); }
		}

		public string TitleTotal
		{
			get { return _labelTotal.Text; }
			set { Run(delegate { _labelTotal.Text = value; }); }
		}

		public void PartStepTo(int val)
		{
			Run(delegate { SetBar(_progressPart, val); });
		}

		public void TotalStepTo(int val)
		{
			Run(delegate { SetBar(_progressTotal, val); });
		}

		public void PartIncrement(int val)
		{
			// The current value is read inside the delegate on the dialog's thread, so queued
			// increments add up in order.
			Run(delegate { SetBar(_progressPart, _progressPart.Value + val); });
		}

		public void TotalIncrement(int val)
		{
			Run(delegate { SetBar(_progressTotal, _progressTotal.Value + val); });
		}

		public bool IsAborting
		{
			get { return _aborting; }
		}

		public void End()
		{
			Run(delegate
			{
				_ended = true;
				if (_shown)
				{
					// If the user pressed cancel the result is Cancel, otherwise OK.
					this.DialogResult = _aborting ? DialogResult.Cancel : DialogResult.OK;
					Close();
				}
			});
		}
	}
}
