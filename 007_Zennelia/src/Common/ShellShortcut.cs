namespace Zennelia.Common
{
    using System;
    using System.Diagnostics;
    using System.IO;

    /// <summary>
    /// A program link (shortcut) file. Here a link is written as a freedesktop desktop entry
    /// (Exec, Path, Comment, Icon), which the desktop can start and which this class reads back.
    /// An empty or missing file is a new link.
    /// </summary>
    public class ShellShortcut
    {
        private const string Section = "Desktop Entry";
        private readonly string _linkPath;

        public ShellShortcut(string linkPath)
        {
            _linkPath = linkPath;
            Path = Arguments = Description = WorkingDirectory = IconPath = "";
            WindowStyle = ProcessWindowStyle.Normal;
            if (!File.Exists(linkPath))
                return;
            IniFile ini = new IniFile(linkPath);
            string exec = ini.ReadValue(Section, "Exec", "").Trim();
            if (exec.StartsWith("\"") && exec.IndexOf('"', 1) > 0)
            {
                Path = exec.Substring(1, exec.IndexOf('"', 1) - 1);
                Arguments = exec.Substring(Path.Length + 2).Trim();
            }
            else
            {
                Path = exec;
            }
            Description = ini.ReadValue(Section, "Comment", "");
            WorkingDirectory = ini.ReadValue(Section, "Path", "");
            IconPath = ini.ReadValue(Section, "Icon", "");
            IconIndex = ini.ReadValue(Section, "X-IconIndex", 0);
        }

        /// <summary>Target of the link.</summary>
        public string Path { get; set; }
        public string Arguments { get; set; }
        public string Description { get; set; }
        public string WorkingDirectory { get; set; }
        public string IconPath { get; set; }
        public int IconIndex { get; set; }
        public ProcessWindowStyle WindowStyle { get; set; }

        /// <summary>Writes the link file.</summary>
        public void Save()
        {
            if (File.Exists(_linkPath))
                File.Delete(_linkPath);
            IniFile ini = new IniFile(_linkPath);
            ini.WriteValue(Section, "Type", "Application");
            ini.WriteValue(Section, "Name", System.IO.Path.GetFileNameWithoutExtension(_linkPath));
            ini.WriteValue(Section, "Exec", ("\"" + Path + "\" " + Arguments).Trim());
            ini.WriteValue(Section, "Comment", Description);
            ini.WriteValue(Section, "Path", WorkingDirectory);
            ini.WriteValue(Section, "Icon", IconPath);
            ini.WriteValue(Section, "X-IconIndex", IconIndex);
        }
    }
}
