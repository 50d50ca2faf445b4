/*
 * A modal input form for a server name, a user name and a password. InitializeComponent loads
 * every control's layout and text from the form's resources. The OK and ESC buttons set
 * DialogResult to OK or Cancel, and are also the form's Enter and Escape keys. Each property reads
 * or writes its text box directly, so a caller sets values before ShowDialog and reads them back
 * after an OK result.
 */
using System.Drawing;
using System.Windows.Forms;

namespace AlvaNo.Common.Mail {
    /// <summary>
    /// SMTPサーバー接続アカウント入力画面
    /// </summary>
    public class Account : Form {
        /// <summary>
        /// OKボタン
        /// </summary>
        private Button _buttonOK;
        /// <summary>
        /// ESCボタン
        /// </summary>
        private Button _buttonESC;
        /// <summary>
        /// サーバー名ボックス
        /// </summary>
        private TextBox _textServer;
        /// <summary>
        /// ユーザネームボックス
        /// </summary>
        private TextBox _textUsername;
        /// <summary>
        /// パスワードボックス
        /// </summary>
        private TextBox _textPassword;
        /// <summary>
        /// サーバー名ラベル
        /// </summary>
        private Label _labelServer;
        /// <summary>
        /// ユーザー名ラベル
        /// </summary>
        private Label _labelUsername;
        /// <summary>
        /// パスワードラベル
        /// </summary>
        private Label _labelPassword;
        /// <summary>
        /// フォームコンポーネントボックス
        /// </summary>
        private System.ComponentModel.Container components = null;

        /// <summary>
        /// SMTPアカウント情報初期化
        /// </summary>
        public Account() {
            //
            // Windows フォーム デザイナ サポートに必要
            //
            InitializeComponent();
        }


        /// <summary>
        /// アプリケーションで使用されているリソースに後処理を実行します
        /// </summary>
        protected override void Dispose(bool disposing) {
            // disposing is true only on an explicit Dispose call, so the container is released
            // only then and not during finalization.
            if (disposing) {
                if (components != null) {
                    components.Dispose();
                }
            }
            // The base Form disposes the child controls that InitializeComponent added to
            // Controls.
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード
        /// <summary>
        /// デザイナ サポートに必要なメソッドです。
        /// このメソッドの内容をコード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent() {
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Account));
            this._textServer = new System.Windows.Forms.TextBox();
            this._textUsername = new System.Windows.Forms.TextBox();
            this._textPassword = new System.Windows.Forms.TextBox();
            this._labelServer = new System.Windows.Forms.Label();
            this._labelUsername = new System.Windows.Forms.Label();
            this._labelPassword = new System.Windows.Forms.Label();
            this._buttonOK = new System.Windows.Forms.Button();
            this._buttonESC = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // _textServer
            // 
            this._textServer.AccessibleDescription = resources.GetString("_textServer.AccessibleDescription");
            this._textServer.AccessibleName = resources.GetString("_textServer.AccessibleName");
            this._textServer.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textServer.Anchor")));
            this._textServer.AutoSize = ((bool)(resources.GetObject("_textServer.AutoSize")));
            this._textServer.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textServer.BackgroundImage")));
            this._textServer.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textServer.Dock")));
            this._textServer.Enabled = ((bool)(resources.GetObject("_textServer.Enabled")));
            this._textServer.Font = ((System.Drawing.Font)(resources.GetObject("_textServer.Font")));
            this._textServer.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textServer.ImeMode")));
            this._textServer.Location = ((System.Drawing.Point)(resources.GetObject("_textServer.Location")));
            this._textServer.MaxLength = ((int)(resources.GetObject("_textServer.MaxLength")));
            this._textServer.Multiline = ((bool)(resources.GetObject("_textServer.Multiline")));
            this._textServer.Name = "_textServer";
            this._textServer.PasswordChar = ((char)(resources.GetObject("_textServer.PasswordChar")));
            this._textServer.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textServer.RightToLeft")));
            this._textServer.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textServer.ScrollBars")));
            this._textServer.Size = ((System.Drawing.Size)(resources.GetObject("_textServer.Size")));
            this._textServer.TabIndex = ((int)(resources.GetObject("_textServer.TabIndex")));
            this._textServer.Text = resources.GetString("_textServer.Text");
            this._textServer.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textServer.TextAlign")));
            this._textServer.Visible = ((bool)(resources.GetObject("_textServer.Visible")));
            this._textServer.WordWrap = ((bool)(resources.GetObject("_textServer.WordWrap")));
            // 
            // _textUsername
            // 
            this._textUsername.AccessibleDescription = resources.GetString("_textUsername.AccessibleDescription");
            this._textUsername.AccessibleName = resources.GetString("_textUsername.AccessibleName");
            this._textUsername.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textUsername.Anchor")));
            this._textUsername.AutoSize = ((bool)(resources.GetObject("_textUsername.AutoSize")));
            this._textUsername.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textUsername.BackgroundImage")));
            this._textUsername.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textUsername.Dock")));
            this._textUsername.Enabled = ((bool)(resources.GetObject("_textUsername.Enabled")));
            this._textUsername.Font = ((System.Drawing.Font)(resources.GetObject("_textUsername.Font")));
            this._textUsername.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textUsername.ImeMode")));
            this._textUsername.Location = ((System.Drawing.Point)(resources.GetObject("_textUsername.Location")));
            this._textUsername.MaxLength = ((int)(resources.GetObject("_textUsername.MaxLength")));
            this._textUsername.Multiline = ((bool)(resources.GetObject("_textUsername.Multiline")));
            this._textUsername.Name = "_textUsername";
            this._textUsername.PasswordChar = ((char)(resources.GetObject("_textUsername.PasswordChar")));
            this._textUsername.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textUsername.RightToLeft")));
            this._textUsername.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textUsername.ScrollBars")));
            this._textUsername.Size = ((System.Drawing.Size)(resources.GetObject("_textUsername.Size")));
            this._textUsername.TabIndex = ((int)(resources.GetObject("_textUsername.TabIndex")));
            this._textUsername.Text = resources.GetString("_textUsername.Text");
            this._textUsername.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textUsername.TextAlign")));
            this._textUsername.Visible = ((bool)(resources.GetObject("_textUsername.Visible")));
            this._textUsername.WordWrap = ((bool)(resources.GetObject("_textUsername.WordWrap")));
            // 
            // _textPassword
            // 
            this._textPassword.AccessibleDescription = resources.GetString("_textPassword.AccessibleDescription");
            this._textPassword.AccessibleName = resources.GetString("_textPassword.AccessibleName");
            this._textPassword.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_textPassword.Anchor")));
            this._textPassword.AutoSize = ((bool)(resources.GetObject("_textPassword.AutoSize")));
            this._textPassword.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_textPassword.BackgroundImage")));
            this._textPassword.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_textPassword.Dock")));
            this._textPassword.Enabled = ((bool)(resources.GetObject("_textPassword.Enabled")));
            this._textPassword.Font = ((System.Drawing.Font)(resources.GetObject("_textPassword.Font")));
            this._textPassword.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_textPassword.ImeMode")));
            this._textPassword.Location = ((System.Drawing.Point)(resources.GetObject("_textPassword.Location")));
            this._textPassword.MaxLength = ((int)(resources.GetObject("_textPassword.MaxLength")));
            this._textPassword.Multiline = ((bool)(resources.GetObject("_textPassword.Multiline")));
            this._textPassword.Name = "_textPassword";
            this._textPassword.PasswordChar = ((char)(resources.GetObject("_textPassword.PasswordChar")));
            this._textPassword.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_textPassword.RightToLeft")));
            this._textPassword.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("_textPassword.ScrollBars")));
            this._textPassword.Size = ((System.Drawing.Size)(resources.GetObject("_textPassword.Size")));
            this._textPassword.TabIndex = ((int)(resources.GetObject("_textPassword.TabIndex")));
            this._textPassword.Text = resources.GetString("_textPassword.Text");
            this._textPassword.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("_textPassword.TextAlign")));
            this._textPassword.Visible = ((bool)(resources.GetObject("_textPassword.Visible")));
            this._textPassword.WordWrap = ((bool)(resources.GetObject("_textPassword.WordWrap")));
            // 
            // _labelServer
            // 
            this._labelServer.AccessibleDescription = resources.GetString("_labelServer.AccessibleDescription");
            this._labelServer.AccessibleName = resources.GetString("_labelServer.AccessibleName");
            this._labelServer.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelServer.Anchor")));
            this._labelServer.AutoSize = ((bool)(resources.GetObject("_labelServer.AutoSize")));
            this._labelServer.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelServer.Dock")));
            this._labelServer.Enabled = ((bool)(resources.GetObject("_labelServer.Enabled")));
            this._labelServer.Font = ((System.Drawing.Font)(resources.GetObject("_labelServer.Font")));
            this._labelServer.Image = ((System.Drawing.Image)(resources.GetObject("_labelServer.Image")));
            this._labelServer.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelServer.ImageAlign")));
            this._labelServer.ImageIndex = ((int)(resources.GetObject("_labelServer.ImageIndex")));
            this._labelServer.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelServer.ImeMode")));
            this._labelServer.Location = ((System.Drawing.Point)(resources.GetObject("_labelServer.Location")));
            this._labelServer.Name = "_labelServer";
            this._labelServer.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelServer.RightToLeft")));
            this._labelServer.Size = ((System.Drawing.Size)(resources.GetObject("_labelServer.Size")));
            this._labelServer.TabIndex = ((int)(resources.GetObject("_labelServer.TabIndex")));
            this._labelServer.Text = resources.GetString("_labelServer.Text");
            this._labelServer.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelServer.TextAlign")));
            this._labelServer.Visible = ((bool)(resources.GetObject("_labelServer.Visible")));
            // 
            // _labelUsername
            // 
            this._labelUsername.AccessibleDescription = resources.GetString("_labelUsername.AccessibleDescription");
            this._labelUsername.AccessibleName = resources.GetString("_labelUsername.AccessibleName");
            this._labelUsername.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelUsername.Anchor")));
            this._labelUsername.AutoSize = ((bool)(resources.GetObject("_labelUsername.AutoSize")));
            this._labelUsername.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelUsername.Dock")));
            this._labelUsername.Enabled = ((bool)(resources.GetObject("_labelUsername.Enabled")));
            this._labelUsername.Font = ((System.Drawing.Font)(resources.GetObject("_labelUsername.Font")));
            this._labelUsername.Image = ((System.Drawing.Image)(resources.GetObject("_labelUsername.Image")));
            this._labelUsername.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelUsername.ImageAlign")));
            this._labelUsername.ImageIndex = ((int)(resources.GetObject("_labelUsername.ImageIndex")));
            this._labelUsername.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelUsername.ImeMode")));
            this._labelUsername.Location = ((System.Drawing.Point)(resources.GetObject("_labelUsername.Location")));
            this._labelUsername.Name = "_labelUsername";
            this._labelUsername.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelUsername.RightToLeft")));
            this._labelUsername.Size = ((System.Drawing.Size)(resources.GetObject("_labelUsername.Size")));
            this._labelUsername.TabIndex = ((int)(resources.GetObject("_labelUsername.TabIndex")));
            this._labelUsername.Text = resources.GetString("_labelUsername.Text");
            this._labelUsername.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelUsername.TextAlign")));
            this._labelUsername.Visible = ((bool)(resources.GetObject("_labelUsername.Visible")));
            // 
            // _labelPassword
            // 
            this._labelPassword.AccessibleDescription = resources.GetString("_labelPassword.AccessibleDescription");
            this._labelPassword.AccessibleName = resources.GetString("_labelPassword.AccessibleName");
            this._labelPassword.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_labelPassword.Anchor")));
            this._labelPassword.AutoSize = ((bool)(resources.GetObject("_labelPassword.AutoSize")));
            this._labelPassword.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_labelPassword.Dock")));
            this._labelPassword.Enabled = ((bool)(resources.GetObject("_labelPassword.Enabled")));
            this._labelPassword.Font = ((System.Drawing.Font)(resources.GetObject("_labelPassword.Font")));
            this._labelPassword.Image = ((System.Drawing.Image)(resources.GetObject("_labelPassword.Image")));
            this._labelPassword.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPassword.ImageAlign")));
            this._labelPassword.ImageIndex = ((int)(resources.GetObject("_labelPassword.ImageIndex")));
            this._labelPassword.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_labelPassword.ImeMode")));
            this._labelPassword.Location = ((System.Drawing.Point)(resources.GetObject("_labelPassword.Location")));
            this._labelPassword.Name = "_labelPassword";
            this._labelPassword.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_labelPassword.RightToLeft")));
            this._labelPassword.Size = ((System.Drawing.Size)(resources.GetObject("_labelPassword.Size")));
            this._labelPassword.TabIndex = ((int)(resources.GetObject("_labelPassword.TabIndex")));
            this._labelPassword.Text = resources.GetString("_labelPassword.Text");
            this._labelPassword.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_labelPassword.TextAlign")));
            this._labelPassword.Visible = ((bool)(resources.GetObject("_labelPassword.Visible")));
            // 
            // _buttonOK
            // 
            this._buttonOK.AccessibleDescription = resources.GetString("_buttonOK.AccessibleDescription");
            this._buttonOK.AccessibleName = resources.GetString("_buttonOK.AccessibleName");
            this._buttonOK.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonOK.Anchor")));
            this._buttonOK.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonOK.BackgroundImage")));
            this._buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this._buttonOK.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonOK.Dock")));
            this._buttonOK.Enabled = ((bool)(resources.GetObject("_buttonOK.Enabled")));
            this._buttonOK.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonOK.FlatStyle")));
            this._buttonOK.Font = ((System.Drawing.Font)(resources.GetObject("_buttonOK.Font")));
            this._buttonOK.Image = ((System.Drawing.Image)(resources.GetObject("_buttonOK.Image")));
            this._buttonOK.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonOK.ImageAlign")));
            this._buttonOK.ImageIndex = ((int)(resources.GetObject("_buttonOK.ImageIndex")));
            this._buttonOK.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonOK.ImeMode")));
            this._buttonOK.Location = ((System.Drawing.Point)(resources.GetObject("_buttonOK.Location")));
            this._buttonOK.Name = "_buttonOK";
            this._buttonOK.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonOK.RightToLeft")));
            this._buttonOK.Size = ((System.Drawing.Size)(resources.GetObject("_buttonOK.Size")));
            this._buttonOK.TabIndex = ((int)(resources.GetObject("_buttonOK.TabIndex")));
            this._buttonOK.Text = resources.GetString("_buttonOK.Text");
            this._buttonOK.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonOK.TextAlign")));
            this._buttonOK.Visible = ((bool)(resources.GetObject("_buttonOK.Visible")));
            // 
            // _buttonESC
            // 
            this._buttonESC.AccessibleDescription = resources.GetString("_buttonESC.AccessibleDescription");
            this._buttonESC.AccessibleName = resources.GetString("_buttonESC.AccessibleName");
            this._buttonESC.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_buttonESC.Anchor")));
            this._buttonESC.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_buttonESC.BackgroundImage")));
            this._buttonESC.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this._buttonESC.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_buttonESC.Dock")));
            this._buttonESC.Enabled = ((bool)(resources.GetObject("_buttonESC.Enabled")));
            this._buttonESC.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("_buttonESC.FlatStyle")));
            this._buttonESC.Font = ((System.Drawing.Font)(resources.GetObject("_buttonESC.Font")));
            this._buttonESC.Image = ((System.Drawing.Image)(resources.GetObject("_buttonESC.Image")));
            this._buttonESC.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonESC.ImageAlign")));
            this._buttonESC.ImageIndex = ((int)(resources.GetObject("_buttonESC.ImageIndex")));
            this._buttonESC.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_buttonESC.ImeMode")));
            this._buttonESC.Location = ((System.Drawing.Point)(resources.GetObject("_buttonESC.Location")));
            this._buttonESC.Name = "_buttonESC";
            this._buttonESC.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_buttonESC.RightToLeft")));
            this._buttonESC.Size = ((System.Drawing.Size)(resources.GetObject("_buttonESC.Size")));
            this._buttonESC.TabIndex = ((int)(resources.GetObject("_buttonESC.TabIndex")));
            this._buttonESC.Text = resources.GetString("_buttonESC.Text");
            this._buttonESC.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("_buttonESC.TextAlign")));
            this._buttonESC.Visible = ((bool)(resources.GetObject("_buttonESC.Visible")));
            // 
            // Account
            // 
            this.AcceptButton = this._buttonOK;
            this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
            this.AccessibleName = resources.GetString("$this.AccessibleName");
            this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
            this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
            this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
            this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
            this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
            this.CancelButton = this._buttonESC;
            this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
            this.Controls.Add(this._buttonESC);
            this.Controls.Add(this._buttonOK);
            this.Controls.Add(this._labelPassword);
            this.Controls.Add(this._labelUsername);
            this.Controls.Add(this._labelServer);
            this.Controls.Add(this._textPassword);
            this.Controls.Add(this._textUsername);
            this.Controls.Add(this._textServer);
            this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
            this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
            this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
            this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
            this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
            this.Name = "Account";
            this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
            this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
            this.Text = resources.GetString("$this.Text");
            this.ResumeLayout(false);

        }
        #endregion

        #region プロパティ

        /// <summary>
        /// ユーザー名プロパティ
        /// </summary>
        public string Username {
            get {
                // Returns the box's live text, so the value follows any edit made while the dialog
                // is shown.
                return _textUsername.Text;
            }
            set {
                _textUsername.Text = value;
            }
        }

        /// <summary>
        /// サーバー名プロパティ
        /// </summary>
        public string Server {
            get {
                return _textServer.Text;
            }
            set {
                _textServer.Text = value;
            }
        }

        /// <summary>
        /// パスワードプロパティ
        /// </summary>
        public string Password {
            get {
                // Returns the typed characters unmasked, because PasswordChar changes only how the
                // box displays them.
                return _textPassword.Text;
            }
            set {
                _textPassword.Text = value;
            }
        }

        #endregion
    }
}
