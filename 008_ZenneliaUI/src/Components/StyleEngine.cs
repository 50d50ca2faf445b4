/*
 * Assigns colors and visual styles to a Windows Forms control based on its type, overriding the
 * base engine's PrepareControl, and reports whether the control was styled. Controls that
 * implement IZenneliaStyle style themselves through OnStyleChanged with this engine. All other
 * controls go through a chain of type checks that picks foreground and background colors or, for
 * C1 grids and status bars, a visual style. Types that match no branch return false and keep their
 * colors.
 */
using System.Drawing;
using System.Windows.Forms;
using Zennelia.Components;
using Zennelia.Controls;
using C1.Win.C1FlexGrid;
using C1.Win.C1Ribbon;

namespace Zennelia.UI.Components
{
  public class StyleEngine : Zennelia.Components.StyleEngine
  {
    public StyleEngine()
    {
    }

    public override bool PrepareControl(System.Windows.Forms.Control c, bool styleEnabled, bool light)
    {
      bool handled = true;
      // With styling disabled, the Standard style replaces _style. The style only feeds the grid
      // and status bar switches; the color branches always use the engine's color fields.
      ZenneliaStyle style = (styleEnabled) ? _style : ZenneliaStyle.Standard;

      IZenneliaStyle child = c as IZenneliaStyle;
      if (child != null)
      {
        handled =  child.OnStyleChanged(this);
      }
      else
      {
        // Starts from the current colors, so branches that set only one of them, such as Button,
        // leave the other unchanged.
        Color back = c.BackColor;
        Color fore = c.ForeColor;

        if (c is Form || c is UserControl)
        {
          fore = _foreDark;
          back = _backForm;
        }
        else if (c is Label)
        {
          fore = (light) ? _foreLight : _foreDark;
          back = _backForm;
        }
        else if (c is GroupBox)
        {
          fore = (light) ? _foreLight : _foreDark;
          back = _backForm;

          // RoundGroupBox is checked inside the GroupBox branch, so it gets the group box colors
          // plus a border color.
          if (c is RoundGroupBox)
          {
            RoundGroupBox rgroup = c as RoundGroupBox;

            rgroup.BorderColor = _border;
          }
        }
        else if (c is Button)
        {
          fore = _foreDark;
        }
        else if (c is TextBox)
        {
          TextBox tbx = c as TextBox;

          // Read-only text boxes take the light foreground whatever the light argument says.
          fore = (tbx.ReadOnly) ? _foreLight : _foreDark;
          back = _backGrid;
        }
        else if (c is CheckBox)
        {
          fore = (light) ? _foreLight : _foreDark;
        }
        else if (c is ComboBox || c is UpDownBase)
        {
          fore = _foreDark;
          back = _backGrid;
        }
        else if (c is C1FlexGrid)
        {
          C1FlexGrid grd = c as C1FlexGrid;

          switch (style)
          {
            case ZenneliaStyle.FLClassic: grd.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue; break;
            case ZenneliaStyle.FLBlue:    grd.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Silver; break;
            case ZenneliaStyle.FLGreen:   grd.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Silver; break;
            default:                   grd.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.System; break;
          }

          // The empty area and the alternate rows share the BackGridAlter property, while normal
          // rows use the BackGrid property.
          grd.Styles.EmptyArea.BackColor = this.BackGridAlter;
          grd.Styles.Normal.BackColor = this.BackGrid;
          grd.Styles.Alternate.BackColor = this.BackGridAlter;
          grd.Styles.Highlight.BackColor = _selectGrid;
          grd.Styles.Editor.BackColor = _backGrid;
          grd.Styles.Editor.ForeColor = _foreDark;
          grd.Styles.Focus.BackColor = _selectGrid;
          grd.Styles.Focus.ForeColor = System.Drawing.Color.White;
          // The grid and status bar branches leave fore and back at the control's current values,
          // so the color step below changes nothing for them.
          handled = true;
        }
        else if (c is C1StatusBar)
        {
          C1StatusBar stb = c as C1StatusBar;

          switch (style)
          {
            case ZenneliaStyle.FLClassic: stb.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2007Blue; break;
            case ZenneliaStyle.FLGreen: stb.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2007Black; break;
            case ZenneliaStyle.FLBlue: stb.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2007Black; break;
            default: stb.VisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2007Blue; break;
          }
          handled = true;
        }
        else if (c is ListBox
          || c is CheckedListBox
          || c is ListView
          || c is TreeView
          || c is RichTextBox)
        {
          fore = _foreLight;
          back = _backGrid;
        }
        else
        {
          handled = false;
        }
        if (handled)
        {
          if (fore != c.ForeColor)
            c.ForeColor = fore;
          if (back != c.BackColor)
            c.BackColor = back;
        }
      }
      return handled;
    }
  }
}
