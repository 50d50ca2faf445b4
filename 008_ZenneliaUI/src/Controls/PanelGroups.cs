/*
 * Shows the program groups as a one-level tree in a FlexGrid and reports which group the user
 * picks. Initialize builds a root row holding an all-programs group from the shared program list,
 * then adds a child row for each qualifying group. Each row's UserData carries its PrgGroup, which
 * SelectedGroup, SelectGroup and the row-change handler read back. The current row index is
 * persisted through OnLayoutState. ShowServiceGroups must be set before Initialize, because only
 * Initialize reads it.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.Collections;
using System.Collections.Generic;
using System.Security.Principal;
using C1.Win.C1FlexGrid;
using Zennelia.Common;
using Zennelia.Events;
using Zennelia.Components;

namespace Zennelia.UI.Controls
{
	/// <summary>
	/// Zusammenfassung für PanelGroups.
	/// </summary>
	public class PanelGroups : UserControl, IPersistent
	{
		#region Felder
		public event ObjectEvent<PrgGroup> SelectionChanged;
		public event LayoutStateDelegate LayoutState;

		private System.ComponentModel.IContainer components;

		internal FlexGridEx _gridGroups;
		private ContextMenuStrip _contextMenu;
		private System.Windows.Forms.ToolStripMenuItem _menuItemNew;
		private System.Windows.Forms.ToolStripMenuItem _menuItemRename;

		private bool _showTitle;
		private bool _showService;

		/// <summary>
		/// Root tree node created in Initialize; CreateGroupRow appends every group row beneath it,
		/// so Initialize must run before that call.
		/// </summary>
		private Node _zenneliaGroups;
        #endregion

        #region Konstruktion
        public PanelGroups()
		{
			InitializeComponent();

			_showTitle = false;
			// Service groups are shown unless ShowServiceGroups is turned off, matching its
			// DefaultValue attribute.
			_showService = true;
		}
		#endregion

		#region Methoden
		public void Initialize()
		{
			ProgramList absProgList = Zennelia.Common.Shared.ProgramList;

			// Gruppe: alle Programme
			// --------------------------------------------------------
			_zenneliaGroups = _gridGroups.Rows.InsertNode(0, 0);
			_zenneliaGroups.Data = "Example Software";
			// Root entry with ident "1000" whose program list is the complete shared list, so
			// selecting it stands for all programs.
			PrgGroup zenneliaGroup  = new PrgGroup("1000", "", _zenneliaGroups.Image, false);
			zenneliaGroup.ProgramList = absProgList.Programms;
			_zenneliaGroups.Row.UserData = absProgList != null ? zenneliaGroup : null;

			// Programmgruppen holen
			ICollection<PrgGroup> groups = Zennelia.Common.Shared.ProgramList.Groups.Values;

			// Fli-Programmgruppen anhängen
			foreach(PrgGroup group in groups)
			{
				// A group gets a row only if it is flagged IsZennelia and has at least one
				// program, and it is either not a service group or service groups are enabled.
				// CreateGroupRow additionally requires HasExistPrgs.
				if(group.IsZennelia && group.ProgramList.Count > 0)
				{
					if (!group.IsService || _showService)
					{
						Image icon = group.Icon;
						CreateGroupRow(group, icon);
					}
				}
			}

			// Leaves no row current; the row-change handler ignores negative rows, so this state
			// raises no SelectionChanged.
			_gridGroups.Row = -1;
        }
        [DefaultValue(true)]
        [Category("Launcher")]
        [Description("Zum steuern der Anzeige von \"Allgemein\"")]
        public bool ShowServiceGroups
        {
            get { return _showService; } 
            set { _showService = value; }
        }
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool ShowTitle
		{
			get { return _showTitle; }
			// True replaces all rows with a single fixed header row of height 10 showing the
			// resource title; false removes every row. Either way the existing tree rows are
			// discarded, so set this before Initialize.
			set
			{
				if(value)
				{
					// Überschrift anzeigen
					_gridGroups.Rows.Count = 1;
					_gridGroups.Rows.Fixed = 1;
					_gridGroups.Rows[0].StyleFixed = _gridGroups.Styles.Fixed;
					_gridGroups.Rows[0].Caption = Zennelia.UI.Properties.Resources.TTL_PgrGroup;
					_gridGroups[0,0] = Zennelia.UI.Properties.Resources.TTL_PgrGroup;
					_gridGroups.Rows[0].Height = 10;
				}
				else
				{
					// Überschrift verstecken
					_gridGroups.Rows.Fixed = 0;
					_gridGroups.Rows.Count = 0;
				}
				_showTitle = value;
			}
		}
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public FlexGridEx GroupCtrl
		{
			get { return _gridGroups; }
		}
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public PrgGroup SelectedGroup
		{
			get
			{
	            // Row is -1 when nothing is current, and the result is then null. It is also null
	            // when the row holds no PrgGroup.
	            int row = _gridGroups.Row;
	            if (row < 0)
	                return null;
	            Row rowData = _gridGroups.Rows[row];
	            return rowData.UserData as PrgGroup;
			}
			set
			{
				// Scanning starts at row 1, so row 0 is never matched. Matching is by reference
				// and only marks the row as selected without moving the current row, unlike
				// SelectGroup.
				for(int i=1; i<_gridGroups.Rows.Count; i++)
				{
					PrgGroup group = _gridGroups.Rows[i].UserData as PrgGroup;
					if(group == value)
					{
						_gridGroups.Rows[i].Selected = true;
						break;
					}
				}
			}
		}
		public void SelectGroup(PrgGroup selectGroup)
		{
			for(int i=1; i<_gridGroups.Rows.Count; i++)
			{
				PrgGroup group = _gridGroups.Rows[i].UserData as PrgGroup;
				// Matches by Ident rather than by reference, selects the first matching row and
				// makes it current.
				if(group.Ident == selectGroup.Ident)
				{
					_gridGroups.Rows[i].Selected = true;
					_gridGroups.Row = i;
					break;
				}
			}
		}
        
        public void CreateGroupRow(PrgGroup group, Image groupImage)
		{
			if(group.IsZennelia)
			{
				if (group.HasExistPrgs)
				{
					_zenneliaGroups.AddNode(NodeTypeEnum.LastChild, group.Name, group, groupImage);
				}
			}
		}
		#endregion

        #region Event
        /// <summary>
        /// Forwards the current row's PrgGroup to SelectionChanged subscribers; nothing is raised
        /// when there are no subscribers or no current row.
        /// </summary>
        private void _gridGroups_AfterRowChange(object sender, RangeEventArgs e)
        {
	        int nRow = _gridGroups.Row;

	        if(SelectionChanged != null && nRow >= 0)
	        {
		        Row row = _gridGroups.Rows[nRow];
		        PrgGroup group = row.UserData as PrgGroup;
		        SelectionChanged(sender, new ObjectEventArgs<PrgGroup>(group));
	        }
		}
		#endregion

		#region IPersistent Members
		/// <summary>
		/// Called when a panel is supposed to save/restore its state from/to the xml section.
		/// </summary>
		/// <param name="section">The section.</param>
		/// <param name="action">The action.</param>
		public void OnLayoutState(XmlSection section, EnumStateAction action)
		{
			try 
			{
				if (action == EnumStateAction.Restore)
				{
					// Letzte Zeile holen
					int nRow = section.ChildInt("Row", 1);
					// A stored index beyond the rows now present falls back to row 1; for example,
					// a stored 5 with only 3 rows selects row 1.
					if(nRow < _gridGroups.Rows.Count)
                        _gridGroups.Row = nRow;
                    else
                        _gridGroups.Row = 1;
				}
				else if (action == EnumStateAction.Store)
				{
					// aktuelle Zeile speichern
					section.AppendChild("Row", _gridGroups.Row);
				}
				
				// Subscribers are notified for both restore and store. Any exception in this
				// method, including one thrown by a handler, is swallowed.
				if (LayoutState != null)
					LayoutState(this, new Zennelia.Components.LayoutEventArgs(section, action));
			}
			catch(Exception)
			{}
        }
        #endregion

        #region Vom Komponenten-Designer generierter Code
        /// <summary> 
        /// Bereinigen aller verwendeten Ressourcen.
        /// </summary>
        protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		#region Vom Designer generierter Code
		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung. 
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor bearbeitet werden.
		/// </summary>
		private void InitializeComponent()
		{
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(PanelGroups));
            this._gridGroups = new FlexGridEx();
            this._contextMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this._menuItemNew = new System.Windows.Forms.ToolStripMenuItem();
            this._menuItemRename = new System.Windows.Forms.ToolStripMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this._gridGroups)).BeginInit();
            this._contextMenu.SuspendLayout();
            this.SuspendLayout();
            // 
            // _gridGroups
            // 
            this._gridGroups.AdjustColumn = 0;
            this._gridGroups.AllowEditing = false;
            this._gridGroups.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Rows;
            this._gridGroups.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None;
            this._gridGroups.AutoAdjust = true;
            resources.ApplyResources(this._gridGroups, "_gridGroups");
            this._gridGroups.DragEnabled = false;
            this._gridGroups.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw;
            this._gridGroups.ExtendLastCol = true;
            this._gridGroups.Name = "_gridGroups";
            this._gridGroups.Rows.Count = 0;
            this._gridGroups.Rows.DefaultSize = 17;
            this._gridGroups.Rows.Fixed = 0;
            this._gridGroups.Rows.MinSize = 24;
            this._gridGroups.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox;
            this._gridGroups.ShowSort = false;
            this._gridGroups.StyleInfo = resources.GetString("_gridGroups.StyleInfo");
            this._gridGroups.Tree.Column = 0;
            this._gridGroups.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.Complete;
            this._gridGroups.AfterRowChange += new FlexGridEx.RowChange(this._gridGroups_AfterRowChange);
            // 
            // _contextMenu
            // 
            this._contextMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this._menuItemNew,
            this._menuItemRename});
            this._contextMenu.Name = "_contextMenu";
            resources.ApplyResources(this._contextMenu, "_contextMenu");
            // 
            // _menuItemNew
            // 
            this._menuItemNew.Name = "_menuItemNew";
            resources.ApplyResources(this._menuItemNew, "_menuItemNew");
            // 
            // _menuItemRename
            // 
            this._menuItemRename.Name = "_menuItemRename";
            resources.ApplyResources(this._menuItemRename, "_menuItemRename");
            // 
            // PanelGroups
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this._gridGroups);
            this.Name = "PanelGroups";
            ((System.ComponentModel.ISupportInitialize)(this._gridGroups)).EndInit();
            this._contextMenu.ResumeLayout(false);
            this.ResumeLayout(false);

		}
		#endregion

        #endregion
    }
}
