/*
 * Loads and saves a key file that lists programs, licenses and program groups, with a header that
 * holds an ID, a version and a date. FLKeysFiles holds the sorted lists and header fields. Its
 * Read(path, lcid) stores the file path and culture and then dispatches to the Read of the derived
 * format. FLKeysXml reads the header, then groups, programs and licenses from one XmlDocument
 * loaded by Read_Open. It writes these back as Header, ProgramList, LicenseList and GroupList
 * sections. FLKeysINI reads numbered GRUPPE-style and PRGn sections through IniFile until a
 * section is missing, and resolves each program's group name from the group list.
 */
using System;
using System.Xml;
using System.Collections.Generic;
using System.IO;
using Zennelia.Common;
using Zennelia.Keys.Sections;

namespace Zennelia.Keys
  {
  /// <summary>
  /// Base of both file formats. Derived classes fill the protected lists, and callers read them
  /// through PrgList, GrpList and the header properties.
  /// </summary>
  public abstract class FLKeysFiles
    {
    protected SortedList<int, PrgSection> _programList;
    protected SortedList<int, PrgSection> _licenseList;
    protected SortedList<int, GrpSection> _grpList;
    /// <summary>
    /// Filled only by the INI reader. It is keyed by a running index and pairs each program key
    /// with its group id.
    /// </summary>
    protected SortedList<int, PrgGrpRelation> _prg2grpList;
    protected SortedList<int, LCIDSection> _lcidList;

    protected string _groupName;
    protected string _keysFile;
    protected int _prgCount;
    protected int _grpCount;
    protected int _licCount;
    protected string allgemein;

    /// <summary>
    /// Defaults to Environment.TickCount, so a file whose header gives no ID keeps a value that
    /// differs between runs.
    /// </summary>
    protected long _Id;
    protected int _lcid;
    /// <summary>
    /// Defaults to the short-date text of DateTime.MinValue in the current culture. That default
    /// only parses in dtDate when the culture writes dates with dots.
    /// </summary>
    protected string _date;
    protected string _version;


    public FLKeysFiles()
      {
      _programList = new SortedList<int, PrgSection>();
      _licenseList = new SortedList<int, PrgSection>();
      _grpList = new SortedList<int, GrpSection>();
      _prg2grpList = new SortedList<int, PrgGrpRelation>();
      _lcidList = new SortedList<int, LCIDSection>();

      allgemein = "Allgemein";
      // Both constructors set the same defaults. The INI header reader passes them back as
      // fallback values, so missing header keys keep them.
      _Id = System.Environment.TickCount;
      _lcid = (int)System.Globalization.CultureInfo.CurrentCulture.LCID;
      _date = DateTime.MinValue.ToShortDateString();
      _version = "NoName";
      }

    public FLKeysFiles(string fileName)
      {
      _programList = new SortedList<int, PrgSection>();
      _licenseList = new SortedList<int, PrgSection>();
      _grpList = new SortedList<int, GrpSection>();
      _prg2grpList = new SortedList<int, PrgGrpRelation>();
      _lcidList = new SortedList<int, LCIDSection>();

      allgemein = "Allgemein";
      _Id = System.Environment.TickCount;
      _lcid = (int)System.Globalization.CultureInfo.CurrentCulture.LCID;
      _date = DateTime.MinValue.ToShortDateString();
      _version = "NoName";
      
      // The only difference from the parameterless constructor is this stored path. ReadHeader in
      // both derived classes opens this path.
      _keysFile = fileName;
      }

    internal string KeysFile
      {
      get { return _keysFile; }
      set { _keysFile = value; }
      }


    public  int LCID
      {
      get { return _lcid; }
      set { _lcid = value; }
      }

    public SortedList<int, PrgSection> PrgList
      {
      get { return _programList; }
      set { _programList = value; }
      }

    internal int PrgCount
      {
      get { return _prgCount; }
      set { _prgCount = value; }
      }

    public SortedList<int, GrpSection> GrpList
      {
      get { return _grpList; }
      set { _grpList = value; }
      }

    internal int GrpCount
      {
      get { return _grpCount; }
      set { _grpCount = value; }
      }


    internal SortedList<int, PrgSection> LicenseList
      {
      get { return _licenseList; }
      set { _licenseList = value; }
      }

    internal int LicCount
      {
      get { return _licCount; }
      set { _licCount = value; }
      }



    //////////////////////////////
    // Header
    //
    public long ID
      {
      get { return _Id; }
      set { _Id = value; }
      }

    public string Date
      {
      get { return _date; }
      set { _date = value; }
      }

    public string Version
      {
      get { return _version; }
      set { _version = value; }
      }

    public string VersionDate
      {
      get
        {
        return Version + " " + Date;
        }
      }

    /// <summary>
    /// Takes the text before the first space and splits it on dots as day.month.year. For example,
    /// a value of the form "dd.mm.yyyy hh:mm" gives its year from the third part. Text without two
    /// dots throws IndexOutOfRangeException, and text with non-numeric parts throws
    /// FormatException.
    /// </summary>
    public DateTime dtDate
      {
      get
        {
        string stmp = _date;
        string[] tmp = stmp.Split(' ');
        stmp = tmp[0];
        string[] dts = stmp.Split('.');
        int y = Convert.ToInt32(dts[2]);
        int m = Convert.ToInt32(dts[1]);
        int d = Convert.ToInt32(dts[0]);
        DateTime dt = new DateTime(y, m, d);
        return dt;
        }
      }

    //////////////////////////////
    // Virtual functions
    //
    public abstract int Read();
    public abstract bool ReadHeader();
    public abstract int Write();

    /// <summary>
    /// Sets the path and culture before the derived Read runs, because both derived readers open
    /// KeysFile.
    /// </summary>
    public int Read(string path, int lcid)
      {
      this.KeysFile = path;
      this.LCID = lcid;
      return Read();
      }
    }

  /////////////////////////////////////////////////////////////////////
  //
  // Keys File, used by LicenseManager and install process
  //
  /////////////////////////////////////////////////////////////////////

  internal class FLKeysXml : FLKeysFiles
    {
    XmlDocument _xmlDoc;

    #region Keys

    const string KEY_Key = "Key";
    const string KEY_Prg = "DataName";
    const string KEY_Default = "Default";

    const string KEY_Name = "Name";
    const string KEY_Version = "Version";
    const string KEY_Datum = "Date";
    const string KEY_ExeName = "FileName";
    const string KEY_ExePar = "Parameter";
    const string KEY_Gruppe = "Group";
    const string KEY_Ident = "Ident";
    const string KEY_GroupId = "GroupId";
    const string KEY_Silent = "Silent";
    const string KEY_Kurz = "ShortName";
    const string KEY_PrgRef = "PrgReferens";
    const string KEY_Icon = "Icon";
    const string KEY_Service = "Service";

    #endregion Keys

    public FLKeysXml() : base() 
      {}

    public FLKeysXml(string fileName)
      : base(fileName) {}


    /// <summary>
    /// Writes the ID, version and date under a Header section. ReadHeader looks for them at
    /// Zennelia/Header.
    /// </summary>
    void WriteHeader(XmlFile xmlFile)
      {
      XmlSection xmlHeader = xmlFile.Root.AppendChildSection("Header");
      xmlHeader.AppendChild("ID", ID.ToString());
      xmlHeader.AppendChild(KEY_Version, _version);
      xmlHeader.AppendChild(KEY_Datum, _date);
      }

    /// <summary>
    /// Deletes any existing file so that the new XmlFile starts empty. The header, programs,
    /// licenses and groups are then appended in that order. Only the program count from
    /// WritePrgList is returned.
    /// </summary>
    public override int Write()
      {
      if (File.Exists(KeysFile))
        File.Delete(KeysFile);

      XmlFile xmlFile = new XmlFile(KeysFile, "Zennelia", false);
      WriteHeader(xmlFile);
      
      int rc = WritePrgList(xmlFile);
      WriteLicList(xmlFile);
      WriteGroups(xmlFile);

      xmlFile.Save();
      return rc;
      }


    int WriteGroups(XmlFile xmlFile)
      {
      XmlSection xmlGrpList = xmlFile.Root.AppendChildSection("GroupList");
      int wResult = 0;
      foreach (KeyValuePair<int, GrpSection> kwp in _grpList)
        {
        XmlSection xmlGrp = xmlGrpList.AppendChildSection(KEY_Gruppe);
        // Stored inverted: the Service attribute is true when the group has no data.
        // ReadGrpSection negates it again on load.
        xmlGrp.AppendAttribute(KEY_Service, !kwp.Value.HasData);

        XmlSection xmlTitle = xmlGrp.AppendChildSection(KEY_Name);
        xmlTitle.AppendChild(KEY_Default, kwp.Value.Name);
        string lcName = System.Globalization.CultureInfo.CurrentUICulture.Name;
        if (kwp.Value.Titles.Count > 0)
          {
          foreach (KeyValuePair<int, string> titlewp in kwp.Value.Titles)
            {
            // Each localized title is stored under an element named after its culture, such as
            // "de-DE". The reader turns that name back into an LCID with CreateSpecificCulture.
            lcName = System.Globalization.CultureInfo.GetCultureInfo(titlewp.Key).Name;
            xmlTitle.AppendChild(lcName, titlewp.Value);
            }
          }

        xmlGrp.AppendChild(KEY_Ident, kwp.Value.GrpId.ToString());
        xmlGrp.AppendChild(KEY_Icon, kwp.Value.Icon);
        wResult++;
        }

      return wResult;
      }


    int WritePrgList(XmlFile xmlFile)
      {
      XmlSection xmlPrgList = xmlFile.Root.AppendChildSection("ProgramList");
      // One PrgSection is reused for every entry and refilled through Set. The group default and
      // the version edit below apply to this item, the one passed to WritePrgSection.
      PrgSection Prg = new PrgSection();
      int wResult = 0;
      foreach (KeyValuePair<int, PrgSection> kwPrg in _programList)
        {
        Prg.Set(kwPrg.Value);
        if (Prg.Group == null) 
          Prg.Group = allgemein;
        
        // Underscores in versions are written as slashes, so "1_2" is saved as "1/2".
        if (Prg.Version.Contains("_"))
          Prg.Version = Prg.Version.Replace('_', '/');

        XmlSection xmlPrg = xmlPrgList.AppendChildSection("Program");
        wResult += WritePrgSection(xmlPrg, Prg);
        }
      return wResult;
      }

    int WritePrgSection(XmlSection prgSection, PrgSection prgItem)
      {
      // Silent "1" is written as "True" and any other value as "False". ReadPrgSection maps "True"
      // back to "1" and anything else to "0".
      string sSilent = prgItem.Silent == "1" ? "True" : "False";
      prgSection.AppendAttribute(KEY_Silent, sSilent);

      // An item with key 20950 or 20951 is written with key 20950; for 20951 the Prg value is also
      // set to "B6". The change is made on the item passed in, not on the list entry.
      if (prgItem.Key == 20951)
        {
        prgItem.Key = 20950;
        prgItem.Prg = "B6";
        }
      
      prgSection.AppendChild(KEY_Kurz, prgItem.Kurz);
      prgSection.AppendChild(KEY_Version, prgItem.Version);
      prgSection.AppendChild(KEY_Key, prgItem.Key.ToString());
      prgSection.AppendChild(KEY_Prg, prgItem.Prg);
      
      XmlSection xmlTitle = prgSection.AppendChildSection(KEY_Name);
      xmlTitle.AppendChild(KEY_Default, prgItem.Name);
      string lcName;
      if (prgItem.Titles.Count > 0)
        {
        lcName = System.Globalization.CultureInfo.CurrentUICulture.NativeName;
        foreach (KeyValuePair<int, string> titlewp in prgItem.Titles)
          {
          lcName = System.Globalization.CultureInfo.GetCultureInfo(titlewp.Key).Name;
          xmlTitle.AppendChild(lcName, titlewp.Value);
          }
        }

      prgSection.AppendChild(KEY_ExeName, prgItem.ExeName);
      prgSection.AppendChild(KEY_ExePar, prgItem.ExePar);
      // A zero PrgRef is left out. On reading, the missing element leaves PrgRef at whatever
      // PrgSection starts with.
      if (prgItem.PrgRef != 0)
        prgSection.AppendChild(KEY_PrgRef, prgItem.PrgRef.ToString());

      prgSection.AppendChild(KEY_GroupId, prgItem.GrpId.ToString());
      prgSection.AppendChild(KEY_Icon, prgItem.Icon);

      return 1;
      }


    int WriteLicList(XmlFile xmlFile)
      {
      XmlSection xmllicList = xmlFile.Root.AppendChildSection("LicenseList");
      PrgSection licItem = new PrgSection();
      int wResult = 0;
      foreach (KeyValuePair<int, PrgSection> kwlic in _licenseList)
        {
        licItem.Set(kwlic.Value);
        if (licItem.Version.Contains("_"))
          licItem.Version = licItem.Version.Replace('_', '/');

        XmlSection xmlLic = xmllicList.AppendChildSection("License");
        wResult += WriteLicSection(xmlLic, licItem);
        }
      return wResult;
      }


    int WriteLicSection(XmlSection licSection, PrgSection licItem)
      {
      licSection.AppendChild(KEY_Key, licItem.Key.ToString());
      licSection.AppendChild(KEY_Version, licItem.Version);

      XmlSection xmlTitle = licSection.AppendChildSection(KEY_Name);
      xmlTitle.AppendChild(KEY_Default, licItem.Name);
      string lcName;
      if (licItem.Titles.Count > 0)
        {
        lcName = System.Globalization.CultureInfo.CurrentUICulture.NativeName;
        foreach (KeyValuePair<int, string> titlewp in licItem.Titles)
          {
          lcName = System.Globalization.CultureInfo.GetCultureInfo(titlewp.Key).Name;
          xmlTitle.AppendChild(lcName, titlewp.Value);
          }
        }
      return 1;
      }



    /// <summary>
    /// Returns -19 when the file is missing. Otherwise it returns the number of programs with a
    /// positive key. Groups, programs and licenses all come from the _xmlDoc that ReadHeader has
    /// just loaded.
    /// </summary>
    public override int Read()
      {
      if (!ReadHeader()) return -19;

      ReadGrpList(_xmlDoc);
      ReadPrgList(_xmlDoc);
      ReadLicList(_xmlDoc);
      return _programList.Count;
      }

    bool Read_Open(string xmlFile)
      {
      _xmlDoc = new XmlDocument();
      if (File.Exists(xmlFile))
        {
        XmlReader fl;
        XmlReaderSettings sttng = new XmlReaderSettings();
        // DTDs are allowed, but with a null resolver no external entity or DTD is fetched. The
        // stream is disposed after Load, because the document keeps its own copy of the nodes.
        sttng.ProhibitDtd = false;
        sttng.XmlResolver = null;
        sttng.ValidationType = ValidationType.Auto;
        // OpenOrCreate together with read access only ever opens here, because the file's
        // existence was checked just before.
        FileStream fs = new FileStream(xmlFile,
                                       FileMode.OpenOrCreate,
                                       FileAccess.Read, FileShare.Read);
        fl = XmlReader.Create(fs, sttng);
        _xmlDoc.Load(fl);
        fs.Dispose();
        return true;
        }
      return false;
      }

    /// <summary>
    /// Loads the whole document, not just the header, so Read depends on this call. A missing
    /// Header section still returns true and leaves the defaults in place.
    /// </summary>
    public override bool ReadHeader()
      {
      if (Read_Open(this.KeysFile))
        {
        XmlNode xn = _xmlDoc;
        XmlNodeList nodeList = xn.SelectNodes("Zennelia/Header");
        if (nodeList.Count > 0)
          {
          XmlNode xnHdr = nodeList[0];
          for (int w = 0; w < xnHdr.ChildNodes.Count; w++)
            {
            XmlNode n_prg = xnHdr.ChildNodes[w];
            try
              {
              // The ID is parsed as Int32 even though the property is long. A value that does not
              // parse is skipped by the empty catch, and the remaining header nodes are still
              // read.
              if (n_prg.Name == "ID") ID = Convert.ToInt32(n_prg.InnerText);
              if (n_prg.Name == KEY_Version) Version = n_prg.InnerText;
              if (n_prg.Name == KEY_Datum) Date = n_prg.InnerText;
              }
            catch { }
            }
          }
        return true;
        }
      else
        return false;
      }

    int ReadPrgList(System.Xml.XmlNode nn)
      {
      _programList.Clear();
      // Assumes the document's second node is the root element, for example one that follows an
      // XML declaration. With no such sibling, xn is null and the next call throws.
      XmlNode xn = nn.FirstChild.NextSibling;
      XmlNodeList nodeList = xn.SelectNodes("ProgramList/Program");
      
      for (int w = 0; w < nodeList.Count; w++)
        {
        PrgSection tmp = ReadPrgSection(nodeList[w]);
        // Entries with a key of zero or less are dropped. A repeated key makes Add throw, which
        // ends the whole Read.
        if (tmp.Key > 0) _programList.Add(tmp.Key, tmp);
        }

      return _programList.Count;
      }

    /// <summary>
    /// Shared by programs and licenses. Only the child elements it knows are read; others are
    /// ignored. A non-numeric Key, GroupId or PrgReferens, or an unknown culture name under Name,
    /// throws out of Read.
    /// </summary>
    PrgSection ReadPrgSection(XmlNode n_prg)
      {
      PrgSection prgItem = new PrgSection();
      XmlNode childNode;
      int i;

      for (i = 0; i < n_prg.Attributes.Count; i++)
        {
        if (n_prg.Attributes[i].Name == KEY_Silent)
          prgItem.Silent = n_prg.Attributes[i].Value.ToString() == "True" ? "1" : "0";
        }

      string st = "";
      for (int j = 0; j < n_prg.ChildNodes.Count; j++)
        {
        childNode = n_prg.ChildNodes[j];
        st = childNode.InnerText;

        switch (childNode.Name)
          {
          case KEY_Kurz:
            prgItem.Kurz = st;
            break;
          case KEY_Version:
            prgItem.Version = st;
            break;
          case KEY_Prg:
            prgItem.Prg = st;
            break;
          case KEY_ExeName:
            prgItem.ExeName = st;
            break;
          case KEY_ExePar:
            prgItem.ExePar = st;
            break;
          case KEY_PrgRef:
            prgItem.PrgRef = Convert.ToInt32(st);
            break;
          case KEY_GroupId:
            prgItem.GrpId = Convert.ToInt32(st);
            break;
          case KEY_Icon:
            prgItem.Icon = st;
            break;
          case KEY_Key:
            prgItem.Key = Convert.ToInt32(st);
            break;
          // Titles
          case KEY_Name:
            for (int k = 0; k < childNode.ChildNodes.Count; k++)
              {
              if (childNode.ChildNodes[k].Name == KEY_Default)
                prgItem.Name = childNode.ChildNodes[k].InnerText;
              else
                {
                // The element name must be a culture name. A second title for the same LCID makes
                // Titles.Add throw.
                int lcid = System.Globalization.CultureInfo.CreateSpecificCulture(childNode.ChildNodes[k].Name).LCID;
                prgItem.Titles.Add(lcid, childNode.ChildNodes[k].InnerText);
                }
              }
            break;
          }
        }
      return prgItem;
      }


    int ReadLicList(System.Xml.XmlNode nn)
      {
      _licenseList.Clear();
      XmlNode xn = nn.FirstChild.NextSibling;
      XmlNodeList nodeList = xn.SelectNodes("LicenseList/License");

      for (int w = 0; w < nodeList.Count; w++)
        {
        PrgSection tmp = ReadPrgSection(nodeList[w]);
        // Unlike programs, licenses are not filtered by key. A repeated key, including two license
        // entries without a Key element, throws.
        _licenseList.Add(tmp.Key, tmp);
        }

      return _licenseList.Count;
      }



    int ReadGrpList(XmlNode vEnum)
      {
      _grpList.Clear();
      XmlNode xn = vEnum.FirstChild.NextSibling;
      XmlNodeList nodeList = xn.SelectNodes("GroupList/Group");
      for (int w = 0; w < nodeList.Count; w++)
        {
        GrpSection zwi = ReadGrpSection(nodeList[w]);
        // Groups are keyed by their position in the file, starting at 0, not by their Ident value.
        // The Ident value is kept separately in GrpId.
        zwi.Id = w;
        _grpList.Add(zwi.Id, zwi);
        }

      return _grpList.Count;
      }


    GrpSection ReadGrpSection(XmlNode n_grp)
      {
      GrpSection grpItem = new GrpSection();
      XmlNode childNode;
      string st = "";
      int i;

      for (i = 0; i < n_grp.Attributes.Count; i++)
        {
        if (n_grp.Attributes[i].Name == KEY_Service)
          grpItem.HasData = !Convert.ToBoolean(n_grp.Attributes[i].Value);
        }

      for (int j = 0; j < n_grp.ChildNodes.Count; j++)
        {
        childNode = n_grp.ChildNodes[j];
        st = childNode.InnerText;

        switch (childNode.Name)
          {
          case KEY_Ident:
            grpItem.GrpId = Convert.ToInt32(st);
            break;
          case KEY_Icon:
            grpItem.Icon = st;
            break;
          // Titles
          case KEY_Name:
            for (int k = 0; k < childNode.ChildNodes.Count; k++)
              {
              st = childNode.ChildNodes[k].InnerText;
              if (childNode.ChildNodes[k].Name == KEY_Default)
                grpItem.Name = st;
              else
                {
                int lcid = System.Globalization.CultureInfo.CreateSpecificCulture(childNode.ChildNodes[k].Name).LCID;
                grpItem.Titles.Add(lcid, st);
                }
              }
            break;
          }
        }

      return grpItem;
      }


    }



  /////////////////////////////////////////////////////////////////////
  //
  // Keys File, used by LicenseManager and install process
  //
  /////////////////////////////////////////////////////////////////////

  internal class FLKeysINI : FLKeysFiles
    {
    IniFile keysINI;
    
    const string KEY_Key = "DBKey";
    public const string KEY_Prg = "Prg";

    const string KEY_Name = "Name";
    const string KEY_Version = "Version";
    const string KEY_Datum = "Datum";
    const string KEY_ExeName = "ExeName";
    const string KEY_ExePar = "ExePar";
    const string KEY_Gruppe = "Gruppe";
    const string KEY_Silent = "Silent";
    const string KEY_Kurz = "TitelShort";
    const string KEY_PrgRef = "PrgReferenz";
    const string KEY_Icon = "Icon";

    public FLKeysINI() : base ()
      {}

    public FLKeysINI(string fileName) : base(fileName)
      {}

    /// <summary>
    /// Each missing header key falls back to the field's current value. Only a non-numeric ID makes
    /// this return false.
    /// </summary>
    public override bool ReadHeader()
      {
      keysINI = new IniFile(this.KeysFile);
      string hdr = "HEADER";
      try
        {
        ID = Convert.ToInt64(keysINI.ReadValue(hdr, "ID", _Id.ToString()));
        Version = keysINI.ReadValue(hdr, KEY_Version, _version);
        Date = keysINI.ReadValue(hdr, KEY_Datum, _date);
        return true;
        }
      catch
        {
        return false;
        }
      }

    /// <summary>
    /// Groups are read first, because each program's group name is looked up in _grpList by its
    /// GrpId. Programs are read from PRG1 onward until a section has no positive DBKey.
    /// </summary>
    public override int Read()
      {
      keysINI = new IniFile(this.KeysFile);

      if (!ReadHeader()) return -18;

      ReadIniGroups(keysINI);

      int iCount = 1;
      int prgCount = 0;
      bool doLoop = true;
      GrpSection grp = new GrpSection();
      _programList.Clear();
      _prg2grpList.Clear();

      do
        {
        PrgSection prg = ReadPrgSection(keysINI, iCount++);
        if (prg.Key > 0)
          {
          // A repeated key keeps the first section with that key. The skipped section still counts
          // in iCount.
          if (!_programList.ContainsKey(prg.Key))
            {
            prg.Group = allgemein;
            if (_grpList.Count > 0)
              {
              // When no group matches, TryGetValue sets grp to null. The program then keeps the
              // name "Allgemein".
              _grpList.TryGetValue(prg.GrpId, out grp);
              if (grp != null)
                prg.Group = grp.Name;
              }
            _programList.Add(prg.Key, prg);
            PrgGrpRelation prgGrp = new PrgGrpRelation();
            prgGrp.Prg = prg.Key;
            prgGrp.Grp = prg.GrpId;
            _prg2grpList.Add(prgCount++, prgGrp);
            }
          }
        else
          doLoop = false;
        }
      while (doLoop);

      // iCount also counts the section that ends the loop. With PRG1 to PRG3 present, iCount ends
      // at 5 and 4 is returned.
      _prgCount = iCount - 1;
      return _prgCount;
      }


    /// <summary>
    /// Calls GrpSection.Read with 1, 2 and so on until it reports false. A group whose Id is
    /// already in the list is skipped.
    /// </summary>
    int ReadIniGroups(IniFile keysINI)
      {
      int iCount = 1;
      bool doLoop = true;
      _grpList.Clear();
      _groupName = allgemein;

      do
        {
        GrpSection grp = new GrpSection();
        if (grp.Read(keysINI, iCount++))
          {
          if (!_grpList.ContainsKey(grp.Id))
            _grpList.Add(grp.Id, grp);
          }
        else
          doLoop = false;
        }
      while (doLoop);

      return _grpList.Count;
      }



    internal PrgSection ReadPrgSection(IniFile iniFile, int i)
      {
      PrgSection prgData = new PrgSection();
      string sect = String.Format("PRG{0}", i);
      // A missing DBKey gives -1, so the returned item keeps its default key. The caller's loop
      // treats that as the end of the list.
      int iKey = iniFile.ReadValue(sect, KEY_Key, -1);
      if (iKey > 0)
        {
        prgData.Key = iKey;
        prgData.Prg = iniFile.ReadValue(sect, KEY_Prg, "");
        prgData.Name = iniFile.ReadValue(sect, KEY_Name, "");
        prgData.Kurz = iniFile.ReadValue(sect, KEY_Kurz, "");
        prgData.Version = iniFile.ReadValue(sect, KEY_Version, "");
        prgData.Datum = iniFile.ReadValue(sect, KEY_Datum, "");
        prgData.Icon = iniFile.ReadValue(sect, KEY_Icon, "");
        prgData.ExeName = iniFile.ReadValue(sect, KEY_ExeName, "");
        prgData.ExePar = iniFile.ReadValue(sect, KEY_ExePar, "");
        prgData.Silent = iniFile.ReadValue(sect, KEY_Silent, "True");
        prgData.Group = "";
        // An empty or missing Gruppe value makes Convert.ToInt32 throw a FormatException.
        // PrgReferenz below is wrapped in a try block, so a missing value there is ignored.
        prgData.GrpId = Convert.ToInt32(iniFile.ReadValue(sect, KEY_Gruppe, ""));
        try
          {
          prgData.PrgRef = Convert.ToInt32(iniFile.ReadValue(sect, KEY_PrgRef, ""));
          }
        catch
          { }
        }
      return prgData;
      }


    public override int Write()
      {
      keysINI = new IniFile(this.KeysFile);
      return _prgCount;
      }

    void WriteIniHeader(IniFile keysINI)
      {
      string hdr = "HEADER";
      keysINI.WriteValue(hdr, "ID", ID.ToString());
      keysINI.WriteValue(hdr, KEY_Version, Version);
      keysINI.WriteValue(hdr, KEY_Datum, Date);
      }


    /// <summary>
    /// Numbers the groups from 1 in key order, the same numbering ReadIniGroups reads back.
    /// </summary>
    int WriteIniGroups(IniFile keysINI)
      {
      _grpCount = this._grpList.Count;
      if (_grpCount > 0)
        {
        int i = 1;
        foreach (KeyValuePair<int, GrpSection> kwp in _grpList)
          kwp.Value.Write(keysINI, i++);
        }

      return _grpCount;
      }
    }
  }
