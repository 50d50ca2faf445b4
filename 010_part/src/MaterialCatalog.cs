/*
 * Holds shared static XML state: one document, a node list, current nodes and the last error text,
 * all starting empty or null.
 */
using System;
using System.Xml;
using System.Runtime.ConstrainedExecution; 
using System.Windows.Forms;
using System.Globalization;



internal class MaterialCatalog
{
    public static System.Xml.XmlDocument g_Document = new System.Xml.XmlDocument();
    public static System.Xml.XmlNodeList g_MaterialList = null;
    public static System.Xml.XmlNode g_Material = null;
    public static System.Xml.XmlNode g_Norm = null;
    public static System.Xml.XmlNode TypeNode = null;
    public static System.Xml.XmlNode g_Item = null;
    public static System.String g_LastError = null;
    /// <summary>
    /// A new NumberFormatInfo is culture-independent, so numbers formatted with it don't follow the
    /// user's locale.
    /// </summary>
    public static NumberFormatInfo g_Format = new NumberFormatInfo();
}
