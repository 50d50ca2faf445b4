using System;

namespace Zennelia.Collections
{
    /// <summary>
    /// Ereignis für exportieren der einzelnen Knoten zu einem String
    /// </summary>
    /// <typeparam name="T">der Datentyp des Wertes</typeparam>
    /// <param name="node">der Knoten</param>
    /// <returns>der String</returns>
    public delegate string NodeToString<T>(DTreeNode<T> node);
}
