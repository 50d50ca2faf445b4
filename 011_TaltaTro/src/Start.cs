/*
 * Installs assemblies into the Global Assembly Cache by running GACUtil.EXE from the current
 * directory. Main first requires the user to be in the Windows Administrator role, showing a
 * message box and exiting with -1 otherwise. ServiceLoadToGAC then gathers DLLs whose names start
 * with FL. (searched in all subfolders) or C1. (top folder only) and hands each to AssAddToCache,
 * after which the process exits with 0.
 */
using System;
using System.IO;
using System.Linq;
using Microsoft.VisualBasic;

namespace TaltaTro
{
    static class Start
    {
        [STAThread]
        public static void Main()
        {
          
            
            if ( ! IsUserAdmin())
            {
                Interaction.MsgBox("Keine ADMIN-Rechte vorhanden - kein Update des GAC möglich.", MsgBoxStyle.OkOnly, null);
                Environment.Exit(-1);
            }
          
            
            ServiceLoadToGAC();

            Environment.Exit(0);
        }

        /// <summary>
        /// Returns -1 when GACUtil.EXE is not in the current directory or does not exit within 4000
        /// ms; otherwise returns the tool's own exit code.
        /// </summary>
        public static int AssAddToCache(string assnameFile, bool protokoll)
        {
            System.Diagnostics.Process assProcess = new System.Diagnostics.Process();
            assProcess.StartInfo.FileName = System.IO.Path.Combine(Environment.CurrentDirectory, "GACUtil.EXE");
            if (!File.Exists(assProcess.StartInfo.FileName))
            {
                return -1;
            }

            // /if installs the assembly even if it is already in the cache; the quotes keep paths
            // containing spaces as one argument.
            assProcess.StartInfo.Arguments = "/if" + " \"" + assnameFile + "\"";
            assProcess.StartInfo.RedirectStandardOutput = true;
            assProcess.StartInfo.CreateNoWindow = true;
            assProcess.StartInfo.UseShellExecute = false;

            assProcess.Start();

            if (!assProcess.WaitForExit(4000))
            {
                return -1;
            }

            return assProcess.ExitCode;
        }

        private static int ServiceLoadToGAC()
        {
            string[] files;
            string path = Environment.CurrentDirectory;
            try
            {
                // Any exception here, from the recursive search or from an install, is swallowed
                // and leaves the remaining FL. files uninstalled; the C1. step below has no such
                // guard.
                files = System.IO.Directory.GetFiles(path, "FL.*", System.IO.SearchOption.AllDirectories).Where(IsDll).ToArray();
                LoadToGAC(files);

            }
            catch (Exception)
            {
            }

            files = System.IO.Directory.GetFiles(path, "C1.*").Where(IsDll).ToArray();

            LoadToGAC(files);
            
            return 0;
        }

        // "*.DLL" in any case: file names are case-sensitive on Linux.
        private static bool IsDll(string file)
        {
            return file.EndsWith(".DLL", StringComparison.OrdinalIgnoreCase);
        }

        private static void LoadToGAC(string[] files)
        {
            for (int index = 0; index < files.Length; index++)
            {
                AssAddToCache(files[index], false);
            }

        }

        /// <summary>
        /// If querying the current identity throws, the message is shown and the user counts as not
        /// admin.
        /// </summary>
        public static bool IsUserAdmin()
        {
            bool isAdmin;
            try
            {
                System.Security.Principal.WindowsIdentity user = System.Security.Principal.WindowsIdentity.GetCurrent();
                System.Security.Principal.WindowsPrincipal principal = new System.Security.Principal.WindowsPrincipal(user);

                isAdmin = principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator);
            }

            catch (Exception ex)
            {
                Interaction.MsgBox(ex.Message, MsgBoxStyle.OkOnly, null);
                isAdmin = false;
            }

            return isAdmin;
        }
    }
}
