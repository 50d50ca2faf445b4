/*
 * Holds seven colours for a chosen ZenneliaStyle and applies them to WinForms controls. Setting
 * Style first resets every colour to a system colour and then lets the switch override some of
 * them for the named themes. The read-only colour properties expose the result. PrepareControl
 * lets a control that implements IZenneliaStyle style itself, and otherwise sets its fore and back
 * colour from these fields.
 */
namespace Zennelia.Components
{
    using System.Drawing;
    using System.Windows.Forms;

    /// <summary>
    /// The colour themes of the suite.
    /// </summary>
    public enum ZenneliaStyle { Standard, Default, FLClassic, FLBlue, FLGreen, Noblesse, Office2007, Office12, Light }

    /// <summary>
    /// A control that applies a style itself.
    /// </summary>
    public interface IZenneliaStyle
    {
        /// <summary>
        /// PrepareControl passes the engine itself here and returns this method's result unchanged.
        /// </summary>
        bool OnStyleChanged(StyleEngine style);
    }

    /// <summary>
    /// The colours of a ZenneliaStyle; derived engines apply them to controls (PrepareControl).
    /// </summary>
    public class StyleEngine
    {
        protected ZenneliaStyle _style;
        /// <summary>
        /// These are written only by the Style setter, so they always match the current _style.
        /// </summary>
        protected Color _foreDark, _foreLight, _backForm, _backGrid, _backGridAlter, _border, _selectGrid;

        public StyleEngine()
        {
            // Runs the Style setter, so every colour field starts as a system colour instead of
            // Color.Empty.
            Style = ZenneliaStyle.Standard;
        }

        public ZenneliaStyle Style
        {
            get { return _style; }
            set
            {
                _style = value;
                // The reset comes before the switch, so a theme overrides only what it names and
                // never keeps colours from the theme set before it; Standard, Default and Light
                // have no case and keep all seven system colours.
                _foreDark = SystemColors.ControlText;
                _foreLight = SystemColors.GrayText;
                _backForm = SystemColors.Control;
                _backGrid = SystemColors.Window;
                _backGridAlter = SystemColors.Window;
                _border = SystemColors.ControlDark;
                _selectGrid = SystemColors.Highlight;
                switch (value)
                {
                    // These three themes share one palette; _backGrid stays SystemColors.Window in
                    // every theme.
                    case ZenneliaStyle.FLClassic:
                    case ZenneliaStyle.FLBlue:
                    case ZenneliaStyle.Noblesse:
                        _foreDark = Color.FromArgb(21, 66, 139);
                        _foreLight = Color.FromArgb(90, 120, 170);
                        _backForm = Color.FromArgb(214, 228, 245);
                        _backGridAlter = Color.FromArgb(238, 244, 251);
                        _border = Color.FromArgb(141, 178, 227);
                        _selectGrid = Color.FromArgb(79, 129, 189);
                        break;
                    case ZenneliaStyle.FLGreen:
                        _foreDark = Color.FromArgb(30, 80, 40);
                        _foreLight = Color.FromArgb(90, 130, 100);
                        _backForm = Color.FromArgb(220, 238, 222);
                        _backGridAlter = Color.FromArgb(240, 248, 241);
                        _border = Color.FromArgb(140, 190, 150);
                        _selectGrid = Color.FromArgb(70, 140, 90);
                        break;
                    case ZenneliaStyle.Office2007:
                    // The Office themes keep the system _foreLight and _selectGrid.
                    case ZenneliaStyle.Office12:
                        _foreDark = Color.Black;
                        _backForm = Color.FromArgb(235, 235, 235);
                        _backGridAlter = Color.FromArgb(245, 245, 245);
                        _border = Color.FromArgb(160, 160, 160);
                        break;
                }
            }
        }

        public Color ForeDark { get { return _foreDark; } }
        public Color ForeLight { get { return _foreLight; } }
        public Color BackForm { get { return _backForm; } }
        public Color BackGrid { get { return _backGrid; } }
        public Color BackGridAlter { get { return _backGridAlter; } }
        public Color Border { get { return _border; } }
        public Color SelectGrid { get { return _selectGrid; } }

        /// <summary>
        /// Applies the style to a control; true when the control was handled.
        /// </summary>
        public virtual bool PrepareControl(Control c, bool styleEnabled, bool light)
        {
            // A control that implements IZenneliaStyle decides for itself, and the generic
            // colouring below is skipped for it.
            IZenneliaStyle child = c as IZenneliaStyle;
            if (child != null)
                return child.OnStyleChanged(this);
            // light selects the lighter text colour, for example for captions or hints.
            c.ForeColor = light ? _foreLight : _foreDark;
            // Text boxes and list controls such as ListBox and ComboBox get the grid background;
            // all other controls get the form background.
            c.BackColor = c is TextBoxBase || c is ListControl ? _backGrid : _backForm;
            return true;
        }
    }
}
