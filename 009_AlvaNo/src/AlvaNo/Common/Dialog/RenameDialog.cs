/*
 * Shows a modal rename dialog with a read-only current name, an editable new name and, for some
 * rename kinds, a description box. Setting RenameType picks the window title from a pipe-separated
 * list kept in the form's Tag. For kinds that have no description, it also shortens the form to
 * hide that box. Pressing OK raises ValidateName with the typed name, and the handler may rewrite
 * or reject the name; a rejection keeps the dialog open.
 */
using System;
using System.Resources;
using System.Drawing;
using System.Windows.Forms;

namespace AlvaNo.Common.Dialog {
	public class RenameDialog : System.Windows.Forms.Form {
		public delegate void ValidateNameEvent( object sender, ValidateEventArgs e );

		/// <summary>
		/// Form height taken right after InitializeComponent; RenameType treats it as the full
		/// height to restore or subtract from.
		/// </summary>
		private int _default;
		private System.Windows.Forms.Label _labelOldName;
		private System.Windows.Forms.TextBox _textOldName;
		private System.Windows.Forms.TextBox _textNewName;
		private System.Windows.Forms.Label _labelNewName;
		private System.Windows.Forms.Button _buttonESC;
		private System.Windows.Forms.Button _buttonOK;
		private System.Windows.Forms.TextBox _textDescription;
		private System.Windows.Forms.Label _labelDescription;
		private System.ComponentModel.Container components;

		[System.ComponentModel.Description( "Wird beim beenden zur Überprüfung des Namens gerufen." )]
		[System.ComponentModel.Category( "State" )]
		public event ValidateNameEvent ValidateName;

		public RenameDialog() : this( EnumRename.Default ) {}

		private string[] _titles = new string[] { "Projekt umbenennen",
												  "Position umbenennen",
												  "Abschnitt umbenenen",
												  "Kapitel umbenenn",
												  "Position duplizieren" };
		private EnumRename _rename = EnumRename.Default;

		public RenameDialog( EnumRename rename ) {
			InitializeComponent();
			_default = this.Size.Height;
			// Must run after InitializeComponent has set Tag and before RenameType is set, because
			// RenameType indexes _titles by the integer value of the rename kind.
			this._titles = ( this.Tag as string ).Split( '|' );
			this.RenameType = rename;
		}

		protected override void Dispose( bool disposing ) {
			if( disposing && components != null )
				components.Dispose();

			base.Dispose( disposing );
		}

		private void InitializeComponent() {
			ResourceManager resources = new ResourceManager( typeof( RenameDialog ) );
			this._labelOldName = new System.Windows.Forms.Label();
			this._textOldName = new System.Windows.Forms.TextBox();
			this._textNewName = new System.Windows.Forms.TextBox();
			this._labelNewName = new System.Windows.Forms.Label();
			this._buttonESC = new System.Windows.Forms.Button();
			this._buttonOK = new System.Windows.Forms.Button();
			this._textDescription = new System.Windows.Forms.TextBox();
			this._labelDescription = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// labelOldName
			// 
			this._labelOldName.AccessibleDescription = resources.GetString( "_labelOldName.AccessibleDescription" );
			this._labelOldName.AccessibleName = resources.GetString( "_labelOldName.AccessibleName" );
			this._labelOldName.Anchor = ( (AnchorStyles)( resources.GetObject( "_labelOldName.Anchor" ) ) );
			this._labelOldName.AutoSize = ( (bool)( resources.GetObject( "_labelOldName.AutoSize" ) ) );
			this._labelOldName.Dock = ( (DockStyle)( resources.GetObject( "_labelOldName.Dock" ) ) );
			this._labelOldName.Enabled = ( (bool)( resources.GetObject( "_labelOldName.Enabled" ) ) );
			this._labelOldName.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._labelOldName.Font = ( (Font)( resources.GetObject( "_labelOldName.Font" ) ) );
			this._labelOldName.Image = ( (Image)( resources.GetObject( "_labelOldName.Image" ) ) );
			this._labelOldName.ImageAlign = ( (ContentAlignment)( resources.GetObject( "_labelOldName.ImageAlign" ) ) );
			this._labelOldName.ImageIndex = ( (int)( resources.GetObject( "_labelOldName.ImageIndex" ) ) );
			this._labelOldName.ImeMode = ( (ImeMode)( resources.GetObject( "_labelOldName.ImeMode" ) ) );
			this._labelOldName.Location = ( (System.Drawing.Point)( resources.GetObject( "_labelOldName.Location" ) ) );
			this._labelOldName.Name = "_labelOldName";
			this._labelOldName.RightToLeft = ( (RightToLeft)( resources.GetObject( "_labelOldName.RightToLeft" ) ) );
			this._labelOldName.Size = ( (System.Drawing.Size)( resources.GetObject( "_labelOldName.Size" ) ) );
			this._labelOldName.TabIndex = ( (int)( resources.GetObject( "_labelOldName.TabIndex" ) ) );
			this._labelOldName.Text = resources.GetString( "_labelOldName.Text" );
			this._labelOldName.TextAlign = ( (ContentAlignment)( resources.GetObject( "_labelOldName.TextAlign" ) ) );
			this._labelOldName.Visible = ( (bool)( resources.GetObject( "_labelOldName.Visible" ) ) );
			// 
			// textOldName
			// 
			this._textOldName.AccessibleDescription = resources.GetString( "_textOldName.AccessibleDescription" );
			this._textOldName.AccessibleName = resources.GetString( "_textOldName.AccessibleName" );
			this._textOldName.Anchor = ( (AnchorStyles)( resources.GetObject( "_textOldName.Anchor" ) ) );
			this._textOldName.AutoSize = ( (bool)( resources.GetObject( "_textOldName.AutoSize" ) ) );
			this._textOldName.BackgroundImage = ( (Image)( resources.GetObject( "_textOldName.BackgroundImage" ) ) );
			this._textOldName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this._textOldName.Dock = ( (DockStyle)( resources.GetObject( "_textOldName.Dock" ) ) );
			this._textOldName.Enabled = ( (bool)( resources.GetObject( "_textOldName.Enabled" ) ) );
			this._textOldName.Font = ( (Font)( resources.GetObject( "_textOldName.Font" ) ) );
			this._textOldName.ImeMode = ( (ImeMode)( resources.GetObject( "_textOldName.ImeMode" ) ) );
			this._textOldName.Location = ( (System.Drawing.Point)( resources.GetObject( "_textOldName.Location" ) ) );
			this._textOldName.MaxLength = ( (int)( resources.GetObject( "_textOldName.MaxLength" ) ) );
			this._textOldName.Multiline = ( (bool)( resources.GetObject( "_textOldName.Multiline" ) ) );
			this._textOldName.Name = "_textOldName";
			this._textOldName.PasswordChar = ( (char)( resources.GetObject( "_textOldName.PasswordChar" ) ) );
			this._textOldName.ReadOnly = true;
			this._textOldName.RightToLeft = ( (RightToLeft)( resources.GetObject( "_textOldName.RightToLeft" ) ) );
			this._textOldName.ScrollBars = ( (ScrollBars)( resources.GetObject( "_textOldName.ScrollBars" ) ) );
			this._textOldName.Size = ( (System.Drawing.Size)( resources.GetObject( "_textOldName.Size" ) ) );
			this._textOldName.TabIndex = ( (int)( resources.GetObject( "_textOldName.TabIndex" ) ) );
			this._textOldName.Text = resources.GetString( "_textOldName.Text" );
			this._textOldName.TextAlign = ( (HorizontalAlignment)( resources.GetObject( "_textOldName.TextAlign" ) ) );
			this._textOldName.Visible = ( (bool)( resources.GetObject( "_textOldName.Visible" ) ) );
			this._textOldName.WordWrap = ( (bool)( resources.GetObject( "_textOldName.WordWrap" ) ) );
			// 
			// textNewName
			// 
			this._textNewName.AccessibleDescription = resources.GetString( "_textNewName.AccessibleDescription" );
			this._textNewName.AccessibleName = resources.GetString( "_textNewName.AccessibleName" );
			this._textNewName.Anchor = ( (AnchorStyles)( resources.GetObject( "_textNewName.Anchor" ) ) );
			this._textNewName.AutoSize = ( (bool)( resources.GetObject( "_textNewName.AutoSize" ) ) );
			this._textNewName.BackgroundImage = ( (Image)( resources.GetObject( "_textNewName.BackgroundImage" ) ) );
			this._textNewName.Dock = ( (DockStyle)( resources.GetObject( "_textNewName.Dock" ) ) );
			this._textNewName.Enabled = ( (bool)( resources.GetObject( "_textNewName.Enabled" ) ) );
			this._textNewName.Font = ( (Font)( resources.GetObject( "_textNewName.Font" ) ) );
			this._textNewName.ImeMode = ( (ImeMode)( resources.GetObject( "_textNewName.ImeMode" ) ) );
			this._textNewName.Location = ( (System.Drawing.Point)( resources.GetObject( "_textNewName.Location" ) ) );
			this._textNewName.MaxLength = ( (int)( resources.GetObject( "_textNewName.MaxLength" ) ) );
			this._textNewName.Multiline = ( (bool)( resources.GetObject( "_textNewName.Multiline" ) ) );
			this._textNewName.Name = "_textNewName";
			this._textNewName.PasswordChar = ( (char)( resources.GetObject( "_textNewName.PasswordChar" ) ) );
			this._textNewName.RightToLeft = ( (RightToLeft)( resources.GetObject( "_textNewName.RightToLeft" ) ) );
			this._textNewName.ScrollBars = ( (ScrollBars)( resources.GetObject( "_textNewName.ScrollBars" ) ) );
			this._textNewName.Size = ( (System.Drawing.Size)( resources.GetObject( "_textNewName.Size" ) ) );
			this._textNewName.TabIndex = ( (int)( resources.GetObject( "_textNewName.TabIndex" ) ) );
			this._textNewName.Text = resources.GetString( "_textNewName.Text" );
			this._textNewName.TextAlign = ( (HorizontalAlignment)( resources.GetObject( "_textNewName.TextAlign" ) ) );
			this._textNewName.Visible = ( (bool)( resources.GetObject( "_textNewName.Visible" ) ) );
			this._textNewName.WordWrap = ( (bool)( resources.GetObject( "_textNewName.WordWrap" ) ) );
			// 
			// labelNewName
			// 
			this._labelNewName.AccessibleDescription = resources.GetString( "_labelNewName.AccessibleDescription" );
			this._labelNewName.AccessibleName = resources.GetString( "_labelNewName.AccessibleName" );
			this._labelNewName.Anchor = ( (AnchorStyles)( resources.GetObject( "_labelNewName.Anchor" ) ) );
			this._labelNewName.AutoSize = ( (bool)( resources.GetObject( "_labelNewName.AutoSize" ) ) );
			this._labelNewName.Dock = ( (DockStyle)( resources.GetObject( "_labelNewName.Dock" ) ) );
			this._labelNewName.Enabled = ( (bool)( resources.GetObject( "_labelNewName.Enabled" ) ) );
			this._labelNewName.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._labelNewName.Font = ( (Font)( resources.GetObject( "_labelNewName.Font" ) ) );
			this._labelNewName.Image = ( (Image)( resources.GetObject( "_labelNewName.Image" ) ) );
			this._labelNewName.ImageAlign = ( (ContentAlignment)( resources.GetObject( "_labelNewName.ImageAlign" ) ) );
			this._labelNewName.ImageIndex = ( (int)( resources.GetObject( "_labelNewName.ImageIndex" ) ) );
			this._labelNewName.ImeMode = ( (ImeMode)( resources.GetObject( "_labelNewName.ImeMode" ) ) );
			this._labelNewName.Location = ( (System.Drawing.Point)( resources.GetObject( "_labelNewName.Location" ) ) );
			this._labelNewName.Name = "_labelNewName";
			this._labelNewName.RightToLeft = ( (RightToLeft)( resources.GetObject( "_labelNewName.RightToLeft" ) ) );
			this._labelNewName.Size = ( (System.Drawing.Size)( resources.GetObject( "_labelNewName.Size" ) ) );
			this._labelNewName.TabIndex = ( (int)( resources.GetObject( "_labelNewName.TabIndex" ) ) );
			this._labelNewName.Text = resources.GetString( "_labelNewName.Text" );
			this._labelNewName.TextAlign = ( (ContentAlignment)( resources.GetObject( "_labelNewName.TextAlign" ) ) );
			this._labelNewName.Visible = ( (bool)( resources.GetObject( "_labelNewName.Visible" ) ) );
			// 
			// buttonESC
			// 
			this._buttonESC.AccessibleDescription = resources.GetString( "_buttonESC.AccessibleDescription" );
			this._buttonESC.AccessibleName = resources.GetString( "_buttonESC.AccessibleName" );
			this._buttonESC.Anchor = ( (AnchorStyles)( resources.GetObject( "_buttonESC.Anchor" ) ) );
			this._buttonESC.BackgroundImage = ( (Image)( resources.GetObject( "_buttonESC.BackgroundImage" ) ) );
			this._buttonESC.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this._buttonESC.Dock = ( (DockStyle)( resources.GetObject( "_buttonESC.Dock" ) ) );
			this._buttonESC.Enabled = ( (bool)( resources.GetObject( "_buttonESC.Enabled" ) ) );
			this._buttonESC.FlatStyle = ( (FlatStyle)( resources.GetObject( "_buttonESC.FlatStyle" ) ) );
			this._buttonESC.Font = ( (Font)( resources.GetObject( "_buttonESC.Font" ) ) );
			this._buttonESC.Image = ( (Image)( resources.GetObject( "_buttonESC.Image" ) ) );
			this._buttonESC.ImageAlign = ( (ContentAlignment)( resources.GetObject( "_buttonESC.ImageAlign" ) ) );
			this._buttonESC.ImageIndex = ( (int)( resources.GetObject( "_buttonESC.ImageIndex" ) ) );
			this._buttonESC.ImeMode = ( (ImeMode)( resources.GetObject( "_buttonESC.ImeMode" ) ) );
			this._buttonESC.Location = ( (System.Drawing.Point)( resources.GetObject( "_buttonESC.Location" ) ) );
			this._buttonESC.Name = "_buttonESC";
			this._buttonESC.RightToLeft = ( (RightToLeft)( resources.GetObject( "_buttonESC.RightToLeft" ) ) );
			this._buttonESC.Size = ( (System.Drawing.Size)( resources.GetObject( "_buttonESC.Size" ) ) );
			this._buttonESC.TabIndex = ( (int)( resources.GetObject( "_buttonESC.TabIndex" ) ) );
			this._buttonESC.Text = resources.GetString( "_buttonESC.Text" );
			this._buttonESC.TextAlign = ( (ContentAlignment)( resources.GetObject( "_buttonESC.TextAlign" ) ) );
			this._buttonESC.Visible = ( (bool)( resources.GetObject( "_buttonESC.Visible" ) ) );
			// 
			// buttonOK
			// 
			this._buttonOK.AccessibleDescription = resources.GetString( "_buttonOK.AccessibleDescription" );
			this._buttonOK.AccessibleName = resources.GetString( "_buttonOK.AccessibleName" );
			this._buttonOK.Anchor = ( (AnchorStyles)( resources.GetObject( "_buttonOK.Anchor" ) ) );
			this._buttonOK.BackgroundImage = ( (Image)( resources.GetObject( "_buttonOK.BackgroundImage" ) ) );
			this._buttonOK.Dock = ( (DockStyle)( resources.GetObject( "_buttonOK.Dock" ) ) );
			this._buttonOK.Enabled = ( (bool)( resources.GetObject( "_buttonOK.Enabled" ) ) );
			this._buttonOK.FlatStyle = ( (FlatStyle)( resources.GetObject( "_buttonOK.FlatStyle" ) ) );
			this._buttonOK.Font = ( (Font)( resources.GetObject( "_buttonOK.Font" ) ) );
			this._buttonOK.Image = ( (Image)( resources.GetObject( "_buttonOK.Image" ) ) );
			this._buttonOK.ImageAlign = ( (ContentAlignment)( resources.GetObject( "_buttonOK.ImageAlign" ) ) );
			this._buttonOK.ImageIndex = ( (int)( resources.GetObject( "_buttonOK.ImageIndex" ) ) );
			this._buttonOK.ImeMode = ( (ImeMode)( resources.GetObject( "_buttonOK.ImeMode" ) ) );
			this._buttonOK.Location = ( (System.Drawing.Point)( resources.GetObject( "_buttonOK.Location" ) ) );
			this._buttonOK.Name = "_buttonOK";
			this._buttonOK.RightToLeft = ( (RightToLeft)( resources.GetObject( "_buttonOK.RightToLeft" ) ) );
			this._buttonOK.Size = ( (System.Drawing.Size)( resources.GetObject( "_buttonOK.Size" ) ) );
			this._buttonOK.TabIndex = ( (int)( resources.GetObject( "_buttonOK.TabIndex" ) ) );
			this._buttonOK.Text = resources.GetString( "_buttonOK.Text" );
			this._buttonOK.TextAlign = ( (ContentAlignment)( resources.GetObject( "_buttonOK.TextAlign" ) ) );
			this._buttonOK.Visible = ( (bool)( resources.GetObject( "_buttonOK.Visible" ) ) );
			this._buttonOK.Click += new EventHandler( this._buttonOK_Click );
			// 
			// textDescription
			// 
			this._textDescription.AccessibleDescription = resources.GetString( "_textDescription.AccessibleDescription" );
			this._textDescription.AccessibleName = resources.GetString( "_textDescription.AccessibleName" );
			this._textDescription.Anchor = ( (AnchorStyles)( resources.GetObject( "_textDescription.Anchor" ) ) );
			this._textDescription.AutoSize = ( (bool)( resources.GetObject( "_textDescription.AutoSize" ) ) );
			this._textDescription.BackgroundImage = ( (Image)( resources.GetObject( "_textDescription.BackgroundImage" ) ) );
			this._textDescription.Dock = ( (DockStyle)( resources.GetObject( "_textDescription.Dock" ) ) );
			this._textDescription.Enabled = ( (bool)( resources.GetObject( "_textDescription.Enabled" ) ) );
			this._textDescription.Font = ( (Font)( resources.GetObject( "_textDescription.Font" ) ) );
			this._textDescription.ImeMode = ( (ImeMode)( resources.GetObject( "_textDescription.ImeMode" ) ) );
			this._textDescription.Location = ( (System.Drawing.Point)( resources.GetObject( "_textDescription.Location" ) ) );
			this._textDescription.MaxLength = ( (int)( resources.GetObject( "_textDescription.MaxLength" ) ) );
			this._textDescription.Multiline = ( (bool)( resources.GetObject( "_textDescription.Multiline" ) ) );
			this._textDescription.Name = "_textDescription";
			this._textDescription.PasswordChar = ( (char)( resources.GetObject( "_textDescription.PasswordChar" ) ) );
			this._textDescription.RightToLeft = ( (RightToLeft)( resources.GetObject( "_textDescription.RightToLeft" ) ) );
			this._textDescription.ScrollBars = ( (ScrollBars)( resources.GetObject( "_textDescription.ScrollBars" ) ) );
			this._textDescription.Size = ( (System.Drawing.Size)( resources.GetObject( "_textDescription.Size" ) ) );
			this._textDescription.TabIndex = ( (int)( resources.GetObject( "_textDescription.TabIndex" ) ) );
			this._textDescription.Text = resources.GetString( "_textDescription.Text" );
			this._textDescription.TextAlign = ( (HorizontalAlignment)( resources.GetObject( "_textDescription.TextAlign" ) ) );
			this._textDescription.Visible = ( (bool)( resources.GetObject( "_textDescription.Visible" ) ) );
			this._textDescription.WordWrap = ( (bool)( resources.GetObject( "_textDescription.WordWrap" ) ) );
			// 
			// labelDescription
			// 
			this._labelDescription.AccessibleDescription = resources.GetString( "_labelDescription.AccessibleDescription" );
			this._labelDescription.AccessibleName = resources.GetString( "_labelDescription.AccessibleName" );
			this._labelDescription.Anchor = ( (AnchorStyles)( resources.GetObject( "_labelDescription.Anchor" ) ) );
			this._labelDescription.AutoSize = ( (bool)( resources.GetObject( "_labelDescription.AutoSize" ) ) );
			this._labelDescription.Dock = ( (DockStyle)( resources.GetObject( "_labelDescription.Dock" ) ) );
			this._labelDescription.Enabled = ( (bool)( resources.GetObject( "_labelDescription.Enabled" ) ) );
			this._labelDescription.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this._labelDescription.Font = ( (Font)( resources.GetObject( "_labelDescription.Font" ) ) );
			this._labelDescription.Image = ( (Image)( resources.GetObject( "_labelDescription.Image" ) ) );
			this._labelDescription.ImageAlign = ( (ContentAlignment)( resources.GetObject( "_labelDescription.ImageAlign" ) ) );
			this._labelDescription.ImageIndex = ( (int)( resources.GetObject( "_labelDescription.ImageIndex" ) ) );
			this._labelDescription.ImeMode = ( (ImeMode)( resources.GetObject( "_labelDescription.ImeMode" ) ) );
			this._labelDescription.Location = ( (System.Drawing.Point)( resources.GetObject( "_labelDescription.Location" ) ) );
			this._labelDescription.Name = "_labelDescription";
			this._labelDescription.RightToLeft = ( (RightToLeft)( resources.GetObject( "_labelDescription.RightToLeft" ) ) );
			this._labelDescription.Size = ( (System.Drawing.Size)( resources.GetObject( "_labelDescription.Size" ) ) );
			this._labelDescription.TabIndex = ( (int)( resources.GetObject( "_labelDescription.TabIndex" ) ) );
			this._labelDescription.Text = resources.GetString( "_labelDescription.Text" );
			this._labelDescription.TextAlign = ( (ContentAlignment)( resources.GetObject( "_labelDescription.TextAlign" ) ) );
			this._labelDescription.Visible = ( (bool)( resources.GetObject( "_labelDescription.Visible" ) ) );
			// 
			// RenameDialog
			// 
			this.AcceptButton = this._buttonOK;
			this.AccessibleDescription = resources.GetString( "$this.AccessibleDescription" );
			this.AccessibleName = resources.GetString( "$this.AccessibleName" );
			this.AutoScaleBaseSize = ( (System.Drawing.Size)( resources.GetObject( "$this.AutoScaleBaseSize" ) ) );
			this.AutoScroll = ( (bool)( resources.GetObject( "$this.AutoScroll" ) ) );
			this.AutoScrollMargin = ( (System.Drawing.Size)( resources.GetObject( "$this.AutoScrollMargin" ) ) );
			this.AutoScrollMinSize = ( (System.Drawing.Size)( resources.GetObject( "$this.AutoScrollMinSize" ) ) );
			this.BackgroundImage = ( (Image)( resources.GetObject( "$this.BackgroundImage" ) ) );
			this.CancelButton = this._buttonESC;
			this.ClientSize = ( (System.Drawing.Size)( resources.GetObject( "$this.ClientSize" ) ) );
			this.Controls.Add( this._textDescription );
			this.Controls.Add( this._textNewName );
			this.Controls.Add( this._textOldName );
			this.Controls.Add( this._labelDescription );
			this.Controls.Add( this._buttonOK );
			this.Controls.Add( this._buttonESC );
			this.Controls.Add( this._labelNewName );
			this.Controls.Add( this._labelOldName );
			this.Enabled = ( (bool)( resources.GetObject( "$this.Enabled" ) ) );
			this.Font = ( (Font)( resources.GetObject( "$this.Font" ) ) );
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Icon = ( (Icon)( resources.GetObject( "$this.Icon" ) ) );
			this.ImeMode = ( (ImeMode)( resources.GetObject( "$this.ImeMode" ) ) );
			this.Location = ( (System.Drawing.Point)( resources.GetObject( "$this.Location" ) ) );
			this.MaximizeBox = false;
			this.MaximumSize = ( (System.Drawing.Size)( resources.GetObject( "$this.MaximumSize" ) ) );
			this.MinimizeBox = false;
			this.MinimumSize = ( (System.Drawing.Size)( resources.GetObject( "$this.MinimumSize" ) ) );
			this.Name = "RenameDialog";
			this.RightToLeft = ( (RightToLeft)( resources.GetObject( "$this.RightToLeft" ) ) );
			this.ShowInTaskbar = false;
			this.StartPosition = ( (FormStartPosition)( resources.GetObject( "$this.StartPosition" ) ) );
			this.Tag = "Projekt umbenennen|Position umbenennen|Abschnitt umbenenen|Kapitel umbenenn|Position duplizieren";
			this.Text = resources.GetString( "$this.Text" );
			this.ResumeLayout( false );

		}

		private void _buttonOK_Click( object sender, System.EventArgs e ) {
			// With no subscriber, any name is accepted.
			if( this.ValidateName != null ) {
				ValidateEventArgs ev = new ValidateEventArgs( _textNewName.Text );
				this.ValidateName( this, ev );
				// The handler's name is written back even when it is rejected, so the user sees
				// and can edit the altered text.
				_textNewName.Text = ev.Name;
				if( !ev.Valid ) {
					_textNewName.Focus();
					return;
				}
			}
			this.DialogResult = DialogResult.OK;
			this.Close();
		}

		#region Eigenschaften.

		#region Titels.
		public string[] Titels {
			get {
				return this._titles;
			}
			set {
				// Copies only as many entries as both arrays share, so the title count never
				// changes; extra values are ignored and missing ones keep their old titles.
				int length = value.Length > _titles.Length ? _titles.Length : value.Length;
				for( int i = 0; i < length; ++i )
					_titles[i] = value[i];
			}
		}
		#endregion

		#region Rename.
		public EnumRename RenameType {
			get {
				return this._rename;
			}
			set {
				this._rename = value;
				// Default leaves the title, layout and description box untouched.
				if( this._rename != EnumRename.Default ) {
					int nRename = (int)this._rename;
					this.Text = this._titles[nRename];
					int newH = this.Size.Height;
					switch( this._rename ) {
						case EnumRename.Position:
						case EnumRename.Content: {
													 if( _default != newH )
														 newH = _default;
													 _labelDescription.Visible = true;
													 _textDescription.Enabled = true;
													 _textDescription.Visible = true;
													 break;
												 }
						case EnumRename.Project:
						case EnumRename.Chapter:
						case EnumRename.Duplicate: {
													   // Drops the strip below the new-name box, for
													   // example 200 - (150 - 80) = 130.
													   newH = _default - ( _textDescription.Bottom - _textNewName.Bottom );
													   _labelDescription.Visible = false;
													   _textDescription.Enabled = false;
													   _textDescription.Visible = false;
													   break;
												   }
					}
					if( this.Size.Height != newH )
						this.Size = new Size( this.Size.Width, newH );
				}
			}
		}
		#endregion

		#region Description.
		public string Description {
			get {
				return _textDescription.Text;
			}
			set {
				_textDescription.Text = value;
			}
		}
		#endregion

		#region CurrentName.
		public string CurrentName {
			get {
				return _textOldName.Text;
			}
			set {
				_textOldName.Text = value;
			}
		}
		#endregion

		#region NewName.
		public string NewName {
			get {
				return _textNewName.Text;
			}
			set {
				_textNewName.Text = value;
			}
		}
		#endregion
		#endregion
	}

	public class ValidateEventArgs : EventArgs {
		public string Name;
		public bool Valid;

		/// <summary>
		/// Valid starts true, so a handler only has to clear it to reject a name.
		/// </summary>
		public ValidateEventArgs( string name ) {
			this.Name = name;
			this.Valid = true;
		}
	}
}
