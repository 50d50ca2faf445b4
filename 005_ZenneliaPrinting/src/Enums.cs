/*
 * Horizontal and vertical alignment choices; vertical Central is simply another name for Center.
 */
namespace Zennelia.Printing
{
    public enum EnumHorz
    {
        Left = 0,
        Center = 1,
        Right = 2,
    }

    public enum EnumVert
    {
        Top = 0,
        Center = 1,
        Bottom = 2,
        Central = Center,
    }
}
