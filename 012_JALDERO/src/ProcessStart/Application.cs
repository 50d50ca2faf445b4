/*
 * Launches an external program through the shell, with EXE combining PATH and APP. The
 * parameterless constructor targets ZenneliaConfig.Exe in the current directory and passes that
 * directory, quoted, as the argument. The three-argument constructor moves PATH to the Service
 * folder under common application data when dir plus exe does not exist. The start methods differ
 * in whether they pass ARG and whether they wait.
 */
using System;
using System.Diagnostics;
using System.IO;

namespace ProcessStart
{
	public class Application
	{
		string _path;
		string _app;
		string _arg;

		public Application()
		{
			_path = Environment.CurrentDirectory;
			_app = "ZenneliaConfig.Exe";
			_arg = "\"" + Environment.CurrentDirectory + "\"";
		}

		public Application(string dir, string exe, string Param)
		{
			PATH = dir;
			APP = exe;
			if (!File.Exists(EXE))
			{
				// Only PATH changes, so the same file name is expected in the Service folder.
				PATH = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Zennelia", "Service");
			}
			ARG = Param;
		}

		public void Start(string path, string application, string argument)
		{
			PATH = path;
			APP = application;
			ARG = argument;
			WithArguments();
		}

		public string EXE
		{
			get { return Path.Combine(PATH, APP); }
		}

		public string PATH
		{
			get { return _path; }
			set { _path = value; }
		}

		public string APP
		{
			get { return _app; }
			set { _app = value; }
		}

		public string ARG
		{
			get { return _arg; }
			set { _arg = value; }
		}

		public int StartWaiting()
		{
			Process proc = new Process();
			ProcessStartInfo psi = proc.StartInfo;
			psi.FileName = EXE;
			psi.Arguments = ARG;
			psi.WindowStyle = ProcessWindowStyle.Normal;
			psi.UseShellExecute = true;
			proc.EnableRaisingEvents = true;
			proc.Start();
			// If the process has not exited, -100 is returned in place of an exit code.
			if (proc.Responding)
			{
				proc.WaitForExit();
			}
			if (proc.HasExited)
			{
				return proc.ExitCode;
			}
			else
			{
				return -100;
			}
		}

		

        /// <summary>
        /// ARG is not passed, nothing waits, and the result is always 0.
        /// </summary>
        public int Start()
        {
            Process proc = new Process();
            ProcessStartInfo psi = proc.StartInfo;
            psi.FileName = EXE;
            psi.WindowStyle = ProcessWindowStyle.Normal;
            psi.UseShellExecute = true;
            proc.EnableRaisingEvents = true;
            
            proc.Start();

            return 0;
        }

		public void WithArguments()
		{
			
			Process.Start(EXE,ARG);
		}

        public void WithStartInfo()
        {
            ProcessStartInfo pri = new ProcessStartInfo(EXE);
            pri.WindowStyle = ProcessWindowStyle.Normal;
            pri.Arguments = ARG;
            pri.UseShellExecute = true;
            Process.Start(pri);
          
        }

        public void Explorer()
        {
            Process.Start("IExplore.exe");
        }

        public void Explorer(string path)
        {
            // Opens IExplore.exe without arguments, then separately hands path to the shell.
            Process.Start("IExplore.exe");
            Process.Start(path);
        }


	}
}
