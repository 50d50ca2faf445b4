/*
 * Settings page that lists the names in a header collection and tracks the chosen name in
 * _headerName, which the list selection, the HeaderName setter and CreateHeader all write.
 * EditHeader opens the chosen header in a HeaderEditor and stores the result under the same name.
 * CreateHeader runs a HeaderWizard and adds its header under that header's own name. Either path,
 * and a change of selection to another name, sets Modified. HeaderList and HeaderName each refill
 * the list, so they can be set in either order; PageSettings must be set before CreateHeader runs.
 */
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
			this.Size = new System.Drawing.Size(402, 304);
			_labelHeaders = new Label();
			_labelHeaders.Text = "Kopfzeile:";
			_labelHeaders.SetBounds(8, 8, 200, 18);
			_listHeaders = new ListBox();
			_listHeaders.SetBounds(8, 28, 384, 228);
			_listHeaders.Anchor = AnchorStyles.Left | AnchorStyles.Top | AnchorStyles.Right | AnchorStyles.Bottom;
			_listHeaders.SelectedIndexChanged += delegate
			{
				// FillList sets SelectedItem to the current name, and Items.Clear can leave
				// nothing selected; the null check and the comparison keep both from counting as a
				// change.
				if (_listHeaders.SelectedItem != null && (string)_listHeaders.SelectedItem != _headerName)
				{
					_headerName = (string)_listHeaders.SelectedItem;
					Modified = true;
				}
			};
			_buttonEdit = new Button();
			_buttonEdit.Text = "Bearbeiten...";
			_buttonEdit.SetBounds(8, 264, 120, 24);
			_buttonEdit.Anchor = AnchorStyles.Left | AnchorStyles.Bottom;
			_buttonEdit.Click += delegate { EditHeader(); };
			_buttonWizard = new Button();
			_buttonWizard.Text = "Assistent...";
			_buttonWizard.SetBounds(136, 264, 120, 24);
			_buttonWizard.Anchor = AnchorStyles.Left | AnchorStyles.Bottom;
			_buttonWizard.Click += delegate { CreateHeader(); };
			this.Controls.Add(_labelHeaders);
			this.Controls.Add(_listHeaders);
			this.Controls.Add(_buttonEdit);
			this.Controls.Add(_buttonWizard);
		}

		/// <summary>
		/// bearbeitet die gewählte Kopfzeile im Kopfzeileneditor
		/// </summary>
		public void EditHeader()
		{
			if (_headers == null || _headerName == null || _headers[_headerName] == null)
				return;
			AlvaNo.Document.Page.Header header = _headers[_headerName];
			PageSettings pageSettings = header.PageSettings;
			// The editor is built with a copy of the header's own page settings, or of the panel's
			// when the header has none. The original reference is put back right after
			// construction, so the stored header keeps it.
			header.PageSettings = (PageSettings)(pageSettings != null ? pageSettings : _pageSettings).Clone();
			HeaderEditor editor = new HeaderEditor(header);
			header.PageSettings = pageSettings;
			if (editor.ShowDialog(this) == DialogResult.OK)
			{
				AlvaNo.Document.Page.Header edited = editor.Header;
				// The edited header gets the original page settings back, which may be null,
				// before it replaces the entry.
				edited.PageSettings = pageSettings;
				_headers[_headerName] = edited;
				Modified = true;
			}
		}

		/// <summary>
		/// erstellt eine neue Kopfzeile im Seitenkopfassistenten und wählt sie
		/// </summary>
		public void CreateHeader()
		{
			if (_headers == null)
				return;
			// _pageSettings is cloned here, so it must not be null.
			HeaderWizard wizard = new HeaderWizard((PageSettings)_pageSettings.Clone(), _headers);
			if (wizard.ShowDialog(this) == DialogResult.OK)
			{
				// An existing header of the same name is replaced; FillList then lists and selects
				// the new one.
				_headers[wizard.Header.Name] = wizard.Header;
				_headerName = wizard.Header.Name;
				FillList();
				Modified = true;
			}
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
