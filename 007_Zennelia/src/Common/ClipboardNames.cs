/*
 * Holds two fixed clipboard name strings for projects and positions.
 */
namespace Zennelia.Common
{
    using System.Windows.Forms;

    public static class ClipboardNames
    {
        public const string FLProjects = "FLProjects";
        public const string FLPositions = "FLPositions";
    }
}
