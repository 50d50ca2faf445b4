using System.Drawing;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// Überschrift über einer Seite (zeigt den Text des gewählten Eintrags)
	/// </summary>
	public class TitleBar : UserControl
	{
		private Label _label;

		public TitleBar()
		{
			_label = new Label();
			_label.Dock = DockStyle.Fill;
			_label.TextAlign = ContentAlignment.MiddleLeft;
			this.Controls.Add(_label);
			this.Size = new Size(300, 24);
		}

		public override string Text
		{
			get { return _label.Text; }
			set { _label.Text = value; }
		}

		protected override void OnFontChanged(System.EventArgs e)
		{
			base.OnFontChanged(e);
			_label.Font = this.Font;
		}
	}
}
