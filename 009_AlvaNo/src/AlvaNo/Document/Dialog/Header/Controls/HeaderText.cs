/*
 * Shows one TextItem as a label at the current zoom and stores itself in the item's _control field
 * until Dispose clears it. The font is the item's font with its size multiplied by the scale's
 * zoom factor. Later changes reach the label through PropertyChanged, which copies back only the
 * named property. In-place editing is handed to an optional InPlaceEdit: StartEdit subscribes to
 * its TextChanged and starts it. The handler writes the edited text into both label and item and
 * then unsubscribes itself.
 */
using System.Windows.Forms;
using System.Drawing;
using System.Xml.Schema;
using System.Xml.Serialization;

using AlvaNo.Document.Page;
using AlvaNo.Document.Page.HeaderEntity;
using Zennelia.Printing;
using Zennelia.Common;

namespace AlvaNo.Document.Dialog.Header.Controls
{
    public class HeaderText : System.Windows.Forms.Label, IPropertyChanged
    {
        /// <summary>
        /// Source of every displayed value; it holds a back-reference to this label while the label
        /// lives.
        /// </summary>
        private TextItem _textItem;
        /// <summary>
        /// Supplies the zoom factor and converts item coordinates to control dots for Location and
        /// Size.
        /// </summary>
        private Scale  _scale;
        /// <summary>
        /// May be null, in which case StartEdit and StopEdit do nothing.
        /// </summary>
        private InPlaceEdit _inplaceEdit;
		
		public HeaderText(TextItem textItem, Scale scale, InPlaceEdit inplaceEdit)
		{
            _textItem = textItem;
            _scale    = scale;
            _inplaceEdit = inplaceEdit;
            BorderStyle = BorderStyle.None;
            BackColor = System.Drawing.SystemColors.ControlLight;
            AutoSize = false;
            AccessibleRole = AccessibleRole.Text;
            ForeColor = _textItem.TextColor;
            Font oldFont = _textItem.Font;
            // Size is scaled and family, style and unit are kept, e.g. a 10 pt item font at zoom
            // 1.5 becomes 15 pt.
            base.Font = new System.Drawing.Font(oldFont.FontFamily, oldFont.Size*scale.ZoomFactor,
                                                                     oldFont.Style, oldFont.Unit);
            TextAlign = _textItem.Alignment;
            Text = _textItem.Text;
            _textItem._control = this;
        }

        protected override void Dispose(bool disposing)
        {
            base.Dispose(disposing);	
            // Cleared after the base disposal so the item no longer points at a disposed control.
            _textItem._control = null;
        }

		private void InitializeComponent()
		{
		}

        public float ZoomFactor
        {
            get { return _scale.ZoomFactor; }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            // The border is drawn over the base label's painting, and the Focused flag is passed
            // so focus can show in it.
            Util.PaintBorder(e.Graphics, ClientRectangle, _textItem.Border, Focused);
        }

        public void PropertyChanged(string propertyName)
        {
            if (propertyName == "Font")
            {
                Font oldFont = _textItem.Font;
                base.Font = new System.Drawing.Font(oldFont.FontFamily, oldFont.Size*ZoomFactor, 
                                                oldFont.Style, oldFont.Unit);
            }
            else
            {
                if (propertyName == "Alignment")
                {
                    TextAlign = _textItem.Alignment;
                }
                else
                {
                    if (propertyName == "Text")
                    {
                        Text = _textItem.Text;
                    }
                    else
                    {
                        if (propertyName == "TextColor")
                        {
                            ForeColor = _textItem.TextColor;
                        }
                        else
                        {
                            if (propertyName == "Location")
                            {
                                Location = _scale.ToDot(_textItem.Bounds.Location);
                            }
                            else
                            {
                                if (propertyName == "Size")
                                {
                                    Size = _scale.ToDot(_textItem.Size);
                                }
                            }
                        }
                    }
                }
            }
        }

        public void StartEdit()
        {
            if(_inplaceEdit != null)
            {
               // A new subscription is added on each start; the handler and StopEdit both remove
               // it again.
               _inplaceEdit.TextChanged += new InPlaceEdit.TextChangedEventHandler(_inplaceEdit_TextChanged);
               _inplaceEdit.StartEdit(this, Text);
            }
        }

        public void StopEdit()
        {
            if(_inplaceEdit != null)
            {
               _inplaceEdit.StopEdit(true);
               // Removing a fresh delegate works because delegates compare by target and method,
               // and it does nothing if the handler already removed itself.
               _inplaceEdit.TextChanged -= new InPlaceEdit.TextChangedEventHandler(_inplaceEdit_TextChanged);
         } }

        private void _inplaceEdit_TextChanged(object sender, TextChangedEventArgs e)
        {
            Text = e.Text;
            _textItem.Text = e.Text;
            // One-shot: only the first text change after StartEdit is applied unless editing is
            // started again.
            _inplaceEdit.TextChanged -= new InPlaceEdit.TextChangedEventHandler(_inplaceEdit_TextChanged);
        }
	}
}
