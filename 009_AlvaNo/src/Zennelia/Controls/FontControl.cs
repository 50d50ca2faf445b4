/*
 * Pairs a drop-down list of installed font family names with an editable size box. When the user
 * changes either one, it raises OnFontNameChanged or OnFontSizeChanged. The FontName, FontSize and
 * SelectedFont setters raise _setting around their writes so those changes fire no event.
 * SelectedFont builds a new Font from the current name and size.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// Auswahl von Schriftart und Schriftgrösse
	/// </summary>
	public class FontControl : UserControl
	{
		public delegate void SizeChangedEvent(object sender, EventArgs e);
		public delegate void FontNameChangedEvent(object sender, EventArgs e);
		public event SizeChangedEvent OnFontSizeChanged;
		public event FontNameChangedEvent OnFontNameChanged;

		private ComboBox _comboName;
		private ComboBox _comboSize;
		/// <summary>
		/// True only while a setter writes to the combo boxes; both SelectedIndexChanged handlers
		/// check it to stay silent.
		/// </summary>
		private bool _setting;

		public FontControl()
		{
			_comboName = new ComboBox();
			_comboName.DropDownStyle = ComboBoxStyle.DropDownList;
			foreach (FontFamily family in FontFamily.Families)
				_comboName.Items.Add(family.Name);
			_comboName.SelectedIndexChanged += delegate
			{
				if (!_setting && OnFontNameChanged != null) OnFontNameChanged(this, EventArgs.Empty);
			};

			_comboSize = new ComboBox();
			foreach (int size in new int[] { 6, 7, 8, 9, 10, 11, 12, 14, 16, 18, 20, 24, 28, 36, 48, 72 })
				_comboSize.Items.Add(size.ToString());
			_comboSize.SelectedIndexChanged += delegate
			{
				if (!_setting && OnFontSizeChanged != null) OnFontSizeChanged(this, EventArgs.Empty);
			};

			this.Controls.Add(_comboName);
			this.Controls.Add(_comboSize);
			this.Size = new Size(220, 24);
		}

		protected override void OnLayout(LayoutEventArgs e)
		{
			base.OnLayout(e);
			// The size box keeps 50 pixels at the right edge. The name box takes the rest minus a
			// 4-pixel gap, but never less than 20 pixels.
			_comboSize.SetBounds(Width - 50, 0, 50, 22);
			_comboName.SetBounds(0, 0, Math.Max(20, Width - 54), 22);
		}

		public string FontName
		{
			get { return _comboName.Text; }
			set
			{
				_setting = true;
				int index = _comboName.FindStringExact(value);
				// A name not found among the listed families is appended so it can still be shown.
				// A null value leaves index -1, which clears the selection.
				if (index < 0 && value != null)
					index = _comboName.Items.Add(value);
				_comboName.SelectedIndex = index;
				_setting = false;
			}
		}

		public float FontSize
		{
			get
			{
				float size;
				// Text that does not parse as a number in the current culture, including empty
				// text, yields 10.
				return float.TryParse(_comboSize.Text, NumberStyles.Float, CultureInfo.CurrentCulture, out size) ? size : 10f;
			}
			set
			{
				_setting = true;
				// The format "0.#" keeps at most one decimal, so 10.5 shows as 10.5 and 12.0 as
				// 12; both directions use the current culture.
				_comboSize.Text = value.ToString("0.#");
				_setting = false;
			}
		}

		public Font SelectedFont
		{
			get { return new Font(FontName, FontSize); }
			set
			{
				// A null font leaves both boxes unchanged.
				if (value == null)
					return;
				FontName = value.Name;
				FontSize = value.SizeInPoints;
			}
		}
	}
}
