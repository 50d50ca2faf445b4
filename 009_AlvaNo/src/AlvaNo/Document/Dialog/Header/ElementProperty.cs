/*
 * A fixed-size dialog with a categorized PropertyGrid above two buttons. The grid is anchored to
 * all four edges, so it stretches when the form is resized.
 */
using System.Drawing;
using System.Windows.Forms;

namespace AlvaNo.Document.Dialog.Header
{
	public class ElementProperty : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Button button1;
		private System.Windows.Forms.Button button2;
		private System.Windows.Forms.PropertyGrid _propertyGrid;
		/// <summary>
		/// Nothing creates a container here, so it stays null and Dispose skips it.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public ElementProperty()
		{
			//
			// Erforderlich für die Windows Form-Designerunterstützung
			//
			InitializeComponent();

		}

		/// <summary>
		/// Die verwendeten Ressourcen bereinigen.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		#region Vom Windows Form-Designer generierter Code
		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung.
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
            this._propertyGrid = new System.Windows.Forms.PropertyGrid();
            this.button1 = new System.Windows.Forms.Button();
            this.button2 = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // _propertyGrid
            // 
            this._propertyGrid.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this._propertyGrid.CommandsVisibleIfAvailable = true;
            this._propertyGrid.LargeButtons = false;
            this._propertyGrid.LineColor = System.Drawing.SystemColors.ScrollBar;
            this._propertyGrid.Location = new System.Drawing.Point(8, 8);
            this._propertyGrid.Name = "_propertyGrid";
            this._propertyGrid.PropertySort = System.Windows.Forms.PropertySort.Categorized;
            this._propertyGrid.Size = new System.Drawing.Size(304, 320);
            this._propertyGrid.TabIndex = 40;
            this._propertyGrid.Text = "_propertyGrid";
            this._propertyGrid.ViewBackColor = System.Drawing.SystemColors.Window;
            this._propertyGrid.ViewForeColor = System.Drawing.SystemColors.WindowText;
            // 
            // button1
            // 
            this.button1.Location = new System.Drawing.Point(64, 352);
            this.button1.Name = "button1";
            this.button1.TabIndex = 41;
            this.button1.Text = "button1";
            // 
            // button2
            // 
            this.button2.Location = new System.Drawing.Point(184, 352);
            this.button2.Name = "button2";
            this.button2.TabIndex = 42;
            this.button2.Text = "button2";
            // 
            // ElementProperty
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(320, 390);
            this.Controls.Add(this.button2);
            this.Controls.Add(this.button1);
            this.Controls.Add(this._propertyGrid);
            this.Name = "ElementProperty";
            this.Text = "ElementProperty";
            this.ResumeLayout(false);

		}
		#endregion
	}
}
