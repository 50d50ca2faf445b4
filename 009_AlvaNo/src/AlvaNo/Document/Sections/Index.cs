/*
 * Provides the project's table-of-contents section, a fixed folder that cannot be moved, is always
 * active after construction and has no children or description. CreatePrintPages turns it into
 * print pages by passing the project layout's page settings and styles to an index renderer and
 * letting the project's section manager write the entries. The result's page count is kept for the
 * section.
 */
using System;

using Zennelia.Common;
using Zennelia.Printing;

using AlvaNo.Document.Page;
using AlvaNo.Document.Sections.Render;

namespace AlvaNo.Document.Sections
{
    public class Index : Folder
    {
        public const string ID = "!INDEX!";

        /// <summary>
        /// Uses "Index" as the display name and the fixed ID.
        /// </summary>
        public Index(Project project)
            : this(project, "Index")
        {
            _format = EnumFormat.Name;
        }

        public Index(Project project, string name)
            : base(project, name,ID)
        {
            _name = name;
            _active = true;
            _locked = false;
            _movable = false;
            _format = EnumFormat.Name;
        }

        /// <summary>
        /// Bestimmt ob das Item gelöscht werden kann.
        /// </summary>
        public override bool OnDelete()
        {
            return true;
        }

        /// <summary>
        /// Bestimmt ob das Item zerstört werden kann.
        /// </summary>
        public override bool OnRemove()
        {
            return false;
        }

        public override bool Load(Zennelia.Common.XmlSection section)
        {
            if (base.Load(section))
            {
                // Set again after the base load so loaded data cannot make the index movable.
                _movable = false;
                return true;
            }
            return false;
        }

        public override bool Empty
        {
            // Empty when the project's section list holds exactly one entry.
            get { return _project.Sections.Count == 1; }
        }
        public override string Description
        {
            get{ return ""; }
            set { } // keine Beschreibung beim Inhaltsverzeichnis
        }
        public override bool Childless
        {
            get { return true; }
        }
        /// <summary>
        /// Returns null and leaves the page count unchanged when the section is inactive; the dirty
        /// flag is cleared in both cases.
        /// </summary>
        protected override CymeRa CreatePrintPages()
        {
            _dirty = false;
            if (Active)
            {
                // Page Layout
                AlvaNo.Document.Sections.Render.Index builder = new AlvaNo.Document.Sections.Render.Index(this, _project.Layout.PageSettings);
                // The builder is held in _documentBuilder only while rendering and cleared again
                // afterwards.
                _documentBuilder = builder;

                builder.ProjectName = _project.Name;
                builder.LockedPage = PagesLocked;

                Style standardStyle = (Style)Project.Layout.Styles[Layout.Title];

                // Chapter and section styles are copies, so changing their padding does not alter
                // the shared layout styles.
                Style chapterStyle = new Style((Style)Project.Layout.Styles[Layout.Highlight]);
                chapterStyle.Padding = new Padding(0f, 0f, 2f, 1f);

                Style sectionStyle = new Style((Style)Project.Layout.Styles[Layout.Standard]);
                sectionStyle.Padding = new Padding(0f, 0f, 0.5f, 0.5f);

                builder.SetDefaultStyle(standardStyle);
                builder.SetTitleStyle(standardStyle);
                builder.SetHeader(Header);
                builder.PageBorder = this._project.Layout.PageBorder;

                // Default, title, header and border must be set before RenderStart; chapter and
                // section styles are set after it and before the entries are rendered.
                builder.RenderStart();

                // Kapitelstil
                builder.SetChapterStyle(chapterStyle);
                // Artikelstil
                builder.SetSectionStyle(sectionStyle);

                // Inhaltsverzeichnis erstellen.
                _project.SectionManager.RenderIndex(builder);

                builder.RenderEnd();

                _documentBuilder = null;
                // The page count comes from the finished print document, after RenderEnd.
                _pageCount = builder.PrintDocument.Pages.Count;
                return builder.PrintDocument;
            }
            return null;
        }

    }
}
