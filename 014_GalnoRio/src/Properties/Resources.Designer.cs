namespace GalnoRio.Properties
{
    /// <summary>
    /// Stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal Resources()
        {
        }

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("GalnoRio.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Globalization.CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        internal static string MSG_ProgramIsRunning
        {
            get { return ResourceManager.GetString("MSG_ProgramIsRunning", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap FLExplorer16
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("FLExplorer16", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap FLDocMan16
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("FLDocMan16", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap FCC16
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("FCC16", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap Zennelia_Logo_32
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("Zennelia_Logo_32", resourceCulture); }
        }
    }
}
