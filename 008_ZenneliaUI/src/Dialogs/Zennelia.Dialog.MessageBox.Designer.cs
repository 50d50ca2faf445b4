namespace Zennelia.UI.Dialogs
{
    partial class MessageBox
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MessageBox));
            Zennelia.UI.Components.StyleEngine styleEngine1 = new Zennelia.UI.Components.StyleEngine();
            this._pictureBox = new System.Windows.Forms.PictureBox();
            this._statusBar = new C1.Win.C1Ribbon.C1StatusBar();
            this._rbnBtn1 = new C1.Win.C1Ribbon.RibbonButton();
            this._rbnSeparator1 = new C1.Win.C1Ribbon.RibbonSeparator();
            this._rbnBtn2 = new C1.Win.C1Ribbon.RibbonButton();
            this._rbnSeparator2 = new C1.Win.C1Ribbon.RibbonSeparator();
            this._rbnBtn3 = new C1.Win.C1Ribbon.RibbonButton();
            this._styleManager = new Zennelia.UI.Components.StyleManager(this.components);
            this._labelMessage = new System.Windows.Forms.Label();
            this._imageList = new System.Windows.Forms.ImageList(this.components);
            this._checkAll = new System.Windows.Forms.CheckBox();
            ((System.ComponentModel.ISupportInitialize)(this._pictureBox)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this._statusBar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this._styleManager)).BeginInit();
            this.SuspendLayout();
            // 
            // _pictureBox
            // 
            resources.ApplyResources(this._pictureBox, "_pictureBox");
            this._pictureBox.Name = "_pictureBox";
            this._pictureBox.TabStop = false;
            // 
            // _statusBar
            // 
            this._statusBar.Name = "_statusBar";
            this._statusBar.RightPaneItems.Add(this._rbnBtn1);
            this._statusBar.RightPaneItems.Add(this._rbnSeparator1);
            this._statusBar.RightPaneItems.Add(this._rbnBtn2);
            this._statusBar.RightPaneItems.Add(this._rbnSeparator2);
            this._statusBar.RightPaneItems.Add(this._rbnBtn3);
            // 
            // _rbnBtn1
            // 
            this._rbnBtn1.Name = "_rbnBtn1";
            resources.ApplyResources(this._rbnBtn1, "_rbnBtn1");
            this._rbnBtn1.Click += new System.EventHandler(this._rbnBtn1_Click);
            // 
            // _rbnSeparator1
            // 
            this._rbnSeparator1.Name = "_rbnSeparator1";
            // 
            // _rbnBtn2
            // 
            this._rbnBtn2.Name = "_rbnBtn2";
            resources.ApplyResources(this._rbnBtn2, "_rbnBtn2");
            this._rbnBtn2.Click += new System.EventHandler(this._rbnBtn2_Click);
            // 
            // _rbnSeparator2
            // 
            this._rbnSeparator2.Name = "_rbnSeparator2";
            // 
            // _rbnBtn3
            // 
            this._rbnBtn3.Name = "_rbnBtn3";
            resources.ApplyResources(this._rbnBtn3, "_rbnBtn3");
            this._rbnBtn3.Click += new System.EventHandler(this._rbnBtn3_Click);
            // 
            // _styleManager
            // 
            styleEngine1.Style = Zennelia.Components.ZenneliaStyle.Default;
            this._styleManager.Engine = styleEngine1;
            this._styleManager.Parent = this;
            this._styleManager.Style = Zennelia.Components.ZenneliaStyle.Default;
            // 
            // _labelMessage
            // 
            this._labelMessage.BackColor = System.Drawing.Color.AliceBlue;
            this._labelMessage.ForeColor = System.Drawing.Color.DarkBlue;
            resources.ApplyResources(this._labelMessage, "_labelMessage");
            this._labelMessage.Name = "_labelMessage";
            this._styleManager.SetStyleLight(this._labelMessage, false);
            // 
            // _imageList
            // 
            this._imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("_imageList.ImageStream")));
            this._imageList.TransparentColor = System.Drawing.Color.Transparent;
            this._imageList.Images.SetKeyName(0, "Question");
            this._imageList.Images.SetKeyName(1, "Info");
            this._imageList.Images.SetKeyName(2, "Error");
            this._imageList.Images.SetKeyName(3, "Warning");
            // 
            // _checkAll
            // 
            resources.ApplyResources(this._checkAll, "_checkAll");
            this._checkAll.Name = "_checkAll";
            this._checkAll.UseVisualStyleBackColor = true;
            this._checkAll.CheckedChanged += new System.EventHandler(this._checkAll_CheckedChanged);
            // 
            // MessageBox
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackgroundColor = System.Drawing.Color.AliceBlue;
            this.Controls.Add(this._checkAll);
            this.Controls.Add(this._labelMessage);
            this.Controls.Add(this._pictureBox);
            this.Controls.Add(this._statusBar);
            this.ForeColor = System.Drawing.Color.DarkBlue;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "MessageBox";
            this.ShowInTaskbar = false;
            ((System.ComponentModel.ISupportInitialize)(this._pictureBox)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this._statusBar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this._styleManager)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private C1.Win.C1Ribbon.C1StatusBar _statusBar;
        private Zennelia.UI.Components.StyleManager _styleManager;
        private System.Windows.Forms.ImageList _imageList;
        private System.Windows.Forms.PictureBox _pictureBox;
        private C1.Win.C1Ribbon.RibbonButton _rbnBtn1;
        private C1.Win.C1Ribbon.RibbonSeparator _rbnSeparator1;
        private C1.Win.C1Ribbon.RibbonButton _rbnBtn2;
        private C1.Win.C1Ribbon.RibbonSeparator _rbnSeparator2;
        private C1.Win.C1Ribbon.RibbonButton _rbnBtn3;
        private System.Windows.Forms.Label _labelMessage;
        internal System.Windows.Forms.CheckBox _checkAll;
    }
}
