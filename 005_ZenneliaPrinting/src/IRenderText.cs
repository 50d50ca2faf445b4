/*
 * Contract for objects that collect formatted text into a RenderObject and can clear it.
 */
namespace Zennelia.Printing
{
    public interface IRenderText
    {
        void AddText(string text, RenderObject.EnumFormat format);
        void AddText(string text, Style style, RenderObject.EnumFormat format);
        RenderObject RenderObject { get; }
        void ClearText();
    }
}
