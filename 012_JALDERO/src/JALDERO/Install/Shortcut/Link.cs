/*
 * Creates and removes Windows shortcut (.lnk) files in the desktop, programs and start menu
 * folders, resolving both per-user and common locations at construction. Create builds one link,
 * replacing any link of the same name through DeleteLnk, and Delete removes single links or whole
 * sets. After BackupFolder is called, removed links are moved into a Shortcuts folder and their
 * old paths are appended to a list file that Delete picks per destination, so Delete must set it
 * before a backup move. Progress text goes to a list box or message box only when messages are on.
 */
using System;
using System.IO;
using System.Diagnostics;
using System.Windows.Forms;
using Zennelia.Common;

namespace JALDERO.Install.Shortcut
{
	public class Link
	{
		private const string prgTxt = "ProgramLnk.txt";
		private const string dskTxt = "DesktopLnk.txt";
		/// <summary>
		/// Overwritten by SpecialFolder in every constructor.
		/// </summary>
		private string DesktopDir = Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory);
		private string Programs = Environment.GetFolderPath(System.Environment.SpecialFolder.Programs);
		private string CommonDesktopDir = "";
		private string CommonPrograms = "";
		private string CommonStartMenu = "";

		private string basePath = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal);
		/// <summary>
		/// Folder for DestinationDir links: the current directory at construction unless
		/// ZENNELIA_FOLDER sets it.
		/// </summary>
		private string servicePath = Environment.CurrentDirectory;
		private string backupPath = "";
		private string backupFile = "";
		private bool MsgOn = false;
		private bool backup = false;

		//für Message-Ausgabe auf lb
		private ListBox lb = null;

		public Link()
		{			
			SpecialFolder();
		}

		public Link(bool ZenneliaNet, ListBox lbox)
		{
			MsgOn = ZenneliaNet;
			lb = lbox;
			SpecialFolder();
		}

		public string BASE
		{
			set { basePath = value; }
		}

		public string ZENNELIA_FOLDER
		{
			set { servicePath = value; }
		}

		//
		// Methoden
		//
		private void SpecialFolder()
		{
			DesktopDir = Zennelia.Environment.GetSpezialFolderPath(Zennelia.Environment.SpecialFolder.Desktop);
			Programs = Zennelia.Environment.GetSpezialFolderPath(Zennelia.Environment.SpecialFolder.Programs);
			CommonDesktopDir = Zennelia.Environment.GetSpezialFolderPath(Zennelia.Environment.SpecialFolder.CommonDesktopdirectory);
			CommonPrograms = Zennelia.Environment.GetSpezialFolderPath(Zennelia.Environment.SpecialFolder.CommonPrograms);
			CommonStartMenu = Zennelia.Environment.GetSpezialFolderPath(Zennelia.Environment.SpecialFolder.CommonStartmenu);
			// Resets basePath, so BASE must be set after construction to take effect.
			basePath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal);
		}

		public void BackupFolder(string bf)
		{
			backupPath = Path.Combine(bf, "Shortcuts");
			if (!Directory.Exists(backupPath))
				Directory.CreateDirectory(backupPath);
			backup = true;
		}

		public string Create(eLinkDestination destination, string zenneliaFolder,
			string description, eWindowsStyle windowStyle, string workingDirectory,
			string filename, string arguments)
		{
			string folder = null;
			string sLnk = null;
			string icon = filename;

			switch (destination)
			{
				case eLinkDestination.Desktop:
					folder = CommonDesktopDir;
					break;
				case eLinkDestination.Prgs:
					folder = CreateFolder(CommonPrograms, zenneliaFolder);
					break;
				case eLinkDestination.DestinationDir:
					folder = servicePath;
					break;
				// Prgfiles and any other destination leave folder null, so Path.Combine throws
				// below and Create returns null.
				case eLinkDestination.Prgfiles:
					break;
			}
			try
			{
				sLnk = Path.Combine(folder, description + ".lnk");
				// An existing link of the same name is removed, or moved to the backup when that
				// is on, before saving.
				DeleteLnk(sLnk);
				ShellShortcut link = new ShellShortcut(sLnk);
				link.Path = filename;
				link.IconPath = icon;  
				link.IconIndex = 0;
				link.Description = description;
				link.Arguments = arguments;
				link.WindowStyle = System.Diagnostics.ProcessWindowStyle.Normal;
				// The working directory is always the target file's folder and the window style
				// always Normal.
				link.WorkingDirectory = Path.GetDirectoryName(filename);
				link.Save();
				Message("### Create(" + sLnk + ")");
				if (destination == eLinkDestination.Desktop)
				{
					FileInfo fi = new FileInfo(sLnk);
					if (fi.Exists)
					{
						// Desktop links are also copied into basePath, by default the user's
						// Personal folder.
						File.Copy((fi.FullName), Path.Combine(basePath, fi.Name), true);
					}
				}
			}
			catch (Exception e)
			{
				Message("### Creating shortcut:" + e.Message);
				sLnk = null;
			}
			return sLnk;
		}

		private string CreateFolder(string folder, string name)
		{
			string path = folder;
			// A null name returns the parent folder unchanged; a failed creation is logged and the
			// combined path is still returned.
			if (name != null)
			{
				try
				{
					path = Path.Combine(folder, name);
					if (!Directory.Exists(path))
					{
						Directory.CreateDirectory(path);
						Message("Create(" + path + ")");
					}
				}
				catch (Exception e)
				{
					Message("###Error Creating subfolder: (" + path + ")");
					Message("### " + e.Message);
				}
			}
			return path;
		}

		public void Delete(eLinkDestination destination, string description)
		{
			// A description starting with "dir" removes sets: every .lnk on both desktops, or the
			// whole Zennelia folder under both program folders.
			if (description.StartsWith("dir"))
			{
				string zenneliaFolder = "Zennelia";
				switch (destination)
				{
					case eLinkDestination.Desktop:
						backupFile = Path.Combine(backupPath, Link.dskTxt);
						DeleteLinks(DesktopDir);
						DeleteLinks(CommonDesktopDir);
						break;
					case eLinkDestination.Prgs:
						backupFile = Path.Combine(backupPath, Link.prgTxt);
						DeleteDir(Path.Combine(Programs, zenneliaFolder));
						DeleteDir(Path.Combine(CommonPrograms, zenneliaFolder));
						break;
				}
				return;
			}
			// Otherwise one link named after the description is removed from the per-user and
			// common folder; StartMenu covers only the common start menu.
			string lName = description + ".lnk";
			switch (destination)
			{
				case eLinkDestination.Desktop:
					backupFile = Path.Combine(backupPath, Link.dskTxt);
					DeleteLnk(Path.Combine(DesktopDir, lName));
					DeleteLnk(Path.Combine(CommonDesktopDir, lName));
					break;
				case eLinkDestination.Prgs:
					backupFile = Path.Combine(backupPath, Link.prgTxt);
					DeleteLnk(Path.Combine(Programs, lName));
					DeleteLnk(Path.Combine(CommonPrograms, lName));
					break;
				case eLinkDestination.StartMenu:
					backupFile = Path.Combine(backupPath, Link.prgTxt);
					DeleteLnk(Path.Combine(CommonStartMenu, lName));
					break;
				default:
					break;
			}
		}

		private void DeleteLinks(string dir)
		{
			try
			{
				if (Directory.Exists(dir))
					foreach (string f in Directory.GetFiles(dir, "*.lnk"))
						DeleteLnk(f);
			}
			catch (Exception e)
			{
				Message("### " + dir + " " + e.Message);
			}
		}

		private void DeleteDir(string destLink)
		{
			DirectoryInfo d = new DirectoryInfo(destLink);
			if (d.Exists)
			{
				try
				{
					foreach (FileInfo f in d.GetFiles("*.lnk"))
					{
						DeleteLnk(f.FullName);
					}
					Message("Delete(" + destLink + ")");
				}
				catch (Exception e1)
				{
					Message("### " + destLink + " " + e1.Message);
				}
			}
			else
			{
				Message("### NoFile=NoDelete :(" + destLink + ")");
			}
			try
			{
				// The folder is deleted with any remaining contents after its links are handled; a
				// missing folder makes this throw, which is ignored.
				d.Delete(true);
			}
			catch (Exception)
			{
			}
		}

		private void DeleteLnk(string lnkFile)
		{
			if (File.Exists(lnkFile))
			{
				if (backup)
				{
					FileInfo fi = new FileInfo(lnkFile);
					try
					{
						// FileInfo.MoveTo doesn't overwrite, so a link whose name is already in
						// the backup folder stays in place and the error is logged.
						fi.MoveTo(Path.Combine(backupPath, fi.Name));
						Message("Move (" + lnkFile + ") to backup " + backupPath);
						// backupFile is set only by Delete, so a backup move from Create appends
						// to the list file of the last Delete call.
						StreamWriter sw = new StreamWriter(backupFile,
								 true, System.Text.Encoding.UTF8);
						sw.WriteLine(lnkFile);
						sw.Close();
					}
					catch (Exception e)
					{
						Message("### " + Path.Combine(backupPath, fi.Name) + " " + e.Message);
					}
				}
				else
				{
					try
					{
						File.Delete(lnkFile);
						Message("Delete(" + lnkFile + ")");
					}
					catch (Exception e)
					{
						Message("### Delete(" + lnkFile + ") " + e.Message);
					}
				}
			}
		}

		public void Message(string txt)
		{
			if (MsgOn)
			{
				// Every message gets a "### " prefix.
				if (lb != null)
					lb.Items.Add("### " + txt);
				else
					MessageBox.Show("### " + txt);
			}
		}

		public string OS()
		{
			OperatingSystem osi = Environment.OSVersion;
			// Version.ToString gives major.minor.build.revision, e.g. "6.1.7601.65536", and the
			// prefixes are tested in order with later matches overwriting earlier ones; so
			// "6.0.1800..." ends as "Windows Vista" and an unmatched version stays "windows".
			string vers = osi.Version.ToString();
			string os = "windows";
			if (vers.StartsWith("6001.")) os = "Server 2008 SP1";
			if (vers.StartsWith("6002.")) os = "Server 2008 SP2";
			if (vers.StartsWith("6.1")) os = "Windows 7";
			if (vers.StartsWith("6.0.1800")) os = "Home Server";
			if (vers.StartsWith("6.0")) os = "Windows Vista";
			if (vers.StartsWith("5.2.3790")) os = "Server 2003";
			if (vers.StartsWith("5.1.2600")) os = "Legacy PC";
			if (vers.StartsWith("5.1")) os = "Windows XP";
			if (vers.StartsWith("5.0")) os = "Windows 2000";
			Message("OS         :" + os + " : " + osi.ToString());
			Message("------------");
			return os;
		}
	}
}
