/*
 * A PictureBox that draws a metafile scaled to fit its client area, keeping the metafile's aspect
 * ratio, leaving a percentage border and centring the result. Setting either the metafile or the
 * border percentage invalidates the control so OnPaint redraws it. With no metafile, painting
 * falls back to the normal PictureBox behaviour.
 */
namespace AlvaNo.Controls
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Drawing.Imaging;
    using System.Windows.Forms;

    [ToolboxItem(true)]
    public class MetafileBox : System.Windows.Forms.PictureBox
    {
        /// <summary>
        /// Border as a fraction of the client size (0.1 means 10%), kept in sync with
        /// BorderPercent.
        /// </summary>
        private float _border;
        private Metafile _metaFile;

        public MetafileBox()
            : base()
        {
            _metaFile = null;
            //
            // 10% border
            //
            _border = 0.1F;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            if (_metaFile != null)
            {
                Rectangle rc = ClientRectangle;

                Rectangle destRect = rc;
                // Shrink the target by the border fraction, e.g. a 200x100 client area with 0.1
                // gives 180x90.
                destRect.Width -= (int)(destRect.Width * _border);
                destRect.Height -= (int)(destRect.Height * _border);

                //
                // Get bounds for metafile, try to adjust
                // the size for the ClientRectangle
                //
                GraphicsUnit unit = GraphicsUnit.Pixel;
				RectangleF bounds = _metaFile.GetBounds(ref unit);

                // Compare height/width ratios to decide which side limits the fit: 180x90 gives
                // 0.5, and a 100x100 metafile gives 1.0.
                float boxRatio = (float)destRect.Height / (float)destRect.Width;
                float metaRatio = bounds.Height / bounds.Width;

                // A relatively taller box keeps its width and reduces height; otherwise height is
                // kept and width reduced, so 180x90 with ratio 1.0 becomes 90x90.
                if (boxRatio > metaRatio)
                {
                    destRect.Height = (int)(destRect.Width * metaRatio);
                }
                else
                {
                    destRect.Width = (int)(destRect.Height / metaRatio);
                }

                // Centre the fitted rectangle in the client area: (200-90)/2 = 55 horizontally and
                // (100-90)/2 = 5 vertically.
                destRect.Offset(rc.Left + (rc.Width - destRect.Width) / 2,
                                rc.Top + (rc.Height - destRect.Height) / 2);

                //
                // use whole bounds as source and
                // scale into desttination rectangle
                //
                e.Graphics.DrawImage(_metaFile, destRect, bounds, unit);
            }
            else
            {
                base.OnPaint(e);
            }
        }

        protected override void OnSizeChanged(EventArgs e)
        {
            base.OnSizeChanged(e);
        }

        [
        Category("LANVILOR Metafile"),
        Description("Ränder um Metafile"),
        DefaultValue(10),
        ]
        public int BorderPercent
        {
            set
            {
                // Percent is stored as a fraction, so 10 becomes 0.1; the getter converts back by
                // multiplying by 100 and truncating.
                _border = (float)value / 100.0F;
                this.Invalidate();
            }
            get
            {
                return (int)(_border * 100);
            }
        }

        [
        Category("LANVILOR Metafile"),
        Description("LANVILOR Metafiledatei")
        ]
        public Metafile Metafile
        {
            set
            {
                _metaFile = value;
                this.Invalidate();
            }
            get
            {
                return _metaFile;
            }
        }


    }
}
