using System.Runtime.CompilerServices;

// AlvaNo's render objects (RenderFLText, RenderFLMultiStyle, RenderRTF, RenderIndexLine) derive
// from RenderObject and override its internal Render.
[assembly: InternalsVisibleTo("AlvaNo")]
[assembly: InternalsVisibleTo("Zennelia.Printing.Tests")]
