namespace Zennelia.Network
{
    using System;
    using System.IO;

    /// <summary>
    /// Universal (UNC) name of a path that lies on a network share. Here the mounted network file
    /// systems (/proc/mounts: cifs, smb, nfs) take the place of mapped drives.
    /// </summary>
    public static class UNCPath
    {
        /// <summary>
        /// UNC name of path ("//server/share/rest"), or "" when the path is not on a network share.
        /// </summary>
        public static string GetFromPath(string path)
        {
            if (path.StartsWith(@"\\") || path.StartsWith("//"))
                return path;
            if (!File.Exists("/proc/mounts"))
                return "";
            string full = Path.GetFullPath(path), best = "", unc = "";
            foreach (string line in File.ReadAllLines("/proc/mounts"))
            {
                string[] fields = line.Split(' ');
                if (fields.Length < 3 || !(fields[2].StartsWith("cifs") || fields[2].StartsWith("smb") || fields[2].StartsWith("nfs")))
                    continue;
                string mount = fields[1].Replace("\\040", " ");
                if ((full == mount || full.StartsWith(mount.TrimEnd('/') + "/")) && mount.Length > best.Length)
                {
                    best = mount;
                    string source = fields[0].Contains(":/") ? "//" + fields[0].Replace(":/", "/") : fields[0];
                    unc = source.TrimEnd('/') + full.Substring(mount.TrimEnd('/').Length);
                }
            }
            return unc;
        }
    }
}
