/*
 * Lists the programs of one group in a ListView and offers commands on the selected program.
 * Initialize registers a ListView group for each visible program group. ShowProgramList then fills
 * the items for a chosen PrgGroup and stores each FLProgram in its item's Tag, which Program and
 * the command methods read back. A selection change looks up an info file and raises
 * SelectionChanged and ContextUpdate so hosts can refresh their menus. Help lookup is delegated to
 * a ZenneliaHelp component, and view mode and column widths are persisted through OnLayoutState.
 */
using System;
using System.IO;
using System.Text;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.Collections;
using System.Collections.Generic;
using System.Security.Principal;
using Zennelia.Common;
using Zennelia.UI.Dialogs;
using Zennelia.Components;

namespace Zennelia.UI.Controls
{
	/// <summary>
	/// Zusammenfassung für PanelProgram.
	/// </summary>
	public class PanelProgram : UserControl, IPersistent
	{
		#region Felder
		public event EventHandler ViewModeChanged;
		public event EventHandler SelectionChanged;
		public event EventHandler ProgramSelected;
		public event EventHandler ContextUpdate;
		public event LayoutStateDelegate LayoutState;

		private System.ComponentModel.IContainer components;

		internal System.Windows.Forms.ListView _listViewProgram;
		private System.Windows.Forms.ColumnHeader _colHeadProgram;
		private System.Windows.Forms.ColumnHeader _colHeadName;
		private System.Windows.Forms.ColumnHeader _colHeadVersion;
		private System.Windows.Forms.ColumnHeader _colHeadDate;
		private Zennelia.UI.Components.ZenneliaHelp _help;

		private ContextMenuStrip _contextMenu;
		private string _infoFile;
		/// <summary>
		/// Group currently shown, null until ShowProgramList runs. SelectProgram and IsLocked read
		/// it, so ShowProgramList must have been called with a group before either is used.
		/// </summary>
		private PrgGroup _group;
		#endregion

		#region Konstruktion
		public PanelProgram()
		{
			InitializeComponent();
			
			// ListView Sortierer definieren
			_listViewProgram.ListViewItemSorter = new ListViewComparer();

			_group = null;
			_infoFile = null;
			_contextMenu = null;
		}
		#endregion

		#region Eigenschaften
		[Description("Anzeige im ListView")]
		[Category("Launcher")]
		public View ViewMode
		{
			get { return _listViewProgram.View; }
			// Raises ViewModeChanged on every assignment, even when the view does not change.
			set 
			{ 
				_listViewProgram.View = value;
				if (ViewModeChanged != null)
					ViewModeChanged(this, EventArgs.Empty);
			}
		}
		public ListView ListView
		{
			get { return _listViewProgram; }
		}
		public FLProgram Program
		{
			get
			{
				FLProgram program = null;

				int count = _listViewProgram.SelectedItems.Count;
				// Only a single selection yields a program; with none or several selected the
				// result is null.
				if(count==1)
				{
					ListViewItem item = _listViewProgram.SelectedItems[0];
					program = (FLProgram)item.Tag;
				}

				return program;
			}
		}
		[DefaultValue(null)]
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ContextMenuStrip ContextProgram
		{
			get { return _contextMenu; }
			set { _contextMenu = value; }
		}
		public bool IsLocked 
		{
			// True when exactly one program is selected or the current group is flagged
			// IsZennelia.
			get { return Program != null || _group.IsZennelia; }
		}
		public bool IsInfoExist 
		{
			get { return _infoFile != null; }
		}
		public bool IsHelpExist 
		{
			// False whenever Program is null, since GetHelpFile returns null for a null program.
			get { return _help.HelpExist(Program); }
		}
		#endregion

		#region Methoden
		public virtual void OnContextUpdate()
		{
			if(ContextUpdate!=null)
				ContextUpdate(this, EventArgs.Empty);
		}
		public void Initialize()
		{
			_listViewProgram.TileSize = new Size(400, 60);
			_listViewProgram.LargeImageList = ProgramList.ImageListLarge;
			_listViewProgram.SmallImageList = ProgramList.ImageListSmall;

			// Gruppen einlesen
			ICollection<PrgGroup> groups = Zennelia.Common.Shared.ProgramList.Groups.Values;
			foreach(PrgGroup group in groups)
			{
				// ListView groups are keyed by Ident, and ShowProgramList later looks them up by
				// each program's Group value, so the two must match. Service groups get no
				// ListView group.
				if(group.IsZennelia && !group.IsService)
					_listViewProgram.Groups.Add(group.Ident, group.Name);
			}
		}
		public void SelectProgram(FLProgram program)
		{                
			// Only programs of the current group are searched; items are matched by Key and the
			// first match is selected.
			if(_group.ProgramList.ContainsValue(program))
			{
                for (int n = 0; n < _listViewProgram.Items.Count; n++)
                {
                    FLProgram listProgram = _listViewProgram.Items[n].Tag as FLProgram;
                    if (listProgram.Key == program.Key)
                    {
                        _listViewProgram.Items[n].Selected = true;
                        break;
                    }
                }
            }
        }
        
        public void ShowProgramList(PrgGroup group, bool showAll)
		{
			_listViewProgram.Items.Clear();
			_group = group;

			if (_group == null) 
				return;

			// Missing programs are skipped unless showAll is set; invisible or unlicensed programs
			// are always skipped.
			foreach (KeyValuePair<int,FLProgram> item in _group.ProgramList)
			{
				FLProgram program = item.Value;

				if(!showAll && !program.Exist)
					continue;
				
				if(!program.IsVisible) 
					continue;

				if(!program.Licensed)
					continue;

				ListViewItem listItem = _listViewProgram.Items.Add(program.Name);
                // Icons load on first display: a negative IconID triggers LoadProgramIcons before
                // the index is assigned.
                if (program.IconID < 0)
                {
                    ProgramList.LoadProgramIcons(program);
                }

				listItem.ImageIndex = program.IconID;
				// Sub-items fill the second, third and fourth designer columns in order.
				listItem.SubItems.Add(program.Description);
				listItem.SubItems.Add(program.Version);
				listItem.SubItems.Add(program.CreationTime.ToShortDateString());
				listItem.Group = _listViewProgram.Groups[program.Group];
				listItem.Tag = program;
			}

			// Raised after refilling so that hosts update their menus for the cleared selection.
			OnContextUpdate();
		}
        /// <summary>
        /// Returns true only when Execute was called. A null program returns false silently, and a
        /// missing one shows an error first.
        /// </summary>
        public bool Start(FLProgram program)
		{
			bool programStarted = false;

			if(program != null)
			{
				if(!program.Exist)
				{
					string msg = string.Format(Zennelia.UI.Properties.Resources.MSG_ProgramMissing, program.Name);
					Messages.ShowError(msg);
				}
				else
				{
					program.Execute(false);
					programStarted = true;
				}
			}

			return programStarted;
        }
		public void DoProperty()
		{
			ProgramProperty dlg = new ProgramProperty();
			dlg.Program = Program;
			dlg.ShowDialog();
		}

		public void DoHelp()
		{
			_help.ShowHelp(Program);
		}

		/// <summary>
		/// Uses the file found by the last selection change; the dialog opens only if the file
		/// loads.
		/// </summary>
		public void DoInfo()
		{
			if (_infoFile != null)
			{
				RtfInfo dlg = new RtfInfo();
				dlg.ShowButtonVisible = false;
				
				bool infoFileLoaded = dlg.LoadInfo(_infoFile);
				if (infoFileLoaded)
                    dlg.ShowDialog();
			}
		}
		#endregion

		#region Events
		private void _listViewProgram_MouseDoubleClick(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			// Double Click auf die Liste
			FLProgram program = Program;
			if(program != null)
			{
				if(ProgramSelected != null)
					ProgramSelected(this, EventArgs.Empty);
			}
		}
		/// <summary>
		/// Return raises ProgramSelected even with no selection, so handlers must expect Program to
		/// be null.
		/// </summary>
		private void _listViewProgram_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
		{
			if(e.KeyCode == Keys.Return)
			{
				if(ProgramSelected != null)
					ProgramSelected(this, EventArgs.Empty);
			}
		}
		private void _listViewProgram_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Prüfen ob Info vorhanden ist, evtl. Menu aktualisieren
			if(_listViewProgram.SelectedItems.Count > 0)
			{
				// Probes LanguageShellPath for fl-info-<Name> with .xml, then .html, then .rtf,
				// and the first existing file wins. For example, program "Calc" first tries
				// fl-info-Calc.xml.
				string pfadInfoName = "fl-info-" + Program.Name;
				string pfadInfo = Path.Combine(Environment.LanguageShellPath, pfadInfoName);
				if (File.Exists(pfadInfo + ".xml"))
				{
					_infoFile = pfadInfo + ".xml";
				}
				else if (File.Exists(pfadInfo + ".html"))
				{
					_infoFile = pfadInfo + ".html";
				}
				else if (File.Exists(pfadInfo + ".rtf"))
				{
					_infoFile = pfadInfo + ".rtf";
				}
				else
				{
					_infoFile = null;
				}
			}
			else
				_infoFile = null;

			// _infoFile is already updated when both events fire.
			if(SelectionChanged != null)
				SelectionChanged(this, EventArgs.Empty);

			OnContextUpdate();
		}

		private void _menuItemViewDetail_Click(object sender, EventArgs e)
		{
			ViewMode = View.Details;
		}

		private void _menuItemViewSymbol_Click(object sender, EventArgs e)
		{
			ViewMode = View.LargeIcon;
		}

		private void _menuItemProperty_Click(object sender, EventArgs e)
		{
			DoProperty();
		}

		private void _menuItemProgHelp_Click(object sender, EventArgs e)
		{
			DoHelp();
		}

		private void _menuItemInfo_Click(object sender, EventArgs e)
		{
			DoInfo();
		}

		private void _listViewProgram_MouseUp(object sender, MouseEventArgs e)
		{
			// The context menu appears only for a right click while a menu is assigned and exactly
			// one item is selected.
			if(e.Button == MouseButtons.Right && _contextMenu != null)
			{
				if(_listViewProgram.SelectedItems.Count == 1)
				{
					_contextMenu.Show(this, e.X, e.Y);
				}
			}
		}
		#endregion

		#region IPersistent Members
		public void OnLayoutState(XmlSection section, EnumStateAction action)
		{
			if (action == EnumStateAction.Restore)
			{
				string viewMode = section.ChildString("ViewMode", View.Details.ToString());
				// Defaults to Details when nothing is stored; Enum.Parse throws on an unknown
				// name.
				ViewMode = (View)Enum.Parse(typeof(View), viewMode);
                

				string colWidthList = section.ChildString("ColumnWidth");
				if (colWidthList != null)
				{
					// Widths are space-separated integers in column order, e.g. "120 200 60 80";
					// entries beyond the column count are ignored.
					string[] colWidth = colWidthList.Split(' ');
					for (int n=0; n<colWidth.Length; n++)
					{
						if (n < _listViewProgram.Columns.Count)
							_listViewProgram.Columns[n].Width = Convert.ToInt32(colWidth[n]);
					}
				}                
			}
			else if (action == EnumStateAction.Store)
			{
				// Builds the same space-separated format that restore reads; four columns give,
				// for example, "120 200 60 80".
				StringBuilder colWidthList = new StringBuilder();
				for (int nIndex=0; nIndex<_listViewProgram.Columns.Count; nIndex++)
				{
					
					if (colWidthList.Length > 0) colWidthList.Append(' ');
					colWidthList.Append(_listViewProgram.Columns[nIndex].Width);
				}
				section.AppendChild("ColumnWidth", colWidthList.ToString());
				section.AppendChild("ViewMode", ViewMode.ToString());
			}
			if (LayoutState != null)
				LayoutState(this, new Zennelia.Components.LayoutEventArgs(section, action));
		}
		#endregion
		#region Vom Komponenten-Designer generierter Code

		/// <summary> 
		/// Bereinigen aller verwendeten Ressourcen.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// components owns the ZenneliaHelp created through its container constructor, so
			// disposing here also disposes that component.
			if( disposing )
			{
				if(components != null)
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(PanelProgram));
            this._listViewProgram = new System.Windows.Forms.ListView();
            this._colHeadProgram = new System.Windows.Forms.ColumnHeader();
            this._colHeadName = new System.Windows.Forms.ColumnHeader();
            this._colHeadVersion = new System.Windows.Forms.ColumnHeader();
            this._colHeadDate = new System.Windows.Forms.ColumnHeader();
            this._help = new Zennelia.UI.Components.ZenneliaHelp(this.components);
            this.SuspendLayout();
            // 
            // _listViewProgram
            // 
            this._listViewProgram.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(237)))), ((int)(((byte)(237)))), ((int)(((byte)(237)))));
            this._listViewProgram.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this._colHeadProgram,
            this._colHeadName,
            this._colHeadVersion,
            this._colHeadDate});
            resources.ApplyResources(this._listViewProgram, "_listViewProgram");
            this._listViewProgram.ForeColor = System.Drawing.SystemColors.ControlText;
            this._listViewProgram.FullRowSelect = true;
            this._listViewProgram.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this._listViewProgram.HideSelection = false;
            this._listViewProgram.MultiSelect = false;
            this._listViewProgram.Name = "_listViewProgram";
            this._listViewProgram.ShowItemToolTips = true;
            this._listViewProgram.Sorting = System.Windows.Forms.SortOrder.Ascending;
            this._listViewProgram.UseCompatibleStateImageBehavior = false;
            this._listViewProgram.View = System.Windows.Forms.View.Details;
            this._listViewProgram.MouseDoubleClick += new System.Windows.Forms.MouseEventHandler(this._listViewProgram_MouseDoubleClick);
            this._listViewProgram.SelectedIndexChanged += new System.EventHandler(this._listViewProgram_SelectedIndexChanged);
            this._listViewProgram.MouseUp += new System.Windows.Forms.MouseEventHandler(this._listViewProgram_MouseUp);
            this._listViewProgram.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this._listViewProgram_PreviewKeyDown);
            // 
            // _colHeadProgram
            // 
            resources.ApplyResources(this._colHeadProgram, "_colHeadProgram");
            // 
            // _colHeadName
            // 
            resources.ApplyResources(this._colHeadName, "_colHeadName");
            // 
            // _colHeadVersion
            // 
            resources.ApplyResources(this._colHeadVersion, "_colHeadVersion");
            // 
            // _colHeadDate
            // 
            resources.ApplyResources(this._colHeadDate, "_colHeadDate");
            // 
            // _help
            // 
            this._help.Owner = this;
            // 
            // PanelProgram
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this._listViewProgram);
            this.Name = "PanelProgram";
            this.ResumeLayout(false);

		}
		#endregion
		#endregion
	}
}
