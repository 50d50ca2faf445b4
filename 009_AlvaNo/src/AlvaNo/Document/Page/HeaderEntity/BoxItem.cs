/*
 * A header item that shows an optional bitmap and draws a border. Save and Load add the bitmap as
 * a child of the entity's XML section, on top of what the base item stores. Render draws the image
 * inset by one unit inside the bounds, then the rectangle when a border side is set.
 */
using AlvaNo.Document.Dialog.Header.Controls;
using Zennelia.Common;

namespace AlvaNo.Document.Page.HeaderEntity
{
    using System.Drawing;
    using System.Drawing.Imaging;
    using System.Windows.Forms;

    public class BoxItem : BaseItem
    {
        private const string IMAGEID = "ImageId";
        private const string BITMAP = "Bitmap";

        private Bitmap		_bitmap;
        private string		_id;
        internal HeaderBox	_control;

        public BoxItem(Header header)
            : base(header)
        {
            _bitmap = null;
            _id		= null;
        }

        /// <summary>
        /// The bitmap is shared by reference with the source item, not copied.
        /// </summary>
        public BoxItem(BoxItem boxItem)
            : base((BaseItem)boxItem)
        {
            _bitmap	= boxItem._bitmap;
            _id		= boxItem._id;
        }

        /// <summary>
        /// Rebinds the copy to another header; Clone uses this so cloned headers own their items.
        /// </summary>
        public BoxItem(BoxItem boxItem, Header header)
            : this(boxItem)
        {
            _header = header;
        }

        public override BaseItem Clone(Header header)
        {
            return new BoxItem(this, header);
        }

        public override void Save(XmlSection entitySection)
        {
            base.Save(entitySection);

            if (_bitmap != null)
                entitySection.AppendChild(BITMAP, _bitmap);
        }

        /// <summary>
        /// The bitmap is read only when the base part loaded; on false, _bitmap keeps its previous
        /// value.
        /// </summary>
        public override bool Load(XmlSection section)
        {
            if (base.Load(section))
            {
                _bitmap = section.ChildBitmap(BITMAP);

                return true;
            }
            return false;
        }

        public override void Render()
        {
            base.Render();

            Zennelia.Printing.Style style = _header.DocStyle;

            // The one-unit inset on each side keeps the image inside the border rectangle drawn
            // next.
            if (_bitmap != null)
                _header.PrintDocument.RenderDirectImage(_bitmap,
                    Bounds.Left + 1, Bounds.Top + 1, Bounds.Width - 2, Bounds.Height - 2);

            if (_border.Side != EnumBorderSide.None)
            {
                _header.PrintDocument.RenderDirectRectangle(Bounds.Left, Bounds.Top, Bounds.Width, Bounds.Height,
                    style.Border);
            }
        }

        public override Control Control
        {
            get { return _control; }
        }

        public Bitmap Bitmap
        {
            get { return _bitmap; }
            set { _bitmap = value; }
        }
    }
}
