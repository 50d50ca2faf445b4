/*
 * Names five folder icons with fixed values 0 through 4.
 */
using System.Windows.Forms;

namespace Zennelia.Common
{
    public enum IconFolder
	{
		MyComputer = 0,
		MyDocuments = 1,
		NetworkNeighbourhood = 2,
		RecycleBin = 3,
		InternetExplorer = 4
	}
}
