/*
 * Builds a readable Windows version label once, from Environment.OSVersion at construction, and
 * returns it with the service pack text appended.
 */
using System;

namespace JALDERO.Install.SystemInfo
{
    public class OSInfo
    {
        // Struktur f"ur die Informationen "uber das Betriebssystem
        private OperatingSystem osInfo;
        //  Informationen
        private PlatformID PID;
        private Version VER;
        private string version;
        private string SP;
        

        /// <summary>
        /// The OS data is read and the label built here, so later calls to GetVersionString reuse
        /// this snapshot.
        /// </summary>
        public OSInfo()
        {
            osInfo = Environment.OSVersion;
            PID = osInfo.Platform;
            VER = osInfo.Version;
            SP = osInfo.ServicePack;
            version = DetectSystemInfo();
        }



        public String GetVersionString()
        {
            // For example, Windows XP with revision 0 and SP "Service Pack 3" gives "Windows XP,
            // Revision 0 ,Service Pack 3"; an empty SP leaves a trailing " ,".
            return version + " ," + SP;
        }

        
        private String DetectSystemInfo()
        {
            // wertet die Informationen "uber das Betriebsssystem aus
            // in eine lesbare Zeichenkette
            string info = "";
            // Each check is a separate if, not else-if; the platform and version tests exclude
            // each other, so at most one label is set.
            if (osInfo.Platform == PlatformID.Win32Windows)
            {
                // Windows 98 und Me
                if (osInfo.Version.Minor == 10)
                {
                    info = "Windows 98";
                }
                if (osInfo.Version.Minor == 90)
                {
                    info = "Windows Me";
                }
            }
            if (osInfo.Platform == PlatformID.Win32NT)
            {
                // Windows NT, 2000, XP und Server 2003
                if (osInfo.Version.Major == 4)
                {
                    info = "Windows NT 4.0";
                }
                if (osInfo.Version.Major == 5)
                {
                    switch (osInfo.Version.Minor)
                    {
                        case 0:
                            info = "Windows 2000";
                            break;
                        case 1:
                            info = "Windows XP";
                            break;
                        case 2:
                            info = "Windows Server 2003";
                            break;
                    }
                }
                // Windows Vista 
                if (osInfo.Version.Major == 6 && osInfo.Version.Minor == 0)
                {
                    info = "Windows Vista";
                }
                
            }
            // letzter Test darauf, ob das Programm unter einem
            // nicht definierten Betriebssystem geladen wird
            if (info == "")
            {
                info = "Unbekannte Windows-Version";
            }
            // Build-Vermerk
            info = info + ", Revision " +
                osInfo.Version.Revision.ToString();
            return info;

        }
    }

}
