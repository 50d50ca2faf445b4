/*
 * Read-only text window that shows the Text of an assigned CMWMaterial once it appears on screen
 * and closes on Escape.
 */
namespace Zennelia.MWLib.Material
{
    using System;
    using System.ComponentModel;
    using System.Windows.Forms;
    using Zennelia.MWLib;

    public class frmText : Form
    {
        private CMWMaterial m_Material;
        private IContainer components;
        private StatusStrip sb;
        private RichTextBox rt;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.sb = new System.Windows.Forms.StatusStrip();
            this.rt = new System.Windows.Forms.RichTextBox();
            this.SuspendLayout();
            // 
            // sb
            // 
            this.sb.Location = new System.Drawing.Point(0, 302);
            this.sb.Name = "sb";
            this.sb.Size = new System.Drawing.Size(649, 22);
            this.sb.TabIndex = 10;
            this.sb.Text = "statusStrip1";
            // 
            // rt
            // 
            this.rt.BackColor = System.Drawing.SystemColors.Window;
            this.rt.Dock = System.Windows.Forms.DockStyle.Fill;
            this.rt.Location = new System.Drawing.Point(0, 0);
            this.rt.Name = "rt";
            this.rt.ReadOnly = true;
            this.rt.ShowSelectionMargin = true;
            this.rt.Size = new System.Drawing.Size(649, 302);
            this.rt.TabIndex = 0;
            this.rt.Text = "";
            // 
            // frmText
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(649, 324);
            this.Controls.Add(this.rt);
            this.Controls.Add(this.sb);
            this.KeyPreview = true;
            this.Name = "frmText";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Hinweise zu den Zulassungen ...";
            this.Shown += new System.EventHandler(this.frmText_Shown);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.frmText_KeyDown);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        public frmText()
        {
            this.InitializeComponent();
        }

        /// <summary>
        /// With KeyPreview on, Escape closes the window wherever the focus is.
        /// </summary>
        private void frmText_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Escape:                    
                    this.Close();
                    e.Handled = true;
                    return;
            }
            e.Handled = false;
        }

        /// <summary>
        /// Material must be set before the form is shown, since the text is read from it here
        /// rather than in the constructor.
        /// </summary>
        private void frmText_Shown(object sender, EventArgs e)
        {
         this.rt.Text = m_Material.Text; 
        }

        public CMWMaterial Material
        {
            set { m_Material = value; }
            get { return m_Material; }
        }
    }
}
