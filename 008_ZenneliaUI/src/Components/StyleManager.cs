/*
 * Extends every Control with two flags, StyleEnabled and StyleLight, and applies a StyleEngine to
 * a whole control tree. Each control's flags live in a Properties record that is created on first
 * access. Creating a record for a control subscribes the manager to that control's ControlAdded
 * event, so controls added later are registered and styled as well. PrepareControls walks the tree
 * depth-first from Parent and hands each control's flags to the engine. The static ActualStyle is
 * shared by all instances, and at runtime EndInit switches a form's manager over to it.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Diagnostics;
using System.ComponentModel.Design;
using Zennelia.Components;

namespace Zennelia.UI.Components {
    [ProvideProperty("StyleEnabled", typeof(Control))]
    [ProvideProperty("StyleLight", typeof(Label))]
    [ToolboxBitmap(typeof(StyleManager))]
    [ToolboxItem(true)]
    [Designer(typeof(StyleManagerDesigner))]
    public class StyleManager : Component, IExtenderProvider , ISupportInitialize
    {
        /// <summary>
        /// Root of the styled control tree; only the Parent setter assigns it, and that setter
        /// ignores null.
        /// </summary>
        private Control _parent = null;
        /// <summary>
        /// Style shared by every StyleManager; EndInit compares it with the engine's own style.
        /// </summary>
        static private ZenneliaStyle _actualStyle;
        protected StyleEngine _style = new StyleEngine();
        /// <summary>
        /// Maps each control, used as the key, to its Properties record; EnsureExists adds entries
        /// and this class never removes them.
        /// </summary>
        private Hashtable _properties = new Hashtable();
		protected System.ComponentModel.IContainer components;

        static StyleManager() {
        }

        public StyleManager()
            : this(null){
		}

        /// <summary>
        /// Adding the manager to the container means it is disposed along with its owner, as in
        /// RtfInfo, which passes its components container.
        /// </summary>
        public StyleManager(IContainer container){
			if (container != null){
                container.Add(this);
            }
            InitializeComponent();
        }

        #region design
        [Browsable(true)]
        [Category("Behavior")]
        [Description("Based Frame or Usercontrol that contains the Layoutmanager")]
        public Control Parent {
            get {
                return _parent;
            }
            // Null and the current parent are ignored. A new parent gets a record at once, which
            // also hooks its ControlAdded event. Only in design mode is the tree styled right
            // away; at runtime styling waits for Style, EndInit or added controls.
            set {
                if (value == null) {
                    return;
                }
                if (_parent == value) {
                    return;
                }
                _parent = value;
                EnsureExists(_parent);
                // jetzt wenden wir uns die Extenders zu und geben ihnen unsere Eigenschaften mit
                if (DesignMode) {
                    PrepareControls(_parent);
                }
            }
        }

        [Browsable(false)]
        public StyleEngine Engine {
            get {
                return _style;
            }
            set {
                _style = value;
            }
        }

        static public ZenneliaStyle ActualStyle {
            get {
                return _actualStyle;
            }
            set {
                _actualStyle = value;
            }
        }

        public ZenneliaStyle Style {
            get {
                return _style.Style;
            }
            set {
                // When a parent is already known, setting a style restyles the whole tree below it
                // immediately.
                _style.Style = value;
                if (_parent != null) {
                    PrepareControls(_parent);
                }
            }
        }

        public Properties this[object o] {
            // Reading creates the record on demand, so the getter never returns null.
            get {
                return EnsureExists(o);
            }
            set {
                // Setting only ensures that a record exists for a Control; the assigned Properties
                // object is not stored.
                if(o is Control){
                    EnsureExists(o);
                }
            }
        }

        /// <summary>
        /// prüft die aktuellen Einstellungen um das Control mit den richtigen Stiel auszustatten
        /// </summary>
        private void PrepareControls(Control c) {
            // Each control is styled before its children, using its own record; a record that is
            // still missing is created here, which also subscribes to that control's ControlAdded
            // event.
            Properties props = this[c];
            _style.PrepareControl(c, props.StyleEnabled, props.StyleLight);
            for (int i = 0; i < c.Controls.Count; i++) {
                PrepareControls(c.Controls[i]);
            }
        }

        /// <summary>
        /// einen Ordner für die Properties erstellen
        /// </summary>
        private Properties EnsureExists(object key) {
            Properties props = (Properties)_properties[key];
            if (props == null) {
                props = new Properties(this, key);
                _properties[key] = props;
            }
            return props;
        }
        /// <summary>
        /// neue Ordner überprüfen und wenn es ein Control ist an erzeugten Properites-Ordner weitergeben
        /// </summary>
        internal void OnControlAdded(Object sender, ControlEventArgs e) {
            // Raised by any control that has a record when a child is added: the child gets its
            // record, then it and all its descendants are styled.
            EnsureExists(e.Control);
            PrepareControls(e.Control);
        }

        #region IExtenderProvider Member
        [Category("M + S")]
        [Description("Stile unterdrücken")]
        public bool GetStyleEnabled(Control c){
            return this[c].StyleEnabled;
        }

        public void SetStyleEnabled(Control c, bool styleEnabled) {
            Properties p = this[c];
            p.StyleEnabled = styleEnabled;
            // In design mode the change shows at once, but only on this control and not on its
            // children.
            if (DesignMode) {
                _style.PrepareControl(c, styleEnabled, p.StyleLight);
            }
        }

        /// <summary>
        /// StyleEnabled starts as true in Properties, so the designer writes it only when it has
        /// been switched off.
        /// </summary>
        private bool ShouldSerializeStyleEnabled(Control c) {
            if (c != null) {
                // Wenn nichts gesetzt ist, brauchen wir es nicht speichern
                if (this[c].StyleEnabled == false) {
                    return true;
                }
            }
            return false;
        }
        [Category("M + S")]
        [Description("Stile unterdrücken")]
        public bool GetStyleLight(Control c) {
            return this[c].StyleLight;
        }

        public void SetStyleLight(Control c, bool styleLight) {
            Properties p = this[c];
            p.StyleLight = styleLight;
            if (DesignMode) {
                _style.PrepareControl(c, p.StyleEnabled, styleLight);
            }
        }

        /// <summary>
        /// StyleLight starts as false, so the designer writes it only when it has been switched on.
        /// </summary>
        private bool ShouldSerializeStyleLight(Control c) {
            if (c != null) {
                if (this[c].StyleLight == true) {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Any Control qualifies, which also applies to StyleLight.
        /// </summary>
        public bool CanExtend(object extendee) {
            // Controls können immer erweitert werden
            if (extendee is Control) {
                return true;
            }
            return false;
        }
        #endregion


        #endregion design

        #region ISupportInitialize Member
        public void BeginInit() {
        }

        /// <summary>
        /// Runs after the designer code has added the child controls. At runtime, when the parent
        /// is a Form and the shared ActualStyle differs from the engine's style, the engine takes
        /// ActualStyle and the whole form is restyled; managers whose parent is not a Form keep
        /// their style.
        /// </summary>
        public void EndInit() {
            // wenn es das aktuelle Parent ist, dann wurde der Style im "übergeordneten" bereits gesetzt
            if (DesignMode == false) {
                if ((_actualStyle != _style.Style) && (_parent is Form)) {
                    _style.Style = _actualStyle;
                    PrepareControls(_parent);
                }
            }
        }
        #endregion

        protected override void Dispose(bool disposing)
		{
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
		}

        /// <summary>
        /// nur zum anzeigen von Debug-Parametern
        /// </summary>
        public class Properties {
            public bool StyleEnabled;
            public bool StyleLight;
            private bool _isForm;
            public Control _parent;
            public string _name;

            /// <summary>
            /// Starts with StyleEnabled on and StyleLight off, keeps the control's name, and
            /// subscribes the manager's OnControlAdded to the control so that children added later
            /// get styled.
            /// </summary>
            public Properties(StyleManager manager, object o) {
                this.StyleEnabled = (o is Control);
                this.StyleLight = false;

                _parent = (Control)o;
                _isForm = (o is Form);
                _name = _parent.Name;
                //wenn ein Control erstellt wird, muss ein Ereghnisprozedur gezündet werden
                if (StyleEnabled) {
                    Control c = o as Control;
                    c.ControlAdded += new ControlEventHandler(manager.OnControlAdded);
                }
            }
        }
    }
    /// <summary>
    /// Designer für die Komponente
    /// </summary>
    internal class StyleManagerDesigner : ComponentDesigner {
        public override void Initialize(System.ComponentModel.IComponent component) {
            StyleManager manager = (StyleManager)component;
            // The first component of the hosting container becomes Parent before the base designer
            // is initialized; in design mode the Parent setter then styles that tree.
            manager.Parent = (Control)component.Site.Container.Components[0];
            base.Initialize(manager);
        }
    }

}
