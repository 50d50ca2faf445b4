/*
 * Removes a folder tree from the bottom up and reports the outcome as a PathResult. Files are
 * never deleted, so any file in the tree stops removal of the folders that contain it.
 * CheckPathShared sorts a path into network, local share or neither, based on its root and the
 * share lookups in Zennelia.Network.
 */
using System;
using System.IO;

namespace Zennelia.Common
{
    /// <summary>
    /// This class brings some function to handle the file system.
    /// </summary>
    public class FileSystem
    {
        /// <summary>
        /// A missing folder counts as success.
        /// </summary>
        public static PathResult RemoveFolder(string folder)
        {
            PathResult ret = PathResult.Success;
            if (!Directory.Exists(folder))
                return ret;

            DirectoryInfo dir = new DirectoryInfo(folder);
            DirectoryInfo[] subDirs = dir.GetDirectories();

            // Every subfolder is tried even after a failure; the last failing result is the one
            // reported.
            foreach (DirectoryInfo subDir in subDirs)
            {
                PathResult res = FileSystem.RemoveFolder(subDir.FullName);
                if (res != PathResult.Success)
                    ret = res;
            }
            if (ret == PathResult.Success)
            {
                FileInfo[] files = dir.GetFiles();
                // A folder still holding files is reported NotEmpty and left in place, and so are
                // all folders above it.
                if (files.Length > 0)
                    ret = PathResult.NotEmpty;
            }

            if (ret == PathResult.Success)
            {
                try
                {
                    dir.Delete();
                }
                catch (IOException)
                {
                    ret = PathResult.AccessDenied;
                }
                catch (UnauthorizedAccessException)
                {
                    ret = PathResult.AccessDenied;
                }
                catch (System.Security.SecurityException)
                {
                    ret = PathResult.RightsMissing;
                }
            }
            return ret;
        }

        /// <summary>
        /// ldNetworkPath and UNC are aliases with the same value as Network.
        /// </summary>
        public enum ShareType 
        {
            None,
            Network,
            Local,
            ldNetworkPath = Network,
            UNC = Network
        };
        public static ShareType CheckPathShared(string path)
        {
            ShareType retVal = ShareType.None;
            string pathRoot = Path.GetPathRoot(path);
            // A root beginning with two backslashes counts as Network without any further check.
            if (pathRoot.StartsWith("\\\\"))
            {
                retVal = ShareType.Network;
            }
            else
            {
                // A network drive counts only if a UNC path can be resolved for it. A local path
                // counts only if its share has ShareType 0. Any exception leaves the result as
                // None.
                try
                {
                    DriveInfo drive = new DriveInfo(pathRoot);
                    if (drive.DriveType == DriveType.Network)
                    {
                        // network but is it a share
                        string unc = Zennelia.Network.UNCPath.GetFromPath(pathRoot);
                        if (!string.IsNullOrEmpty(unc))
                        {
                            retVal = ShareType.Network;
                        }
                    }
                    else
                    {
                        // check if it is a local share
                        Zennelia.Network.Share localShare = Zennelia.Network.ShareCollection.PathToShare(path);
                        if (localShare != null && localShare.ShareType == 0)
                        {
                            retVal = ShareType.Local;
                        }
                    }
                }
                catch
                {
                }
            }
            return retVal;

        }
    }
}
