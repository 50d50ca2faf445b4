/*
 * Gives every control on a form two designer properties: whether the Return key may move focus
 * onto it, and a message text that is shown when it gets focus. Settings for each control sit in a
 * Hashtable keyed by the control and are created on first lookup. That first lookup also hooks the
 * control's GotFocus event at run time. Assigning Parent to a Form turns on KeyPreview and
 * subscribes KeyDown; for a UserControl, hooking waits through ParentChanged until a Form is its
 * topmost ancestor. On KeyDown, Escape clicks the cancel ribbon button, and Return either moves
 * focus in tab order or clicks the accept button.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using Zennelia.Components;
using C1.Win.C1Ribbon;

namespace Zennelia.UI.Components
{
	[ProvideProperty("ReturnEnabled", typeof(System.Windows.Forms.Control))]
	[ProvideProperty("MessageText",   typeof(System.Windows.Forms.Control))]
	[Designer(typeof(KeyPressManagerDesigner))]
	
	[ToolboxItem(true)]
	[ToolboxBitmap(typeof(KeyPressManager))]
	public class KeyPressManager : System.ComponentModel.Component, System.ComponentModel.IExtenderProvider
	{
		/// <summary>
		/// Settings held for one extended object; instances are built only by EnsureExists, so each
		/// key gets exactly one.
		/// </summary>
		public class Properties
		{
			public bool RetKeyEnabled;
			public string MessageText;
			
			bool _isForm;

			/// <summary>
			/// Defaults ReturnEnabled to true only for a focusable TextBox or status bar, so a
			/// focusable TextBox starts as true and a Button as false. At run time it subscribes
			/// GotFocus so OnGotFocus can show MessageText; a non-Control key gets defaults only.
			/// </summary>
			public Properties(KeyPressManager manager, object o)
			{
				Control c = o as Control;
				if (c != null)  {
					if (c.CanFocus) {
                        RetKeyEnabled = c is TextBox || c is C1StatusBar;
                    }
                    else {
                        RetKeyEnabled = false;
                    }
					
					if (manager.DesignMode) c.ChangeUICues += new UICuesEventHandler(manager.OnChangeUICues);
					else c.GotFocus += new EventHandler(manager.OnGotFocus);
				}
				MessageText = "";
				_isForm = o is Form;
			}
		}
		
		/// <summary>
		/// Static, so clearing it stops Return handling in every KeyPressManager in the process,
		/// while Escape is still handled.
		/// </summary>
		public static bool _processReturn = true;

		/// <summary>
		/// Entries are added on first lookup and never removed by this class, so each looked-up
		/// object stays referenced for the component's lifetime.
		/// </summary>
		protected System.Collections.Hashtable _properties;
		protected Control _parent;
		protected Form _parentForm;
		/// <summary>
		/// Taken from the owner of whichever of the accept or cancel buttons was set last; reaching
		/// it in tab order during Return handling clicks the accept button.
		/// </summary>
		protected C1.Win.C1Ribbon.C1StatusBar _statusBar;
		protected C1.Win.C1Ribbon.RibbonButton _acceptButton;
		protected C1.Win.C1Ribbon.RibbonButton _cancelButton;
		protected Control _messageControl;
		
		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (components != null) 
					components.Dispose();
			}
			base.Dispose(disposing);
		}

		private System.ComponentModel.IContainer components;

		[Browsable(true)]
		[Description("Control zur ausgabe der Meldungen")]
		[Category("Behavior")]
		public Control MessageControl {
			get {
				return _messageControl;
			}
			set {
				_messageControl = value;
			}
		}

		[Category("Behavior")]
		[Browsable(true)]
		[Description("Form des Return-Managers")]
		public Control Parent {
			get {
				return _parent;
			}
			set {
				// Null and repeated assignments are ignored, so the KeyDown handler is not
				// subscribed twice.
				if (value == null) return;
				if (_parent == value) return;
				if (!DesignMode) {
					// The old form's KeyDown is unsubscribed first, so a previous form stops
					// routing keys here.
					Form f = _parentForm;
					if (f != null) {
						f.KeyDown -= _parentForm_KeyDown;
					}
				}
				_parent = value;
				if (!DesignMode) {
					if (_parent is Form)  {
						_parentForm = (Form)_parent;
						// KeyPreview lets the form's KeyDown see keys before the focused control
						// does.
						_parentForm.KeyPreview = true;
						_parentForm.KeyDown += _parentForm_KeyDown;
					}
					else  {
                        // A UserControl's form is not known yet, so OnParentChanged attaches
                        // later, once a Form is the topmost ancestor.
                        if (_parent is UserControl)
                        {
                            UserControl c = (UserControl)_parent;
                            c.ParentChanged += OnParentChanged;
                        }
					}
				}
			}
		}
		

		[Category("Northwind")]
        [Description("Der Button der mit der Return-Taste ausgelöst wird")]
		public C1.Win.C1Ribbon.RibbonButton AcceptButton {
			get {
				return _acceptButton;
			}
			set {
				_acceptButton = value;
				if (_acceptButton != null)
					_statusBar = _acceptButton.OwnerControl as C1.Win.C1Ribbon.C1StatusBar;
			}
		}

		[Description("Der Button der mit der ESC-Taste ausgelöst wird")]
        [Category("Northwind")]
		public C1.Win.C1Ribbon.RibbonButton CancelButton {
			get {
				return _cancelButton;
			}
			set {
				_cancelButton = value;
				if (_cancelButton != null)
					_statusBar = _cancelButton.OwnerControl as C1.Win.C1Ribbon.C1StatusBar;
			}
		}

		protected virtual void OnEscapeKey()
		{
			if (_cancelButton != null)  {
                // DialogResult is only set for an enabled button, and PerformOnClick checks
                // Enabled again before clicking.
                if (_cancelButton.Enabled) _parentForm.DialogResult = DialogResult.Cancel;
				PerformOnClick(_cancelButton);
			}
		}

		protected virtual void OnEnterKey()
		{
			if (_acceptButton != null)  {
				PerformOnClick(_acceptButton);
			}
		}

		/// <param name="button"></param>
		private void PerformOnClick(C1.Win.C1Ribbon.RibbonButton button)
		{
            // Raises the button's Click by calling its non-public OnClick through reflection with
            // EventArgs.Empty; a disabled button does nothing.
            if (button.Enabled)
            {
                Type t = typeof(C1.Win.C1Ribbon.RibbonButton);
                object[] args = new object[1];
                args[0] = EventArgs.Empty;
                MethodInfo mi = t.GetMethod("OnClick", BindingFlags.NonPublic | BindingFlags.Instance);
                mi.Invoke(button, args);
            }
		}
		
		/// <param name="o"></param>
		public Properties this[object o] {
			get {
				// Both accessors create the entry on demand; the setter discards the assigned
				// value.
				return EnsureExists(o);
			}
			set {
				EnsureExists(o);
			}
		}
		
		/// <param name="key"></param>
		private Properties EnsureExists(object key)
		{
			Properties p = (Properties)_properties[key];
			if (p == null) {
				p = new Properties(this, key);
				_properties[key] = p;
			}
			return p;
		}

		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void _parentForm_KeyDown(object sender, KeyEventArgs e)
		{
			// Escape is checked before _processReturn, so it works even when Return handling is
			// switched off.
			if (e.KeyCode == Keys.Escape) {
				OnEscapeKey();
			}
			
			if (!_processReturn) return;
			if (e.KeyCode == Keys.Return) {
                Properties p =  null;
				// Walks forward in tab order from the active control, skipping disabled controls
				// and controls whose ReturnEnabled is false. Example: with A active, Button B
				// (false) next and TextBox C after it, the loop passes B and focuses C. Reaching
				// the status bar or the end of the tab order clicks the accept button instead.
				Control c = _parentForm.ActiveControl;
				do {
					c = _parentForm.GetNextControl(c, true);
					if (c != null) {
						if (c == _statusBar) {
							OnEnterKey();
							return;
						}
						p = this[c];
					}
					else {
						OnEnterKey();
						return;
					}
				} while (p != null && (!p.RetKeyEnabled || !c.Enabled));
				
				_parentForm.ActiveControl = c;
				// Marks the Return as consumed so it is not passed on as a key press to the newly
				// focused control.
				e.Handled = true;
				e.SuppressKeyPress = true;
			}
		}

		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void _parentForm_KeyPress(object sender, KeyPressEventArgs e)
		{
			return;
		}
		
		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
		}
		
		/// <summary>
		/// Unsubscribes, then climbs to the topmost ancestor. If that is a Form, it hooks the form
		/// as the Parent setter does; otherwise it resubscribes on that ancestor. Example: a
		/// UserControl inside an unparented Panel then waits on the Panel.
		/// </summary>
		private void OnParentChanged(object sender, EventArgs e)
		{
			Control c = sender as Control;
			c.ParentChanged -= OnParentChanged;
			
			while (c.Parent != null) {
				c = c.Parent;
            }
			
            if (c is Form) {
               	_parent = c as Form;
               	_parentForm = (Form)c;
               	_parentForm.KeyPreview = true;
               	_parentForm.KeyDown += _parentForm_KeyDown;
            }
			else
				c.ParentChanged += OnParentChanged;
		}
		

		private void OnChangeUICues(object sender, UICuesEventArgs e)
		{
			return;
		}

		/// <param name="sender"></param>
		/// <param name="e"></param>
		public void OnGotFocus(object sender, EventArgs e)
		{
			// Copies this control's MessageText into the message control; a control with no text
			// set clears it to "".
			Properties p = this[sender];
			if (_messageControl != null)  {
				_messageControl.Text = p.MessageText;
			}
		}

		/// <param name="c"></param>
		[Category("Northwind")]
        [Description("Gibt an ob das Control mit Return aktiviert werden kann")]
		public bool GetReturnEnabled(Control c)
		{
			return this[c].RetKeyEnabled;
		}

		/// <param name="c"></param>
		/// <param name="val"></param>
		public void SetReturnEnabled(Control c, bool val)
		{
			this[c].RetKeyEnabled = val;
			return;
		}

		/// <param name="c"></param>
        // ReSharper disable once UnusedMethodReturnValue.Local
		private bool ShouldSerializeReturnEnabled(Control c)
		{
			return true;
		}

		/// <param name="c"></param>
		[Category("Northwind")]
        [Description("Eine Beschreibung zum Control die in der Statuszeile angezeigt werden kann")]
		public string GetMessageText(Control c)
		{
			return this[c].MessageText;
		}

		/// <param name="c"></param>
		/// <param name="val"></param>
		public void SetMessageText(Control c, string val)
		{
			this[c].MessageText = val;
			return;
		}
		
		/// <param name="c"></param>
        // ReSharper disable once UnusedMethodReturnValue.Local
        // ReSharper disable once UnusedMember.Local
		private bool ShouldSerializeMessageText(Control c)
		{
			return true;
		}
		
		/// <param name="extendee"></param>
		public bool CanExtend(Object extendee)
		{
			// Any Control can be extended, so the designer shows both properties on all of them.
			if (extendee is Control)
				return true;
			return false;
		}
		
		public KeyPressManager() : this(null)
		{
			_statusBar = null;
			_cancelButton = null;
			_acceptButton = null;
		}
		
        public KeyPressManager(System.ComponentModel.IContainer container)
		{
			_properties = new System.Collections.Hashtable();
			// A null container, as from the parameterless constructor, leaves the component
			// unregistered.
			if (container != null) {
				container.Add(this);
				// Erforderlich für die Windows.Forms-Klassenkompositions-Designerunterstützung
			}
			InitializeComponent();
		}
	}

    internal class KeyPressManagerDesigner : System.ComponentModel.Design.ComponentDesigner
    {
        public override void Initialize(IComponent component)
        {
            KeyPressManager manager = (KeyPressManager)component;
            // Uses the first component of the design container as Parent; the cast throws if that
            // component is not a Control.
            manager.Parent = (Control)component.Site.Container.Components[0];
            base.Initialize(component);
        }
    }
}
