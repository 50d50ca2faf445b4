using System.ComponentModel;
using System.Windows.Forms;

namespace Zennelia.Controls
{
	/// <summary>
	/// Basis der Seiten, die eine ButtonListBar umschaltet; merkt sich, ob geändert wurde.
	/// </summary>
	public class ButtonListPanel : UserControl, ISupportInitialize
	{
		private ButtonListItem _item;
		private bool _modified;

		[Browsable(false)]
		public ButtonListItem ButtonListItem
		{
			get { return _item; }
			set { _item = value; }
		}

		public bool Modified
		{
			get { return _modified; }
			set { _modified = value; }
		}

		public virtual void BeginInit()
		{
		}

		public virtual void EndInit()
		{
		}

		protected override void Dispose(bool disposing)
		{
			base.Dispose(disposing);
		}
	}
}
