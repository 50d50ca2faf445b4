/*
 * Hosts a RichTextBoxEx, centered on a dark background, at a page width given in centimeters, with
 * autoscroll on. Every selection change in the editor is forwarded as OnSelectiomChanged with the
 * selection font. That font can be null when the selection mixes fonts.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// Seitenbreiter RTF-Editor: eine RichTextBoxEx in Seitenbreite auf grauem Grund,
	/// die eine Änderung der Auswahl mit der Schrift der Auswahl meldet.
	/// </summary>
	public class RFTControl : UserControl
	{
		public class SelectionChangeEventArgs : EventArgs
		{
			private Font _font;

			public SelectionChangeEventArgs(Font font)
			{
				_font = font;
			}

			public Font Font { get { return _font; } }
		}

		public delegate void SelectionChangeEvent(object sender, SelectionChangeEventArgs e);
		public event SelectionChangeEvent OnSelectiomChanged;

		private RichTextBoxEx _richTextBox;
		private float _pageWidth = 18f;

		public RFTControl()
		{
			this.BackColor = SystemColors.ControlDark;
			this.AutoScroll = true;
			_richTextBox = new RichTextBoxEx();
			_richTextBox.BorderStyle = BorderStyle.None;
			_richTextBox.SelectionChanged += delegate
			{
				if (OnSelectiomChanged != null)
					OnSelectiomChanged(this, new SelectionChangeEventArgs(_richTextBox.SelectionFont));
			};
			this.Controls.Add(_richTextBox);
		}

		public RichTextBoxEx RichTextBox
		{
			get { return _richTextBox; }
		}

		/// <summary>Breite der Textseite in cm</summary>
		public float PageWidth
		{
			get { return _pageWidth; }
			set { _pageWidth = value; PerformLayout(); }
		}

		protected override void OnLayout(LayoutEventArgs e)
		{
			base.OnLayout(e);
			// Properties set in the constructor can trigger layout before the editor exists.
			if (_richTextBox == null)
				return;
			int width;
			using (Graphics g = CreateGraphics())
				width = (int)(_pageWidth / 2.54f * g.DpiX);
			// The width is capped at the client width minus 16 but never falls below 50. The
			// editor is centered with at least 8 pixels of left margin and 8 at top and bottom.
			width = Math.Min(width, Math.Max(50, ClientSize.Width - 16));
			_richTextBox.SetBounds(Math.Max(8, (ClientSize.Width - width) / 2), 8, width, Math.Max(50, ClientSize.Height - 16));
		}
	}
}
