/*
 * Reads a link file into settable properties when the file exists and writes all of them back with
 * Save. A missing file leaves every string empty, IconIndex 0 and WindowStyle Normal. The Exec
 * entry carries both target and arguments: Save quotes the target in front of the arguments, and
 * the constructor splits them at that quote again.
 */
namespace Zennelia.Common
{
    using System;
    using System.Collections.Generic;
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
            // WindowStyle is neither read nor written, so it is Normal after every load.
            WindowStyle = ProcessWindowStyle.Normal;
            if (!File.Exists(linkPath))
                return;
            // Keys from every section go into one dictionary, and a later duplicate overwrites an
            // earlier one. Section headers and lines that start with '=' are skipped, and values
            // are not trimmed.
            Dictionary<string, string> entry = new Dictionary<string, string>();
            foreach (string line in File.ReadAllLines(linkPath))
                if (line.IndexOf('=') > 0)
                    entry[line.Substring(0, line.IndexOf('='))] = line.Substring(line.IndexOf('=') + 1);
            string exec = Value(entry, "Exec");
            // Example: "/opt/app" -x gives Path /opt/app, and Substring(Path.Length + 2) gives "
            // -x", which Trim turns into "-x". A quote with no closing quote falls to the else
            // branch with the quote kept.
            if (exec.StartsWith("\"") && exec.IndexOf('"', 1) > 0)
            {
                Path = exec.Substring(1, exec.IndexOf('"', 1) - 1);
                Arguments = exec.Substring(Path.Length + 2).Trim();
            }
            else
            {
                Path = exec;
            }
            Description = Value(entry, "Comment");
            WorkingDirectory = Value(entry, "Path");
            IconPath = Value(entry, "Icon");
            int index;
            // A missing or non-numeric X-IconIndex gives 0.
            IconIndex = int.TryParse(Value(entry, "X-IconIndex"), out index) ? index : 0;
        }

        private static string Value(Dictionary<string, string> entry, string key)
        {
            string value;
            return entry.TryGetValue(key, out value) ? value : "";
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
            // Replaces the whole file, so entries that this class does not know are lost. The Trim
            // leaves no trailing space when Arguments is empty, and the constructor then reads
            // back an empty Arguments.
            File.WriteAllLines(_linkPath, new string[] {
                "[" + Section + "]",
                "Type=Application",
                "Name=" + System.IO.Path.GetFileNameWithoutExtension(_linkPath),
                "Exec=" + ("\"" + Path + "\" " + Arguments).Trim(),
                "Comment=" + Description,
                "Path=" + WorkingDirectory,
                "Icon=" + IconPath,
                "X-IconIndex=" + IconIndex });
        }
    }
}
