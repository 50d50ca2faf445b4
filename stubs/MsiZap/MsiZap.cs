// Stand-in for MsiZap.exe, the Windows Installer clean-up tool: "MsiZap T {product code}" removes what
// Windows Installer keeps of that product. There is no Windows Installer here; what stands for its data is
// the product's entry under HKLM\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall, which this removes.
using System;
using Microsoft.Win32;

namespace MsiZap
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            if (args.Length < 2 || args[0].ToUpperInvariant().IndexOf('T') < 0)
            {
                Console.Error.WriteLine("MsiZap T {product code}");
                return 1;
            }
            using (RegistryKey uninstall = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall", true))
            {
                if (uninstall == null || uninstall.OpenSubKey(args[1]) == null)
                {
                    Console.WriteLine("MsiZap: " + args[1] + " is not installed");
                    return 0;
                }
                uninstall.DeleteSubKeyTree(args[1]);
            }
            Console.WriteLine("MsiZap: " + args[1] + " removed");
            return 0;
        }
    }
}
