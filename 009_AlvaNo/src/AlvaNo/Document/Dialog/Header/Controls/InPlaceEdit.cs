/*
 * Provides a text box that is laid over an element to edit its text, and the event data that
 * carries the new text. StartEdit shows and focuses the box over the given control. Enter or
 * leaving the box applies the text through TextChanged; Escape discards it.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace AlvaNo.Document.Dialog.Header.Controls
{
	/// <summary>
	/// der geänderte Text einer Bearbeitung an Ort und Stelle
	/// </summary>
	public class TextChangedEventArgs : EventArgs
	{
		private string _text;

		public TextChangedEventArgs(string text)
		{
			_text = text;
		}

		public string Text { get { return _text; } }
	}

	/// <summary>
	/// Textfeld, das über ein Element gelegt wird, um dessen Text zu bearbeiten;
	/// Enter oder Verlassen übernimmt, Escape verwirft.
	/// </summary>
	public class InPlaceEdit
	{
		public delegate void TextChangedEventHandler(object sender, TextChangedEventArgs e);
		public event TextChangedEventHandler TextChanged;

		private TextBox _textBox;
		private bool _editing;

		public InPlaceEdit()
		{
			_textBox = new TextBox();
			_textBox.Visible = false;
			_textBox.BorderStyle = BorderStyle.FixedSingle;
			_textBox.KeyDown += new KeyEventHandler(_textBox_KeyDown);
			_textBox.Leave += delegate { StopEdit(true); };
		}

		public TextBox TextBox
		{
			get { return _textBox; }
		}

		public void StartEdit(Control control, string text)
		{
			// Bounds are in the parent's coordinates, so the box lines up only if the caller has
			// added TextBox to the same parent as control.
			_textBox.Bounds = control.Bounds;
			_textBox.Font = control.Font;
			_textBox.Text = text;
			_textBox.Visible = true;
			_textBox.BringToFront();
			_textBox.Focus();
			_textBox.SelectAll();
			_editing = true;
		}

		public void StopEdit(bool apply)
		{
			if (!_editing)
				return;
			// The flag is cleared before the box is hidden, so a Leave raised after Escape finds
			// no edit in progress and does not apply the text.
			_editing = false;
			_textBox.Visible = false;
			if (apply && TextChanged != null)
				TextChanged(this, new TextChangedEventArgs(_textBox.Text));
		}

		private void _textBox_KeyDown(object sender, KeyEventArgs e)
		{
			if (e.KeyCode == Keys.Enter)
				StopEdit(true);
			else if (e.KeyCode == Keys.Escape)
				StopEdit(false);
		}
	}
}
