using System;
using System.IO;


namespace ProcessStart
{
	public class FLProcess
	{
		public bool IsRunning()
		{
            return false;

		}

       public long DiskFree()
       {
           long freeSpace = 10;
           return freeSpace;
       }

       public bool DiskFree(long requested)
       {
           long freeSpace = 10;
           return (freeSpace - requested > 0);
       }

       public bool VolumeSpaceAvailable(DirectoryInfo dirInfo, long reqSpace)
       {
           // requested space in bytes should not be gigantic (Int64)
           // IO might throw exception
           if (dirInfo != null)
           {
               try
               {
               // try to make drive object
               DriveInfo driveInfo = new DriveInfo(dirInfo.Root.Name);
               // if drive is ready, then check, otherwise return false
               // doing so will avoid IO exceptions
               if (driveInfo.IsReady)
                   return driveInfo.AvailableFreeSpace > reqSpace;
               }
               catch (ArgumentException)
               {
               }
           }
           // error occured, return false to indicate that the operation should not continue
           return false; 
       }
	}
}
