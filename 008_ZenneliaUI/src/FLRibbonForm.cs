/*
 * Ribbon form base that lets ribbon buttons act as a dialog's accept and cancel buttons. On Load
 * it turns on KeyPreview and hooks KeyDown and the buttons' Click events. Return and Escape set
 * DialogResult and raise the matching button's Click through reflection. The Click handlers close
 * the form when the configured result is not None. OnStyleChanged maps a Zennelia style to a
 * ribbon visual style, a font and colors, and the designer hides the properties that method sets.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using C1.Win.C1Ribbon;
using Zennelia.Components;


namespace Zennelia.UI {
    /// <summary>
    /// ribbon based form with enter accept and cancel check
    /// </summary>
    [Designer(typeof(FLRibbonDesigner))]
    public class FLRibbonForm : C1RibbonForm, IZenneliaStyle{
        /// <summary>
        /// Triggered by Return; its Click is hooked only if the button is assigned before the form
        /// loads.
        /// </summary>
        private RibbonButton _acceptButton;
        private RibbonButton _cancelButton;

        /// <summary>
        /// Result used for Return and for the accept button; None keeps the form open.
        /// </summary>
        private DialogResult _acceptResult = DialogResult.OK;
        private DialogResult _cancelResult = DialogResult.Cancel;
        /// <summary>
        /// Controls both the Return and the Escape handling; it starts as true.
        /// </summary>
        private bool _proccessReturnKey = true;

        public FLRibbonForm() {
            InitializeComponent();
        }

         /// <summary>
        /// initalisiert das formular
        /// </summary>
        private void InitializeComponent() {
            this.SuspendLayout();
            this.ClientSize = new System.Drawing.Size(331, 266);
            this.Name = "FLRibbonForm";
            this.Load += new EventHandler(FLRibbonForm_Load);
            this.ResumeLayout(false);
        }


        /// <summary>
        /// das button, das gedrückt wird, wenn EINGABE gedrückt wird
        /// </summary>
        [DefaultValue((string)null)]
        [Category("M + S")]
        [Description("Wenn EINGABE gedrückt wird, wird diese Schaltfläche aktiviert")]
        public RibbonButton RbnAcceptButton {
            get {
                return _acceptButton;
            }
            set {
                // Click is hooked in the Load handler, so a button assigned after Load gets no
                // closing handler, although KeyDown still clicks it.
                _acceptButton = value;
            }
        }

        [Category("M + S")]
        [DefaultValue(DialogResult.OK)]
        [Description("Beim beenden über den AcceptButton, wird Result zurückgegeben")]
        public DialogResult RbnAcceptResult {
            get {
                return _acceptResult;
            }
            set {
                _acceptResult = value;
            }
        }

        /// <summary>
        /// das Button, auf der die Cancel Methode ausgelöst wird, wenn ESC gedrückt wird.
        /// </summary>
        [DefaultValue((string)null)]
        [Category("M + S")]
        [Description("Wenn ESC gedrückt wird, wird diese Schaltfläche aktiviert")]
        public RibbonButton RbnCancelButton {
            get {
                return _cancelButton;
            }
            set {
                _cancelButton = value;

				if (_cancelButton != null) {
					// Tags the button with DialogResult.Cancel; the result this form actually uses
					// still comes from RbnCancelResult.
					_cancelButton.Tag = DialogResult.Cancel;
				}
            }
        }
        
        /// <summary>
        /// das Result, das beim beenden über den Cancelbutton zurückgegeben wird
        /// </summary>
        [DefaultValue(DialogResult.Cancel)]
        [Category("M + S")]
        [Description("Beim beenden über den CancelButton, wird Result zurückgegeben")]
        public DialogResult RbnCancelResult {
            get {
                return _cancelResult;
            }
            set {
                _cancelResult = value;
            }
        }

        /// <summary>
        /// löst den OnClickt aus
        /// </summary>
        private void PerformOnClick(RibbonButton button) {
            // RibbonButton's OnClick is non-public, so it is looked up and invoked by reflection
            // with EventArgs.Empty. This runs every Click handler, as a real click would; a
            // disabled button is left alone.
            if (button.Enabled) {
                Type t = typeof(RibbonButton);
                object[] p = new object[] { EventArgs.Empty };
                MethodInfo mi = t.GetMethod("OnClick", BindingFlags.Instance | BindingFlags.NonPublic);
                mi.Invoke(button, p);
            }
        }

        private void FLRibbonForm_Load(object sender, EventArgs e)
        {
            // Hooked at Load rather than in the constructor, together with the button handlers.
            this.KeyDown += new KeyEventHandler(FLRibbonForm_KeyDown);
            // Lets the form see Return and Escape before the focused control does.
            this.KeyPreview = true;

            if (_acceptButton != null) {
                _acceptButton.Click += new EventHandler(_acceptButton_Click);
            }

            if (_cancelButton != null) {
                _cancelButton.Click += new EventHandler(_cancelButton_Click);
            }

        }
        /// <summary>
        /// wir überprüft welche Taste gedrückt wurde und ruft die entsprechende Button-Klick-Methode auf
        /// </summary>
        /// <remarks>
        /// 	löst den Onclick des Button aus
        /// </remarks>
        private void FLRibbonForm_KeyDown(object sender, KeyEventArgs e) {
            bool handled = false;
            if (_proccessReturnKey) {
                if (e.KeyCode == Keys.Return) {
                    if (_acceptButton != null) {
                        // Example: with RbnAcceptResult set to OK, Return sets DialogResult to OK,
                        // then the click reaches _acceptButton_Click, which sets it again and
                        // closes the form. With None the form stays open while other Click
                        // handlers still run; a disabled button changes nothing.
                        if (_acceptButton.Enabled) DialogResult = _acceptResult;
                        PerformOnClick(_acceptButton);
                        handled = true;
                    }
                }
                else if (e.KeyCode == Keys.Escape) {
                    if (_cancelButton != null) {
                        if (_cancelButton.Enabled) DialogResult = _cancelResult;
                        PerformOnClick(_cancelButton);
                        handled = true;
                    }
                }
            }
            // Marked as handled only when a configured button took the key; other keys, and keys
            // without an assigned button, pass on.
            e.Handled = handled;
        }


        /// <summary>
        /// Standard Cancel-Button
        /// </summary>
        private void _cancelButton_Click(object sender, EventArgs e) {
            // wenn ein Result übergeben wird, wird DialogResult gesetzt und das Form geschlossen
            if (_cancelResult != DialogResult.None) {
                DialogResult = _cancelResult;
                this.Close();
            }
        }

        /// <summary>
        /// Standard Accept-Button
        /// </summary>
        private void _acceptButton_Click(object sender, System.EventArgs e) {
            // wenn ein Result übergeben wird, wird DialogResult gesetzt und das Form geschlossen
            if (_acceptResult != DialogResult.None) {
                DialogResult = _acceptResult;
                this.Close();
            }
        }

        #region IZenneliaStyle Members
        public virtual bool OnStyleChanged(StyleEngine style) {
            switch (style.Style) {
                // Noblesse gets the blue ribbon look; Office2007 and every other style get black.
                case ZenneliaStyle.Noblesse:
                    this.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2007Blue;
                    break;
                case ZenneliaStyle.Office2007:
                    this.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2007Black;
                    break;
                default:
                    this.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2007Black;
                    break;
            }

			// Light uses the system default font. Any other style switches to Tahoma at the
			// default font's size, unless the form already uses a Tahoma font, which is then kept
			// with its size and style.
			if (style.Style == ZenneliaStyle.Light) {
				this.Font = SystemFonts.DefaultFont;
			}
			else if (String.Compare(this.Font.Name, "Tahoma", true) != 0) {
                Font f = SystemFonts.DefaultFont;
                this.Font = new Font("Tahoma", f.Size, FontStyle.Regular);
            }

			// The colors come from the engine, so they follow every style change.
			BackColor = style.BackForm;
			ForeColor = style.ForeDark;
            return true;
        }
        #endregion
    }

    /// <summary>
    /// Designer-Klasse, um ungültige Eigenschaften zu löschen
    /// </summary>
    public class FLRibbonDesigner : ControlDesigner {

        /// <summary>
        /// VisualStyle, BackColor and ForeColor are set by OnStyleChanged, so they are removed from
        /// the property grid.
        /// </summary>
        protected override void PostFilterProperties(System.Collections.IDictionary properties) {
            properties.Remove("VisualStyle");
            properties.Remove("BackColor");
            properties.Remove("ForeColor");
            base.PostFilterProperties(properties);
        }
    }
}
