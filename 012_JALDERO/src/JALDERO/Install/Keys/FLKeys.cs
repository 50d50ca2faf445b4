/*
 * Finds the key file in an install directory, preferring FLKeys.XML over FLKeys.INI, and reads it
 * through the matching FLKeysFiles reader. It then passes the header, program and group data of
 * that reader on to callers. ReadHeader or Read must succeed before any property is used, because
 * each property forwards to the reader object. Read also replaces the version with the one from
 * LabelInfo when that label can be read. LogWrite lists the loaded programs in a Windows Forms
 * ListBox.
 */
using System;
using System.Collections.Generic;
using System.IO;
using JALDERO.Install.Directories;
using Zennelia.Common;
using Zennelia.Keys;
using Zennelia.Keys.Sections;

namespace JALDERO.Install.Keys
  {
  internal class FLKeys
    {
    FLKeysFiles _flKeys;
    string _filename;

    public FLKeys()
      {
      _flKeys = null;
      }

    /// <summary>
    /// Probes for the XML file first and uses the INI file only if the XML file is absent. Returns
    /// false when neither file exists or when opening or parsing throws; otherwise it returns the
    /// reader's own header result.
    /// </summary>
    public bool ReadHeader(string path)
      {
      try
        {
        _filename = Path.Combine(path, "FLKeys.XML");
        if (File.Exists(_filename))
          _flKeys = new FLKeysXml(_filename);
        else
          {
          _filename = Path.Combine(path, "FLKeys.INI");
          if (File.Exists(_filename))
            _flKeys = new FLKeysINI(_filename);
          }
        
        if (_flKeys == null) return false;
        return _flKeys.ReadHeader();
        }
      catch
        {
        return false;
        }
      }

    /// <summary>
    /// Like the other forwarding members, this throws NullReferenceException if no key file was
    /// found, because _flKeys is still null.
    /// </summary>
    public DateTime dtDate
      {
      get
        {
        return _flKeys.dtDate;
        }
      }

    public long ID
      {
      get
        {
        return _flKeys.ID;
        }
      }

    public string Date
      {
      get
        {
        return _flKeys.Date;
        }
      }

    public string Version
      {
      get { return _flKeys.Version; }
      set { _flKeys.Version = value; }
      }

    public string VersionDate
      {
      get
        {
        return Version + " " + Date;
        }
      }


    public int LCID
      {
      get { return _flKeys.LCID; }
      set { _flKeys.LCID = value; }
      }


    /// <summary>
    /// Falls back to the key's digits, for example "20950", when the program list has no entry for
    /// that key.
    /// </summary>
    public string Titel(int key)
      {
      PrgSection tmp;
      if (_flKeys.PrgList.TryGetValue(key, out tmp))
        return tmp.TitelShort;
      return key.ToString();
      }

    public SortedList<int, PrgSection> PrgList
      {
      get
        {
        return _flKeys.PrgList;
        }
      }

    public SortedList<int, GrpSection> GrpList
      {
      get
        {
        return _flKeys.GrpList;
        }
      }


    public int Read(string path)
      {
      int lci = System.Globalization.CultureInfo.CurrentUICulture.LCID;
      return Read(path, lci);
      }

    public int Read(InstallPath Medium, int LCID) { return Read(Medium.Service, LCID); }

    /// <summary>
    /// Returns -2 when neither file exists and -17 when opening or reading throws. Otherwise it
    /// returns the reader's result: the program count, or -19 or -18 when the XML or INI header
    /// fails. _filename is passed on, so the reader's KeysFile is the full file path, not the
    /// directory.
    /// </summary>
    public int Read(string path, int LCID)
      {
      try
        {
        _filename = Path.Combine(path, "FLKeys.XML");
        if (File.Exists(_filename))
          _flKeys = new FLKeysXml(_filename);
        else
          {
          _filename = Path.Combine(path, "FLKeys.INI");
          if (File.Exists(_filename))
            _flKeys = new FLKeysINI(_filename);
          }
        if (_flKeys == null) return -2;
        }
      catch
        {
        return -17;
        }

      int rtn = 0;
      try
        {
        rtn = _flKeys.Read(_filename, LCID);
        }
      catch
        {
        return -17;
        }
      // This runs only after a successful read, and only when LabelInfo.Read reports true, so the
      // file's own version stays in place otherwise.
      LabelInfo labelInfo = new LabelInfo();
      if (labelInfo.Read())
        _flKeys.Version = labelInfo.Version;

      return rtn;
      }

    public void LogWrite(System.Windows.Forms.ListBox lb)
      {
      // The placeholders are in the order 0, 1, 3, 2, so each row shows key, title, version and
      // then name. The header row below passes "Name " and "Version " in the matching argument
      // slots.
      string frmt = "{0,-6} \t{1,-8} \t{3,-5} \t{2,-35}";

      lb.Items.Clear();
      lb.Items.Add("========================================");
      lb.Items.Add(new FileInfo(_filename).Name);
      lb.Items.Add(new FileInfo(_filename).DirectoryName);
      lb.Items.Add("========================================");
      lb.Items.Add(String.Format("{0}, {1}, {2} {3}",
                                  Version.ToString(),
                                  Date.ToString(),
                                  "Id = ", ID.ToString()
                                  ));
      lb.Items.Add("========================================");
      lb.Items.Add(String.Format(frmt, "Key ", "Title ", "Name ", "Version "));
      lb.Items.Add("========================================");
      
      foreach (KeyValuePair<int, PrgSection> kvp in _flKeys.PrgList)
        {
        lb.Items.Add(String.Format(frmt,
                            kvp.Key.ToString(),
                            kvp.Value.TitelShort,
                            kvp.Value.Name,
                            kvp.Value.Version));
        }
      }

    }
  }
