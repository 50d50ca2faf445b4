/*
 * Wraps one position record of a project held in the native database, reached through
 * Interface.Position calls. Those calls take an EXCHANGE built from the project, the position name
 * and its program. _dbRecord is a local copy: most setters change only that copy, while Rename,
 * CreateTime, ChangeFlag and Update go to the store and then reread or patch it. Bit flags in
 * Control hold lock, visibility, archive and validity state. Attached files sit in the project's
 * file folder under a prefix made from program name and ID. They are copied, deleted or zipped
 * together with an exported .pos file.
 */
using AlvaNo;
using Zennelia.API.DB;
using Zennelia.API.DB.Structs;
using Zennelia.Common;

namespace Zennelia.DB
{
    public class Position : Error
    {
        /// <summary>
        /// Bit masks tested against Control; several can be set at the same time.
        /// </summary>
        public const ushort FLAG_LOCK = 0x0001;
        public const ushort FLAG_PREVIEW = 0x0002;
        public const ushort FLAG_DOCUMENT = 0x0004;

        public const ushort FLAG_NOTOK = 0x0010;
        public const ushort FLAG_INVALID = 0x0020;
        public const ushort FLAG_VISIBLE = 0x0040;

        /// <summary>
        /// Clipboard formats, registered by name, for data holding one position or several.
        /// </summary>
        public static System.Windows.Forms.DataFormats.Format FormatPosition = System.Windows.Forms.DataFormats.GetFormat("DBPosition");
        public static System.Windows.Forms.DataFormats.Format FormatPositions = System.Windows.Forms.DataFormats.GetFormat("DBPositions");

        private static char[] _trimChars = new char[] { ' ' };

        private bool _activ;
        private ushort _programKey;
        private Project _project;

        internal PositionRecord _dbRecord;

        public Position() { _programKey = 0; }

        /// <summary>
        /// If the short name is longer than the extended name, the trimmed short name replaces it;
        /// otherwise the extended name is only right-trimmed. For NameShort 'ABC   ' and Name 'AB'
        /// the lengths are 6 and 2, so Name becomes 'ABC'. Trailing spaces count in the comparison.
        /// </summary>
        public Position(Project project, ref PositionRecord positionData, ushort programKey)
        {
            _dbRecord = positionData;
            _programKey = programKey;

            _project = project;
            _activ = true;

            if (_dbRecord.Base.NameShort.Length > _dbRecord.Extend.Name.Length)
                _dbRecord.Extend.Name = _dbRecord.Base.NameShort.TrimEnd(_trimChars);
            else
                _dbRecord.Extend.Name = _dbRecord.Extend.Name.TrimEnd(_trimChars);
        }

        public PositionRecord Record
        {
            get { return _dbRecord;	}
            set { _dbRecord = value; }
        }

        public int PrgKey
        {
            get { return _programKey; }
        }

        public ushort ID
        {
            get { return _dbRecord.Base.Id; }
            set { _dbRecord.Base.Id = value; }
        }

        public bool Activ
        {
            get { return _activ; }
            set { _activ = value; }
        }

        /// <summary>
        /// silent is honoured only for locked positions and forced to false for all others. Returns
        /// false when the project has no program under this key.
        /// </summary>
        public bool ExecuteProgram(bool silent, bool waitForExit)
        {
            silent = (Control & FLAG_LOCK) == FLAG_LOCK ? silent : false;
            FLProgram flProgram = _project.ProgramList[_programKey];

            if (flProgram != null)
                return flProgram.Execute(this.Project.DataPath, this.Project.Name, this.Name, silent, waitForExit);

            return false;
        }

        public bool ExecuteProgram(bool silent)
        {
            return ExecuteProgram(silent, false);
        }

        public FLProgram Program
        {
            get { return _project.ProgramList[_programKey]; }
        }

        /// <summary>
        /// Native bitmap handle of the preview, or IntPtr.Zero when the store returns none.
        /// </summary>
        public System.IntPtr Preview
        {
            get
            {
                EXCHANGE exchange = Exchange();

                System.IntPtr bitmapHandle = Interface.Position.GetPreview(ref exchange);

                if (bitmapHandle.ToInt32() == 0)
                    return System.IntPtr.Zero;
                else
                    return bitmapHandle;
            }
        }

        public bool Rename(string name, bool notify)
        {
            return Rename(name, Description, notify);
        }

        /// <summary>
        /// newExchange starts as a copy of the current one with the new name and description. On a
        /// non-negative status, the record is reread under the new identity, so Name and
        /// Description show the stored values.
        /// </summary>
        public bool Rename(string name, string description, bool notify)
        {
            EXCHANGE exchange = Exchange();

            EXCHANGE newExchange = new EXCHANGE(ref exchange);
            newExchange.PositionName = name;
            newExchange.Description = description;

            int status = Interface.Position.Rename(ref exchange, ref newExchange);

            if (status >= 0)
            {
                status = Interface.Position.GetProperty(ref newExchange, ref _dbRecord);

                if (notify)
                    Notify.EventPosition(this, Action.PositionRename);

                return true;
            }

            return false;
        }

        public ushort Control
        {
            get { return _dbRecord.Base.Control; }
            set { _dbRecord.Base.Control = value; }
        }

        public short DataVersion
        {
            get { return _dbRecord.Base.DataVersion; }
            set { _dbRecord.Base.DataVersion = value; }
        }

        public string Description
        {
            get { return _dbRecord.Extend.Description; }
            // Setting Description renames the position under its current name, which writes
            // through to the store without a notification.
            set { Rename(Name, value, false); }
        }

        internal object DBRecord
        {
            get { return _dbRecord; }
        }

        public string ProgramVersion
        {
            get { return _dbRecord.Base.ProgramVersion; }
            set { _dbRecord.Base.ProgramVersion = value; }
        }

        public Project Project
        {
            get { return _project; }
        }

        public string Synopsis
        {
            get { return _dbRecord.Base.Synopsis; }
            set { _dbRecord.Base.Synopsis = value; }
        }

        public string Name
        {
            get { return _dbRecord.Extend.Name; }
            set { _dbRecord.Extend.Name = value; }
        }

        public int ID1
        {
            get { return _dbRecord.Base.Id1; }
            set { _dbRecord.Base.Id1 = value; }
        }

        public int ID2
        {
            get { return _dbRecord.Base.Id2; }
            set { _dbRecord.Base.Id2 = value; }
        }

        public System.DateTime CreateTime
        {
            get
            {
                return Interface.DateTimeFromUnixTime(_dbRecord.Base.CreateTime);
            }
            // Updates the local record, writes the time to the store, then Update rereads the
            // whole record.
            set
            {
                uint unixTime = Interface.UnixTimeFromDateTime(value);

                _dbRecord.Base.CreateTime = unixTime;

                EXCHANGE exchange = Exchange();
                Interface.Position.SetCreateTime(ref exchange, unixTime);
                Update();
            }
        }

        public System.DateTime ChangeTime
        {
            get
            {
                return Interface.DateTimeFromUnixTime(_dbRecord.Base.ChangeTime);
            }
        }

        /// <summary>
        /// True when the flag already has the requested state. With Control 0x0041 and
        /// FLAG_VISIBLE, activ true gives true and activ false gives false. A mask of several bits
        /// counts as set only when all of them are set.
        /// </summary>
        public bool FlagIdentity(ushort flag, bool activ)
        {
            bool flagOk = (Control & flag) == flag;

            if (!activ)
                return !flagOk;

            return flagOk;
        }
        /// <summary>
        /// Returns false without a store call when nothing would change, and also when SetFlag
        /// reports a negative status. On success, the local Control is patched: OR to set, AND with
        /// the inverted mask to clear.
        /// </summary>
        public bool ChangeFlag(ushort flag, bool activ)
        {
            if (FlagIdentity(flag, activ))
                return false;

            EXCHANGE exchange = Exchange();

            if (Interface.Position.SetFlag(ref exchange, flag, activ) >= 0)
            {
                PositionRecord record = new PositionRecord();
                Interface.Position.GetProperty(ref exchange, ref record);

                if (activ)
                    Control |= flag;
                else
                {
                    // ~ on a ushort yields an int; the cast keeps the low 16 bits, so FLAG_LOCK
                    // gives 0xFFFE and 0x0041 becomes 0x0040.
                    int tmpFlag = ~flag;
                    Control &= (ushort)tmpFlag;
                }
                return true;
            }

            return false;
        }

        /// <summary>
        /// Refreshes _dbRecord from the store under the current name; the result is always true.
        /// </summary>
        public bool Update()
        {
            EXCHANGE exchange = Exchange();

            Interface.Position.GetProperty(ref exchange, ref _dbRecord);

            return true;
        }

        /// <summary>
        /// Copies this position's own files into the target project's file folder, overwriting
        /// existing files. In each name, every occurrence of this FileIdent becomes the target's.
        /// Does nothing for a null target or a target project of version 0. A file that fails to
        /// copy is skipped.
        /// </summary>
        public void CopyFiles(Position positionTo)
        {
            if (positionTo == null)
                return;

            if (positionTo.Project.Version == 0)
                return; // No file support older database version!

            string[] files = GetFiles();

            foreach (string file in files)
            {
                try
                {
                    string oldName = System.IO.Path.GetFileName(file);
                    string newName = oldName.Replace(FileIdent, positionTo.FileIdent);

                    System.IO.File.Copy(this.Project.FilePath + oldName, positionTo.Project.FilePath + newName, true);
                }
                catch (System.Exception) { continue; }
            }
        }
        
        public string[] GetFiles()
        {
            string filter = FileIdent + "*.*";

            return OwnFiles(System.IO.Directory.GetFiles(this.Project.FilePath, filter));
        }

        /// <summary>
        /// The wildcard for 'ABC_12' also matches position 123's files, so names whose character
        /// right after the prefix is a digit are dropped. 'ABC_12.dat' and 'ABC_12a.txt' stay,
        /// while 'ABC_123.dat' goes.
        /// </summary>
        private string[] OwnFiles(string[] files)
        {
            System.Collections.Generic.List<string> own = new System.Collections.Generic.List<string>();
            int len = FileIdent.Length;

            foreach (string file in files)
            {
                string name = System.IO.Path.GetFileName(file);
                if (name.Length > len && char.IsDigit(name[len]))
                    continue;
                own.Add(file);
            }
            return own.ToArray();
        }

        /// <summary>
        /// Uses the same selection as GetFiles; a file that can't be deleted is skipped.
        /// </summary>
        public void DeleteFiles()
        {
            string filter = FileIdent + "*.*";
            string[] files = OwnFiles(System.IO.Directory.GetFiles(this.Project.FilePath, filter));

            foreach (string file in files)
            {
                try { System.IO.File.Delete(file); }
                catch (System.Exception) { continue; }
            }
        }

        /// <summary>
        /// Archived means FLAG_DOCUMENT is clear, so setting Archiv true clears that flag through
        /// the store.
        /// </summary>
        public bool Archiv
        {
            get
            {
                if ((Control & FLAG_DOCUMENT) != 0)
                    return false;
                else
                    return true;
            }
            set
            {
                ChangeFlag(FLAG_DOCUMENT, !value);
            }
        }

        public bool Invalid
        {
            get
            {
                if ((Control & FLAG_INVALID) != 0)
                    return true;
                else
                    return false;
            }
        }

        public bool Lock
        {
            get
            {
                if ((Control & FLAG_LOCK) != 0)
                    return true;
                else
                    return false;
            }
        }
        
        /// <summary>
        /// The notification goes out only when the flag actually changed.
        /// </summary>
        public bool SetLock(bool locked, bool notify)
        {
            bool ret = ChangeFlag(FLAG_LOCK, locked);

            if (ret && notify)
                Notify.EventPosition(this, Action.PositionLock);

            return ret;
        }

        public bool Visible
        {
            get
            {
                if ((Control & FLAG_VISIBLE) != 0)
                    return true;
                else
                    return false;
            }
        }
        public bool SetVisible(bool visible)
        {
            return ChangeFlag(FLAG_VISIBLE, visible);
        }

        /// <summary>
        /// Collects the identity the native calls need. ProgramName stays unset when the project
        /// has no program for this key. Description and Synopsis come from the local record.
        /// </summary>
        public EXCHANGE Exchange()
        {
            EXCHANGE exchange = new EXCHANGE();

            exchange.DataPath = Project.DataPath;
            exchange.ProjectName = Project.Name;
            exchange.TmpPath = Zennelia.API.FLDisk.TmpPath;
            exchange.PositionName = this.Name;

            FLProgram program = _project.ProgramList[PrgKey];
            if (program != null)
                exchange.ProgramName = program.Name;

            exchange.Author = this.Project.Author;

            exchange.Description = this.Description;
            exchange.Synopsis = this.Synopsis;

            return exchange;
        }

        public bool IsLocked()
        {
            if ((Control & FLAG_LOCK) == FLAG_LOCK)
                return true;

            return false;
        }

        public bool IsNotOK()
        {
            if ((Control & FLAG_NOTOK) == FLAG_NOTOK)
                return true;

            return false;
        }

        public bool IsCorrupt()
        {
            if ((Control & FLAG_INVALID) == FLAG_INVALID)
                return true;

            return false;
        }

        public ulong Ident
        {
            get { return CreateIdent(_dbRecord.Base.Id, _programKey); }
        }

        /// <summary>
        /// Prefix of this position's files: program name, an underscore and the ID. Program 'ABC'
        /// and ID 12 give 'ABC_12'; without a program it is just '12'.
        /// </summary>
        public string FileIdent
        {
            get
            {
                FLProgram program = _project.ProgramList[PrgKey];
                if (program == null)
                    return ID.ToString();

                return program.Name + "_" + ID.ToString();
            }
        }

        /// <summary>
        /// Places the program key above the 16-bit ID: key 2 and ID 5 give 2 * 65536 + 5 = 131077.
        /// </summary>
        public static ulong CreateIdent(ushort id, ushort programKey)
        {
            return (ulong)(programKey << 16) + id;
        }

        /// <summary>
        /// Exports the position to a temporary .pos file, then zips it as FileIdent.pos along with
        /// the own files. The archive comment holds program name, position name and FileIdent,
        /// separated by '|'. Only an export status above zero goes on. The finally block closes the
        /// archive and deletes the temp file even when adding entries throws. True is returned only
        /// when every entry was added.
        /// </summary>
        public bool CreateCompressed(string fileName)
        {
            bool ret = false;

            string tmpFile = Zennelia.API.FLDisk.TmpPath + FileIdent + ".pos";

            EXCHANGE exchange = Exchange();
            exchange.TmpFile = tmpFile;
            exchange.TmpPath = Zennelia.API.FLDisk.TmpPath;

            int err = Interface.Position.Export(ref exchange);

            if (err > 0)
            {
                string[] files = GetFiles();

                C1.C1Zip.C1ZipFile zip = new C1.C1Zip.C1ZipFile();

                try
                {
                    zip.Create(fileName);

                    zip.Entries.Add(exchange.TmpFile, FileIdent + ".pos");

                    foreach (string file in files)
                        zip.Entries.Add(file);

                    zip.Comment = exchange.ProgramName + "|" + exchange.PositionName + "|" + FileIdent;
                    ret = true;
                }
                finally
                {
                    zip.Close();

                    System.IO.File.Delete(exchange.TmpFile);
                }
            }
            return ret;
        }
    }
}
