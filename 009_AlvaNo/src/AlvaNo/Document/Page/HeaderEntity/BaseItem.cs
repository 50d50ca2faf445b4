using System;
using System.Drawing;
using System.Windows.Forms;

using Zennelia.Common;
using Zennelia.Printing;

namespace AlvaNo.Document.Page.HeaderEntity
{
	/// <summary>
	/// Basis der Elemente einer Kopfzeile (Text, Bild/Rahmen): Lage in mm, Rand und Verankerung,
	/// die bestimmt, wie das Element einer breiteren oder schmaleren Seite folgt.
	/// </summary>
	public abstract class BaseItem
	{
		private const string TYPE = "Type";
		private const string BOUNDS = "Bounds";
		private const string BORDER = "Border";
		private const string ANCHOR = "Anchor";

		protected Header _header;
		protected Border _border;
		private Anchor _anchor;

		/// <summary>Lage und Grösse in mm</summary>
		public Rectangle Bounds;

		protected BaseItem(Header header)
		{
			_header = header;
			_border = new Border(false);
			_anchor = Anchor.Links;
			Bounds = Rectangle.Empty;
		}

		protected BaseItem(Header header, Rectangle bounds, Anchor anchor)
			: this(header)
		{
			Bounds = bounds;
			_anchor = anchor;
		}

		/// <summary>kopiert ohne Kopfzeile</summary>
		protected BaseItem(BaseItem item)
		{
			_header = item._header;
			_border = new Border(item._border);
			_anchor = item._anchor;
			Bounds = item.Bounds;
		}

		/// <summary>
		/// legt das Element an, dessen Typ im Abschnitt steht
		/// </summary>
		public static BaseItem CreateObject(Header header, XmlSection section)
		{
			string type = section.Attribute(TYPE, typeof(TextItem).Name);
			if (type == typeof(BoxItem).Name)
				return new BoxItem(header);
			return new TextItem(header);
		}

		public abstract BaseItem Clone(Header header);

		public abstract Control Control { get; }

		public virtual void Save(XmlSection entitySection)
		{
			entitySection.AppendAttribute(TYPE, GetType().Name);
			entitySection.AppendAttribute(ANCHOR, _anchor);
			entitySection.AppendChild(BOUNDS, Bounds);
			_border.Save(entitySection, BORDER);
		}

		public virtual bool Load(XmlSection entitySection)
		{
			string anchor = entitySection.Attribute(ANCHOR);
			if (anchor != null)
				_anchor = (Anchor)Enum.Parse(typeof(Anchor), anchor, true);
			Rectangle bounds = Rectangle.Empty;
			if (!entitySection.ChildRectangle(BOUNDS, ref bounds))
				return false;
			Bounds = bounds;
			_border.Load(entitySection, BORDER);
			return true;
		}

		/// <summary>
		/// wird vor dem Druck des Elements gerufen
		/// </summary>
		public virtual void Render()
		{
		}

		/// <summary>
		/// folgt einer Änderung der Kopfzeilenbreite um <paramref name="adjust"/> mm
		/// </summary>
		public void Adjust(int adjust)
		{
			switch (_anchor)
			{
				case Anchor.Rechts:
					Bounds.X += adjust;
					break;
				case Anchor.Gesamt:
					Bounds.Width += adjust;
					break;
			}
		}

		public Point Location
		{
			get { return Bounds.Location; }
			set { Bounds.Location = value; }
		}

		public Size Size
		{
			get { return Bounds.Size; }
			set { Bounds.Size = value; }
		}

		public Anchor Anchor
		{
			get { return _anchor; }
			set { _anchor = value; }
		}

		public Border Border
		{
			get { return _border; }
			set { _border = value; }
		}

		public EnumBorderSide BorderSide
		{
			get { return _border.Side; }
			set { _border.Side = value; }
		}
	}
}
