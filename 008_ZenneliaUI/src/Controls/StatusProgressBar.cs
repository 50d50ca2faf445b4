/*
 * Status-bar control that shows a progress bar, an optional abort button and a message label for a
 * long-running operation, and implements the progress callback interface so worker code can drive
 * it. Most public progress calls check InvokeRequired and marshal synchronously to the UI thread
 * through Invoke, then run a matching private Do method. Begin adds the ribbon items to the left
 * pane and raises ProgressBegin; End removes them, raises ProgressEnd and may close the host form.
 * While a run is active, closing the host form is cancelled; the abort button only clears the
 * running flag, which callers read through IsAborting.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using C1.Win.C1Ribbon;
using Zennelia.Interfaces;

namespace Zennelia.UI.Controls
{
    /// <summary>
    /// ProgressBar im Formular
    /// </summary>
    public class StatusProgressBar : C1StatusBar, IProgressCallback
    {
        #region Declaration
        /// <summary>
        /// Raised at the end of DoBegin, after the items have been placed in the pane.
        /// </summary>
        public event EventHandler ProgressBegin;
        /// <summary>
        /// Raised from DoEnd after the items are removed and before the optional form close.
        /// </summary>
        public event EventHandler ProgressEnd;

        /// <summary>
        /// True from Begin until End or until the abort button is clicked; it also decides whether
        /// the host form's closing is cancelled.
        /// </summary>
        private bool _progress;
        private bool _success;
        private bool _enableESC;
        private bool _closeAfterProcess;
        /// <summary>
        /// Defaults to true; while set, SetRange, StepTo and Increment do nothing and only the Part
        /// methods move the bar.
        /// </summary>
        private bool _dualProgress;

        /// <summary>
        /// Left-pane index where the abort button, or the progress bar when there is no button, is
        /// inserted; InitializeProgress sets it to 0.
        /// </summary>
        private int _insertProgress;
        private object _userData;
        private IContainer components;
        
        private RibbonProgressBar _rbnProgress;
        private RibbonLabel _rbnLblMessage;
        private RibbonButton _rbnBtnESCProgress;

        /// <summary>
        /// Host form found lazily in DoBegin from Parent; its FormClosing handler is attached when
        /// this field is first set.
        /// </summary>
        private C1RibbonForm _form;
        #endregion
        #region Construction && Destruction
        
        /// <summary>
        /// Komponente initialisieren
        /// </summary>
        public StatusProgressBar()
        {
            _rbnBtnESCProgress = new RibbonButton();
            _rbnProgress = new RibbonProgressBar();
            _userData = null;
            _progress = false;
            _success = false;
            _enableESC = false;
            _dualProgress = true;
            _closeAfterProcess = false;
            _form = null;
            // This call is required by the Windows.Forms Designer.
            InitializeComponent();

            // Runs after InitializeComponent so the ribbon items created above get their IDs,
            // texts and click handler before first use.
            InitializeProgress();
        }
        #endregion
        #region Properties
        /// <summary>
        /// Verarbeitungsstatus
        /// </summary>
        public bool InProgress
        {
            get { return _progress; }
        }

        /// <summary>
        /// Abbruch aktivieren / nicht aktivieren
        /// </summary>
        [DefaultValue(null)]
        [Category("Zennelia")]
        [Description("Mit oder ohne Abbruch")]
        public bool EnableESC
        {
            // Read only in DoBegin, so changing it during a run takes effect at the next Begin.
            set => _enableESC = value;
            get => _enableESC;
        }

        /// <summary>
        /// Infolabel
        /// </summary>
        [DefaultValue(null)]
        [Category("Zennelia")]
        [Description("Für Statusmeldungen")]
        public RibbonLabel Label
        {
            // The label is not created by this control; if none is assigned, message texts are
            // dropped and InfoText reads as empty.
            set => _rbnLblMessage = value;
            get => _rbnLblMessage;
        }

        /// <summary>
        /// Status nach Prozess
        /// </summary>
        public bool ProgressSuccess
        {
            get { return _success; }
        }

        /// <summary>
        /// When true, DoEnd closes the host form after ProgressEnd has been raised.
        /// </summary>
        public bool CloseAfterProcess
        {
            set { _closeAfterProcess = value; }
            get { return _closeAfterProcess; }
        }
        #endregion
        #region Methoden
        #region IProgressControl Member

        /// <summary>
        /// Fortschrittsanzeige in Startposition, sofern visuell
        /// </summary>
        public void Begin()
        {
            // Any exception from starting, including one thrown by a ProgressBegin handler, is
            // swallowed here; the other public methods let exceptions through.
            try
            {
                if (this.InvokeRequired)
                    Invoke(new MethodInvoker(DoBegin));
                else
                    DoBegin();
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Fortschrittsanzeige in Startposition, sofern visuell
        /// </summary>
        public void Begin(int minimum, int maximum)
        {
            // Shows the items and then applies the range; with DualProgress true the range is
            // ignored, so SetPartRange has to follow Begin.
            if (this.InvokeRequired)
                Invoke(new RangeInvoker(DoBegin), new object[] { minimum, maximum });
            else
                DoBegin(minimum, maximum);
        }

        /// <summary>
        /// Fortschrittsanzeige ausblenden, sofern visuell
        /// </summary>
        public void End(bool success)
        {
            // Stored before marshaling so ProgressSuccess is already set when ProgressEnd handlers
            // run.
            _success = success;
            if (InvokeRequired)
                Invoke(new MethodInvoker(DoEnd));
            else
                DoEnd();
        }

        /// <summary>
        /// Fortschritt in der Fortschrittsanzeige, sofern visuell
        /// </summary>
        public void Increment(int val)
        {
            // Adds val to the current bar value, unless DualProgress is true.
            if (InvokeRequired)
                Invoke(new ProgressInvoker(DoProgress), new object[] { val, false });
            else
                DoProgress(val, false);
        }

        /// <summary>
        /// Infotext
        /// </summary>
        public string InfoText
        {
            set
            {
                if (this.InvokeRequired)
                    Invoke(new SetTextInvoker(DoSetInfoText), new object[] { value });
                else
                    DoSetInfoText(value);
            }
            get
            {
                // Returns the whole label text, which includes any part text appended after the
                // separator.
                if (_rbnLblMessage != null)
                    return _rbnLblMessage.Text;
                else
                    return "";
            }
        }

        /// <summary>
        /// Prozesswechsel
        /// </summary>
        public bool DualProgress
        {
            set { _dualProgress = value; }
            get { return _dualProgress; }
        }

        /// <summary>
        /// Reaktion auf CloseAfterProcess
        /// </summary>
        public bool IsAborting
        {
            // True whenever no run is active, which includes after End and after the abort button
            // was clicked during a run; a worker can poll this to stop.
            get { return !_progress; }
        }

        /// <summary>
        /// Teilfortschritt
        /// </summary>
        public void PartIncrement(int val)
        {
            // Adds val to the bar value regardless of DualProgress.
            Invoke(new ProgressInvoker(DoProgressPart), new object[] { val, false });
        }

        /// <summary>
        /// Infotext Submodul
        /// </summary>
        public string PartInfoText
        {
            set
            {
                // The part text is appended to the last InfoText; e.g. InfoText "Import" then
                // PartInfoText "file 3" shows "Import | file 3".
                if (InvokeRequired)
                    Invoke(new SetTextInvoker(DoSetPartInfo), new object[] { value });
                else
                    DoSetPartInfo(value);
            }
            get
            {
                if (_rbnLblMessage != null)
                    return _rbnLblMessage.Text;
                return "";
            }
        }

        /// <summary>
        /// Schritt
        /// </summary>
        public void PartStepTo(int val)
        {
            // Sets the bar to val as an absolute position; DualProgress is not checked.
            if (this.InvokeRequired)
                Invoke(new ProgressInvoker(DoProgressPart), new object[] { val, true });
            else
                DoProgressPart(val, true);
        }

        /// <summary>
        /// Range des Submoduls
        /// </summary>
        public void SetPartRange(int minimum, int maximum)
        {
            // Sets the bar range and resets the value to minimum, regardless of DualProgress.
            if (InvokeRequired)
                Invoke(new RangeInvoker(DoSetPartRange), new object[] { minimum, maximum });
            else
                DoSetPartRange(minimum, maximum);
        }

        /// <summary>
        /// Range
        /// </summary>
        public void SetRange(int minimum, int maximum)
        {
            // Has an effect only when DualProgress is false.
            if (InvokeRequired)
                Invoke(new RangeInvoker(DoSetRange), new object[] { minimum, maximum });
            else
                DoSetRange(minimum, maximum);
        }

        /// <summary>
        /// Schritt
        /// </summary>
        public void StepTo(int val)
        {
            if (this.InvokeRequired)
                Invoke(new ProgressInvoker(DoProgress), new object[] { val, true });
            else
                DoProgress(val, true);
        }
        
        /// <summary>
        /// Titel
        /// </summary>
        public string Title
        {
            set
            {
            }
            get { return null; }
        }

        /// <summary>
        /// Übergabefeld
        /// </summary>
        public object UserData
        {
            set => _userData = value;
            get { return _userData; }
        }
        #endregion
        #region Invokers

        /// <summary>
        /// Progressbar initialisieren
        /// </summary>
        private void InitializeProgress()
        {
            // Index 0 puts the inserted items at the start of the left pane.
            _insertProgress = 0;
            _rbnBtnESCProgress.ID = "_rbnBtnESCProgress";
            _rbnBtnESCProgress.ToolTip = "Aktion beenden";
            _rbnBtnESCProgress.Text = "Abbrechen";
            // The click only clears _progress; the items stay visible until End removes them.
            _rbnBtnESCProgress.Click += new EventHandler(_rbnBtnESCProgress_Click);
            _rbnProgress.ID = "_rbnProgress";
            _rbnProgress.Width = 200;
        }
        /// <summary>
        /// Meldung anzeigen
        /// </summary>
        private void DoBegin(int minimum, int maximum)
        {
            DoBegin();
            DoSetRange(minimum, maximum);
        }

        /// <summary>
        /// Meldung anzeigen
        /// </summary>
        private void DoBegin()
        {
            // Clears the info prefix so part texts set in this run do not carry text from the
            // previous one.
            _infoText = "";
            _progress = true;
            _success = false;
            // If the parent is not a C1RibbonForm, _form stays null and the lookup repeats on each
            // Begin.
            if (_form == null && Parent != null)
            {
                _form = Parent as C1RibbonForm;
                if (_form != null)
                    _form.FormClosing += new FormClosingEventHandler(_form_FormClosing);
            }
            // The Contains checks keep items from being added twice when Begin is called again
            // without End.
            if (_enableESC && !LeftPaneItems.Contains(_rbnBtnESCProgress))
                LeftPaneItems.Insert(_insertProgress, _rbnBtnESCProgress);
            if (!LeftPaneItems.Contains(_rbnProgress))
                LeftPaneItems.Insert(LeftPaneItems.Contains(_rbnBtnESCProgress) ? _insertProgress + 1 : _insertProgress, _rbnProgress);
            if (_rbnLblMessage != null && !LeftPaneItems.Contains(_rbnLblMessage))
                LeftPaneItems.Add(_rbnLblMessage);

            if (ProgressBegin != null)
                ProgressBegin(this, EventArgs.Empty);
        }

        /// <summary>
        /// Unterfortschritt setzen
        /// </summary>
        private void DoSetPartRange(int minimum, int maximum)
        {
            _rbnProgress.Minimum = minimum;
            _rbnProgress.Maximum = maximum;
            _rbnProgress.Value = minimum;
        }

        /// <summary>
        /// Fortschrittsanzeige setzen
        /// </summary>
        private void DoSetRange(int minimum, int maximum)
        {
            // With dual progress the main range is ignored so part ranges keep control of the
            // single bar.
            if (_dualProgress)
                return;
            _rbnProgress.Minimum = minimum;
            _rbnProgress.Maximum = maximum;
            _rbnProgress.Value = minimum;
        }

        /// <summary>
        /// Titel ändern
        /// </summary>
        private void DoSetTitle(string text)
        {
        }

        private void DoSetPartInfo(string text)
        {
            if (_rbnLblMessage != null)
                _rbnLblMessage.Text = _infoText + text;
        }

        private String _infoText;
        /// <summary>
        /// Infotext anzeigen
        /// </summary>
        private void DoSetInfoText(string text)
        {
            // The separator is kept in _infoText so later part text follows it.
            _infoText = text + " | ";
            if (_rbnLblMessage != null)
                _rbnLblMessage.Text = _infoText;
        }

        /// <summary>
        /// FortschrittsPosition erhöhen
        /// </summary>
        private void DoIncrementPart(int val)
        {
            _rbnProgress.Value += val;
        }

        /// <summary>
        /// FortschrittsPosition erhöhen
        /// </summary>
        private void DoProgress(int val, bool step)
        {
            if (_dualProgress)
                return;
            // A true step sets an absolute position, false adds val as a delta; e.g. at value 10,
            // Increment(5) gives 15 and StepTo(5) gives 5.
            if (step == true)
                _rbnProgress.Value = val;
            else
                _rbnProgress.Value += val;
        }

        /// <summary>
        /// FortschrittsPosition erhöhen
        /// </summary>
        private void DoProgressPart(int val, bool step)
        {
            if (step == true)
                _rbnProgress.Value = val;
            else
                _rbnProgress.Value += val;
        }

        /// <summary>
        /// Meldung beenden
        /// </summary>
        private void DoEnd()
        {
            // The abort button is removed only if it was added, since EnableESC may have been
            // false.
            if (LeftPaneItems.Contains(_rbnBtnESCProgress))
                LeftPaneItems.Remove(_rbnBtnESCProgress);
            LeftPaneItems.Remove(_rbnProgress);
            if (_rbnLblMessage != null)
                LeftPaneItems.Remove(_rbnLblMessage);
            // Cleared before the close below so _form_FormClosing no longer cancels it.
            _progress = false;

            if (ProgressEnd != null)
                ProgressEnd(this, EventArgs.Empty);

            if (_closeAfterProcess)
                (_form ?? FindForm())?.Close();
        }

        public void EnableAbort(bool enabled)
        {
            // Changes only the button's Enabled state; the button stays in the pane.
            _rbnBtnESCProgress.Enabled = enabled;
        }

        public delegate void RangeInvoker(int minimum, int maximum);
        public delegate void ProgressInvoker(int val, bool step);
        public delegate void SetTextInvoker(string text);

        private void _rbnBtnESCProgress_Click(object sender, EventArgs e)
        {
            // Does not end the run: IsAborting turns true and the host form may now close, while
            // the items remain until End.
            this._progress = false;            
        }

        private void _form_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Blocks closing the host form while a run is active.
            e.Cancel = _progress;
        }

        private void StatusProgressBar_ParentChanged(object sender, EventArgs e)
        {
        }
        #region Dispose
        /// <summary>
		/// Bereinigungsablauf
		/// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }
        #endregion
        #region Component Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // StatusProgressBar
            // 
            this.ParentChanged += new EventHandler(StatusProgressBar_ParentChanged);
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            ResumeLayout(false);

        }
        public override string Text
        {
            // Routes Text to the message label when one is assigned, otherwise to the status bar's
            // own text.
            get => (_rbnLblMessage != null ? _rbnLblMessage.Text : base.Text);
            set {
                if (_rbnLblMessage != null) _rbnLblMessage.Text = value;
                else base.Text = value;
            }
        }
        #endregion
        #endregion
    }
    #endregion
}
