namespace Zennelia.Network
{
    using System;
    using System.Collections.Generic;
    using System.IO;

    /// <summary>
    /// A share of this computer: its name, the local folder and its type.
    /// </summary>
    public class Share
    {
        public Share(string netName, string path, ShareType shareType)
        {
            NetName = netName;
            Path = path;
            ShareType = shareType;
        }

        public string NetName { get; private set; }
        public string Path { get; private set; }
        public ShareType ShareType { get; private set; }
    }

    /// <summary>
    /// The shares of this computer; here the disk shares of Samba's smb.conf.
    /// </summary>
    public class ShareCollection : List<Share>
    {
        internal static string ConfigFile = "/etc/samba/smb.conf";

        public static ShareCollection LocalShares
        {
            get
            {
                ShareCollection shares = new ShareCollection();
                string name = null;
                if (File.Exists(ConfigFile))
                    foreach (string raw in File.ReadAllLines(ConfigFile))
                    {
                        string line = raw.Trim();
                        if (line.StartsWith("["))
                            name = line.Trim('[', ']');
                        else if (name != null && line.StartsWith("path") && line.Contains("="))
                            shares.Add(new Share(name, line.Substring(line.IndexOf('=') + 1).Trim(),
                                line.Contains("spool") ? ShareType.Printer : ShareType.Disk));
                    }
                return shares;
            }
        }

        /// <summary>
        /// The local share that holds path (the one with the longest folder), or null.
        /// </summary>
        public static Share PathToShare(string path)
        {
            string full = System.IO.Path.GetFullPath(path).TrimEnd('/');
            Share found = null;
            foreach (Share share in LocalShares)
            {
                string folder = share.Path.TrimEnd('/');
                if (share.ShareType == ShareType.Disk && folder.Length > 0 && (full == folder || full.StartsWith(folder + "/"))
                    && (found == null || folder.Length > found.Path.Length))
                    found = share;
            }
            return found;
        }
    }
}
