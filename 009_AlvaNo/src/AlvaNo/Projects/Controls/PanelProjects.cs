/*
 * Shows the project list in a tree grid with version, name, change date and position-count
 * columns, and each row carries its Project in UserData. CreateList rebuilds every row from
 * MainFrame.ProjectList, while Append, Remove, Refresh and UpdateList change single rows or fields
 * in place. Row changes update _dbProject and raise ProjectChanged, and mouse moves raise
 * ProjectHover once per newly entered row. Dropping dragged positions on a project row does not
 * move anything yet: it stores the list in _proccessorDrop and opens the drop menu with the target
 * project in its UserData. DoDragDrop must then be called to move or copy into that project.
 */
namespace AlvaNo.Projects.Controls {
    using System;
    using System.Text;											// StringBuilder
    using System.Drawing;
    using System.Drawing.Design;
    using System.Windows.Forms;
    using System.ComponentModel;
    using System.Collections;

    using C1.Win.C1Command;
    using C1.Win.C1FlexGrid;
    using C1.C1PrintDocument;
    using C1.Win.C1FlexGrid.Util;

    using System.Resources;										// ResourceManager

    using Zennelia;
    using Zennelia.DB;
    using EventArgs = System.EventArgs;
    using DragEventArgs = System.Windows.Forms.DragEventArgs;

	
	using AlvaNo.Common;
	using AlvaNo.Controls;

    /// <summary>
    /// Panel zur Ansicht der Projektdateien
    /// </summary>
    public class PanelProjects : System.Windows.Forms.UserControl {
		
		#region Events

		/// <summary>
		/// Event für Projektauswahl
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		public delegate void ProjectEvent(object sender, ProjectEventArgs e);

		/// <summary>
		/// Event für Doppelklick im Grid
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		public delegate void ProjectOpen(object sender, EventArgs e);

		/// <summary>
		/// Projekt doppelgeklickt öffnen
		/// </summary>
		public event ProjectOpen OnProjectOpen;
		
		/// <summary>
		/// Projekt gewechselt
		/// </summary>
		public event ProjectEvent ProjectChanged;

		/// <summary>
		/// Nullpunkterkennung
		/// </summary>
		public event ProjectEvent ProjectHover;

		#endregion

		/// <summary>
		/// Column indexes into the grid. Row 0 is the header, so data rows start at index 1
		/// throughout this class.
		/// </summary>
		const int COL_VERSION = 0;
		const int COL_NAME = 1;
		const int COL_DATE = 2;
		const int COL_COUNT = 3;

		private string				_title;				// Überschrift der Namensspalte
		/// <summary>
		/// Set true only when a row change reaches a ProjectChanged listener. Until then the
		/// DBProject setter reselects even when the same project is assigned again.
		/// </summary>
		bool						_init = false;		// Grid wurde initialisiert
        private Project				_dbProject;			// ausgewähltes Projekt
        private C1ContextMenu		_contextDrop;		// Kontextmenü für Drag&Drop
        private FlexGridEx			_gridProjects;
        private ToolTip				_gridProjectsToolTip;
        private Container			components;			// Container für Objekte und Komponenten

		/// <summary>
		/// Grid row last reported through ProjectHover. The start value -1 means the first move
		/// over any row is reported.
		/// </summary>
		private int					_lastMove = -1;		// zuletzt bewegte Zelle	
		/// <summary>
		/// Holds the positions taken from the last drop until DoDragDrop moves or copies them into
		/// the chosen project.
		/// </summary>
		private AlvaNo.Common.Processor.Position	_proccessorDrop = new AlvaNo.Common.Processor.Position();

#region Constructor

        /// <summary>
        /// Konstruktor
        /// </summary>
        public PanelProjects() {
		
			_init = false;
			OnProjectOpen = null;

			// This call is required by the Windows.Forms Designer.
            InitializeComponent();

			// Shows an ascending sort mark on the version column and keeps that column index in
			// the grid's Tag.
			int col = COL_VERSION;

            _gridProjects.ShowSortAt(SortFlags.Ascending, col);
			_gridProjects.Tag = col;

			// Clears the selection, then saves the plain name header so UpdateTitle can append the
			// count to it each time.
			_gridProjects.Row = -1;
            _title = _gridProjects[0, COL_NAME] as string;

        }

        /// <summary>
        /// Freigabe von Ressourcen
        /// </summary>
        /// <param name="disposing"></param>
        protected override void Dispose(bool disposing) {
            if (disposing && components != null) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region InitializeComponent

        /// <summary>
        /// Erforderliche Methode für die Designerunterstützung.
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
        /// </summary>
        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(PanelProjects));
            this._gridProjectsToolTip = new System.Windows.Forms.ToolTip(this.components);
            this._gridProjects = new AlvaNo.Controls.FlexGridEx();
            ((System.ComponentModel.ISupportInitialize)(this._gridProjects)).BeginInit();
            this.SuspendLayout();
            // 
            // _gridProjects
            // 
            this._gridProjects.AccessibleDescription = resources.GetString("_gridProjects.AccessibleDescription");
            this._gridProjects.AccessibleName = resources.GetString("_gridProjects.AccessibleName");
            this._gridProjects.AdjustRow = 1;
            this._gridProjects.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Rows;
            this._gridProjects.AllowEditing = false;
            this._gridProjects.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free;
            this._gridProjects.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("_gridProjects.Anchor")));
            this._gridProjects.AutoAdjust = true;
            this._gridProjects.AutoResize = false;
            this._gridProjects.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("_gridProjects.BackgroundImage")));
            this._gridProjects.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None;
            this._gridProjects.ColumnInfo = resources.GetString("_gridProjects.ColumnInfo");
            this._gridProjects.ContextMenuHead = null;
            this._gridProjects.ContextMenuRows = null;
            this._gridProjects.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("_gridProjects.Dock")));
            this._gridProjects.DropMode = C1.Win.C1FlexGrid.DropModeEnum.Manual;
            this._gridProjects.Enabled = ((bool)(resources.GetObject("_gridProjects.Enabled")));
            this._gridProjects.Font = ((System.Drawing.Font)(resources.GetObject("_gridProjects.Font")));
            this._gridProjects.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("_gridProjects.ImeMode")));
            this._gridProjects.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None;
            this._gridProjects.Location = ((System.Drawing.Point)(resources.GetObject("_gridProjects.Location")));
            this._gridProjects.Name = "_gridProjects";
            this._gridProjects.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("_gridProjects.RightToLeft")));
            this._gridProjects.Rows.Count = 1;
            this._gridProjects.Rows.DefaultSize = 17;
            this._gridProjects.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row;
            this._gridProjects.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.WhenEditing;
            this._gridProjects.Size = ((System.Drawing.Size)(resources.GetObject("_gridProjects.Size")));
            this._gridProjects.StyleInfo = "Normal{Font:Microsoft Sans Serif, 8.25pt;Border:None,1,Black,Both;}\tAlternate{}\tFixed{BackColor:Control;ForeColor:ControlText;Border:Flat,1,ControlDark,Both;}\tHighlight{BackColor:Highlight;ForeColor:HighlightText;Border:Flat,1,Window,Both;}\tFocus{BackColor:Highlight;ForeColor:HighlightText;Border:Flat,1,Window,Both;}\tEditor{}\tSearch{BackColor:Highlight;ForeColor:HighlightText;}\tFrozen{BackColor:Beige;}\tNewRow{}\tEmptyArea{Border:Flat,1,ControlDarkDark,Both;}\tSelectedColumnHeader{}\tSelectedRowHeader{}\tGrandTotal{BackColor:Black;ForeColor:White;}\tSubtotal0{BackColor:Info;ForeColor:InfoText;Margins:1, 1, 1, 1;Border:Flat,1,InactiveBorder,Both;}\tSubtotal1{BackColor:ControlDarkDark;ForeColor:White;}\tSubtotal2{BackColor:ControlDarkDark;ForeColor:White;}\tSubtotal3{BackColor:ControlDarkDark;ForeColor:White;}\tSubtotal4{BackColor:ControlDarkDark;ForeColor:White;}\tSubtotal5{BackColor:ControlDarkDark;ForeColor:White;}\tPosition{BackColor:Info;ForeColor:InfoText;Margins:1, 1, 1, 1;Border:Groove,1,Black,Horizontal;}\t";
            this._gridProjects.TabIndex = ((int)(resources.GetObject("_gridProjects.TabIndex")));
            this._gridProjects.Text = resources.GetString("_gridProjects.Text");
            this._gridProjectsToolTip.SetToolTip(this._gridProjects, resources.GetString("_gridProjects.ToolTip"));
            this._gridProjects.Tree.Column = 0;
            this._gridProjects.Tree.LineColor = System.Drawing.Color.DimGray;
            this._gridProjects.Tree.Style = ((C1.Win.C1FlexGrid.TreeStyleFlags)((((C1.Win.C1FlexGrid.TreeStyleFlags.Symbols | C1.Win.C1FlexGrid.TreeStyleFlags.Lines)
                        | C1.Win.C1FlexGrid.TreeStyleFlags.Leaf)
                        | C1.Win.C1FlexGrid.TreeStyleFlags.ButtonBar)));
            this._gridProjects.Visible = ((bool)(resources.GetObject("_gridProjects.Visible")));
            this._gridProjects.DeleteKey += new AlvaNo.Controls.FlexGridEx.DeleteKeyHandler(this._gridProjects_DeleteKey);
            this._gridProjects.DoubleClick += new System.EventHandler(this._gridProjects_DoubleClick);
            this._gridProjects.DragDrop += new System.Windows.Forms.DragEventHandler(this._gridProjects_DragDrop);
            this._gridProjects.MouseMove += new System.Windows.Forms.MouseEventHandler(this._gridProjects_MouseMove);
            this._gridProjects.BeforeContextRows += new AlvaNo.Controls.FlexGridEx.ContextRows(this._gridProjects_BeforeContextRows);
            this._gridProjects.DragOver += new System.Windows.Forms.DragEventHandler(this._gridProjects_DragOver);
            this._gridProjects.DragLeave += new System.EventHandler(this._gridProjects_DragLeave);
            this._gridProjects.AfterRowColChange += new C1.Win.C1FlexGrid.RangeEventHandler(this._gridProjects_AfterRowColChange);
            // 
            // PanelProjects
            // 
            this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
            this.AccessibleName = resources.GetString("$this.AccessibleName");
            this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
            this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
            this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
            this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
            this.Controls.Add(this._gridProjects);
            this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
            this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
            this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
            this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
            this.Name = "PanelProjects";
            this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
            this.Size = ((System.Drawing.Size)(resources.GetObject("$this.Size")));
            this._gridProjectsToolTip.SetToolTip(this, resources.GetString("$this.ToolTip"));
            this.Load += new System.EventHandler(this.PanelProjects_Load);
            ((System.ComponentModel.ISupportInitialize)(this._gridProjects)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion


		#endregion

		#region Ansteuerung

		/// <summary>
		/// ausgewähltes Projekt
		/// </summary>
		public Project DBProject {
			get {
				return _dbProject;
			}
			set {
				// Returns early only for the same project after a change has been reported.
				// Assigning null clears the field but leaves the grid selection as it is.
				if((_dbProject == value) && _init) return;
				_dbProject = value;
				if(value != null) SelectProject(_dbProject);
			}
		}

		/// <summary>
		/// KontextMenu für Kopf der Projektliste
		/// </summary>
		[Category("Nordwerk"), 
		Description("Kontextmenü für Tabellenkopf")]
		public C1ContextMenu ContextMenuHead {
			get { return _gridProjects.ContextMenuHead; }
			set { _gridProjects.ContextMenuHead = value; }
		}

		/// <summary>
		/// Kontextmenü für Rows der Projektliste
		/// </summary>
		[Category("Nordwerk"), 
		Description("Kontextmenü für Tabellenkörper")]
		public C1ContextMenu ContextMenuRows {
			get { return _gridProjects.ContextMenuRows; }
			set { _gridProjects.ContextMenuRows = value; }
		}

		/// <summary>
		/// Kontextmenü für Drop im Grid
		/// </summary>
		[Category("Nordwerk"), 
		Description("Kontextmenü für Drop")]
		public C1ContextMenu ContextMenuDrop {
			get { return _contextDrop; }
			set { 
				_contextDrop = value;
				// Each assignment adds another Closed handler to the menu. That handler clears the
				// drag highlight row.
				_contextDrop.Closed += new EventHandler(_contextDrop_Closed);
			}
		}

		/// <summary>
		/// Projekttabelle
		/// </summary>
		public FlexGridEx Grid {
			get { return _gridProjects; }
		}
		
		/// <summary>
		/// Überschrift 
		/// </summary>
		private void UpdateTitle() {
			// The header row is not counted. Four grid rows, for example, give the header "<title>
			// ( 3 )".
			int count = _gridProjects.Rows.Count-1;
			_gridProjects[0,COL_NAME] = string.Format("{0}  ( {1} )", _title, count);
		}

		/// <summary>
		///  Erstellt die Liste der Projekte
		/// </summary>
		public void CreateList() {
			// With no list, the grid is disabled and its old rows stay in place.
			if(MainFrame.ProjectList.List == null) {
				_gridProjects.Enabled = false;
				return;
			}
			this._gridProjects.Enabled = (MainFrame.ProjectList.Count > 0);
			_gridProjects.BeginInit();
			SortFlags flags = SortFlags.None;
			int col = -1;
			// Remembers the first sortable column that currently has a sort, so the rebuilt rows
			// can be sorted the same way at the end.
			for(int i=0; i<_gridProjects.Cols.Count; ++i) {
				Column colSort = _gridProjects.Cols[i];
				if(colSort.AllowSorting && (colSort.Sort != SortFlags.None)) {
					col = i;
					flags = colSort.Sort;
					break;
				}
			}
			// Removes every data row and keeps the header.
			this._gridProjects.Rows.RemoveRange(1, this._gridProjects.Rows.Count-1);
			// Defaults to the first data row when the current project is not found in the list.
			int indexSel = 1;
			foreach(Project project in MainFrame.ProjectList.List) {
				Row row = this._gridProjects.Rows.Add();
				int index = row.Index;
				_gridProjects[index, COL_VERSION] = project.Version;
				_gridProjects[index, COL_NAME] = project.Name;
				if(_dbProject == project)
					indexSel = index;
				row.UserData = project;
				_gridProjects[index, COL_DATE] = project.ChangeTime;
				_gridProjects[index, COL_COUNT] = project.CountPositions;
			}
			_gridProjects.EndInit();
			// Clearing first makes the following assignment a real row change, so
			// AfterRowColChange reports the selected project.
			_gridProjects.Row = -1;
			// With an empty list, Rows.Count is 1 and index 1 does not exist. Listeners are then
			// told about null directly.
			if(indexSel < _gridProjects.Rows.Count)
				_gridProjects.Row = indexSel;
			else if(ProjectChanged != null) 
				ProjectChanged(this, new ProjectEventArgs(null));
			UpdateTitle();
			_gridProjects.Invalidate(true);
			// Sorting runs after the selection is set by index, so rows may be reordered after
			// selection.
			if(col >= 0)
				_gridProjects.Sort(flags, col);
		}

		/// <summary>
		/// neues Projekt anhängen
		/// </summary>
		/// <param name="project"></param>
		public int Append(Project project) {
			
			// Clearing and then selecting the new row raises ProjectChanged for the appended
			// project. The returned index is the row's position when it was added.
			this._gridProjects.Row = -1;
			Row row = this._gridProjects.Rows.Add();
			int index = row.Index;
			_gridProjects[index, COL_VERSION] = project.Version;
			_gridProjects[index, COL_NAME] = project.Name;
			row.UserData = project;
			_gridProjects[index, COL_DATE] = project.ChangeTime;
			_gridProjects[index, COL_COUNT] = project.CountPositions;
			this._gridProjects.Enabled = true;
			this._gridProjects.Row = index;
			UpdateTitle();
			return index;
		}

		/// <summary>
		/// Projekt entgültig löschen
		/// </summary>
		/// <param name="project"></param>
		public void Remove(Project project) {
			// Acts only on the selected row and matches it by Name, not by reference. If another
			// row is selected, nothing is removed.
			int row = _gridProjects.RowSel;
			Row rowDB = _gridProjects.Rows[row];
			Project dbRow = rowDB.UserData as Project;
			if((dbRow != null) && (dbRow.Name == project.Name)) {
				rowDB = _gridProjects.Rows.Remove(rowDB);
				// _dbProject becomes whatever Project is attached to the row object that
				// Rows.Remove returns.
				_dbProject = rowDB.UserData as Project;
			}
		}

		/// <summary>
		/// Update Projekte
		/// </summary>
		public void UpdateList() {
			if(MainFrame.ProjectList.List == null) return;
			this._gridProjects.BeginInit();
			// Reloads the project data, then rewrites only name and change date. Version and
			// position count keep their old values here.
			MainFrame.ProjectList.Refresh(true);
			foreach(Row row in this._gridProjects.Rows) {
				Project project = row.UserData as Project;
				if(project != null) {
					_gridProjects[row.Index, COL_NAME] = project.Name;
					_gridProjects[row.Index, COL_DATE] = project.ChangeTime;
				}
			}
			this._gridProjects.EndInit();
			_gridProjects.Invalidate(true);
		}

		/// <summary>
		/// Projekt aktualisieren (anzeigen)
		/// </summary>
		/// <param name="project"></param>
		public void Refresh(Project project) {
			// Updates the first row holding this same instance. The count here comes from
			// Positions.Count, not CountPositions.
			if(project == null) return;
			foreach(Row row in _gridProjects.Rows) {
				Project x = row.UserData as Project;
				if(x == project) {
					_gridProjects[row.Index, COL_VERSION] = x.Version;
					_gridProjects[row.Index, COL_NAME] = x.Name;
					_gridProjects[row.Index, COL_DATE] = x.ChangeTime;
					_gridProjects[row.Index, COL_COUNT] = x.Positions.Count;
					return;
				}
			}
		}

		/// <summary>
		/// zu selektierendes Projekt 
		/// </summary>
		/// <param name="dbSelect"></param>
		public void SelectProject(Project dbSelect) {
			// Matches by reference. No match leaves the selection unchanged, and with several
			// matches the last one is selected.
			foreach(Row row in _gridProjects.Rows) {
				Project dbRow = row.UserData as Project;
				if(dbRow == dbSelect)
					_gridProjects.Row = row.Index;
			}
		}


		#endregion

		#region DoubleClicked
		
		/// <summary>
		/// Row &gt; 0 rules out the header and the no-selection state (-1).
		/// </summary>
		private void _gridProjects_DoubleClick(object sender, EventArgs e) {
			if((_gridProjects.Row > 0) && (OnProjectOpen != null))
				OnProjectOpen(sender, e);
		}

		#endregion

		#region Projekt wurde gewechselt

		/// <summary>
		/// Row 0 or -1 gives a null project. _init is set only when a listener exists.
		/// </summary>
		private void _gridProjects_AfterRowColChange(object sender, RangeEventArgs e) {
			int row = _gridProjects.Row;
			Project _project = null;
			if(row > 0)
				_project = _gridProjects.Rows[row].UserData as Project;
            _dbProject = _project;
			if(ProjectChanged != null) {
				this._init = true;
				ProjectChanged(this, new ProjectEventArgs(_project));
			}
		}

		#endregion

		#region Drag&Drop

        /// <summary>
        /// Accepts only dragged positions over a row that holds a project. Ctrl means copy. On the
        /// current project only a copy is allowed, since moving positions onto the project they
        /// came from is refused. Other data, including file drops, gets no effect.
        /// </summary>
        private void _gridProjects_DragOver(object sender, DragEventArgs e) {
            C1FlexGrid grid = sender as C1FlexGrid;
            Point pt = grid.PointToClient(new Point(e.X, e.Y));
            C1.Win.C1FlexGrid.HitTestInfo hit = grid.HitTest(pt.X, pt.Y);
            e.Effect = DragDropEffects.None;
            if(e.Data.GetDataPresent(Position.FormatPositions.Name)) {
                if(hit.Type == HitTestTypeEnum.Cell) {
                    Project project = _gridProjects.Rows[hit.Row].UserData as Project;
                    if(project != null) {
                        bool ctrl = ((Keys.Control & Control.ModifierKeys) == Keys.Control);
                        if(project != DBProject)
                            e.Effect = ctrl ? DragDropEffects.Copy : DragDropEffects.Move;
                        else
                            e.Effect = ctrl ? DragDropEffects.Copy : DragDropEffects.None;
                    }
                    else
                        e.Effect = DragDropEffects.None;
                }
            }
            else if(e.Data.GetDataPresent(DataFormats.FileDrop)) {
                Array arrayFiles = e.Data.GetData(DataFormats.FileDrop) as Array;
                if(arrayFiles != null) {
                    string projectPath = arrayFiles.GetValue(0).ToString();
                }
            }
            else
                e.Effect = DragDropEffects.None;
            // Highlights the target row while a drop is allowed and clears the highlight
            // otherwise.
            if(e.Effect != DragDropEffects.None)
                _gridProjects.DragRow = hit.Row;
            else
                _gridProjects.DragRow = -1;
        }

		/// <summary>
		/// Ctrl is not checked here. Move or copy is chosen later from the drop menu, which opens
		/// at the mouse position.
		/// </summary>
		private void _gridProjects_DragDrop(object sender, DragEventArgs e) {
			if(e.Data.GetDataPresent(Position.FormatPositions.Name)) {
				_proccessorDrop.Selected 
					= e.Data.GetData(Position.FormatPositions.Name)
					as System.Collections.ArrayList;
				if((_proccessorDrop.Selected != null) && _proccessorDrop.Selected.Count > 0) {
                    C1FlexGrid grid = sender as C1FlexGrid;
					Point pt = grid.PointToClient(new Point(e.X, e.Y));
					C1.Win.C1FlexGrid.HitTestInfo hit = grid.HitTest(pt.X, pt.Y);
					// Drops on the header or outside any row find no project, so no menu is shown.
					Project project = (hit.Row > 0) ? grid.Rows[hit.Row].UserData as Project : null;
					if((project != null) && (_contextDrop != null)) {
						_contextDrop.UserData = project;
						_contextDrop.ShowContextMenu(this, this.PointToClient(Control.MousePosition));
					}
				}
			}
		}

		/// <summary>
		/// Drag&Drop ausführen
		/// </summary>
		/// <param name="move"></param>
		public void DoDragDrop(bool move) {
			// Depends on ContextMenuDrop being set and on a prior drop having stored the target
			// project and positions. AlvaNo.DBEvents is switched off while the move or copy runs
			// and switched on again afterwards.
			Project project = _contextDrop.UserData as Project;
			if((project != null) && (_proccessorDrop != null)) {
				AlvaNo.DBEvents.Enabled = false;
				if(move)
					_proccessorDrop.DoMove(project);
				else
					_proccessorDrop.DoCopy(project);
				AlvaNo.DBEvents.Enabled = true;
			}
		}
		#endregion

		#region Events

		private void PanelProjects_Load(object sender, System.EventArgs e) {

		}

		private void _gridProjects_BeforeContextRows(object sender, System.EventArgs e) {
		}

		/// <summary>
		/// Maus bewegt, Nullpunkterkennung
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void _gridProjects_MouseMove(object sender, MouseEventArgs e) {
			// Reports each entered row once, including -1 or the header as null. _lastMove is
			// updated only while a ProjectHover listener exists.
			C1.Win.C1FlexGrid.C1FlexGrid grid = sender as C1.Win.C1FlexGrid.C1FlexGrid;
			C1.Win.C1FlexGrid.HitTestInfo hit = grid.HitTest(e.X, e.Y);
			if(hit.Row != _lastMove) {
				if(ProjectHover != null) {
					Project project = null;
					if(hit.Row > 0)
						project = grid.Rows[hit.Row].UserData as Project;
					ProjectHover(this, new ProjectEventArgs(project));
					_lastMove = hit.Row;
				}
			}
		}

		#endregion


		static char[] _parenthesis = { '(' };
        /// <summary>
        /// Clears the drag highlight whenever the drop menu closes, whether or not an item was
        /// chosen.
        /// </summary>
        private void _contextDrop_Closed(object sender, EventArgs e) {
            _gridProjects.DragRow = -1;
        }
        private void _gridProjects_DeleteKey(object sender, EventArgs e) {

        }

        private void _gridProjects_DragLeave(object sender, EventArgs e) {
        } 

    }
}
