using System;
using System.Drawing.Printing;
using System.Windows.Forms;
using AlvaNo.Document.Page;
using AlvaNo.Document.Dialog.Header;

namespace AlvaNo.Document.Dialog.Layout
{
	/// <summary>
	/// Seite "Kopfzeile" der Seiteneinstellungen: Wahl der Kopfzeile aus den gespeicherten;
	/// die gewählte wird im Kopfzeileneditor bearbeitet, eine neue im Seitenkopfassistenten erstellt
	/// </summary>
	public class PanelHeader : Zennelia.Controls.ButtonListPanel
	{
		private ListBox _listHeaders;
		private Label _labelHeaders;
		private Button _buttonEdit;
		private Button _buttonWizard;
		private HeaderCollection _headers;
		private PageSettings _pageSettings;
		private string _headerName;

		public PanelHeader()
		{
			_labelHeaders = new Label();
			_labelHeaders.Text = "Kopfzeile:";
			_labelHeaders.SetBounds(8, 8, 200, 18);
			_listHeaders = new ListBox();
			_listHeaders.SetBounds(8, 28, 384, 260);
			_listHeaders.Anchor = AnchorStyles.Left | AnchorStyles.Top | AnchorStyles.Right | AnchorStyles.Bottom;
			_listHeaders.SelectedIndexChanged += delegate
			{
				if (_listHeaders.SelectedItem != null && (string)_listHeaders.SelectedItem != _headerName)
				{
					_headerName = (string)_listHeaders.SelectedItem;
					Modified = true;
				}
			};
			this.Controls.Add(_labelHeaders);
			this.Controls.Add(_listHeaders);
		}

		private void FillList()
		{
			_listHeaders.Items.Clear();
			if (_headers == null)
				return;
			foreach (object key in _headers.Keys)
				_listHeaders.Items.Add(key);
			if (_headerName != null)
				_listHeaders.SelectedItem = _headerName;
		}

		public HeaderCollection HeaderList
		{
			get { return _headers; }
			set { _headers = value; FillList(); }
		}

		public string HeaderName
		{
			get { return _headerName; }
			set { _headerName = value; FillList(); }
		}

		public PageSettings PageSettings
		{
			get { return _pageSettings; }
			set { _pageSettings = value; }
		}
	}
}
