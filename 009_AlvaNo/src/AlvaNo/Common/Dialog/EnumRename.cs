/*
 * Kinds of rename target, with Default at -1 before Project at 0.
 */
namespace AlvaNo.Common.Dialog
{
	public enum EnumRename
    {
        Default = -1,
        Project, 
        Position, 
        Content, 
        Chapter, 
        Duplicate
    }
}
