namespace Zennelia.UI.Properties
{
    /// <summary>
    /// Stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal Resources()
        {
        }

        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Zennelia.UI.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }

        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        internal static string BTN_Abort
        {
            get { return ResourceManager.GetString("BTN_Abort", resourceCulture); }
        }

        internal static string BTN_Cancel
        {
            get { return ResourceManager.GetString("BTN_Cancel", resourceCulture); }
        }

        internal static string BTN_Ignore
        {
            get { return ResourceManager.GetString("BTN_Ignore", resourceCulture); }
        }

        internal static string BTN_No
        {
            get { return ResourceManager.GetString("BTN_No", resourceCulture); }
        }

        internal static string BTN_OK
        {
            get { return ResourceManager.GetString("BTN_OK", resourceCulture); }
        }

        internal static string BTN_RBN_No
        {
            get { return ResourceManager.GetString("BTN_RBN_No", resourceCulture); }
        }

        internal static string BTN_RBN_OK
        {
            get { return ResourceManager.GetString("BTN_RBN_OK", resourceCulture); }
        }

        internal static string BTN_RBN_Yes
        {
            get { return ResourceManager.GetString("BTN_RBN_Yes", resourceCulture); }
        }

        internal static string BTN_Retry
        {
            get { return ResourceManager.GetString("BTN_Retry", resourceCulture); }
        }

        internal static string BTN_Yes
        {
            get { return ResourceManager.GetString("BTN_Yes", resourceCulture); }
        }

        internal static string MSG_DemoProgram
        {
            get { return ResourceManager.GetString("MSG_DemoProgram", resourceCulture); }
        }

        internal static string MSG_NoHelpFile
        {
            get { return ResourceManager.GetString("MSG_NoHelpFile", resourceCulture); }
        }

        internal static string MSG_NoInfoFile
        {
            get { return ResourceManager.GetString("MSG_NoInfoFile", resourceCulture); }
        }

        internal static string MSG_ProgramExecute
        {
            get { return ResourceManager.GetString("MSG_ProgramExecute", resourceCulture); }
        }

        internal static string MSG_ProgramMissing
        {
            get { return ResourceManager.GetString("MSG_ProgramMissing", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap Prg_16_delete
        {
            get
            {
                object obj = ResourceManager.GetObject("Prg_16_delete", resourceCulture);
                return ((global::System.Drawing.Bitmap)(obj));
            }
        }

        internal static global::System.Drawing.Bitmap Prg_16_info
        {
            get
            {
                object obj = ResourceManager.GetObject("Prg_16_info", resourceCulture);
                return ((global::System.Drawing.Bitmap)(obj));
            }
        }

        internal static global::System.Drawing.Bitmap Prg_16_new
        {
            get
            {
                object obj = ResourceManager.GetObject("Prg_16_new", resourceCulture);
                return ((global::System.Drawing.Bitmap)(obj));
            }
        }

        internal static global::System.Drawing.Bitmap Property
        {
            get
            {
                object obj = ResourceManager.GetObject("Property", resourceCulture);
                return ((global::System.Drawing.Bitmap)(obj));
            }
        }

        internal static string TTL_Demo
        {
            get { return ResourceManager.GetString("TTL_Demo", resourceCulture); }
        }

        internal static string TTL_Error
        {
            get { return ResourceManager.GetString("TTL_Error", resourceCulture); }
        }

        internal static string TTL_INFO
        {
            get { return ResourceManager.GetString("TTL_INFO", resourceCulture); }
        }

        internal static string TTL_Message
        {
            get { return ResourceManager.GetString("TTL_Message", resourceCulture); }
        }

        internal static string TTL_PgrGroup
        {
            get { return ResourceManager.GetString("TTL_PgrGroup", resourceCulture); }
        }

        internal static string TTL_Question
        {
            get { return ResourceManager.GetString("TTL_Question", resourceCulture); }
        }

        internal static string TTL_Warning
        {
            get { return ResourceManager.GetString("TTL_Warning", resourceCulture); }
        }
    }
}
