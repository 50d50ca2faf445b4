/*
 * Drives the program launcher page: fills a tree view with built-in and user-defined program
 * groups and shows a group's programs in a list view. It lets the user add executables or
 * shortcuts to groups, copy selected programs into another group, create groups and start
 * programs. User groups are read from FLGroup.XML when Open runs and written back on Close or
 * SaveConfig. SetSelected captures the list view selection into _selectedProgramms, which
 * AddSelected then adds to another group and clears, so the two are called in that order. The list
 * view's Tag is read as the group currently shown.
 */
using System;
using System.ComponentModel;

using System.IO;
using System.Windows.Forms;
using Zennelia.Common;
using Zennelia.Printing;
using AlvaNo.Common;

namespace AlvaNo.Programmes
{
    /// <summary>
    /// Controller
    /// </summary>
    public class	Controller	: AlvaNo.Common.Controller
	{
        internal ViewPage       _programPage;
        internal   System.Windows.Forms.ListView _listProgram;
        private    System.Windows.Forms.TreeView _treeGroup ;
        private GroupList   _zenneliaGroups;
        private GroupList   _userGroups;
        private FLProgram[]  _selectedProgramms;

        // Konstruktor
        public	Controller( ViewPage page ) : base( page )
		{
            _programPage = page;
            _listProgram = _programPage._listProgram;
            _treeGroup   = _programPage._treeGroup;
            // Keeps the selected group highlighted when the tree loses focus.
            _treeGroup.HideSelection = false;
        }
       
		public override void Open()
		{
            _treeGroup.Nodes.Clear();

            _listProgram.SmallImageList = Zennelia.Common.ProgramList.ImageListSmall;
            _listProgram.LargeImageList = Zennelia.Common.ProgramList.ImageListLarge;

            // Built-in groups and user groups both add their nodes to the same tree node
            // collection. The user file is read only when it exists.
            _zenneliaGroups = new GroupList( _treeGroup.Nodes  );
            _zenneliaGroups.CreateZennelia();

            _userGroups = new GroupList(  _treeGroup.Nodes  );
            string xmlFile = Zennelia.Environment.IniPath + "FLGroup.XML";

            if( System.IO.File.Exists( xmlFile ))
                _userGroups.Read( xmlFile );
            
            _treeGroup.ExpandAll();

            // After expanding, the first child of the first root node is selected; this expects at
            // least one root node with a child.
            TreeNode node = _treeGroup.Nodes[0] as TreeNode;
            _treeGroup.SelectedNode = node.FirstNode;

            _programPage.AdjustProgramView();
            _listProgram.View = View.Details;
        }
		 
        public void SaveConfig()
        { 
            string xmlFile = Zennelia.Environment.UserPath + "FLGroup.XML";
            _userGroups.Write( xmlFile ); 
        }

		public override bool Active
        {
            set
            {
                base.Active = value;
            }
        }

		public override void Close()
        {
            // Skipped when Open never ran, since user groups are created only there.
            if( _userGroups != null)
            {
                string xmlFile = Zennelia.Environment.IniPath + "FLGroup.XML";
                _userGroups.Write( xmlFile ); 
            }
        }
        #region Public-Methode       

        public GroupList UserGroups { get{ return _userGroups; } }

        /// <summary>
        /// Copies the selected programs from the list items' Tags and returns their count. With
        /// remove set, the programs are also removed from the shown group unless it is protected.
        /// The list items are then deleted from index 0 until none remain, and count ends equal to
        /// the number removed. Example: 3 selected items give 3 either way. No selection returns 0
        /// and keeps the previously captured programs.
        /// </summary>
        public int SetSelected( bool remove )
        {
            System.Windows.Forms.ListView.SelectedListViewItemCollection selectedItems = _listProgram.SelectedItems;
            int count = 0;

            if (selectedItems.Count > 0)
            {
                _selectedProgramms = new FLProgram[selectedItems.Count];
                count = 0;
                for (; count < selectedItems.Count; count++)
                {
                    _selectedProgramms[count] = (FLProgram)selectedItems[count].Tag;
                }
                if (remove == true)
                {
                    Group group = _listProgram.Tag as Group;
                    if (group != null && !group.Protected)
                        foreach (FLProgram program in _selectedProgramms)
                            group.Remove(program);
                    count = 0;
                    for (; selectedItems.Count > 0; count++)
                        selectedItems[0].Remove();
                }
            }
            return count;
        }
        public void AddSelected( Group group, bool showAll )
        {
            // Adding to the default user group is ignored.
            if( group != _userGroups.Default )
            {
                _listProgram.BeginUpdate();
                foreach( FLProgram item in _selectedProgramms )
                {
                    // Programs already in the group with the same key and name are skipped, so
                    // repeating the call adds no duplicates.
                    FLProgram programm = group.FindProgram( item.Key, item.Name );
                    if( programm == null )
                    	group.Add( item );
                }

                group.ShowGroup( _listProgram, showAll  );
                _listProgram.EndUpdate();			
                // Cleared here, so SetSelected must run again before the next call.
                _selectedProgramms  = null;
            }
        }

        public FLProgram AddProgram( 
                                string name, 
                                string arguments, 
                                string description,
                                string version,
                                string file,
                                string directory,
                                Group group )
        {
            // Returns null when the file does not exist.
            if( System.IO.File.Exists( file ) )
            {
                // A program already known to the program list for this file is reused. Only an
                // unknown file creates a new Program, which is also added to the user groups.
                FLProgram program = MainFrame.ProgramList.FromFile( file );
                if( program == null )
                {
                    program = new Program(   name, arguments, description, version, file, directory,MainFrame.ProgramList); 
                    _userGroups.Add( program );
                }
                
                group.Add( program );
                // The list is redrawn only when the target group is the one currently shown.
                if( group == _listProgram.Tag )
                {
                    ViewPage view = this.ViewPage as ViewPage;
                    group.ShowGroup( _listProgram , view.AllVisible );
                }
                return program;
            }            
            return null;
        } //AddProgram
        
        public void AddProgramms( string[] files, Group group)
        {
            // One VersionInfo is reused; setting File points it at each executable before its
            // versions are read.
            VersionInfo versionInfo = new VersionInfo();
            foreach( string file in files )
            {
                string extension = System.IO.Path.GetExtension( file);
                // Extensions are compared in upper case, so .lnk and .LNK both match. A shortcut
                // is accepted only when its target is an .exe, and then the shortcut's arguments,
                // description and working directory are used. Files with other extensions are
                // ignored.
                if (extension.ToUpper() == ".LNK")
                {
                    ShellShortcut shortCut = new ShellShortcut(file);
                    string path = shortCut.Path;
                    extension = System.IO.Path.GetExtension( path);
                    if (extension.ToUpper() == ".EXE")
                    {
                        string name = System.IO.Path.GetFileNameWithoutExtension(path);
                        versionInfo.File = path;
                        AddProgram( name,
                            shortCut.Arguments,
                            shortCut.Description,
                            versionInfo.ProductVersion,
                            path,
                            shortCut.WorkingDirectory,
                            group);
                    }
                }
                else if (extension.ToUpper() == ".EXE")
                {
                    // A plain executable gets no arguments, its file description, and its own
                    // folder as working directory.
                    string name = System.IO.Path.GetFileNameWithoutExtension(file );
                    versionInfo.File = file;
                    string directory = System.IO.Path.GetDirectoryName( file );
                    AddProgram(name,
                            "",
                            versionInfo.FileDescription,
                            versionInfo.ProductVersion,
                            file,
                            directory ,group);
                }
            }
        }

        public void ExecuteProcess( FLProgram program )
        {
            if( program != null )
            {
                // A program that does not exist shows a message and is not started.
                if( program.Exist == false )
                {
                    string text = string.Format( "Das Programm {0} ist nicht installiert !",
                        program.Name );
                    MessageBox.Show( text, "AlvaNo",
                          MessageBoxButtons.OK,
                          MessageBoxIcon.Exclamation );
                    return ;
                }
                // A program already running is not started again. With an active project, the
                // project's data path and name are passed along.
                if( program.IsExecute == false )
                { 
                    Zennelia.DB.Project activeProject = ViewManager.ActiveProject ;
                    if(activeProject != null )
                        program.Execute( activeProject.DataPath, 
                                          activeProject.Name, null, 
                                          false, false );
                    else
                        program.Execute(  false ); 
                }
            }
        }

        public void CreateProgram()
        {
            Dialog.Program dialog = new Dialog.Program( this );
            // The dialog is preset with the group selected in the tree. The program is added only
            // when the user confirms and a group was selected.
            Group groupSelected = _treeGroup.SelectedNode.Tag as Group;
            if( groupSelected != null )
            {            
               dialog.Group = groupSelected;
            }

            DialogResult result = dialog.ShowDialog();
            if( result == DialogResult.OK )
            {
                if( groupSelected != null )
                {
                    _listProgram.BeginUpdate();
                    AddProgram( dialog.ProgramName, 
                                dialog.Arguments, dialog.Description,
                                dialog.Version,
                                dialog.FileName, dialog.Directory, groupSelected );
                    _listProgram.EndUpdate();
                }
            }
        }

        public void CreateGroup()
        {
            Dialog.Rename dialog = new AlvaNo.Programmes.Dialog.Rename(  
                AlvaNo.Programmes.Dialog.Rename.EnumDialog.GroupName );
            DialogResult result = dialog.ShowDialog();
            if( result == DialogResult.OK )
            {
                string name = dialog.ElementName;
                // Empty names are ignored, and a group whose name already exists is not created
                // again.
                if( name.Length > 0 )
                {
                    Group group = _userGroups.FindGroup( name );
                    if( group == null )
                    {
                        group = _userGroups.CreateGroup( name, 0, false );
                    }
                }
            }

        }
        #endregion
		public Array Selected
		{ 
            get{ return _selectedProgramms; }
            // Values assigned here are ignored.
            set{}
        }		
    }
}
