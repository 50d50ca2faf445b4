namespace JALDERO.Install.Properties
{
  [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")]
  [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
  internal class Resources
  {
    private static global::System.Resources.ResourceManager resourceMan;
    private static global::System.Globalization.CultureInfo resourceCulture;

    internal Resources()
    {
    }

    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
    internal static global::System.Resources.ResourceManager ResourceManager
    {
      get
      {
        if (object.ReferenceEquals(resourceMan, null))
        {
          global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("JALDERO.Install.Properties.Resources", typeof(Resources).Assembly);
          resourceMan = temp;
        }
        return resourceMan;
      }
    }

    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
    internal static global::System.Globalization.CultureInfo Culture
    {
      get { return resourceCulture; }
      set { resourceCulture = value; }
    }

    internal static string _DEMO { get { return ResourceManager.GetString("_DEMO", resourceCulture); } }
    internal static string _SSV { get { return ResourceManager.GetString("_SSV", resourceCulture); } }
    internal static string AllFiles { get { return ResourceManager.GetString("AllFiles", resourceCulture); } }
    internal static string Allgemein { get { return ResourceManager.GetString("Allgemein", resourceCulture); } }
    internal static string availableSpace { get { return ResourceManager.GetString("availableSpace", resourceCulture); } }
    internal static string BasePathChanging { get { return ResourceManager.GetString("BasePathChanging", resourceCulture); } }
    internal static string BasePathChanging2 { get { return ResourceManager.GetString("BasePathChanging2", resourceCulture); } }
    internal static string basis { get { return ResourceManager.GetString("basis", resourceCulture); } }
    internal static string bckup { get { return ResourceManager.GetString("bckup", resourceCulture); } }
    internal static string bckupDelError { get { return ResourceManager.GetString("bckupDelError", resourceCulture); } }
    internal static string bckupin { get { return ResourceManager.GetString("bckupin", resourceCulture); } }
    internal static string cancel { get { return ResourceManager.GetString("cancel", resourceCulture); } }
    internal static string clasic { get { return ResourceManager.GetString("clasic", resourceCulture); } }
    internal static string componentReg { get { return ResourceManager.GetString("componentReg", resourceCulture); } }
    internal static string components { get { return ResourceManager.GetString("components", resourceCulture); } }
    internal static string Computer { get { return ResourceManager.GetString("Computer", resourceCulture); } }
    internal static string configStart { get { return ResourceManager.GetString("configStart", resourceCulture); } }
    internal static string copy { get { return ResourceManager.GetString("copy", resourceCulture); } }
    internal static string createUnpossible { get { return ResourceManager.GetString("createUnpossible", resourceCulture); } }
    internal static string crossSections { get { return ResourceManager.GetString("crossSections", resourceCulture); } }
    internal static string customer { get { return ResourceManager.GetString("customer", resourceCulture); } }
    internal static string Czech { get { return ResourceManager.GetString("Czech", resourceCulture); } }
    internal static string data { get { return ResourceManager.GetString("data", resourceCulture); } }
    internal static string databank { get { return ResourceManager.GetString("databank", resourceCulture); } }
    internal static string Database { get { return ResourceManager.GetString("Database", resourceCulture); } }
    internal static string demoFailed { get { return ResourceManager.GetString("demoFailed", resourceCulture); } }
    internal static string demoFLZ { get { return ResourceManager.GetString("demoFLZ", resourceCulture); } }
    internal static string Details { get { return ResourceManager.GetString("Details", resourceCulture); } }
    internal static string Deutsch { get { return ResourceManager.GetString("Deutsch", resourceCulture); } }
    internal static string dirError_f1 { get { return ResourceManager.GetString("dirError_f1", resourceCulture); } }
    internal static string dirNoRights_f1 { get { return ResourceManager.GetString("dirNoRights_f1", resourceCulture); } }
    internal static string DoInstall { get { return ResourceManager.GetString("DoInstall", resourceCulture); } }
    internal static string doku { get { return ResourceManager.GetString("doku", resourceCulture); } }
    internal static string end { get { return ResourceManager.GetString("end", resourceCulture); } }
    internal static string Englisch { get { return ResourceManager.GetString("Englisch", resourceCulture); } }
    internal static string ERR_2BASE { get { return ResourceManager.GetString("ERR_2BASE", resourceCulture); } }
    internal static string ERR_2FLZ { get { return ResourceManager.GetString("ERR_2FLZ", resourceCulture); } }
    internal static string ERR_BACKUP { get { return ResourceManager.GetString("ERR_BACKUP", resourceCulture); } }
    internal static string ERR_Backup_f1 { get { return ResourceManager.GetString("ERR_Backup_f1", resourceCulture); } }
    internal static string ERR_BASE_EXE { get { return ResourceManager.GetString("ERR_BASE_EXE", resourceCulture); } }
    internal static string ERR_CONTAKT_FL { get { return ResourceManager.GetString("ERR_CONTAKT_FL", resourceCulture); } }
    internal static string ERR_DATA_EXE { get { return ResourceManager.GetString("ERR_DATA_EXE", resourceCulture); } }
    internal static string ERR_DEMO_TIMEOUT { get { return ResourceManager.GetString("ERR_DEMO_TIMEOUT", resourceCulture); } }
    internal static string ERR_DEMO_TIMEOUT_f1 { get { return ResourceManager.GetString("ERR_DEMO_TIMEOUT_f1", resourceCulture); } }
    internal static string ERR_DISKDAT { get { return ResourceManager.GetString("ERR_DISKDAT", resourceCulture); } }
    internal static string ERR_EXE_SPECIAL { get { return ResourceManager.GetString("ERR_EXE_SPECIAL", resourceCulture); } }
    internal static string ERR_ExeZenneliaAktuell { get { return ResourceManager.GetString("ERR_ExeZenneliaAktuell", resourceCulture); } }
    internal static string ERR_FLKeysIni { get { return ResourceManager.GetString("ERR_FLKeysIni", resourceCulture); } }
    internal static string ERR_FLKeysXml { get { return ResourceManager.GetString("ERR_FLKeysXml", resourceCulture); } }
    internal static string ERR_INSTALL_UNDEFINED { get { return ResourceManager.GetString("ERR_INSTALL_UNDEFINED", resourceCulture); } }
    internal static string ERR_INSTALL_WRITE_DENIED { get { return ResourceManager.GetString("ERR_INSTALL_WRITE_DENIED", resourceCulture); } }
    internal static string ERR_KEYS { get { return ResourceManager.GetString("ERR_KEYS", resourceCulture); } }
    internal static string ERR_KUNR { get { return ResourceManager.GetString("ERR_KUNR", resourceCulture); } }
    internal static string ERR_LIC_TIMEOUT { get { return ResourceManager.GetString("ERR_LIC_TIMEOUT", resourceCulture); } }
    internal static string ERR_LICENSE_PRGVERSIONS { get { return ResourceManager.GetString("ERR_LICENSE_PRGVERSIONS", resourceCulture); } }
    internal static string ERR_LICENSE_TIME_f1 { get { return ResourceManager.GetString("ERR_LICENSE_TIME_f1", resourceCulture); } }
    internal static string ERR_NetRoot { get { return ResourceManager.GetString("ERR_NetRoot", resourceCulture); } }
    internal static string ERR_NO_DISKBIN { get { return ResourceManager.GetString("ERR_NO_DISKBIN", resourceCulture); } }
    internal static string ERR_NO_FLU { get { return ResourceManager.GetString("ERR_NO_FLU", resourceCulture); } }
    internal static string ERR_NO_FLZ { get { return ResourceManager.GetString("ERR_NO_FLZ", resourceCulture); } }
    internal static string ERR_NO_INSTALLATION { get { return ResourceManager.GetString("ERR_NO_INSTALLATION", resourceCulture); } }
    internal static string ERR_NO_KEYSINI { get { return ResourceManager.GetString("ERR_NO_KEYSINI", resourceCulture); } }
    internal static string ERR_NO_ROOT { get { return ResourceManager.GetString("ERR_NO_ROOT", resourceCulture); } }
    internal static string ERR_NO_THREAD { get { return ResourceManager.GetString("ERR_NO_THREAD", resourceCulture); } }
    internal static string ERR_NODIR { get { return ResourceManager.GetString("ERR_NODIR", resourceCulture); } }
    internal static string ERR_NOT_SSV_f1 { get { return ResourceManager.GetString("ERR_NOT_SSV_f1", resourceCulture); } }
    internal static string ERR_Registry { get { return ResourceManager.GetString("ERR_Registry", resourceCulture); } }
    internal static string ERR_Rollback { get { return ResourceManager.GetString("ERR_Rollback", resourceCulture); } }
    internal static string ERR_Space { get { return ResourceManager.GetString("ERR_Space", resourceCulture); } }
    internal static string ERR_SSV_TIMEOUT { get { return ResourceManager.GetString("ERR_SSV_TIMEOUT", resourceCulture); } }
    internal static string ERR_SSV_TIMEOUT_f1 { get { return ResourceManager.GetString("ERR_SSV_TIMEOUT_f1", resourceCulture); } }
    internal static string ERR_SSV_TIMEOUT2 { get { return ResourceManager.GetString("ERR_SSV_TIMEOUT2", resourceCulture); } }
    internal static string ERR_UNKNOWN_f1 { get { return ResourceManager.GetString("ERR_UNKNOWN_f1", resourceCulture); } }
    internal static string ERR_USER_EXE { get { return ResourceManager.GetString("ERR_USER_EXE", resourceCulture); } }
    internal static string error { get { return ResourceManager.GetString("error", resourceCulture); } }
    internal static string errorMsg { get { return ResourceManager.GetString("errorMsg", resourceCulture); } }
    internal static string ExePathChanging { get { return ResourceManager.GetString("ExePathChanging", resourceCulture); } }
    internal static string ExePathChanging2 { get { return ResourceManager.GetString("ExePathChanging2", resourceCulture); } }
    internal static string fileAdd { get { return ResourceManager.GetString("fileAdd", resourceCulture); } }
    internal static string fileCompare { get { return ResourceManager.GetString("fileCompare", resourceCulture); } }
    internal static string filesInstalled { get { return ResourceManager.GetString("filesInstalled", resourceCulture); } }
    internal static global::System.Drawing.Bitmap FLDB
    {
      get
      {
        object obj = ResourceManager.GetObject("FLDB", resourceCulture);
        return ((global::System.Drawing.Bitmap)(obj));
      }
    }
    internal static string flzError { get { return ResourceManager.GetString("flzError", resourceCulture); } }
    internal static string flzErrorBin { get { return ResourceManager.GetString("flzErrorBin", resourceCulture); } }
    internal static string flzMissing { get { return ResourceManager.GetString("flzMissing", resourceCulture); } }
    internal static string flzSearch { get { return ResourceManager.GetString("flzSearch", resourceCulture); } }
    internal static string FLZVersion { get { return ResourceManager.GetString("FLZVersion", resourceCulture); } }
    internal static string forClient { get { return ResourceManager.GetString("forClient", resourceCulture); } }
    internal static string Format3 { get { return ResourceManager.GetString("Format3", resourceCulture); } }
    internal static string france { get { return ResourceManager.GetString("france", resourceCulture); } }
    internal static string freespace { get { return ResourceManager.GetString("freespace", resourceCulture); } }
    internal static string zenneliaFailed { get { return ResourceManager.GetString("zenneliaFailed", resourceCulture); } }
    internal static string GalnoRioen { get { return ResourceManager.GetString("GalnoRioen", resourceCulture); } }
    internal static string GalnoRioMsg1 { get { return ResourceManager.GetString("GalnoRioMsg1", resourceCulture); } }
    internal static string GalnoRioMsg2 { get { return ResourceManager.GetString("GalnoRioMsg2", resourceCulture); } }
    internal static global::System.Drawing.Bitmap Grp1
    {
      get
      {
        object obj = ResourceManager.GetObject("Grp1", resourceCulture);
        return ((global::System.Drawing.Bitmap)(obj));
      }
    }
    internal static string help { get { return ResourceManager.GetString("help", resourceCulture); } }
    internal static string icons { get { return ResourceManager.GetString("icons", resourceCulture); } }
    internal static string INIVersion { get { return ResourceManager.GetString("INIVersion", resourceCulture); } }
    internal static string install { get { return ResourceManager.GetString("install", resourceCulture); } }
    internal static string InstallAnywayQuestion { get { return ResourceManager.GetString("InstallAnywayQuestion", resourceCulture); } }
    internal static global::System.Drawing.Bitmap Installation_2001_links
    {
      get
      {
        object obj = ResourceManager.GetObject("Installation_2001_links", resourceCulture);
        return ((global::System.Drawing.Bitmap)(obj));
      }
    }
    internal static string installDatabase { get { return ResourceManager.GetString("installDatabase", resourceCulture); } }
    internal static string installDo { get { return ResourceManager.GetString("installDo", resourceCulture); } }
    internal static string InstallEndOutsideFL { get { return ResourceManager.GetString("InstallEndOutsideFL", resourceCulture); } }
    internal static string Installing { get { return ResourceManager.GetString("Installing", resourceCulture); } }
    internal static string installNotAllowed { get { return ResourceManager.GetString("installNotAllowed", resourceCulture); } }
    internal static string installNotPossible { get { return ResourceManager.GetString("installNotPossible", resourceCulture); } }
    internal static string installOnlyDemo { get { return ResourceManager.GetString("installOnlyDemo", resourceCulture); } }
    internal static string installReady { get { return ResourceManager.GetString("installReady", resourceCulture); } }
    internal static string isVversion { get { return ResourceManager.GetString("isVversion", resourceCulture); } }
    internal static string italy { get { return ResourceManager.GetString("italy", resourceCulture); } }
    internal static string JA { get { return ResourceManager.GetString("JA", resourceCulture); } }
    internal static string KuNr { get { return ResourceManager.GetString("KuNr", resourceCulture); } }
    internal static string language { get { return ResourceManager.GetString("language", resourceCulture); } }
    internal static string languages { get { return ResourceManager.GetString("languages", resourceCulture); } }
    internal static string lic { get { return ResourceManager.GetString("lic", resourceCulture); } }
    internal static string licActiv { get { return ResourceManager.GetString("licActiv", resourceCulture); } }
    internal static string licDemo { get { return ResourceManager.GetString("licDemo", resourceCulture); } }
    internal static string licDemoOnly { get { return ResourceManager.GetString("licDemoOnly", resourceCulture); } }
    internal static string licError { get { return ResourceManager.GetString("licError", resourceCulture); } }
    internal static string licFailed { get { return ResourceManager.GetString("licFailed", resourceCulture); } }
    internal static string licMissing { get { return ResourceManager.GetString("licMissing", resourceCulture); } }
    internal static string licNoZennelia { get { return ResourceManager.GetString("licNoZennelia", resourceCulture); } }
    internal static string licNoSSV { get { return ResourceManager.GetString("licNoSSV", resourceCulture); } }
    internal static string licSaved { get { return ResourceManager.GetString("licSaved", resourceCulture); } }
    internal static string licUntil { get { return ResourceManager.GetString("licUntil", resourceCulture); } }
    internal static string man_base { get { return ResourceManager.GetString("man_base", resourceCulture); } }
    internal static string manager { get { return ResourceManager.GetString("manager", resourceCulture); } }
    internal static string material { get { return ResourceManager.GetString("material", resourceCulture); } }
    internal static string medium { get { return ResourceManager.GetString("medium", resourceCulture); } }
    internal static string MsgDeu { get { return ResourceManager.GetString("MsgDeu", resourceCulture); } }
    internal static string NEIN { get { return ResourceManager.GetString("NEIN", resourceCulture); } }
    internal static string none { get { return ResourceManager.GetString("none", resourceCulture); } }
    internal static string NoSSV { get { return ResourceManager.GetString("NoSSV", resourceCulture); } }
    internal static string notExists { get { return ResourceManager.GetString("notExists", resourceCulture); } }
    internal static string notFound { get { return ResourceManager.GetString("notFound", resourceCulture); } }
    internal static string notInstalled { get { return ResourceManager.GetString("notInstalled", resourceCulture); } }
    internal static string OS { get { return ResourceManager.GetString("OS", resourceCulture); } }
    internal static string Polen { get { return ResourceManager.GetString("Polen", resourceCulture); } }
    internal static string prg { get { return ResourceManager.GetString("prg", resourceCulture); } }
    internal static string prgs { get { return ResourceManager.GetString("prgs", resourceCulture); } }
    internal static string prgsnotallowed { get { return ResourceManager.GetString("prgsnotallowed", resourceCulture); } }
    internal static string processRunning { get { return ResourceManager.GetString("processRunning", resourceCulture); } }
    internal static string projectsystem { get { return ResourceManager.GetString("projectsystem", resourceCulture); } }
    internal static string ready { get { return ResourceManager.GetString("ready", resourceCulture); } }
    internal static string reallyCancel { get { return ResourceManager.GetString("reallyCancel", resourceCulture); } }
    internal static string registr { get { return ResourceManager.GetString("registr", resourceCulture); } }
    internal static string @required { get { return ResourceManager.GetString("required", resourceCulture); } }
    internal static string rollbackError { get { return ResourceManager.GetString("rollbackError", resourceCulture); } }
    internal static string RootChanging { get { return ResourceManager.GetString("RootChanging", resourceCulture); } }
    internal static string SeeDetails { get { return ResourceManager.GetString("SeeDetails", resourceCulture); } }
    internal static string serverError { get { return ResourceManager.GetString("serverError", resourceCulture); } }
    internal static string serverFailed_f1 { get { return ResourceManager.GetString("serverFailed_f1", resourceCulture); } }
    internal static string serverNo_f1 { get { return ResourceManager.GetString("serverNo_f1", resourceCulture); } }
    internal static string serverOn { get { return ResourceManager.GetString("serverOn", resourceCulture); } }
    internal static string service { get { return ResourceManager.GetString("service", resourceCulture); } }
    internal static string SetupError1 { get { return ResourceManager.GetString("SetupError1", resourceCulture); } }
    internal static string SetupError2 { get { return ResourceManager.GetString("SetupError2", resourceCulture); } }
    internal static string Snippet { get { return ResourceManager.GetString("Snippet", resourceCulture); } }
    internal static string SpecialPath { get { return ResourceManager.GetString("SpecialPath", resourceCulture); } }
    internal static string start { get { return ResourceManager.GetString("start", resourceCulture); } }
    internal static string String { get { return ResourceManager.GetString("String", resourceCulture); } }
    internal static string String1 { get { return ResourceManager.GetString("String1", resourceCulture); } }
    internal static string threadBroken { get { return ResourceManager.GetString("threadBroken", resourceCulture); } }
    internal static string tmp { get { return ResourceManager.GetString("tmp", resourceCulture); } }
    internal static string toolTip_aktualisieren { get { return ResourceManager.GetString("toolTip_aktualisieren", resourceCulture); } }
    internal static string ToolTip_Backup { get { return ResourceManager.GetString("ToolTip_Backup", resourceCulture); } }
    internal static string ToolTip_Substitute { get { return ResourceManager.GetString("ToolTip_Substitute", resourceCulture); } }
    internal static string ToolTip_Update { get { return ResourceManager.GetString("ToolTip_Update", resourceCulture); } }
    internal static string ToolTip_Upgrade { get { return ResourceManager.GetString("ToolTip_Upgrade", resourceCulture); } }
    internal static string unknown { get { return ResourceManager.GetString("unknown", resourceCulture); } }
    internal static string unregistr { get { return ResourceManager.GetString("unregistr", resourceCulture); } }
    internal static string user { get { return ResourceManager.GetString("user", resourceCulture); } }
    internal static string warning { get { return ResourceManager.GetString("warning", resourceCulture); } }
    internal static string ZIPPrgExists { get { return ResourceManager.GetString("ZIPPrgExists", resourceCulture); } }
  }
}
