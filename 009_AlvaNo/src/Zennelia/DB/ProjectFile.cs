/*
 * Reads the project list from the INI file FLPROJEKTE.CFG under the base path and turns it into
 * Project objects. ReadList must run first: it collects the numbered PROJEKT sections into _list
 * keyed by Ident and can compact the file. LoadList then turns each entry, in key order, into a
 * ProjectRecord and a Project. ReadRecord and ReadItem fill in the dates, the position count and a
 * version taken from the data file name.
 */
using System;
using System.IO;

using AlvaNo;
using Zennelia.API.DB;
using Zennelia.API.DB.Structs;
using Zennelia.Common;

namespace Zennelia.DB
{
    public class ProjectFile
    {
        private string _projecteCFG;
        private IniFile _iniFile;
        private ProgramList _programList;
        /// <summary>
        /// Maps Ident to FileItem in key order; LoadList and the cleanup both rely on that order.
        /// </summary>
        private System.Collections.SortedList _list = new System.Collections.SortedList(10);

        static string PROJECTLISTNAME = "FLPROJEKTE.CFG";

        public ProjectFile(ProgramList programList)
        {
            _programList = programList;

            _projecteCFG = Zennelia.Environment.BasePath + PROJECTLISTNAME;
        }

        /// <summary>
        /// Sections are read as PROJEKT1, PROJEKT2 and so on. Reading stops at the first section
        /// whose Ident is shorter than two characters, so a gap ends the list. A repeated Ident
        /// replaces the earlier entry only when the new one is version 1.
        /// </summary>
        public void ReadList(bool cleanUp)
        {
            bool next = true;
            int count = 0;

            _iniFile = new IniFile(_projecteCFG);

            _list.Clear();

            do
            {
                string section = string.Format("PROJEKT{0}", count + 1);
                string ident = _iniFile.ReadValue(section, "Ident", "");

                if (ident.Length > 1)
                {
                    count++;
                    FileItem fileItem = ReadItem(section);

                    if (!_list.Contains(fileItem.Ident) || fileItem.Version != 0)
                        _list[fileItem.Ident] = fileItem;
                }
                else next = false;
            } while (next);

            // With cleanUp, when duplicates shrank the list, the sections are rewritten from the
            // list and the surplus ones deleted. For example, three sections with two distinct
            // Idents rewrite PROJEKT1 and PROJEKT2 and delete PROJEKT3. The new order is key
            // order, not file order.
            if (cleanUp)
                if (_list.Count < count)
                {
                    for (int i = 0; i < count; i++)
                    {
                        string section = string.Format("PROJEKT{0}", i + 1);

                        if (i < _list.Count)
                        {
                            FileItem fileItem = _list.GetByIndex(i) as FileItem;
                            WriteItem(section, fileItem);
                        }
                        else _iniFile.DeleteSection(section);
                    }
                }
        }

        public void LoadList(System.Collections.SortedList projectList)
        {
            // One record is reused for every project, and ReadRecord sets its fields again each
            // time.
            ProjectRecord record = new ProjectRecord();

            projectList.Clear();

            for (int i = 0; i < _list.Count; i++)
            {
                ReadRecord(i, ref record);

                Project project = new Project(ref record, _programList);

                projectList.Add(project.Ident, project);
            }
        }

        public void ClearList()
        {
            _list.Clear();
        }

        private void ReadRecord(int index, ref ProjectRecord record)
        {
            FileItem fileItem = _list.GetByIndex(index) as FileItem;

            // Whether the data file exists decides the fallback for both timestamps.
            bool ex = File.Exists(fileItem.File);

            record.Author = fileItem.User;

            DateTime tChanged;
            // The stored form 'dd.MM.yy,HH:mm:ss' has 17 characters, hence the length test. A
            // shorter value falls back to the file's last access time, or to today at midnight
            // when the file is missing. The creation time below works the same way using the
            // file's creation time.
            if (fileItem.Changed.Length > 16)
                tChanged = DateTime.ParseExact(fileItem.Changed, "dd.MM.yy,HH:mm:ss", null);
            else if (ex)
                tChanged = File.GetLastAccessTime(fileItem.File);
            else tChanged = DateTime.Today;

            record.ChangeTime = Interface.UnixTimeFromDateTime(tChanged);

            DateTime tCreated;
            if (fileItem.Created.Length > 16)
                tCreated = DateTime.ParseExact(fileItem.Created, "dd.MM.yy,HH:mm:ss", null);
            else if (ex)
                tCreated = File.GetCreationTime(fileItem.File);
            else tCreated = DateTime.Today;

            record.CreateTime = Interface.UnixTimeFromDateTime(tCreated);

            // A blank count gives 0; a non-numeric one makes short.Parse throw.
            if (fileItem.NumberPositions.Trim().Length > 0)
                record.NumberOfPositions = short.Parse(fileItem.NumberPositions);
            else record.NumberOfPositions = 0;

            record.Passwort = "";
            record.Path = fileItem.File;

            record.Version = (ushort)fileItem.Version;
            // Size holds the marshalled byte size of the record struct.
            record.Size = (short)System.Runtime.InteropServices.Marshal.SizeOf(record.GetType());

            return;
        }

        private FileItem ReadItem(string section)
        {
            FileItem fileItem = new FileItem();

            fileItem.Ident = _iniFile.ReadValue(section, "Ident", "");
            fileItem.Path = _iniFile.ReadValue(section, "Path", "");
            fileItem.Name = _iniFile.ReadValue(section, "Name", "");
            fileItem.File = _iniFile.ReadValue(section, "File", "");
            fileItem.Created = _iniFile.ReadValue(section, "Created", "");
            fileItem.Changed = _iniFile.ReadValue(section, "Changed", "");
            fileItem.Ctrl = _iniFile.ReadValue(section, "Ctrl", "");
            fileItem.User = _iniFile.ReadValue(section, "User", "");
            fileItem.NumberPositions = _iniFile.ReadValue(section, "Number Positions", "");
            fileItem.UNCPath = _iniFile.ReadValue(section, "UNCPath", "");
            fileItem.UNCFile = _iniFile.ReadValue(section, "UNCFile", "");

            // Version 1 marks entries whose File contains PROJECTDATA.FLDB, matched
            // case-sensitively; all others are version 0.
            if (fileItem.File.IndexOf("PROJECTDATA.FLDB") >= 0)
                fileItem.Version = 1;
            else fileItem.Version = 0;

            return fileItem;
        }

        private void WriteItem(string section, FileItem item)
        {
            _iniFile.WriteValue(section, "Ident", item.Ident);
            _iniFile.WriteValue(section, "Path", item.Path);
            _iniFile.WriteValue(section, "Name", item.Name);
            _iniFile.WriteValue(section, "File", item.File);
            _iniFile.WriteValue(section, "Created", item.Created);
            _iniFile.WriteValue(section, "Changed", item.Changed);
            _iniFile.WriteValue(section, "Ctrl", item.Ctrl);
            _iniFile.WriteValue(section, "User", item.User);
            _iniFile.WriteValue(section, "Number Positions", item.NumberPositions);
            _iniFile.WriteValue(section, "UNCPath", item.UNCPath);
            _iniFile.WriteValue(section, "UNCFile", item.UNCFile);
        }
    }
}
