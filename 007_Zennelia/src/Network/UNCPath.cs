namespace Zennelia.Network
{
    using System;
    using Zennelia.Common;

    /// <summary>
    /// Universal (UNC) name of a path that lies on a network share.
    /// </summary>
    public static class UNCPath
    {
        /// <summary>
        /// UNC name of path (see Facilities.GetUncPath), or "" when the path is not on a network share.
        /// </summary>
        public static string GetFromPath(string path)
        {
            if (path.StartsWith(@"\\") || path.StartsWith("//"))
                return path;
            try
            {
                return Facilities.RemoveBackslash(Facilities.GetUncPath(path));
            }
            catch (VolumeAccessException)
            {
                return "";
            }
        }
    }
}
