using System.Drawing;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// Überschrift über einer Seite (zeigt den Text des gewählten Eintrags)
	/// </summary>
	public class TitleBar : UserControl
	{
		public TitleBar()
		{
			this.SetStyle(ControlStyles.ResizeRedraw | ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint, true);
			this.Size = new Size(300, 24);
		}

		public override string Text
		{
			get { return base.Text; }
			set { base.Text = value; Invalidate(); }
		}

		/// <summary>
		/// der Text links, senkrecht mittig; eine Zeile, die höher ist als die Leiste, wird oben und unten beschnitten
		/// </summary>
		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			using (StringFormat format = new StringFormat(StringFormatFlags.NoWrap | StringFormatFlags.NoClip))
			using (Brush brush = new SolidBrush(this.ForeColor))
			{
				format.LineAlignment = StringAlignment.Center;
				e.Graphics.DrawString(this.Text, this.Font, brush, this.ClientRectangle, format);
			}
		}
	}
}
