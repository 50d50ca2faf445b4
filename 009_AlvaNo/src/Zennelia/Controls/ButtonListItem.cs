/*
 * Holds the settings of one ButtonListBar entry (text, image index, enabled state and tool tip)
 * together with the control the bar shows while this entry is selected. The bar reads these values
 * when it builds its buttons and writes Selected each time it applies the selection.
 */
using System.ComponentModel;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// Ein Eintrag einer ButtonListBar mit dem Panel, das er anzeigt
	/// </summary>
	[ToolboxItem(false)]
	public class ButtonListItem : Component
	{
		private string _text;
		/// <summary>
		/// -1 means no image; the bar also ignores indexes beyond the end of its ImageList.
		/// </summary>
		private int _imageIndex = -1;
		private Control _panel;
		private bool _selected;
		private bool _enabled = true;
		private object _tag;
		private string _toolTip;
		private bool _allwaysVisible;

		public string Text { get { return _text; } set { _text = value; } }
		public int ImageIndex { get { return _imageIndex; } set { _imageIndex = value; } }
		public bool Selected { get { return _selected; } set { _selected = value; } }
		public bool Enabled { get { return _enabled; } set { _enabled = value; } }
		public object Tag { get { return _tag; } set { _tag = value; } }
		public string ToolTip { get { return _toolTip; } set { _toolTip = value; } }
		public bool AllwaysVisible { get { return _allwaysVisible; } set { _allwaysVisible = value; } }

		/// <summary>das Panel, das dieser Eintrag zeigt</summary>
		public Control Panel
		{
			get { return _panel; }
			set
			{
				_panel = value;
				// Only a ButtonListPanel gets a link back to this item; any other control is
				// stored without one.
				ButtonListPanel panel = value as ButtonListPanel;
				if (panel != null)
					panel.ButtonListItem = this;
			}
		}
	}
}
