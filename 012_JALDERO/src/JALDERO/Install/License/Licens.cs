/*
 * Wraps one license file: setting FileName reads it into a LicenseInfo and, if that read succeeds,
 * opens the file through FLDisk to list each licensed program id with its version and the file's
 * build date. The m_exists flag links the steps, because ReadInfo sets it and ReadProgramms fills
 * the list only when it is true. LogWrite shows either a text export or the loaded data in a
 * ListBox. CheckTimeLimit compares the validity with a key build time and returns an install
 * result code, or 0.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Globalization;
using System.Windows.Forms;

using Zennelia.Keys;
using JALDERO.Install.Data;
using Zennelia.API;

namespace JALDERO.Install.License
{
  class Licens
  {
    /// <summary>
    /// Path of the current license file; it is set to "" in every constructor because the FileName
    /// setter calls Equals on it.
    /// </summary>
    private string m_FLDisk;
    /// <summary>
    /// Result of the last ReadInfo or Exists call; ReadProgramms reads nothing unless it is true.
    /// </summary>
    private bool m_exists;
    private bool m_own;
    private LicenseInfo m_Info;
    /// <summary>
    /// Stays null until ReadProgramms sees a program count above zero, so Programs can return null.
    /// </summary>
    private SortedList<int, VersionDate> m_Programs;

    private IFormatProvider deu = new CultureInfo("de",true);
    private string version = "";

    public Licens()
    {
      m_FLDisk = "";
      m_exists = false;
      m_own = false;
      m_Info = new LicenseInfo();
    }
    public Licens(string path, string filename)
    {
      m_FLDisk = "";
      m_exists = false;
      m_own = false;
      if (m_Info == null)
      {
        m_Info = new LicenseInfo();
      }
      // With a null path FileName is never assigned and nothing is loaded.
      if (path != null)
      {
        FileName = System.IO.Path.Combine (path, filename);
      }
    }

    public Licens(string filename)
    {
      m_FLDisk = "";
      m_exists = false;
      m_own = false;
      if (m_Info == null)
      {
        m_Info = new LicenseInfo();
      }
      FileName = filename;
    }

    // Properties
    public string FileName
    {
      get
      {
        return m_FLDisk;
      }
      set
      {
        // Assigning the same path again, in any letter case, does nothing, so to reload a file
        // call ReadInfo and ReadProgramms directly.
        if (!m_FLDisk.Equals(value, StringComparison.InvariantCultureIgnoreCase))
        {
          m_FLDisk = value;
          // Short-circuit: the file is read only if it exists, and programs are read only after a
          // successful read.
          if (System.IO.File.Exists(value) && ReadInfo(value))
          {
            ReadProgramms();
          }
        }
      }
    }

    /// <summary>
    /// Counts files matching the filter whose extension, dot included, is exactly four characters,
    /// such as ".abc" but not ".ab". It loads the match only when there is exactly one; with two
    /// matches it returns 2 and FileName is unchanged, and a missing directory returns 0.
    /// </summary>
    public int Search(string path, string filter)
    {
      DirectoryInfo dir = new DirectoryInfo(path);
      if (dir.Exists)
      {
        int count = 0;
        FileInfo found = null;
        FileInfo[] files = dir.GetFiles(filter);
        for (int i = 0; i < files.Length; i++)
        {
          if (files[i].Extension.Length == 4)
          {
            count++;
            found = files[i];
          }
        }
        if (count == 1)
        {
          FileName = found.FullName;
        }
        return count;
      }
      return 0;
    }

    public LicenseInfo Info
    {
      get
      {
        return m_Info;
      }
      set
      {
        m_Info = value;
      }
    }

    public int ClNr
    {
      get
      {
        return m_Info.ClientNo;
      }
    }

    public string Label
    {
      get
      {
        return version;
      }
      set
      {
        version = value;
      }
    }

    public string Date //gibt eine veränderte String Darstellung als TimeLimitStr
    {
      get
      {
        return m_Info.TimeLimitStr;
      }
    }

    public DateTime BuildTime
    {
      get
      {
        // Last write time in UTC, unlike GetTime(false), which uses the creation time.
        return File.GetLastWriteTimeUtc (FileName);
      }
    }

    public DateTime TimeLimit
    {
      get
      {
        return m_Info.TimeLimit;
      }
      set
      {
        m_Info.TimeLimit = value;
      }
    }


    public SortedList<int, VersionDate> Programs
    {
      get
      {
        return m_Programs;
      }
    }

    public bool Exists
    {
      get
      {
        // Checks the disk again on each read and overwrites m_exists, so reading this property can
        // change what a later ReadProgramms does; any exception gives false.
        m_exists = false;
        try
        {
          m_exists = System.IO.File.Exists(FileName);
        }
        catch
        { }
        return m_exists;
      }
    }
    public bool Own
    {
      get
      {
        return m_own;
      }
      set
      {
        m_own = value;
      }
    }

    /// <summary>
    /// With true this returns the license TimeLimit, not a time from the file.
    /// </summary>
    internal DateTime GetTime(bool buildTime)
    {
      if (!buildTime)
      {
        return System.IO.File.GetCreationTimeUtc(m_FLDisk);
      }
      return TimeLimit;
    }
    internal DateTime GetTime(string file, bool buildTime)
    {
      DateTime date = System.IO.File.GetCreationTimeUtc(file);
      if (buildTime)
      {
        // A build date replaces the creation time only when Open returns 0; Close runs either way.
        if (FLDisk.Open(file) == 0)
        {
          String dateBuild = FLDisk.BuildDate();
          date = Time(dateBuild);
        }
        FLDisk.Close();
      }
      return date;

    }
    public DateTime Time(String timeString)
    {
      // Null provider means the current culture; any string not in this exact layout throws
      // FormatException.
      return DateTime.ParseExact(timeString, "dd.MM.yyyy HH:mm:ss", null);
    }

    public bool ReadInfo()
    {
      m_exists = m_Info.Read(FileName);
      return m_exists;
    }

    public bool ReadInfo(string file)
    {
      m_exists = m_Info.Read(file);
      return m_exists;
    }

    /// <summary>
    /// Walks indices 0 to count-1, asking FLDisk which program id sits at each index and which
    /// version it has. Every entry gets the file's single build date. It returns the number of
    /// distinct ids, and if Open fails the list is left cleared.
    /// </summary>
    public int ReadProgramms()
    {
      if (m_exists)
      {
        uint prgaktanz = m_Info.PrgCount();
        if (prgaktanz > 0)
        {
          if (m_Programs == null)
          {
            m_Programs = new SortedList<int, VersionDate>((int)prgaktanz);
          }
          else
          {
            m_Programs.Clear();
          }
          VersionDate vd;
          UInt32 ii = 0;
          UInt32 lic = 104;
          UInt32 prgid = 0;
          UInt32 dummy = 0;
          IntPtr ip = new IntPtr();
          string date = "01.01.1994";
          string version = "";

          if (FLDisk.Open(m_FLDisk) == 0)
          {
            date = FLDisk.BuildDate();
            while (ii < prgaktanz)
            {
              FLDisk.CheckPrgInstalled(ii++, lic, ref prgid, ref dummy, ip);
              version = FLDisk.ProgramVersion((int)prgid);
              vd = new VersionDate(version, date);
              // When an id repeats, the entry from the lower index is kept.
              if (!m_Programs.ContainsKey((int)prgid))
              {
                m_Programs.Add((int)prgid, vd);
              }
            }
          }
          FLDisk.Close();
        }
        return m_Programs.Count;
      }
      return 0;
    }

    /// <summary>
    /// Skips the first line, takes the validity, client number and client name from the next three,
    /// then reads records of five lines each.
    /// </summary>
    public void LogWrite(string DiskAsc, ListBox lb)
    {
      System.IO.StreamReader sr = new StreamReader(DiskAsc);
      try
      {
        string[] inp = new string[5];
        string fmt =
            "{0,-6} \t{1,-8} \t{2,-10}   {3,-30}";


        sr.ReadLine();
        string timelim = sr.ReadLine();
        string kundnumm = sr.ReadLine();
        string kunde = sr.ReadLine();
        lb.Items.Add(string.Format("{0}", kunde));
        lb.Items.Add(string.Format("Nr.     : {0}", kundnumm));
        lb.Items.Add(string.Format("Validity: {0}", timelim));
        lb.Items.Add("--------------------------------------------------------------------------------");
        lb.Items.Add(string.Format(fmt, "Key", "Version ", ".    Date   .", "Code"));
        lb.Items.Add("--------------------------------------------------------------------------------");
        while (!sr.EndOfStream)
        {
          for (int i = 0; i < 5; i++)
          {
            inp[i] = sr.ReadLine();
          }
          lb.Items.Add(string.Format("{0,-6} \t{1,-8} \t{2,-10}   {3,-30}", inp[0], inp[3], inp[4], inp[2]));
        }
      }
      catch (Exception e)
      {
        // Read errors become a line in the list instead of propagating.
        lb.Items.Add("FLZ(asc)-Write:" + e.Message);
      }
      sr.Close();
    }

    /// <summary>
    /// Clears the list first; m_Programs must be filled by ReadProgramms, or the foreach throws.
    /// </summary>
    public void LogWrite(ListBox lb)
    {
      string fmt
        = "{0,-6} \t{1,-8} \t{2,-5} ";

      lb.Items.Clear();
      lb.Items.Add(m_Info.FileName);
      // Demo licenses show "DEMO" instead of the client number and leave the name blank.
      lb.Items.Add(string.Format("Nr.{0}/{1}, {2}", (m_Info.Is_DEMO ? "DEMO" : m_Info.ClientNo.ToString()), (m_Info.Is_SSV ? "SSV" : "NOSSV"), (m_Info.Is_DEMO ? "" : m_Info.ClientName)));
      lb.Items.Add("Validity " + m_Info.TimeLimitStr);
      lb.Items.Add("========================================================");
      lb.Items.Add(string.Format(fmt, "Key", "Version ", "Date"));
      lb.Items.Add("========================================================");
      foreach (KeyValuePair<int, VersionDate> item in m_Programs)
      {
        lb.Items.Add(string.Format(fmt, item.Key.ToString(), item.Value.Version, item.Value.Date));
      }
    }
    /// <summary>
    /// Vergleicht den gültigkeitszeitraum mit der Laufzeit des JALDERO-System
    /// </summary>
    /// <returns>Fehlercode oder 0</returns>
    public int CheckTimeLimit(DateTime keysBuilt)
    {
      // A demo fails only once TimeLimit plus 180 days lies before now: a limit 181 days ago gives
      // ERR_DEMO_TIMEOUT, 179 days ago gives 0.
      if (Info.Is_DEMO)
      {
        DateTime dummy = this.TimeLimit;
        if ((dummy.AddDays(180)) < DateTime.Now)
        {
          return (int)FL_INSTALL_RESULT.ERR_DEMO_TIMEOUT;
        }
      }
      else
      {
        // Checked only when validity ends before the keys were built. Non-SSV licenses then fail;
        // SSV licenses fail before the fixed cutoff unless their limit year is 2009, and on or
        // after the cutoff they pass with 0.
        if (Info.TimeLimit < keysBuilt)
        {
          if (Info.Is_SSV)
          {
            DateTime dt = new DateTime(2009, 9, 30);

            if (DateTime.Today < dt)
            {
              if (Info.TimeLimit.Year == 2009)
                return 0; //Lizenzen aus 2009 sind noch bis 30.09.2009 gültig
              else
                return (int)FL_INSTALL_RESULT.ERR_SSV_TIMEOUT2;
            }
          }
          else
          {
              return (int)FL_INSTALL_RESULT.ERR_LICENSE_TIME;
          }
        }
      }
      return 0;
    }
  }
}
