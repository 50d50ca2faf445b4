/*
 * Declares the delegate signature for directory copy routines reporting through InstallCallback.
 */
using System.Windows.Forms;

namespace JALDERO.Install
{
	public delegate int SmartCopyFiles(System.IO.DirectoryInfo di, string pathTo,JALDERO.Install.Interface.InstallCallback callBack,int step);
}
