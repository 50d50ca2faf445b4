/*
 * Edits a document section made of empty pages and lets the user set its name, description, page
 * format and page count. The controller supplies the section data: one constructor looks it up by
 * ident, and the other two leave it to the base class. Edit opens the property dialog. When the
 * dialog is confirmed, the project's pages are reflowed and its index and title are refreshed. The
 * tree icon is shared by all instances and is set once through SetIcon.
 */
using AlvaNo.Document;
using AlvaNo.Document.Processor;
using AlvaNo.Document.Dialog;

using AlvaNo.Document.Sections;
using C1.Win.C1Command;
using System.Windows.Forms;
using System.Drawing;

namespace AlvaNo.Document.Processor
{
    /// <summary>
	/// Bearbeitet einen Abschnitt mit leeren Seiten
	/// </summary>
	public class Vacant : Section
	{
        public static Image TreeIcon;
        /// <summary>
        /// Backing store for Icon; it stays null until SetIcon is called.
        /// </summary>
        private static Image _treeIcon = null;
        #region constructors
        public Vacant(Controller controller, AlvaNo.Document.Sections.Section parent,
             string ident)
			: base(controller)
		{
			// The section data is looked up in the controller's project by ident, so the ident
			// must already exist there.
			_data = _controller.Project[ident];
		}

        public Vacant(Controller controller, AlvaNo.Document.Sections.Section folder)
            : base(controller, folder)
        {
        }

        public Vacant(Controller controller)
            : base(controller)
        {
        }
        #endregion constructors

        public static void SetIcon(Image icon)
        {
            _treeIcon = icon;
        }

        public override EnumObject ObjectType
        {
            get { return EnumObject.Vacant; }
        }

        public override Image Icon
        {
            get { return _treeIcon; }
        }

        #region Aufgaben
        #region Bearbeiten
        #region Eigenschaften - Steuerung
        public override void Edit()
        {
            Property();
        }
        #endregion Eigenschaften - Steuerung

        public override bool CanCommand(C1Command command, object commandKey)
        {
            EnumCommand key = (EnumCommand)commandKey;
            bool result = !SectionData.Locked;
            switch (key)
            {
                case EnumCommand.Property:
                    // Editing properties is allowed only when the section is movable; every other
                    // command is left to the base class.
                    result = SectionData.Movable;
                    break;
                default:
                    result = base.CanCommand(command, commandKey);
                    break;
            } // switch
            return result;
        }

        /// <summary>
        /// Eigenschaften der Datei
        /// </summary>
        public override void Property()
        {
            // If the data is not an empty-pages section, the method does nothing.
            AlvaNo.Document.Sections.Vacant section = _data as AlvaNo.Document.Sections.Vacant;
            if (section != null) 
            {
                EmptyPages dlg = new EmptyPages();
                dlg.SectionName = section.Name;
                dlg.Description = section.Description;
                dlg.CountPages = section.PageCount;
                dlg.Format = section.Format;

                if (dlg.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                {
                    section.Name = dlg.SectionName;
                    section.Description = dlg.Description;
                    section.Format = dlg.Format;
                    section.PageCount = dlg.CountPages;
                    // Once the values are written back, the section is marked modified and pages
                    // are reflowed, because a new page count shifts the page numbers of later
                    // sections. The index is then flagged as out of date and the title is updated.
                    section.Modified = true;
                    Project project = section.Project;
                    project.TaskManager.ReflowPages();
                    project.Index.Dirty = true;
                    project.SectionManager.UpdateTitle(section);
                } // OK
            }
        }	    
        #endregion Bearbeiten
        #endregion Aufgaben
    }
}
