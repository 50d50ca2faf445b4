/*
 * Lists a project's positions in a grid with one row per active position that passes the archive
 * filter, and stores each position object in its row's UserData. Selection, drag, edit, refresh
 * and delete handlers all use that UserData to map rows back to positions. Setting DBProject or
 * Filter, or calling InitalizeTable or RefreshTable, rebuilds the rows through FillGrid. FillGrid
 * writes each row with WritePosition, reapplies the last sort column kept in the grid's Tag, and
 * restores a selected row. _modify is shared state: InitalizeTable and a double-click set its
 * position, and FillGrid uses it to choose the row to select.
 */
using System;
using System.Text;
using System.Drawing;
using Margins = System.Drawing.Printing.Margins;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using Zennelia.DB;
using EventArgs = System.EventArgs;
using Zennelia.Common;
using Zennelia.Printing;
using AlvaNo.Common.Processor;
using AlvaNo.Controls;
using C1.Win.C1FlexGrid;
using C1.Win.C1FlexGrid.Util;
using C1.Win.C1Command;
using AlvaNo.Common;
using Zennelia.DB;

namespace AlvaNo.Projects.Controls
{
	public class PanelPositions : System.Windows.Forms.UserControl
	{
		public delegate void PositionEvent(object sender, PositionEventArgs e);
		/// <summary>
		/// Raised by InitalizeTable when a project is set, and on a row change when at most one row
		/// is selected and the current row is not the header.
		/// </summary>
		public event PositionEvent PositionChanged = null;

		public delegate void SelectEvent(object sender, EventArgs e);
		/// <summary>
		/// Raised when the selection grows to more than one row, and once more when it falls back
		/// from several rows to one.
		/// </summary>
		public event SelectEvent SelectionChanged = null;

		public enum EnumFilter {
			InArchiv,
			InDocument,
			ShowAll
		};

		


		/// <summary>
		/// Column indices used with the grid indexer and SetCellImage; they address the columns
		/// laid out by the ColumnInfo resource, and row 0 is the fixed header row.
		/// </summary>
		private const int LOCKINDEX = 0;
		private const int DOKUINDEX = 1;
		private const int NAMEINDEX = 2;
		private const int DESCINDEX = 3;
		private const int PROGRAMINDEX = 4;
		private const int CREATEINDEX = 5;
		private const int CHANGEINDEX = 6;
		private const int VISIBLEINDEX = 7;

		private AlvaNo.Controls.FlexGridEx _gridPositions;
		private System.Windows.Forms.ImageList _imageList;
		private System.Windows.Forms.Panel _panel;
		private System.Windows.Forms.ContextMenu contextMenu1;
		private System.ComponentModel.IContainer components;

		/// <summary>
		/// Remembers whether the last selection change left several rows selected, so
		/// SelectionChanged also fires on the way back to a single row.
		/// </summary>
		private bool _multiselect;
		private Zennelia.DB.Project _dbProject;
		/// <summary>
		/// Reused for editing; its DBPosition also tells FillGrid which position's row to select
		/// after a refill.
		/// </summary>
		private AlvaNo.Common.Processor.Position _modify;
		private EnumFilter _filter;
		private string _title;

		public PanelPositions()
		{
			// Dieser Aufruf ist für den Windows Form-Designer erforderlich.
			InitializeComponent();

			// Column 2 is NAMEINDEX, so the grid starts sorted ascending by name; the Tag keeps
			// the sort column so FillGrid can sort again after refilling.
			int sortCol = 2;
			_multiselect = false;
			_gridPositions.ShowSortAt(SortFlags.Ascending, sortCol);
			_gridPositions.Tag = sortCol;
			_dbProject = null;
			_modify = new AlvaNo.Common.Processor.Position();
			_filter = EnumFilter.ShowAll;
			// The plain header text is captured before UpdateTitle appends the count, so counts
			// never pile up in the header.
			_title = _gridPositions[0, NAMEINDEX] as string;
		}
		
		/// <summary>
		/// Die verwendeten Ressourcen bereinigen.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			base.Dispose( disposing );
		}

		#region Vom Komponenten-Designer generierter Code
		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung.
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(PanelPositions));
			this._gridPositions = new AlvaNo.Controls.FlexGridEx();
			this._imageList = new System.Windows.Forms.ImageList(this.components);
			this._panel = new System.Windows.Forms.Panel();
			this.contextMenu1 = new System.Windows.Forms.ContextMenu();
			((System.ComponentModel.ISupportInitialize)(this._gridPositions)).BeginInit();
			this._panel.SuspendLayout();
			this.SuspendLayout();
			// 
			// _gridPositions
			// 
			this._gridPositions.AccessibleDescription = resources.GetString("_gridPositions.AccessibleDescription");
			this._gridPositions.AccessibleName = resources.GetString("_gridPositions.AccessibleName");
			this._gridPositions.AdjustRow = 3;
			this._gridPositions.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Rows;
			this._gridPositions.AllowEditing = false;
			this._gridPositions.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_gridPositions.Anchor")));
			this._gridPositions.AutoAdjust = true;
			this._gridPositions.AutoResize = false;
			this._gridPositions.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_gridPositions.BackgroundImage")));
			this._gridPositions.ColumnInfo = resources.GetString("_gridPositions.ColumnInfo");
			this._gridPositions.ContextMenuHead = null;
			this._gridPositions.ContextMenuRows = null;
			this._gridPositions.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_gridPositions.Dock")));
			this._gridPositions.EditOptions = C1.Win.C1FlexGrid.EditFlags.AutoSearch | C1.Win.C1FlexGrid.EditFlags.CycleOnDoubleClick | C1.Win.C1FlexGrid.EditFlags.MultiCheck;
			this._gridPositions.Enabled = ((bool)(resources.GetObject("_gridPositions.Enabled")));
			this._gridPositions.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Inset;
			this._gridPositions.Font = ((System.Drawing.Font)(resources.GetObject("_gridPositions.Font")));
			this._gridPositions.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_gridPositions.ImeMode")));
			this._gridPositions.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveDown;
			this._gridPositions.Location = ((System.Drawing.Point)(resources.GetObject("_gridPositions.Location")));
			this._gridPositions.Name = "_gridPositions";
			this._gridPositions.Rows.Count = 1;
			this._gridPositions.Rows.DefaultSize = 17;
			this._gridPositions.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_gridPositions.RightToLeft")));
			this._gridPositions.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox;
			this._gridPositions.Size = ((System.Drawing.Size)(resources.GetObject("_gridPositions.Size")));
			this._gridPositions.StyleInfo = "Normal{Font:Microsoft Sans Serif, 8.25pt;}\tAlternate{}\tFixed{BackColor:Control;" +
				"ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}\tHighlight{BackColor:Hig" +
				"hlight;ForeColor:HighlightText;}\tFocus{BackColor:Highlight;ForeColor:Highlight" +
				"Text;}\tEditor{}\tSearch{BackColor:Highlight;ForeColor:HighlightText;}\tFrozen{B" +
				"ackColor:Beige;}\tNewRow{}\tEmptyArea{BackColor:Control;Border:Flat,1,ControlDark" +
				"Dark,Both;}\tSelectedColumnHeader{}\tSelectedRowHeader{}\tGrandTotal{BackColor:Bl" +
				"ack;ForeColor:White;}\tSubtotal0{BackColor:ControlDarkDark;ForeColor:White;}\tSu" +
				"btotal1{BackColor:ControlDarkDark;ForeColor:White;}\tSubtotal2{BackColor:Control" +
				"DarkDark;ForeColor:White;}\tSubtotal3{BackColor:ControlDarkDark;ForeColor:White;" +
				"}\tSubtotal4{BackColor:ControlDarkDark;ForeColor:White;}\tSubtotal5{BackColor:Con" +
				"trolDarkDark;ForeColor:White;}\t";
			this._gridPositions.TabIndex = ((int)(resources.GetObject("_gridPositions.TabIndex")));
			this._gridPositions.Text = resources.GetString("_gridPositions.Text");
			this._gridPositions.Visible = ((bool)(resources.GetObject("_gridPositions.Visible")));
			this._gridPositions.DeleteKey += new AlvaNo.Controls.FlexGridEx.DeleteKeyHandler(this._gridPositions_DeleteKey);
			this._gridPositions.DoubleClick += new System.EventHandler(this._grid_DoubleClick);
			this._gridPositions.AfterEdit += new C1.Win.C1FlexGrid.RowColEventHandler(this._grid_AfterEdit);
			this._gridPositions.BeforeBeginDrag += new AlvaNo.Controls.FlexGridEx.BeginDrag(this._gridPositions_BeforeBeginDrag);
			this._gridPositions.AfterSelChange += new C1.Win.C1FlexGrid.RangeEventHandler(this._gridPositions_AfterSelChange);
			this._gridPositions.AfterRowChange += new AlvaNo.Controls.FlexGridEx.RowChange(this._grid_AfterRowColChange);
			this._gridPositions.AfterSort += new C1.Win.C1FlexGrid.SortColEventHandler(this._gridPositions_AfterSort);
			// 
			// _imageList
			// 
			this._imageList.ImageSize = ((System.Drawing.Size)(resources.GetObject("_imageList.ImageSize")));
			this._imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("_imageList.ImageStream")));
			this._imageList.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// _panel
			// 
			this._panel.AccessibleDescription = resources.GetString("_panel.AccessibleDescription");
			this._panel.AccessibleName = resources.GetString("_panel.AccessibleName");
			this._panel.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_panel.Anchor")));
			this._panel.AutoScroll = ((bool)(resources.GetObject("_panel.AutoScroll")));
			this._panel.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("_panel.AutoScrollMargin")));
			this._panel.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("_panel.AutoScrollMinSize")));
			this._panel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_panel.BackgroundImage")));
			this._panel.Controls.Add(this._gridPositions);
			this._panel.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_panel.Dock")));
			this._panel.Enabled = ((bool)(resources.GetObject("_panel.Enabled")));
			this._panel.Font = ((System.Drawing.Font)(resources.GetObject("_panel.Font")));
			this._panel.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_panel.ImeMode")));
			this._panel.Location = ((System.Drawing.Point)(resources.GetObject("_panel.Location")));
			this._panel.Name = "_panel";
			this._panel.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_panel.RightToLeft")));
			this._panel.Size = ((System.Drawing.Size)(resources.GetObject("_panel.Size")));
			this._panel.TabIndex = ((int)(resources.GetObject("_panel.TabIndex")));
			this._panel.Text = resources.GetString("_panel.Text");
			this._panel.Visible = ((bool)(resources.GetObject("_panel.Visible")));
			// 
			// contextMenu1
			// 
			this.contextMenu1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("contextMenu1.RightToLeft")));
			// 
			// PanelPositions
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.Controls.Add(this._panel);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.Name = "PanelPositions";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.Size = ((System.Drawing.Size)(resources.GetObject("$this.Size")));
			((System.ComponentModel.ISupportInitialize)(this._gridPositions)).EndInit();
			this._panel.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		public Zennelia.DB.Project DBProject
		{
			get {return _dbProject;}
			set	
			{
				_dbProject = value;
				// A path longer than 99 characters only triggers a warning; the project is still
				// assigned and the table is still loaded.
				if (_dbProject != null && _dbProject.DataPath.Length > 99)
				{
					MessageBox.Show(this, "Der Projektpfad hat zu viele Zeichen.\nDie Positionen können nicht mehr bearbeitet werden.\nDer Pfad darf nicht mehr als 99 Zeichen haben.\nDas Projekt muss verschoben werden.", "Warnung",  MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
				// Passing null clears _modify's position, so FillGrid falls back to the grid's
				// previous row index.
				InitalizeTable(null);
			}						
		}

		public C1.Win.C1FlexGrid.C1FlexGrid ActiveGrid
		{
			get	{return _gridPositions;}
		}

		public Zennelia.DB.Position DBPosition
		{
			get	
			{
			
				C1.Win.C1FlexGrid.C1FlexGrid grid = _gridPositions;
				// RowSel 0 is the header row and a negative value means no selection; both yield
				// null.
				if (grid == null || grid.RowSel <= 0)
				{
					return null;
				}
				
				// RowSel is the end row of the selection, which can differ from Row when several
				// rows are selected.
				return (Zennelia.DB.Position)grid.Rows[grid.RowSel].UserData;
			}
		}

		public ArrayList Selected
		{
			get
			{
				ArrayList list = new ArrayList();
				foreach (Row row in _gridPositions.Rows.Selected)
				{
					list.Add(row.UserData);
				}

				return list;
			}
		}

		public Zennelia.DB.Position ActivePosition
		{
			get
			{
				int row = _gridPositions.Row;
				if (row >= 0)
				{
					return (Zennelia.DB.Position)_gridPositions.Rows[row].UserData;
				}
				return null;
			}
			set
			{
				// Matches by reference; if the position is not shown, for example because it is
				// filtered out, the current row stays unchanged.
				foreach (Row row in _gridPositions.Rows)
				{
					if (row.UserData == value)
					{
						_gridPositions.Row = row.Index;
						return;
					}
				}
			}
		}

		/// <summary>
		/// Dies ist der Filter welche Positionen in das Grid geschrieben werden
		/// </summary>
		public EnumFilter Filter
		{
			get	{return _filter;}
			set	
			{
				_filter = value;

				// Without a project the new filter is only stored and takes effect at the next
				// fill.
				if (_dbProject != null)
				{
					SortedList sord = _dbProject.Positions;
					FillGrid(sord);
				}
			}
		}

		/// <summary>
		/// Die Position die zur bearbeitung vorbereitet wurde
		/// </summary>
		public AlvaNo.Common.Processor.Position Modify
		{
			get
			{
				// Each read overwrites _modify's position with the currently selected one,
				// replacing whatever InitalizeTable or a double-click put there.
				_modify.DBPosition = this.DBPosition;
				return _modify;
			}
		}

		/// <summary>
		/// Das Grid
		/// </summary>
		public FlexGridEx Grid
		{
			get { return _gridPositions; }
		}

		/// <summary>
		/// true wenn mehrere Zeilen selektiert sind
		/// </summary>
		public bool MultiSelected
		{
			get { return _multiselect; }
		}

		#region Properties

		/// <summary>
		/// Kontextmenü für Tabellenkopf
		/// </summary>
		[Description("Kontextmenü für Tabellenkopf"), Category("Contoso")]
		public C1ContextMenu ContextMenuHead
		{
			get { return _gridPositions.ContextMenuHead; }
			set { _gridPositions.ContextMenuHead = value; }
		}

		/// <summary>
		/// Kontextmenü für Tabellenkörper
		/// </summary>
		[Description("Kontextmenü für Tabellenkörper"), Category("Contoso")]
		public C1ContextMenu ContextMenuRows
		{
			get {return _gridPositions.ContextMenuRows;}
			set { _gridPositions.ContextMenuRows = value;}
		}

		#endregion

		#region Table

		public void InitalizeTable(Zennelia.DB.Position dbPosition)
		{
			// Set before FillGrid so that the refill selects the row showing dbPosition.
			_modify.DBPosition = dbPosition;

			if (_dbProject != null)
			{
				SortedList sord = _dbProject.Positions;
				FillGrid(sord);
				if (this.PositionChanged != null)
				{
					this.PositionChanged(this, new PositionEventArgs(this.DBPosition));
				}
			}
			else
			{
				// Without a project only header row 0 is left.
				_gridPositions.Rows.RemoveRange(1, _gridPositions.Rows.Count -1);
			}
		}
		public void RefreshTable()
		{
			if (_dbProject != null)
			{
				// The current position is kept by reference and selected again after the rebuild,
				// because sorting can move it to a different row index.
				Zennelia.DB.Position dbPosition = this.ActivePosition;

				SortedList sord = _dbProject.Positions;
				FillGrid(sord);

				this.ActivePosition = dbPosition;
			}
		}

		/// <summary>
		/// Tabelle füllen
		/// </summary>
		/// <param name="positions"></param>
		protected void FillGrid(SortedList positions)
		{
			// Fallback selection: the current row index, used when no shown position matches
			// _modify.
			int row = _gridPositions.Row;

			_gridPositions.BeginInit();
			// Starts at 1 so the header row survives.
			_gridPositions.Rows.RemoveRange(1, _gridPositions.Rows.Count-1);

			ArrayList viewsList = new ArrayList(positions.Count);
			bool inArchiv;
			bool write;

			// Ermittlen welche Positionen im Grid erscheinen sollen
			foreach(Zennelia.DB.Position dbPosition in positions.GetValueList())
			{
				// Inactive positions are never shown. ShowAll keeps every active position,
				// InArchiv keeps only archived ones, and InDocument keeps only non-archived ones.
				if (dbPosition.Activ)
				{
					inArchiv = dbPosition.Archiv;
					write = false;
					if (_filter == EnumFilter.ShowAll)
					{
						write = true;
					}
					else if (_filter == EnumFilter.InArchiv)
					{
						if (inArchiv)
						{
							write = true;
						}
					}
					else if (!inArchiv)
					{
						write = true;
					}

					if (write)
					{
						viewsList.Add(dbPosition);
					}
				}
			}
			
			// Zeilen einschieben
			_gridPositions.Rows.InsertRange(1, viewsList.Count);


			// Rows are written in the SortedList's key order, offset by one for the header, and
			// are sorted again below.
			for (int index=0; index < viewsList.Count; ++index)
			{
				Zennelia.DB.Position dbPosition = viewsList[index] as Zennelia.DB.Position;

				WritePosition(index+1, dbPosition);
				if (dbPosition == _modify.DBPosition)
				{
					row = index +1;
				}
			}

			// Receives the number of shown rows, while UpdateTitle shows the count of all project
			// positions. With 10 active positions, 3 of them archived, and the InDocument filter,
			// CountPositions is 7 but the title shows 10.
			_dbProject.CountPositions = viewsList.Count;

			if (_gridPositions.Tag != null)
			{
				// The Tag is set by AfterSort; sorting again with the column's current flags keeps
				// the user's last sort across refills.
				int col = (int)_gridPositions.Tag;
				SortFlags sort = _gridPositions.Cols[col].Sort;
				_gridPositions.Sort(sort, col);
			}
			_gridPositions.EndInit();

			// Only rows above 1 are set explicitly. An index past the end is clamped: a previous
			// row of 12 with 8 data rows (Count 9) becomes row 8.
			if (row > 1)
			{
				if (row >= _gridPositions.Rows.Count)
				{
					row = _gridPositions.Rows.Count -1;
				}
				_gridPositions.Row = row;
				_gridPositions.RowSel = row;
			}

			UpdateTitle();

			_gridPositions.Invalidate();
		}


		/// <summary>
		/// Position in das Grid schreiben
		/// </summary>
		/// <param name="dbPosition"></param>
		private void WritePosition(int rowIndex, Zennelia.DB.Position dbPosition)
		{
			// The program is looked up by PrgKey; when none is found, the program column gets only
			// the icon and no name.
			FLProgram program = MainFrame.ProgramList[dbPosition.PrgKey];
			Image image = null;

			// Sperrsymbol in die erste Spalte einfügen
			if (dbPosition.Invalid)
			{
				// Image 2 marks an invalid position and takes precedence over image 0, the lock
				// symbol.
				image = _imageList.Images[2];
			}
			else
			{
				image = dbPosition.Lock == true ? _imageList.Images[0] : null;
			}
			_gridPositions.SetCellImage(rowIndex, LOCKINDEX, image);

			// Icon des Programms in die Programmspalte einfügen
			// Die Ikons behalten immer das gleiche Aussehen
			image = MainFrame.ProgramList.ImageSmall(dbPosition.PrgKey);
			_gridPositions.SetCellImage(rowIndex, PROGRAMINDEX, image);

			// Positionsname und Beschreibung schreiben
			_gridPositions[rowIndex, NAMEINDEX] = dbPosition.Name;
			_gridPositions[rowIndex, DESCINDEX] = dbPosition.Description;

			// Programmname schreiben
			if (program != null)
			{
				_gridPositions[rowIndex, PROGRAMINDEX] = program.Name;
			}

			// Erstell- und Änderungsdatum schreiben
			_gridPositions[rowIndex, CREATEINDEX] = dbPosition.CreateTime;
			_gridPositions[rowIndex, CHANGEINDEX] = dbPosition.ChangeTime;

			
			// The documentation icon (image 1) appears only for non-archived positions, the ones
			// the InDocument filter shows.
			image = dbPosition.Archiv == true ? null : _imageList.Images[1];
			_gridPositions.SetCellImage(rowIndex, DOKUINDEX, image);

			// Archived positions always show "Nein", whatever their Visible flag says.
			if (dbPosition.Archiv == true)
			{
				_gridPositions[rowIndex, VISIBLEINDEX] = "Nein";
			}
			else
			{
				_gridPositions[rowIndex, VISIBLEINDEX] = dbPosition.Visible ? "Ja" : "Nein";
			}
			// This link from row to position is what every lookup by UserData in this control
			// relies on.
			_gridPositions.Rows[rowIndex].UserData = dbPosition;
		}

		#endregion

		#region Drukcen
		public void PrintList()
		{
			if (_dbProject != null)
			{
				AlvaNo.Common.Dialog.PrintList lst = new AlvaNo.Common.Dialog.PrintList();
			
				if (lst.ShowDialog() == DialogResult.OK)
				{
					// Used for both the header and the footer of the printout.
					Font f = new Font("Times New Roman", 12, FontStyle.Italic);
					// Der Kopf ist aufgeteilt in <Projektname><Tab><Titel><Tab><Ausdruckdatum>
					string header = string.Format("Projekt: {0}\tPositionsliste\t{1}",
						_dbProject.Name, DateTime.Now.ToShortDateString());

					// The leading tab leaves the first tab-separated section empty, following the
					// same split as the header.
					string footer = "\tSeite {0} von {1}";


					Margins mar = lst.Margins;
					System.Drawing.Printing.PageSettings pageSettings = _gridPositions.PrintParameters.PrintDocument.DefaultPageSettings;

					// The dialog's margins are in millimetres and are converted to hundredths of
					// an inch.
					pageSettings.Margins = (UnitConverter.Convert(mar, MetricUnit.Millimeter, MetricUnit.HundredthsOfAnIch));
					pageSettings.Landscape = lst.Landscape;

					_gridPositions.PrintParameters.PrintDocument.PrinterSettings.PrinterName = lst.PrinterName;

					_gridPositions.PrintParameters.HeaderFont = f;
					_gridPositions.PrintParameters.FooterFont = f;

					// FitToPageWidth scales the columns to fit the page width.
					_gridPositions.PrintGrid("Positionsliste", PrintGridFlags.FitToPageWidth, header, footer);
				}
			}
		}
		#endregion

		/// <summary>
		/// Refresh der Tabelle
		/// </summary>
		/// <param name="dbPosition"></param>
		public void RefreshPosition(Zennelia.DB.Position dbPosition)
		{
			// Rewrites only the row already holding this position; if the position is not shown,
			// nothing changes.
			RefreshPositionInGrid(dbPosition);
		}

		#region Hilfesfunktionen
		private bool DBPositionSelected()
		{
			// Same test as the DBPosition getter: the header row or no selection counts as nothing
			// selected.
			if (_gridPositions == null || _gridPositions.RowSel <= 0)
			{
				return false;
			}
			return true;
		}

		/// <summary>
		/// Zeile mit Posituon finden
		/// </summary>
		/// <param name="dbPosition"></param>
		private void RefreshPositionInGrid(Zennelia.DB.Position dbPosition)
		{
			// The first matching row is rewritten and the scan stops.
			foreach (Row row in _gridPositions.Rows)
			{
				if (row.UserData == dbPosition)
				{
					WritePosition(row.Index, dbPosition);
					break;
				}
			}
		}

		/// <summary>
		/// Zeilenzahl im Titel aktualisieren
		/// </summary>
		private void UpdateTitle()
		{
			// Counts all positions of the project, including inactive and filtered ones.
			int count = _dbProject.Positions.Count;
			_gridPositions[0, NAMEINDEX] = string.Format("{0}  ( {1} )", _title, count);
		}
		#endregion

		#region Ereignisse

		private void _grid_DoubleClick(object sender, EventArgs e)
		{
			C1.Win.C1FlexGrid.C1FlexGrid grid = (C1.Win.C1FlexGrid.C1FlexGrid)sender;
			// The header row is ignored, positions without a program are skipped, and Edit runs
			// only when _modify reports the position as valid; _modify keeps this position for the
			// next refill.
			if (grid.RowSel > 0)
			{
				Zennelia.DB.Position position = grid.Rows[grid.RowSel].UserData as Zennelia.DB.Position;
				if (position != null && position.Program != null)
				{		
					_modify.DBPosition = position;
					if (_modify.Valid)
					{
						_modify.Edit();
					}
				}
			}
		}

		private void _grid_AfterEdit(object sender, RowColEventArgs e)
		{
			C1.Win.C1FlexGrid.C1FlexGrid grid = (C1.Win.C1FlexGrid.C1FlexGrid)sender;
			// Column 2 is the name column. An empty name leaves the position unchanged, and a name
			// already used for the same program key is rejected by writing the old name back into
			// the cell.
			if (e.Col == 2)
			{
				Zennelia.DB.Position dbPosition = (Zennelia.DB.Position)grid.Rows[e.Row].UserData;
				string newName = (string)grid[e.Row, e.Col];

				if (newName.Length > 0)
				{
					// Namen überprüfen
					if (dbPosition.Project.Position(newName, (ushort)dbPosition.PrgKey) != null)
					{
						MessageBox.Show(this, "Der Positionsname " + newName + " existiert bereits", "Fehler");
						grid[e.Row, e.Col] = dbPosition.Name;
					}
					else
					{
						// Umbenennen
						dbPosition.Rename(newName, false);
					}
				}
			}
		}

		private void _grid_AfterRowColChange(object sender, RangeEventArgs e)
		{
			C1.Win.C1FlexGrid.C1FlexGrid grid = sender as C1.Win.C1FlexGrid.C1FlexGrid;

			if (this.PositionChanged != null)
			{
				// With several rows selected nothing is raised here; that case is reported through
				// SelectionChanged.
				if (grid.Rows.Selected.Count <= 1)
				{
					if (grid.Row != 0)
					{
						this.PositionChanged(this, new PositionEventArgs(this.DBPosition));
					}
				}
			}
		}
		
		/// <summary>
		/// Speicher die Spalte nach der zuletzt sortiert wurde
		/// in der Control.Tag ab.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void _gridPositions_AfterSort(object sender, SortColEventArgs e)
		{
			// FillGrid reads this Tag to sort again after rebuilding the rows.
			_gridPositions.Tag = e.Col;
		}

		/// <summary>
		/// Drag Start für selektierte Zeile
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void _gridPositions_BeforeBeginDrag(object sender, AlvaNo.Controls.DragEventArgs e)
		{
			// Collects the positions of all selected rows; an empty list cancels the drag,
			// otherwise they travel under the FormatPositions data format name.
			RowCollection rows = _gridPositions.Rows.Selected;
			ArrayList list = new ArrayList(rows.Count);

			foreach (Row row in rows)
			{
				list.Add(row.UserData);
			}

			if (list.Count > 0)
			{
				e.DataObject = new DataObject(Zennelia.DB.Position.FormatPositions.Name, list);
			}
			else
			{
				e.StartDrag = false;
			}
		}


		private void _gridPositions_AfterSelChange(object sender, RangeEventArgs e)
		{
			// Fires on every change that keeps several rows selected, and once when the selection
			// drops back to a single row.
			if (_gridPositions.Rows.Selected.Count > 1)
			{
				_multiselect = true;
				if (this.SelectionChanged != null)
				{
					this.SelectionChanged(this, EventArgs.Empty);
				}
			}
			else if (_multiselect)
			{
				_multiselect = false;
				if (this.SelectionChanged != null)
				{
					this.SelectionChanged(this, EventArgs.Empty);
				}
			}
		}

		private void _gridPositions_DeleteKey(object sender, EventArgs e)
		{
			C1.Win.C1FlexGrid.C1FlexGrid grid = (C1.Win.C1FlexGrid.C1FlexGrid)sender;
			if (grid.Rows.Selected.Count >= 0)
			{
				Zennelia.DB.Position dbPosition;
				Zennelia.DB.Project dbProject = null;
				string msg = "Soll(en) die gewählte(n) Position(en) gelöscht werden ?";
				string caption = "Positionen löschen";

				// The project is taken from the first selected position, every selected position
				// is deleted from it, and one ProjectChanged notification follows.
				if (MessageBox.Show(msg, caption, MessageBoxButtons.YesNo) == DialogResult.Yes)
				{
					foreach(Row row in grid.Rows.Selected)
					{
						dbPosition = (Zennelia.DB.Position)row.UserData;

						if (dbProject == null)
						{
							dbProject = dbPosition.Project;
						}
						dbProject.Delete(dbPosition);
					}

					Zennelia.DB.Notify.EventProject(dbProject, Zennelia.DB.Action.ProjectChanged);
				}
			}
			// Runs whether or not the deletion was confirmed, reloading the rows and clearing
			// _modify's position.
			this.InitalizeTable(null);
		}
		#endregion
	}
}
