/*
 * A dialog that shows sections as rows in a check grid and returns the ones the user ticked.
 * SetSections fills the grid and GetSelectedSections reads it back, so SetSections must be called
 * before the dialog is shown. Each row carries its section object, and only column 0 holds the
 * check state. The "Alle" box and the AfterEdit handler both copy one check state across several
 * rows.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;

namespace AlvaNo.Document.Dialog
{
	public class SectionsSelect : Form
	{
		private System.ComponentModel.IContainer components = null;
		private System.Windows.Forms.CheckBox _chkBoxAll;
		private System.Windows.Forms.Button _btnOK;
		private System.Windows.Forms.Button _btnESC;
		private C1.Win.C1FlexGrid.C1FlexGrid _gridSelected;

		public SectionsSelect()
		{
			InitializeComponent();
			// "Alle" checks or clears every section
			_chkBoxAll.CheckedChanged += delegate
			{
				for (int row = 1; row < _gridSelected.Rows.Count; row++)
					_gridSelected.SetCellCheck(row, 0, _chkBoxAll.Checked ? CheckEnum.Checked : CheckEnum.Unchecked);
			};
		}

		public void SetSections(ArrayList sections)
		{
			// Row 0 is the fixed header, so setting Count to 1 drops any earlier sections before
			// the refill.
			_gridSelected.Rows.Count = 1;
			foreach (AlvaNo.Document.Sections.Section section in sections)
			{
				Row row = _gridSelected.Rows.Add();
				row[0] = false;
				row[1] = section.Name;
				// The section object is kept on the row so GetSelectedSections can return it
				// directly, without matching by name.
				row.UserData = section;
			}
		}

		public ArrayList GetSelectedSections()
		{
			int rows = _gridSelected.Rows.Count;
			// The capacity leaves out the header row: with 5 sections, Rows.Count is 6 and the
			// capacity is 5.
			ArrayList ret = new ArrayList(rows - 1);
			for (int row = 1; row < rows; ++row )
			{
				if (_gridSelected.GetCellCheck(row, 0) == CheckEnum.Checked)
				{
					ret.Add(_gridSelected.Rows[row].UserData);
				}
			}
			return ret;
		}

		private void _gridSelected_BeforeEdit(object sender, RowColEventArgs e)
		{
		}

		/// <summary>
		/// The edited cell's new state is copied to every row in the ListBox-style selection, so
		/// ticking one of three selected rows ticks all three.
		/// </summary>
		private void _gridSelected_AfterEdit(object sender, RowColEventArgs e)
		{
			// apply the check state to all selected rows
			if (e.Col == 0 && _gridSelected.Rows.Selected.Count > 0)
			{
				CheckEnum check = _gridSelected.GetCellCheck(e.Row, 0);
				foreach (Row row in _gridSelected.Rows.Selected)
				{
					_gridSelected.SetCellCheck(row.Index, 0, check);
				}
			}
		}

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
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SectionsSelect));
			this._chkBoxAll = new System.Windows.Forms.CheckBox();
			this._btnOK = new System.Windows.Forms.Button();
			this._btnESC = new System.Windows.Forms.Button();
			this._gridSelected = new C1.Win.C1FlexGrid.C1FlexGrid();
			((System.ComponentModel.ISupportInitialize)(this._gridSelected)).BeginInit();
			this.SuspendLayout();
			// 
			// _chkBoxAll
			// 
			this._chkBoxAll.AutoSize = true;
			this._chkBoxAll.Location = new System.Drawing.Point(23, 12);
			this._chkBoxAll.Name = "_chkBoxAll";
			this._chkBoxAll.Size = new System.Drawing.Size(43, 17);
			this._chkBoxAll.TabIndex = 1;
			this._chkBoxAll.Text = "Alle";
			this._chkBoxAll.UseVisualStyleBackColor = true;
			// 
			// _btnOK
			// 
			this._btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this._btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this._btnOK.Location = new System.Drawing.Point(207, 453);
			this._btnOK.Name = "_btnOK";
			this._btnOK.Size = new System.Drawing.Size(75, 23);
			this._btnOK.TabIndex = 2;
			this._btnOK.Text = "OK";
			this._btnOK.UseVisualStyleBackColor = true;
			// 
			// _btnESC
			// 
			this._btnESC.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this._btnESC.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this._btnESC.Location = new System.Drawing.Point(288, 453);
			this._btnESC.Name = "_btnESC";
			this._btnESC.Size = new System.Drawing.Size(75, 23);
			this._btnESC.TabIndex = 3;
			this._btnESC.Text = "Abbrechen";
			this._btnESC.UseVisualStyleBackColor = true;
			// 
			// _gridSelected
			// 
			this._gridSelected.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None;
			this._gridSelected.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
						| System.Windows.Forms.AnchorStyles.Left)
						| System.Windows.Forms.AnchorStyles.Right)));
			this._gridSelected.ColumnInfo = resources.GetString("_gridSelected.ColumnInfo");
			this._gridSelected.EditOptions = ((C1.Win.C1FlexGrid.EditFlags)(((C1.Win.C1FlexGrid.EditFlags.AutoSearch | C1.Win.C1FlexGrid.EditFlags.CycleOnDoubleClick) 
						| C1.Win.C1FlexGrid.EditFlags.MultiCheck)));
			this._gridSelected.ExtendLastCol = true;
			this._gridSelected.Location = new System.Drawing.Point(12, 41);
			this._gridSelected.Name = "_gridSelected";
			this._gridSelected.Rows.Count = 1;
			this._gridSelected.Rows.DefaultSize = 17;
			this._gridSelected.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox;
			this._gridSelected.Size = new System.Drawing.Size(353, 403);
			this._gridSelected.TabIndex = 5;
			this._gridSelected.AfterEdit += new C1.Win.C1FlexGrid.RowColEventHandler(this._gridSelected_AfterEdit);
			this._gridSelected.BeforeEdit += new C1.Win.C1FlexGrid.RowColEventHandler(this._gridSelected_BeforeEdit);
			// 
			// SectionsSelect
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(375, 488);
			this.Controls.Add(this._gridSelected);
			this.Controls.Add(this._btnESC);
			this.Controls.Add(this._btnOK);
			this.Controls.Add(this._chkBoxAll);
			this.Name = "SectionsSelect";
			this.Text = "Abschnitte wählen";
			((System.ComponentModel.ISupportInitialize)(this._gridSelected)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

		}

		#endregion
	}
}
