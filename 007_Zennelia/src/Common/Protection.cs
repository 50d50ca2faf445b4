using System;

namespace Zennelia.Common
{
    /// <summary>
    /// Conversion of the licence files between their binary and text forms. The converter is not
    /// in this suite: both directions refuse, so that no licence file is read or made here.
    /// </summary>
    public static class Protection
    {
        public static void BinToAscii(string binFile, string ascFile)
        {
            throw new NotSupportedException("Lizenzdateien werden hier nicht gelesen.");
        }

        public static void BinFromAscii(string ascFile, string binFile)
        {
            throw new NotSupportedException("Lizenzdateien werden hier nicht geschrieben.");
        }
    }
}
