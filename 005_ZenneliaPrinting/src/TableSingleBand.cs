/*
 * A table made of two stacked bands. RenderFLTable owns a header and a body TableSingleBand, each
 * a vertical list of RenderItem rows that adds up its height as rows are added. Rows can be text
 * in a chosen font style or the Greek font, nested render objects, rule lines or scaled images.
 * The table renders the header, then the body directly beneath it, and draws each band's border
 * last. The band widths follow the table's Width.
 */
using System;
using System.Drawing;
using System.Collections;

namespace Zennelia.Printing
{
	public class TableSingleBand : RenderObject, IRenderText
	{
		private bool _lineSpacing;
		private float _lineWidth;
		private	RenderFLTable _table;
		private	Style	 _cellStyle;
		private ArrayList _columnWidth;
		private ArrayList _rows;
		private SortedList _fonts;

		/// <summary>
		/// The band gets its own new Style and a copy of the padding, so changes to the band's
		/// style leave the caller's style alone. Rule lines span the table width minus the
		/// horizontal padding.
		/// </summary>
		public TableSingleBand(RenderFLTable table, Style style)
			: base(table._document, new Style(style.Font, style.TextColor, style.BackColor))
		{
			_table = table;

			_height = 0;
			_columnWidth = new ArrayList();
			_rows = new ArrayList();

			_style._padding = new Padding(style._padding);
			_cellStyle = new Style(style.Font, style.TextColor, style.BackColor);
			_fonts = new SortedList(3);

			_lineWidth = table.Width - style.Padding.Width;
			_lineSpacing = false;
		}

		public override float Height
		{
			get
			{
				if (_rows.Count != 0)
					return _height + _style._padding.Height;
				return 0;
			}
		}

		/// <summary>
		/// Recomputes the rule line width; RenderFLTable.Width reassigns the style to trigger this.
		/// </summary>
		public override Style Style
		{
			set
			{
				_style = value;
				_lineWidth = _table.Width - _style.Padding.Width;
			}
		}

		public Style CellStyle
		{
			get
			{
				return _cellStyle;
			}
			set
			{
				_cellStyle = value;
				// Cached fonts belong to the previous cell font, so they are dropped.
				_fonts.Clear();
			}
		}

		public override float Width
		{
			get
			{
				return _table.Width;
			}
		}

		public int RowCount
		{
			get
			{
				return _rows.Count;
			}
		}

		internal RenderItem this[int index]
		{
			get
			{
				// Returns null past the end; a negative index throws from ArrayList.
				if (index < _rows.Count)
					return (RenderItem)_rows[index];
				else
					return null;
			}
		}

		public void AddRow(RenderObject renderObject)
		{
			AddRow(new RenderItem(renderObject));
		}

		public void AddRow(string text)
		{
			AddRow(new RenderItem(text, _cellStyle));
		}

		public void AddRow(string text, Style style)
		{
			AddRow(new RenderItem(text, style));
		}

		/// <summary>
		/// Uses a cached font for this style if there is one. Otherwise it builds one from the cell
		/// font's family and size with the requested style.
		/// </summary>
		public void AddRow(string text, FontStyle fontStyle)
		{
			Font font;
			if (_fonts.Contains(fontStyle))
				font = (Font)_fonts[fontStyle];
			else
				font = new Font(_cellStyle.Font.FontFamily, _cellStyle.Font.Size, fontStyle);

			AddRow(new RenderItem(text, _cellStyle, font));
		}

		/// <summary>
		/// The rule adds its own height and clears the spacing flag, so the row after it gets no
		/// line spacing.
		/// </summary>
		public void AddLine()
		{
			RenderItem item = new RenderItem(_lineWidth, _style);
			_rows.Add(item);
			_height += item.Height;
			_lineSpacing = false;
		}

		/// <summary>
		/// From the second row after a start, clear or rule on, the cell style's LineSpacing is
		/// added to the band height.
		/// </summary>
		private void AddRow(RenderItem row)
		{
			_rows.Add(row);
			_height += row.Height;

			if (_lineSpacing)
				_height += _cellStyle.LineSpacing;

			_lineSpacing = true;
		}

		/// <summary>
		/// Each dimension is capped at the print area on its own, without keeping the aspect ratio;
		/// for example, 300 × 150 mm in a 160 × 246 mm area becomes 160 × 150 mm. The page break
		/// happens now, while the row is added, not at render time.
		/// </summary>
		public void AddScaleImage(Image image)
		{
			float width = image.Width / image.HorizontalResolution * InchToMM;
			float height = image.Height / image.VerticalResolution * InchToMM;

			float maxWidth;
			float maxHeight;

			RectangleF rect = _document.PrintArea;

			maxWidth = rect.Width;
			maxHeight = _document.PrintArea.Height;

			if (width > maxWidth)
				width = maxWidth;

			if (height > maxHeight)
				height = maxHeight;

			SizeF size = new SizeF(width, height);

			if (size.Height > _document.AvailablePrintHeight)
				_document.NewPage();

			// print image
			RenderItem item = new RenderItem(_cellStyle._padding.Left, _cellStyle._padding.Top,
				image, size, _cellStyle);

			_rows.Add(item);
			_height += size.Height + _cellStyle._padding.Height;
		}

		/// <summary>
		/// Rows stack down from the padded top. Each row gets a rectangle of its own height, and y
		/// advances by what the row's Render returns. The stored Height is returned.
		/// </summary>
		internal override float Render(RectangleF parent, Graphics graphics)
		{
			if (_rows.Count != 0)
			{
				float x = parent.X + _style._padding.Left;
				float y = parent.Y + _style._padding.Top;
				float width = parent.Width - _style._padding.Width;

				if (_style.BackColor != Color.Transparent)
					graphics.FillRectangle(_style._backBrush, parent);

				for (int i = 0; i < _rows.Count; i++)
				{
					RenderItem row = (RenderItem)_rows[i];
					RectangleF rect = new RectangleF(x, y, width, row.Height);
					y += row.Render(rect, graphics);
				}
			}

			return Height;
		}
		#region IRenderText Member

		public void AddText(string text, EnumFormat format)
		{
			// The Greek flag selects the style's GreekFont; any other flags keep the normal font.
			Font font = ((format & EnumFormat.Greek) == EnumFormat.Greek) ? 
				_cellStyle.GreekFont : _cellStyle.Font;

			AddRow(new RenderItem(text, _cellStyle, font ));
		}

		public void AddText(string text, Style style, EnumFormat format)
		{
			Font font = ((format & EnumFormat.Greek) == EnumFormat.Greek) ? 
				style.GreekFont : style.Font;

			AddRow(new RenderItem(text, style, font));
		}

		public RenderObject RenderObject
		{
			get
			{
				return this;
			}
		}
		#endregion

		public void ClearText()
		{
			_rows.Clear();
			_height = 0;
			_lineSpacing = false;
		}

	}

	public class RenderFLTable : RenderObject
	{
		public RenderFLTable(CymeRa document)
			: this(document, CymeRa.DefaultStyle)
		{
		}

		public RenderFLTable(CymeRa document, Style style)
			:base(document, style)
		{
			// Reading BlockArea runs Prepare on the document if needed, so the table starts as
			// wide as the block area.
			_width = document.BlockArea.Width;

			_header = new TableSingleBand(this, style);
			_body   = new TableSingleBand(this, style);
		}
		
		/// <summary>
		/// Breite der Tabelle; die Bänder folgen ihr.
		/// </summary>
		public override float Width
		{
			get { return _width; }
			set
			{
				_width = value;
				// Reassigning each band's own style runs the TableSingleBand setter, which
				// recomputes its line width from the new table width.
				_header.Style = _header.Style;
				_body.Style = _body.Style;
			}
		}

		public TableSingleBand Header
		{
			get
			{
				return _header;
			}
		}
		
		public TableSingleBand Body
		{
			get
			{
				return _body;
			}
		}

		public override float Height
		{
			get
			{
				return _header.Height + _body.Height + _style._padding.Height;
			}
		}
		internal override float Render(RectangleF parent, Graphics graphics)
		{
			// A band with no rows has height 0 and is skipped.
			bool headerPresent = _header.Height > 0;
			bool bodyPresent = _body.Height > 0;

			float x = parent.X + _style._padding.Left;
			float y = parent.Y + _style._padding.Top;

			RectangleF headerRect = new RectangleF(x, y, _width, _header.Height);
			RectangleF bodyRect = new RectangleF(x, y + _header.Height, _width, _body.Height);

			_document.RenderFlag = true;
			if ( headerPresent ) 
				_header.Render(headerRect, graphics);

			if ( bodyPresent )
				_body.Render(bodyRect, graphics);

			// Borders are drawn after both bands, so the body's background cannot paint over the
			// edge it shares with the header.
			if ( headerPresent && !_header.Style.Border.Empty)
				_header.Style.Border.Render(headerRect, graphics);

			if ( bodyPresent && !_body.Style.Border.Empty)
				_body.Style.Border.Render(bodyRect, graphics);

			return Height;
		}

		TableSingleBand _header;
		TableSingleBand _body;
	}
}
