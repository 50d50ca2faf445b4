/*
 * Provides a vertical, scrolling bar of buttons, one per ButtonListItem, that switches between
 * page controls. Clicking a button sets SelectedItem, which shows only that item's Panel,
 * highlights its button, copies its text into the assigned TitleBar and raises SelectionChanged.
 * The ItemCollection rebuilds all buttons on Add and AddRange, and the bar rebuilds them again
 * when its window is created. Button i carries index i in its Tag and is child i of the bar, which
 * is how clicks and highlighting find their item.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// Daten beim Wechsel des gewählten Eintrags
	/// </summary>
	public class SelectionChangedEventArgs : EventArgs
	{
		private ButtonListItem _item;

		public SelectionChangedEventArgs(ButtonListItem item)
		{
			_item = item;
		}

		public ButtonListItem Item { get { return _item; } }
	}

	public delegate void SelectionChangedEventHandler(object sender, SelectionChangedEventArgs e);

	/// <summary>
	/// Senkrechte Leiste mit Schaltflächen; der gewählte Eintrag zeigt sein Panel und
	/// schreibt seinen Text in die TitleBar, die übrigen Panels werden verborgen.
	/// </summary>
	public class ButtonListBar : Panel
	{
		public enum EnumItemAlign
		{
			Top,
			Center
		}

		/// <summary>die Einträge einer ButtonListBar</summary>
		public class ItemCollection : CollectionBase
		{
			private ButtonListBar _owner;

			internal ItemCollection(ButtonListBar owner)
			{
				_owner = owner;
			}

			public ButtonListItem this[int index]
			{
				get { return (ButtonListItem)List[index]; }
			}

			public int Add(ButtonListItem item)
			{
				int index = List.Add(item);
				_owner.CreateButtons();
				return index;
			}

			public void AddRange(ButtonListItem[] items)
			{
				foreach (ButtonListItem item in items)
					List.Add(item);
				// AddRange rebuilds the buttons once after all items are in, while Add rebuilds
				// them after each single item.
				_owner.CreateButtons();
			}

			public int IndexOf(ButtonListItem item)
			{
				return List.IndexOf(item);
			}
		}

		public event SelectionChangedEventHandler SelectionChanged;

		private ItemCollection _items;
		private ImageList _imageList;
		private EnumItemAlign _itemAlign = EnumItemAlign.Top;
		/// <summary>
		/// -1 means nothing is selected; ShowSelected then hides every item's panel and no title
		/// text is set.
		/// </summary>
		private int _selectedItem = -1;
		private string _title;
		private TitleBar _titleControl;
		private ToolTip _toolTip = new ToolTip();

		public ButtonListBar()
		{
			_items = new ItemCollection(this);
			this.AutoScroll = true;
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ItemCollection Items
		{
			get { return _items; }
		}

		public ImageList ImageList
		{
			get { return _imageList; }
			set { _imageList = value; CreateButtons(); }
		}

		public EnumItemAlign ItemAlign
		{
			get { return _itemAlign; }
			set { _itemAlign = value; }
		}

		public string Title
		{
			get { return _title; }
			set { _title = value; }
		}

		public TitleBar TitleControl
		{
			get { return _titleControl; }
			set { _titleControl = value; ShowSelected(); }
		}

		/// <summary>
		/// Index des gewählten Eintrags
		/// </summary>
		public int SelectedItem
		{
			get { return _selectedItem; }
			set
			{
				// Returning early on an unchanged index prevents a repeated event. An index
				// outside the list is still stored and hides all panels, but raises no event.
				if (value == _selectedItem)
					return;
				_selectedItem = value;
				ShowSelected();
				if (SelectionChanged != null && value >= 0 && value < _items.Count)
					SelectionChanged(this, new SelectionChangedEventArgs(_items[value]));
			}
		}

		internal void CreateButtons()
		{
			this.Controls.Clear();
			// Buttons are 56 pixels high and start 60 pixels apart from a top of 4, so the third
			// button (i = 2) has its top at 4 + 2·60 = 124.
			int top = 4;
			for (int i = 0; i < _items.Count; i++)
			{
				ButtonListItem item = _items[i];
				Button button = new Button();
				button.Text = item.Text;
				button.Tag = i;
				button.Enabled = item.Enabled;
				button.TextImageRelation = TextImageRelation.ImageAboveText;
				// An ImageIndex of -1 (the default), or one beyond the ImageList, leaves the
				// button without an image.
				if (_imageList != null && item.ImageIndex >= 0 && item.ImageIndex < _imageList.Images.Count)
					button.Image = _imageList.Images[item.ImageIndex];
				// Width is the client width minus a 4-pixel margin on each side, but at least 40;
				// the anchor then stretches the button when the bar is resized.
				button.SetBounds(4, top, Math.Max(40, this.ClientSize.Width - 8), 56);
				button.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top;
				button.Click += new EventHandler(button_Click);
				if (item.ToolTip != null)
					_toolTip.SetToolTip(button, item.ToolTip);
				this.Controls.Add(button);
				top += 60;
			}
			// Re-applies the current selection so the rebuilt buttons get their highlight and the
			// panels their visibility.
			ShowSelected();
		}

		/// <summary>
		/// die Schaltflächen entstehen neu, wenn das Fenster erscheint: der Designer setzt Text und Bild der Einträge erst nach Items.AddRange
		/// </summary>
		protected override void OnCreateControl()
		{
			base.OnCreateControl();
			CreateButtons();
		}

		private void button_Click(object sender, EventArgs e)
		{
			// The Tag set in CreateButtons holds the item's index.
			SelectedItem = (int)((Control)sender).Tag;
		}

		private void ShowSelected()
		{
			for (int i = 0; i < _items.Count; i++)
			{
				ButtonListItem item = _items[i];
				bool selected = i == _selectedItem;
				item.Selected = selected;
				if (item.Panel != null)
				{
					item.Panel.Visible = selected;
					if (selected)
						item.Panel.BringToFront();
				}
				// After CreateButtons, child i is the button of item i; the check keeps the index
				// within Controls.
				if (i < Controls.Count)
					Controls[i].BackColor = selected ? SystemColors.ControlDark : SystemColors.Control;
			}
			// The title changes only for a valid selection; otherwise it keeps its previous text.
			if (_titleControl != null && _selectedItem >= 0 && _selectedItem < _items.Count)
				_titleControl.Text = _items[_selectedItem].Text;
		}
	}
}
