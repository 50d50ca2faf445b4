using System.Drawing;
using System.Windows.Forms;

namespace Zennelia.Common
{
	/// <summary>
	/// Bildlisten der Programmliste: Gruppensymbole, kleine (16x16) und große (32x32) Programmsymbole.
	/// Index 0 ist das Symbol eines Programms (einer Gruppe) ohne eigene Icon-Datei.
	/// </summary>
	public class Icons
	{
		private ImageList _imageListGroups;
		private ImageList _imageListSmall;
		private ImageList _imageListLarge;

		public Icons()
		{
			_imageListGroups = new ImageList();
			_imageListGroups.ImageSize = new Size(32, 32);
			_imageListGroups.ColorDepth = ColorDepth.Depth32Bit;
			_imageListSmall = new ImageList();
			_imageListSmall.ImageSize = new Size(16, 16);
			_imageListSmall.ColorDepth = ColorDepth.Depth32Bit;
			_imageListLarge = new ImageList();
			_imageListLarge.ImageSize = new Size(32, 32);
			_imageListLarge.ColorDepth = ColorDepth.Depth32Bit;
			_imageListGroups.Images.Add(SystemIcons.Application);
			Add(SystemIcons.Application, SystemIcons.Application);
		}

		/// <summary>
		/// Symbolpaar aufnehmen
		/// </summary>
		/// <returns>Index in ImageListSmall und ImageListLarge</returns>
		public int Add(Icon iconSmall, Icon iconLarge)
		{
			_imageListSmall.Images.Add(iconSmall);
			_imageListLarge.Images.Add(iconLarge);
			return _imageListSmall.Images.Count - 1;
		}

		public ImageList ImageListGroups
		{
			get {return _imageListGroups;}
		}

		public ImageList ImageListSmall
		{
			get {return _imageListSmall;}
		}

		public ImageList ImageListLarge
		{
			get {return _imageListLarge;}
		}
	}
}
