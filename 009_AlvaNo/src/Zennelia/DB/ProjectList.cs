/*
 * Keeps an in-memory cache of projects, sorted by an upper-cased key, that mirrors the records of
 * the API.DB project database. The constructor loads the cache through Create(). Later calls add,
 * remove, copy, convert, move and delete projects through API.DB.Interface.Project, keep the cache
 * in step and announce changes through Notify. Database records are walked with GetFirst and then
 * GetNext(result + 1) until a negative result. Most lookups by name or path are linear scans of
 * the cache and compare without regard to case.
 */
using System;
using System.Collections.Generic;
using System.Text;

namespace Zennelia.DB
{
    public class ProjectList : Error
    {

        public const string ProjectFile = "ProjektDaten.FL";

        /// <summary>
        /// Maps upper-cased identifiers to Project objects. Keys compare case-sensitively, so every
        /// lookup upper-cases the identifier first.
        /// </summary>
        private System.Collections.SortedList _projectList;
        private Common.ProgramList _programList;

        //#############################################################################################################
        #region "Constructor "
        /// <summary>Default constructor.</summary>
        public ProjectList(Zennelia.Common.ProgramList programList)
        {
            this._programList = programList;
            this._projectList = new System.Collections.SortedList(10);
            // Loads the cache before subscribing, so the first position event arrives with a
            // filled list.
            this.Create();

            // Subscribes to the static position event for the lifetime of the process. The handler
            // below is empty.
            Notify.OnPositionEvent += new Notify.PositionEvent(this.OnPositionModified);
        }
        #endregion

        //#############################################################################################################
        #region "Event _modified"

        /// <summary> Event invoked when position event is occured. </summary>
        public void OnPositionModified(object sender, EventArgs e)
        {
        }
        #endregion

        //#############################################################################################################
        #region "Eigenschaften"

        public Project Project(string ident)
        {
            // Returns null when the identifier is not cached. A null ident throws.
            return (Project)_projectList[ident.ToUpper()];
        }

        public Project Project(int index)
        {
            // Index into the sorted order of the keys. It throws when index is outside 0..Count-1.
            return (Project)_projectList.GetByIndex(index);
        }

        public int Count
        {
            get { return _projectList.Count; }
        }

        public System.Collections.IList List
        {
            // A live view of the values in key order, so later changes to this list show through
            // it.
            get { return _projectList.GetValueList(); }
        }
        #endregion

        //#############################################################################################################
        #region "Methoden "

        public bool Contains(string ident)
        {
            return _projectList.ContainsKey(ident.ToUpper());
        }

        public void Remove(string ident)
        {
            // Removes the entry only from the cache. The database and subscribers are not told.
            _projectList.Remove(ident.ToUpper());
        }

        /// <summary>
        /// Entfernt ein Projekt aus FLTools.
        /// </summary>
        /// <param name="project">Das zu entfernende Projekt.</param> 
        public bool Remove(Project project)
        {
            API.DB.Structs.EXCHANGE exchange = project.Exchange();

            // Success is a strictly positive code. Only then is the project dropped from the cache
            // and ProjectRemove raised, and the code is kept in the error state.
            Error.Code = API.DB.Interface.Project.Remove(ref exchange);
            if (Error.Code > 0)
            {
                _projectList.Remove(project.Ident.ToUpper());
                Notify.EventProject(project, Action.ProjectRemove);
                return true;
            }
            return false;
        }

        /// <summary>
        /// Create a project from path.
        /// </summary>
        /// <param name="ident">Ident of project, is path and filename.</param> 
        public Project Create(string ident)
        {
            API.DB.Structs.ProjectRecord proInfo = new API.DB.Structs.ProjectRecord();

            // The cached object is fetched first, so a project that is already known is returned
            // as it is and not rebuilt from the database.
            Project project = (Project)_projectList[ident.ToUpper()];
            // If the database has no matching record, the cached entry or null is returned.
            if (this.APIFind(ident, ref proInfo))
            {
                if (project == null)
                {
                    project = new Project(ref proInfo, _programList);
                    Add(project);
                }
            }
            return project;
        }

        public string CreateUniqueName(string projectName)
        {
            int i = 1;
            // Cuts off a trailing counter from the last "(" onward, but only when "(" is not the
            // first character. For example, "Plan(3)" becomes "Plan".
            int pos = projectName.LastIndexOf("(");
            if (pos > 0)
            {
                projectName = projectName.Substring(0, pos);
            }

            string name = projectName;

            // Tries suffixes 1, 2, … until the name is free. For example, if "Plan" and "Plan(1)"
            // exist, the result is "Plan(2)". If the bare name is free, it is returned unchanged.
            while (NameExist(name))
            {
                name = string.Format("{0}({1})", projectName, i.ToString());
                i++;
            }
            return name;
        }

        public void Add(Project project)
        {
            string ident = project.Ident;
            // A duplicate identifier is ignored and the first object stays in the cache.
            if (!_projectList.ContainsKey(ident.ToUpper()))
            {
                _projectList.Add(ident.ToUpper(), project);
            }
        }

        public bool AddExisting(string projectFile, string name)
        {
            API.DB.Structs.ProjectRecord proRecord = new Zennelia.API.DB.Structs.ProjectRecord();
            // A negative result means the file's properties could not be read.
            int result = API.DB.Interface.Project.GetPropertyFromFile(projectFile, ref proRecord);
            if (result >= 0)
            {
                // A null name gives a unique name based on the one stored in the file. A given
                // name is used as it is, without a uniqueness check.
                string newName = (name == null) ? CreateUniqueName(proRecord.Name) : name;
                result = API.DB.Interface.Project.ToActiv(projectFile, newName);
                if (result >= 0)
                {
                    // Properties are read again after activation so that the cached project
                    // reflects the record as activated. No event is raised for this addition.
                    API.DB.Interface.Project.GetPropertyFromFile(projectFile, ref proRecord);
                    Add(new Project(ref proRecord, _programList));
                    return true;
                }
            }
            return false;
        }

        public void UpdateProject(string ident)
        {
            API.DB.Structs.ProjectRecord proInfo = new API.DB.Structs.ProjectRecord();
            int result = API.DB.Interface.Project.GetFirst(ref proInfo);
            ident = ident.ToUpper();

            while (result >= 0)
            {
                // A record matches when its Path followed by its Name equals the ident, compared
                // without regard to case.
                string s = proInfo.Path + proInfo.Name;
                s = s.ToUpper();
                if (s == ident)
                {
                    Project project = (Project)_projectList[ident];
                    if (project != null)
                    {
                        // An existing object is updated in place, so references held elsewhere see
                        // the new data.
                        project.ProInfo = proInfo;
                    }
                    else
                    {
                        project = new Project(ref proInfo, _programList);
                        _projectList.Add(ident, project);
                    }
                    // Stops at the first match. If nothing matches, the cache is left unchanged.
                    return;
                }
                result = API.DB.Interface.Project.GetNext(result + 1, ref proInfo);
            }
        }

        /// <summary>
        /// Carry the project data record.
        /// </summary>
        /// <param name="ident">Ident of project, is path and filename.</param> 
        /// <param name="proInfo">Reference to Protokoll.ProjectRecord.</param> 
        public bool APIFind(string ident, ref API.DB.Structs.ProjectRecord proInfo)
        {
            string fullPath;
            bool found = false;

            API.DB.Structs.ProjectRecord tmp = new API.DB.Structs.ProjectRecord();

            int result = API.DB.Interface.Project.GetFirst(ref tmp);
            while (result >= 0)
            {
                fullPath = tmp.Path;

                // Only the record's Path is compared, without regard to case. Unlike
                // UpdateProject, the name is not appended.
                if (fullPath.ToUpper() == ident.ToUpper())
                {
                    // proInfo is written only on a match. Otherwise the caller's value is left as
                    // it was.
                    proInfo = tmp;
                    found = true;
                    break;
                }
                result = API.DB.Interface.Project.GetNext(result + 1, ref tmp);
            }
            return found;
        }

        /// <summary>
        /// Lädt erneut die Projektliste aus der Datenbank neu.
        /// </summary>
        public void Refresh(bool notify)
        {
            // A new list is built so that projects no longer in the database drop out when it
            // replaces the old one.
            System.Collections.SortedList projectSortedList = new System.Collections.SortedList(this._projectList.Count);

            API.DB.Structs.ProjectRecord proRecord = new API.DB.Structs.ProjectRecord();

            for (int i = API.DB.Interface.Project.GetFirst(ref proRecord);
	             i >= 0 && proRecord.Name.Length > 0;
	             i = API.DB.Interface.Project.GetNext(i + 1, ref proRecord))
            {
                if (proRecord.Ident != 0)
                {
                    // This method keys entries by the record's Ident number as text, while Add
                    // keys by project.Ident upper-cased.
                    string strIdent = proRecord.Ident.ToString();
                    // Reusing the existing object for a key keeps references held by callers
                    // valid. Only its record data is replaced.
                    Project project = this._projectList[strIdent] as Project;
                    if (project == null) // existiert noch nicht
                    {
                        project = new Project(ref proRecord, _programList);
                    }
                    else
                    {
                        project.ProInfo = proRecord;
                    }

                    // A record whose key has already been added is skipped, so the first one wins.
                    if (!projectSortedList.ContainsKey(strIdent))
                    {
                        projectSortedList.Add(strIdent, project);
                    }
                }
            }
            this._projectList = projectSortedList;

            if (notify)
            {
                // A single list-level event with a null project tells subscribers to reread the
                // whole list.
                Notify.EventProject(null, Action.ProjectList);
            }
        }

        /// <summary>
        /// Create all project from OPSY exchange.
        /// </summary>
        public void Create()
        {
            API.DB.Structs.ProjectRecord proInfo = new API.DB.Structs.ProjectRecord();
            int result = -1;

            // Clears the cache so that it reflects only the current database records.
            _projectList.Clear();
            result = API.DB.Interface.Project.GetFirst(ref proInfo);
            while (result >= 0 && proInfo.Name.Length > 0)
            {
                // Records with Ident 0 are skipped, and locked projects are left out of the cache.
                // Refresh, by contrast, does not filter out locked ones.
                if (proInfo.Ident != 0)
                {
                    Project project = new Project(ref proInfo, _programList);
                    if (!project.Locked)
                    {
                        Add(project);
                    }
                }
                result = API.DB.Interface.Project.GetNext(result + 1, ref proInfo);
            }
        }

        /// <summary>
        /// Completly deletes a project from database.
        /// </summary>
        /// <param name="project">The project.</param> 
        public bool Delete(Project project)
        {
            API.DB.Structs.EXCHANGE exchange = project.Exchange();
            int result = 0;

            // Here a result of zero or more counts as success, unlike Remove(Project), which needs
            // a positive code.
            result = API.DB.Interface.Project.Delete(ref exchange);
            if (result >= 0)
            {
                Remove(project.Ident);
                Notify.EventProject(project, Action.ProjectDelete);
                return true;
            }
            return false;
        }

        /// <summary>
        /// Convert a project to new version.
        /// </summary>
        /// <param name="project">Class Project</param>
        /// <param name="destination">Zieldatei</param>
        public bool Convert(Project project, string destination)
        {
            string pathAndFile = project.PathAndFile;
            int result;
            API.DB.Structs.ProjectRecord proInfoNew = new API.DB.Structs.ProjectRecord();

            try
            {
                // An exception from the conversion is treated as a failed conversion (result 0).
                result = API.DB.Interface.Project.Convert(pathAndFile, destination, ref proInfoNew);
            }
            catch (System.Exception)
            {
                result = 0;
            }
            // Only 0 counts as failure here, and the reason is recorded in Error.Enum.
            if (result == 0)
            {
                Error.Enum = Reason.ProjectConvert;
                return false;
            }

            // The old project is removed from the database list and the cache before the converted
            // one is registered.
            if (Remove(project))
            {
                // The converted project keeps the old display name and is activated under it.
                proInfoNew.Name = project.Name;
                Project projectNew = new Project(ref proInfoNew, _programList);
                result = API.DB.Interface.Project.ToActiv(projectNew.PathAndFile, projectNew.Name);
                if (result >= 0)
                {
                    Add(projectNew);
                    // Reloads the whole cache and raises the list event, so subscribers rebuild
                    // their views.
                    Refresh(true);
                    return true;
                }
                else
                {
                    Error.Enum = Reason.ProjectToList;
                }
            }
            else
            {
                Error.Enum = Reason.InternalError;
            }

            return false;
        }

        /// <summary>
        /// Copy a project to new path and rename name.
        /// </summary>
        /// <param name="project">Class Project</param>
        /// <param name="path">New path</param>
        /// <param name="name">New name of project</param>
        /// <param name="author">Name of autor</param>
        public bool CopyTo(Project project, string path, string name, string author)
        {
            API.DB.Structs.EXCHANGE src = project.Exchange();
            // The destination starts from the source's exchange data, and only the path, name and
            // author are changed.
            API.DB.Structs.EXCHANGE dst = project.Exchange();
            dst.DataPath = path;
            dst.ProjectName = name;
            dst.Author = author;

            int result = API.DB.Interface.Project.Copy(ref src, ref dst);
            if (result >= 0)
            {
                API.DB.Structs.ProjectRecord proInfo = new API.DB.Structs.ProjectRecord();
                // Reads the new project's record through the destination exchange and keeps the
                // code in the error state for callers.
                Error.Code = API.DB.Interface.Project.GetProperty(ref dst, ref proInfo);
                if (Error.Code >= 0)
                {
                    Project project2 = new Project(ref proInfo, _programList);

                    Error.Code = API.DB.Interface.Project.ToActiv(project2.PathAndFile, project2.Name);
                    if (Error.Code >= 0)
                    {
                        Add(project2);
                        // Only a fully registered copy is cached and announced as new.
                        Notify.EventProject(project2, Action.ProjectNew);
                        return true;
                    }
                }
            }
            return false;
        }

        public bool Exist(ref API.DB.Structs.ProjectRecord proItem)
        {
            for (int i = 0; i < this._projectList.Count; i++)
            {
                Project project = (Project)this._projectList.GetByIndex(i);
                // Matches a cached project's full path against the record's Path, without regard
                // to case.
                if (string.Compare(project.PathAndFile, proItem.Path, true) == 0)
                {
                    return true;
                }
            }
            return false;
        }

        public Project FromPathAndFile(string pathAndFile)
        {
            for (int i = 0; i < this._projectList.Count; i++)
            {
                Project project = this._projectList.GetByIndex(i) as Project;
                if (string.Compare(project.PathAndFile, pathAndFile, true) == 0)
                {
                    return project;
                }
            }
            return null;
        }


        /// <summary>
        /// Only asks the database to move the project and returns true for a positive result. The
        /// cache is not changed here and no event is raised.
        /// </summary>
        public bool Move(Project project, string destination, string name, string autor)
        {
            API.DB.Structs.EXCHANGE src = project.Exchange();
            API.DB.Structs.EXCHANGE dst = src;
            dst.DataPath = destination;
            dst.ProjectName = name;
            dst.Author = autor;

            return API.DB.Interface.Project.Move(ref src, ref dst) > 0;
        }

        public bool NameExist(string name)
        {
            for (int i = 0; i < this._projectList.Count; i++)
            {
                Project project = this._projectList.GetByIndex(i) as Project;
                // The first match in key order is used, and names compare without regard to case.
                if (string.Compare(project.Name, name, true) == 0)
                {
                    return true;
                }
            }
            return false;
        }

        public string IdentFromName(string name)
        {
            for (int i = 0; i < this._projectList.Count; i++)
            {
                Project project = this._projectList.GetByIndex(i) as Project;
                if (string.Compare(project.Name, name, true) == 0)
                {
                    return project.Ident;
                }
            }
            // Returns null when no cached project has that name.
            return null;
        }

        public Project ProjectFromName(string name)
        {
            for (int i = 0; i < this._projectList.Count; i++)
            {
                Project project = this._projectList.GetByIndex(i) as Project;
                if (string.Compare(project.Name, name, true) == 0)
                {
                    return project;
                }
            }
            return null;
        }


        public bool New(string path, string name, string author)
        {
            API.DB.Structs.EXCHANGE exchange = new Zennelia.API.DB.Structs.EXCHANGE();
            exchange.DataPath = path;
            exchange.ProjectName = name;
            exchange.Author = author;
            // New projects use the temporary path from the application's Environment and an empty
            // description.
            exchange.TmpPath = Environment.TmpPath;
            exchange.Description = "";

            int result = API.DB.Interface.Project.New(ref exchange);
            if (result >= 0)
            {
                API.DB.Structs.ProjectRecord proInfo = new API.DB.Structs.ProjectRecord();
                result = API.DB.Interface.Project.GetProperty(ref exchange, ref proInfo);
                if (result >= 0)
                {
                    Project project = new Project(ref proInfo, _programList);
                    // A locked new project is not cached or announced, but the method still
                    // reports success.
                    if (!project.Locked)
                    {
                        Add(project);
                        Notify.EventProject(project, Action.ProjectNew);
                    }
                }
                // True once the database has created the project, even if reading its properties
                // afterwards fails.
                return true;
            }
            return false;
        }

        //#############################################################################################################
        #endregion

    }
}
