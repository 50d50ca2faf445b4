namespace Zennelia.Common
{
    using System;
    using System.Diagnostics;

    /// <summary>
    /// Opens a file with the program the desktop associates with it (xdg-open here).
    /// </summary>
    public class ShellExecute
    {
        /// <summary>Program that opens files with their associated application.</summary>
        internal static string Opener = "xdg-open";

        public IntPtr OwnerHandle { get; set; }
        public string Path { get; set; }
        public string WorkingFolder { get; set; }

        /// <summary>Opens Path; throws when it cannot be opened.</summary>
        public void Execute()
        {
            ShowFile(Path, WorkingFolder, false);
        }

        /// <summary>Opens a file; with waitForExit until the opening program ends.</summary>
        public static void ShowFile(string file, string workingFolder, bool waitForExit)
        {
            ProcessStartInfo start = new ProcessStartInfo(Opener, "\"" + file + "\"");
            start.UseShellExecute = false;
            if (!string.IsNullOrEmpty(workingFolder) && System.IO.Directory.Exists(workingFolder))
                start.WorkingDirectory = workingFolder;
            using (Process process = Process.Start(start))
            {
                if (waitForExit)
                    process.WaitForExit();
            }
        }
    }
}
