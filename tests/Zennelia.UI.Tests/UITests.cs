/*
 * Drives Zennelia.UI dialogs and controls with no user present. Modal dialogs are answered by a
 * WinForms timer (WhileModal) that picks up the open modal form, and reflection (Field, Key)
 * reaches private fields and key handlers to simulate clicks and key presses. The tests cover the
 * ribbon message boxes, ProgressDual fed from a worker thread, StatusProgressBar on a ribbon form
 * and on a plain form, KeyPressManager, FlexGridEx layout state and the list view comparer. The
 * text asserts expect the German UI strings.
 */
using System;
using System.Collections;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;
using C1.Win.C1Ribbon;
using Xunit;
using Zennelia.Common;
using Zennelia.Components;
using Zennelia.UI.Components;
using Zennelia.UI.Controls;
using Zennelia.UI.Dialogs;
using Messages = Zennelia.UI.Messages;

namespace Zennelia.UI.Tests
{
    // Zennelia.UI's public calls that no GalnoRio job reaches.
    public class UITests
    {
        /// <summary>
        /// Covers private and public, instance and static members, so private fields and handlers
        /// can be found.
        /// </summary>
        private const BindingFlags Any = BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance | BindingFlags.Static;

        private static T Field<T>(object o, string name)
        {
            // GetField searches only the runtime type, so a private field declared on a base class
            // would not be found here.
            return (T)o.GetType().GetField(name, Any).GetValue(o);
        }

        private static void Key(object target, string handler, Keys key)
        {
            Type type = target.GetType();
            // GetMethod does not return private methods declared on a base class, so the search
            // climbs the base types until the handler turns up.
            while (type.GetMethod(handler, Any) == null)
                type = type.BaseType;
            // The target is passed as sender, as if the control itself raised KeyDown.
            type.GetMethod(handler, Any).Invoke(target, new object[] { target, new KeyEventArgs(key) });
        }

        // Runs the action while a timer hands each modal form to the given answer.
        private static void WhileModal(Action action, Action<Form> answer)
        {
            // A Forms timer ticks on the UI thread through the message loop that ShowDialog runs,
            // so ticks still fire while the action blocks inside the dialog.
            System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer { Interval = 200 };
            bool answered = false;
            timer.Tick += delegate
            {
                Form form = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Modal);
                // The first tick that finds a modal form answers it. A later tick that still finds
                // one closes it, so a dialog the answer did not end cannot block the test.
                if (form != null && answered)
                    form.Close();
                else if (form != null)
                {
                    answered = true;
                    answer(form);
                }
            };
            timer.Start();
            // The timer is disposed even when the action throws, so it cannot act on dialogs of
            // later tests.
            try { action(); }
            finally { timer.Dispose(); }
        }

        [Fact]
        public void RibbonMessageBoxAnswersEnterWithItsAcceptButtonAndEscWithItsCancelButtonAndKeepsForAll()
        {
            bool all = false;
            string title = null;
            DialogResult question = DialogResult.None, warning = DialogResult.None;
            // Ticking "_checkAll" and pressing Enter should give the accept button's Yes and set
            // all through the ref parameter.
            WhileModal(() => question = Messages.ShowQuestion("Datei überschreiben?", MessageBoxButtons.YesNo, ref all), form =>
            {
                title = form.Text;
                Field<CheckBox>(form, "_checkAll").Checked = true;
                Key(form, "FLRibbonForm_KeyDown", Keys.Return);
            });
            WhileModal(() => warning = Messages.ShowWarning("Programm beenden?", MessageBoxButtons.OKCancel), form => Key(form, "FLRibbonForm_KeyDown", Keys.Escape));
            DialogResult abort = DialogResult.None;
            // _rbnBtn1 is expected to be the Abort button of the AbortRetryIgnore set.
            WhileModal(() => abort = Zennelia.UI.Dialogs.MessageBox.Show("Speichern fehlgeschlagen.", "Fehler", MessageBoxButtons.AbortRetryIgnore), form => Field<RibbonButton>(form, "_rbnBtn1").PerformClick());
            string demo = null;
            WhileModal(() => Messages.ShowDemoMessage("Balken"), form => { demo = form.Text; form.Close(); });

            Assert.Equal("Frage", title);
            Assert.Equal(DialogResult.Yes, question);
            Assert.True(all);
            Assert.Equal(DialogResult.Cancel, warning);
            Assert.Equal(DialogResult.Abort, abort);
            Assert.Equal("Demoversion", demo);
        }

        [Fact]
        public void ProgressDualShowsAWorkersProgressAndItsAbortEndsTheWork()
        {
            ProgressDual progress = new ProgressDual { Title = "Export" };
            string shown = null, fromMinimum = null;
            bool aborted = false;
            // The dialog runs modally on the test thread while the worker reports progress. Reads
            // of Text go through Invoke onto the UI thread.
            Thread worker = new Thread(() =>
            {
                try
                {
                    progress.Begin(0, 10);
                    progress.StepTo(5);
                    shown = (string)progress.Invoke(new Func<string>(() => progress.Text));
                    // The percentage is counted from the minimum: (15 - 10) / (20 - 10) is again
                    // 50%, the same as 5 of 0 to 10.
                    progress.SetRange(10, 20);
                    progress.StepTo(15);
                    fromMinimum = (string)progress.Invoke(new Func<string>(() => progress.Text));
                    progress.Invoke(new MethodInvoker(() => Field<Button>(progress, "_buttonEsc").PerformClick()));
                    // Polls IsAborting for up to 5 seconds (100 times 50 ms).
                    for (int i = 0; i < 100 && !progress.IsAborting; i++)
                        Thread.Sleep(50);
                    aborted = progress.IsAborting;
                }
                catch (Exception)
                {
                    // If anything throws, closing the dialog lets ShowDialog return, so the
                    // asserts fail instead of the test hanging.
                    progress.BeginInvoke(new MethodInvoker(progress.Close));
                }
            });
            worker.Start();
            DialogResult result = progress.ShowDialog();
            worker.Join(5000);

            Assert.Equal("Export - 50% komplett", shown);
            Assert.Equal("Export - 50% komplett", fromMinimum);
            Assert.True(aborted);
            Assert.Equal(DialogResult.Cancel, result);
        }

        [Fact]
        public void StatusProgressBarShowsThePartProgressAndKeepsItsFormOpenUntilEscOrEnd()
        {
            C1RibbonForm form = new C1RibbonForm();
            StatusProgressBar bar = new StatusProgressBar { EnableESC = true };
            form.Controls.Add(bar);
            form.Show();
            // Begin without a range, then part range 0 to 10 and step 4: the ribbon progress bar
            // in the left pane shows 4.
            bar.Begin();
            bar.SetPartRange(0, 10);
            bar.PartStepTo(4);
            RibbonProgressBar shown = bar.LeftPaneItems.OfType<RibbonProgressBar>().Single();
            int value = shown.Value;
            // Closing while work is in progress must leave the form undisposed.
            form.Close();
            bool openWhileWorking = !form.IsDisposed;
            // The Esc button in the left pane sets IsAborting; End(true) then reports success and
            // empties the left pane, after which the form closes.
            bar.LeftPaneItems.OfType<RibbonButton>().Single().PerformClick();
            bool aborting = bar.IsAborting;
            bar.End(true);

            Assert.Equal(4, value);
            Assert.True(openWhileWorking);
            Assert.True(aborting);
            Assert.True(bar.ProgressSuccess);
            Assert.Empty(bar.LeftPaneItems);
            form.Close();
            Assert.True(form.IsDisposed);
        }

        [Fact]
        public void StatusProgressBarOnAPlainFormShowsOnlyThePartProgressAndItsLabelAgainAndClosesAtTheEnd()
        {
            Form form = new Form();
            RibbonLabel label = new RibbonLabel();
            StatusProgressBar bar = new StatusProgressBar { Label = label };
            form.Controls.Add(bar);
            form.Show();
            bar.Begin(0, 10);
            bar.SetPartRange(0, 10);
            bar.PartStepTo(4);
            // StepTo(7) on the overall range does not change the bar shown, which stays at the
            // part value 4.
            bar.StepTo(7);
            int value = bar.LeftPaneItems.OfType<RibbonProgressBar>().Single().Value;
            bar.End(true);
            // A new Begin shows the label again after End.
            bar.Begin();
            bool labelShown = bar.LeftPaneItems.Contains(label);
            // With CloseAfterProcess set, End closes and disposes the form.
            bar.CloseAfterProcess = true;
            bar.End(true);

            Assert.Equal(4, value);
            Assert.True(labelShown);
            Assert.True(form.IsDisposed);
        }

        [Fact]
        public void KeyPressManagerMovesOnWithEnterAndShowsTheFocusedControlsText()
        {
            Form form = new Form();
            TextBox first = new TextBox(), second = new TextBox();
            Label status = new Label();
            form.Controls.AddRange(new Control[] { first, second, status });
            KeyPressManager keys = new KeyPressManager { Parent = form, MessageControl = status };
            keys.SetMessageText(second, "Zweites Feld");
            keys.SetReturnEnabled(second, true);
            form.Show();
            first.Focus();
            // The form's KeyDown handler is called directly; DoEvents lets the focus change finish
            // before ActiveControl is read.
            Key(keys, "_parentForm_KeyDown", Keys.Return);
            Application.DoEvents();
            Control active = form.ActiveControl;
            form.Close();

            Assert.Same(second, active);
            Assert.Equal("Zweites Feld", status.Text);
        }

        [Fact]
        public void FlexGridExSavesAndRestoresColumnWidthsAndSort()
        {
            string file = Path.Combine(Path.GetTempPath(), "Zennelia.UI.Tests." + Guid.NewGuid().ToString("N") + ".xml");
            // The Profile only supplies an XmlSection; the file itself is never written.
            XmlSection section = new Profile(file, "1").AssureSection("Grid");
            FlexGridEx grid = new FlexGridEx();
            grid.Cols.Count = 3;
            grid.Cols[1].Width = 120;
            grid.Cols[2].Width = 33;
            grid.Sort(SortFlags.Descending, 2);
            // The grid writes its column widths and its sort into the section on Save, and a new
            // grid with the same column count reads them back on Restore.
            grid.OnLayoutState(section, EnumStateAction.Save);
            FlexGridEx restored = new FlexGridEx();
            restored.Cols.Count = 3;
            restored.OnLayoutState(section, EnumStateAction.Restore);

            Assert.Equal(120, restored.Cols[1].Width);
            Assert.Equal(33, restored.Cols[2].Width);
            Assert.Equal(2, restored.SortColumn.Index);
        }

        [Fact]
        public void ProgramListSortsNumbersByValue()
        {
            // ListViewComparer is not public, so it is created through reflection with nonPublic
            // set to true.
            IComparer comparer = (IComparer)Activator.CreateInstance(typeof(PanelProgram).Assembly.GetType("Zennelia.UI.Controls.ListViewComparer"), true);
            Func<string, ListViewItem> item = text => new ListViewItem(text);

            // Digit runs compare by value, so "9" comes before "10" and "-10" before "-2"; letters
            // ignore case, so "balken" comes before "Stütze".
            Assert.True(comparer.Compare(item("Programm 9"), item("Programm 10")) < 0);
            Assert.True(comparer.Compare(item("-2"), item("1")) < 0);
            Assert.True(comparer.Compare(item("-10"), item("-2")) < 0);
            Assert.True(comparer.Compare(item("balken"), item("Stütze")) < 0);
        }
    }
}
