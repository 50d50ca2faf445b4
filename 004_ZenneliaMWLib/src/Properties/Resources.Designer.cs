namespace Zennelia.MWLib.Properties {
    /// <summary>
    ///   Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    /// </summary>
    // Diese Klasse wurde von der StronglyTypedResourceBuilder automatisch generiert
    // -Klasse über ein Tool wie ResGen oder Visual Studio automatisch generiert.
    // Um einen Member hinzuzufügen oder zu entfernen, bearbeiten Sie die .ResX-Datei und führen Sie dann ResGen
    // mit der /str-Option erneut aus, oder Sie erstellen Ihr VS-Projekt neu.
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")]
    internal class Resources {
        private static global::System.Resources.ResourceManager resourceMan;


        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Resources() {
        }
        
        /// <summary>
        ///   Gibt die vom System zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Zennelia.MWLib.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle Ressourcenzuordnungen,
        ///   die diese stark typisierte Ressourcenklasse verwenden.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_CB_MG_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_CB_MG_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_CB_PRODUCER_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_CB_PRODUCER_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_CB_PRODUCT_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_CB_PRODUCT_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_CB_RK_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_CB_RK_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_CB_STFK_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_CB_STFK_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_CMD {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_CMD", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_CMD_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_CMD_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_EK {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_EK", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_EK_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_EK_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_GAMMA {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_GAMMA", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_GAMMA_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_GAMMA_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_LB_AP {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_LB_AP", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_LB_MG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_LB_MG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_LB_PRODUCER {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_LB_PRODUCER", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_LB_PRODUCT {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_LB_PRODUCT", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_LB_RK {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_LB_RK", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_LB_STFK {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_LB_STFK", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_LB_STYP {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_LB_STYP", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_LB_TYP {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_LB_TYP", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_NAME {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_NAME", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_NAME_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_NAME_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_PLAN {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_PLAN", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_PLAN_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_PLAN_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_SIG0 {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_SIG0", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_TXT_SIG0_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_TXT_SIG0_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_VAL_B0HS_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_VAL_B0HS_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_VAL_BR_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_VAL_BR_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_VAL_BRZ_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_VAL_BRZ_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_VAL_FSZMAX_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_VAL_FSZMAX_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_VAL_FTMAX_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_VAL_FTMAX_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_VAL_NST_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_VAL_NST_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_VAL_S0_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_VAL_S0_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_VAL_S0HS_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_VAL_S0HS_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_VAL_SZMAX_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_VAL_SZMAX_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN_VAL_TSMAX_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN_VAL_TSMAX_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN100_TXT_EK {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN100_TXT_EK", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN100_TXT_EK_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN100_TXT_EK_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN100_TXT_FK {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN100_TXT_FK", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_DIN100_TXT_FK_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_DIN100_TXT_FK_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_CBCAT {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_CBCAT", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_CBGROUP {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_CBGROUP", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_CBMG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_CBMG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_CBMTYP {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_CBMTYP", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_CBSTYP {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_CBSTYP", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_FRAME_INPUT {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_FRAME_INPUT", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_FRAME_OUTPUT {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_FRAME_OUTPUT", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_FRAME_PARAM {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_FRAME_PARAM", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_LBCAT {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_LBCAT", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_LBGROUP {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_LBGROUP", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_LBMG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_LBMG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_LBMTYP {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_LBMTYP", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_LBSTYP {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_LBSTYP", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_EK {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_EK", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_EK_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_EK_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_FB {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_FB", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_FB_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_FB_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_FK {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_FK", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_FK_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_FK_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_FM {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_FM", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_FM_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_FM_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_FVK0 {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_FVK0", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_FVK0_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_FVK0_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_FXK1 {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_FXK1", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_FXK1_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_FXK1_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_FXK2 {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_FXK2", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_FXK2_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_FXK2_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_GAMMA {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_GAMMA", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_GAMMA_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_GAMMA_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_GK {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_GK", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_GK_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_GK_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_NAME {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_NAME", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_AT_TXT_NAME_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_AT_TXT_NAME_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_VAL_FACMAXFVK_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_VAL_FACMAXFVK_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_VAL_FACMAXFXK2_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_VAL_FACMAXFXK2_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_VAL_FBK_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_VAL_FBK_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_VAL_FBZ_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_VAL_FBZ_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_VAL_FK_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_VAL_FK_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_VAL_FVK0_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_VAL_FVK0_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_VAL_MAXFVK_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_VAL_MAXFVK_MSG", resourceCulture);
            }
        }
        
        internal static string CTL_MAT_NORM_EN_VAL_MAXFXK2_MSG {
            get {
                return ResourceManager.GetString("CTL_MAT_NORM_EN_VAL_MAXFXK2_MSG", resourceCulture);
            }
        }
        
        internal static string ERR_ASCII_READ_FILECANTCONVERTLINE {
            get {
                return ResourceManager.GetString("ERR_ASCII_READ_FILECANTCONVERTLINE", resourceCulture);
            }
        }
        
        internal static string ERR_ASCII_READ_FILECANTCONVERTLINE_TITLE {
            get {
                return ResourceManager.GetString("ERR_ASCII_READ_FILECANTCONVERTLINE_TITLE", resourceCulture);
            }
        }
        
        internal static string ERR_ASCII_READ_FILECANTOPEN {
            get {
                return ResourceManager.GetString("ERR_ASCII_READ_FILECANTOPEN", resourceCulture);
            }
        }
        
        internal static string ERR_ASCII_READ_FILECANTREAD {
            get {
                return ResourceManager.GetString("ERR_ASCII_READ_FILECANTREAD", resourceCulture);
            }
        }
        
        internal static string ERR_ASCII_READ_FILECANTREADLINE {
            get {
                return ResourceManager.GetString("ERR_ASCII_READ_FILECANTREADLINE", resourceCulture);
            }
        }
        
        internal static string ERR_ASCII_READ_FILECANTREADLINE_TITLE {
            get {
                return ResourceManager.GetString("ERR_ASCII_READ_FILECANTREADLINE_TITLE", resourceCulture);
            }
        }
        
        internal static string ERR_ASCII_READ_FILEDONTEXIST {
            get {
                return ResourceManager.GetString("ERR_ASCII_READ_FILEDONTEXIST", resourceCulture);
            }
        }
        
        internal static string ERR_ASCII_READ_INVALIDFORMAT {
            get {
                return ResourceManager.GetString("ERR_ASCII_READ_INVALIDFORMAT", resourceCulture);
            }
        }
        
        internal static string ERR_ASCII_READ_INVALIDVERSION {
            get {
                return ResourceManager.GetString("ERR_ASCII_READ_INVALIDVERSION", resourceCulture);
            }
        }
        
        internal static string ERR_GENERAL_INVALIDHORZLOADS_MSG {
            get {
                return ResourceManager.GetString("ERR_GENERAL_INVALIDHORZLOADS_MSG", resourceCulture);
            }
        }
        
        internal static string ERR_GENERAL_INVALIDHORZLOADS_QUEST {
            get {
                return ResourceManager.GetString("ERR_GENERAL_INVALIDHORZLOADS_QUEST", resourceCulture);
            }
        }
        
        internal static string ERR_GENERAL_TITLE {
            get {
                return ResourceManager.GetString("ERR_GENERAL_TITLE", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_CEIL_GL {
            get {
                return ResourceManager.GetString("ERR_LOAD_CEIL_GL", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_CEIL_GR {
            get {
                return ResourceManager.GetString("ERR_LOAD_CEIL_GR", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_CEIL_REF {
            get {
                return ResourceManager.GetString("ERR_LOAD_CEIL_REF", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_CEIL_TITLE_1 {
            get {
                return ResourceManager.GetString("ERR_LOAD_CEIL_TITLE_1", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_CEIL_TITLE_2 {
            get {
                return ResourceManager.GetString("ERR_LOAD_CEIL_TITLE_2", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_CEIL_TYPE {
            get {
                return ResourceManager.GetString("ERR_LOAD_CEIL_TYPE", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_HORZ_MAXA {
            get {
                return ResourceManager.GetString("ERR_LOAD_HORZ_MAXA", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_HORZ_MAXAL {
            get {
                return ResourceManager.GetString("ERR_LOAD_HORZ_MAXAL", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_HORZ_MAXL {
            get {
                return ResourceManager.GetString("ERR_LOAD_HORZ_MAXL", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_HORZ_MINA {
            get {
                return ResourceManager.GetString("ERR_LOAD_HORZ_MINA", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_HORZ_MINL {
            get {
                return ResourceManager.GetString("ERR_LOAD_HORZ_MINL", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_HORZ_TITLE {
            get {
                return ResourceManager.GetString("ERR_LOAD_HORZ_TITLE", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_HORZ_TYPE {
            get {
                return ResourceManager.GetString("ERR_LOAD_HORZ_TYPE", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_SHEAR_MINH {
            get {
                return ResourceManager.GetString("ERR_LOAD_SHEAR_MINH", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_SHEAR_TITLE {
            get {
                return ResourceManager.GetString("ERR_LOAD_SHEAR_TITLE", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_SHEAR_TYPE {
            get {
                return ResourceManager.GetString("ERR_LOAD_SHEAR_TYPE", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_VERT_ED {
            get {
                return ResourceManager.GetString("ERR_LOAD_VERT_ED", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_VERT_ED_QUEST {
            get {
                return ResourceManager.GetString("ERR_LOAD_VERT_ED_QUEST", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_VERT_EDBYSINGLELOAD {
            get {
                return ResourceManager.GetString("ERR_LOAD_VERT_EDBYSINGLELOAD", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_VERT_EDBYSINGLELOAD_QUEST {
            get {
                return ResourceManager.GetString("ERR_LOAD_VERT_EDBYSINGLELOAD_QUEST", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_VERT_GL {
            get {
                return ResourceManager.GetString("ERR_LOAD_VERT_GL", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_VERT_MAXA {
            get {
                return ResourceManager.GetString("ERR_LOAD_VERT_MAXA", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_VERT_MAXAL {
            get {
                return ResourceManager.GetString("ERR_LOAD_VERT_MAXAL", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_VERT_MAXED {
            get {
                return ResourceManager.GetString("ERR_LOAD_VERT_MAXED", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_VERT_MAXL {
            get {
                return ResourceManager.GetString("ERR_LOAD_VERT_MAXL", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_VERT_TITLE_1 {
            get {
                return ResourceManager.GetString("ERR_LOAD_VERT_TITLE_1", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_VERT_TITLE_2 {
            get {
                return ResourceManager.GetString("ERR_LOAD_VERT_TITLE_2", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_VERT_TYPE {
            get {
                return ResourceManager.GetString("ERR_LOAD_VERT_TYPE", resourceCulture);
            }
        }
        
        internal static string ERR_LOAD_VERT_VERT {
            get {
                return ResourceManager.GetString("ERR_LOAD_VERT_VERT", resourceCulture);
            }
        }
        
        internal static string ERR_LOADS_EWGRP {
            get {
                return ResourceManager.GetString("ERR_LOADS_EWGRP", resourceCulture);
            }
        }
        
        internal static string ERR_LOADS_IVALID_EWGRP_FOR_ZGRP {
            get {
                return ResourceManager.GetString("ERR_LOADS_IVALID_EWGRP_FOR_ZGRP", resourceCulture);
            }
        }
        
        internal static string ERR_LOADS_VERT_REF {
            get {
                return ResourceManager.GetString("ERR_LOADS_VERT_REF", resourceCulture);
            }
        }
        
        internal static string ERR_MAT_INVALIDMG {
            get {
                return ResourceManager.GetString("ERR_MAT_INVALIDMG", resourceCulture);
            }
        }
        
        internal static string ERR_MAT_INVALIDNORM {
            get {
                return ResourceManager.GetString("ERR_MAT_INVALIDNORM", resourceCulture);
            }
        }
        
        internal static string ERR_MAT_INVALIDRK {
            get {
                return ResourceManager.GetString("ERR_MAT_INVALIDRK", resourceCulture);
            }
        }
        
        internal static string ERR_MAT_INVALIDSTFK {
            get {
                return ResourceManager.GetString("ERR_MAT_INVALIDSTFK", resourceCulture);
            }
        }
        
        internal static string ERR_MAT_INVALIDSTYP {
            get {
                return ResourceManager.GetString("ERR_MAT_INVALIDSTYP", resourceCulture);
            }
        }
        
        internal static string ERR_MAT_INVALIDTYP {
            get {
                return ResourceManager.GetString("ERR_MAT_INVALIDTYP", resourceCulture);
            }
        }
        
        internal static string ERR_MAT_INVALIDUSEDDESIGN {
            get {
                return ResourceManager.GetString("ERR_MAT_INVALIDUSEDDESIGN", resourceCulture);
            }
        }
        
        internal static string ERR_MAT_INVALIDUSEDDESIGN_QUEST {
            get {
                return ResourceManager.GetString("ERR_MAT_INVALIDUSEDDESIGN_QUEST", resourceCulture);
            }
        }
        
        internal static string ERR_MAT_INVALIDUSEDNORM {
            get {
                return ResourceManager.GetString("ERR_MAT_INVALIDUSEDNORM", resourceCulture);
            }
        }
        
        internal static string ERR_MAT_INVALIDUSEDNORM_QUEST {
            get {
                return ResourceManager.GetString("ERR_MAT_INVALIDUSEDNORM_QUEST", resourceCulture);
            }
        }
        
        internal static string ERR_MAT_INVALIDVALUES {
            get {
                return ResourceManager.GetString("ERR_MAT_INVALIDVALUES", resourceCulture);
            }
        }
        
        internal static string ERR_MAT_TITLE {
            get {
                return ResourceManager.GetString("ERR_MAT_TITLE", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_GM_TITLE {
            get {
                return ResourceManager.GetString("ERR_PARAM_GM_TITLE", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_INVALID_BTYPE {
            get {
                return ResourceManager.GetString("ERR_PARAM_INVALID_BTYPE", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_INVALID_CTRLREAC {
            get {
                return ResourceManager.GetString("ERR_PARAM_INVALID_CTRLREAC", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_INVALID_Ctrlsf {
            get {
                return ResourceManager.GetString("ERR_PARAM_INVALID_Ctrlsf", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_INVALID_DESIGN {
            get {
                return ResourceManager.GetString("ERR_PARAM_INVALID_DESIGN", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_INVALID_HG {
            get {
                return ResourceManager.GetString("ERR_PARAM_INVALID_HG", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_INVALID_K3 {
            get {
                return ResourceManager.GetString("ERR_PARAM_INVALID_K3", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_INVALID_LOADDISTR {
            get {
                return ResourceManager.GetString("ERR_PARAM_INVALID_LOADDISTR", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_INVALID_MAXALPHA {
            get {
                return ResourceManager.GetString("ERR_PARAM_INVALID_MAXALPHA", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_INVALID_MINALPHA {
            get {
                return ResourceManager.GetString("ERR_PARAM_INVALID_MINALPHA", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_INVALID_NORM {
            get {
                return ResourceManager.GetString("ERR_PARAM_INVALID_NORM", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_INVALID_OPTBENDING {
            get {
                return ResourceManager.GetString("ERR_PARAM_INVALID_OPTBENDING", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_INVALID_OPTBENDING2 {
            get {
                return ResourceManager.GetString("ERR_PARAM_INVALID_OPTBENDING2", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_INVALID_Q0 {
            get {
                return ResourceManager.GetString("ERR_PARAM_INVALID_Q0", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_INVALID_Z0 {
            get {
                return ResourceManager.GetString("ERR_PARAM_INVALID_Z0", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_SM_TITLE {
            get {
                return ResourceManager.GetString("ERR_PARAM_SM_TITLE", resourceCulture);
            }
        }
        
        internal static string ERR_PARAM_TITLE {
            get {
                return ResourceManager.GetString("ERR_PARAM_TITLE", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_DIFFD {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_DIFFD", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_GZLI {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_GZLI", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_GZRE {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_GZRE", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_MaxAli {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_MaxAli", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_MAxAre {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_MAxAre", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_MInAli {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_MInAli", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_MinAre {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_MinAre", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_MinBli {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_MinBli", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_MinBre {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_MinBre", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_MinDli {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_MinDli", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_MinDre {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_MinDre", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_MinLli {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_MinLli", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_MinLre {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_MinLre", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_OVERLAPPED {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_OVERLAPPED", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_SUPPORTLI {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_SUPPORTLI", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_SUPPORTRE {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_SUPPORTRE", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_SYSTEM {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_SYSTEM", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_TITLE_1 {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_TITLE_1", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_TITLE_2 {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_TITLE_2", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEIL_TYPE {
            get {
                return ResourceManager.GetString("ERR_SYS_CEIL_TYPE", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEILS {
            get {
                return ResourceManager.GetString("ERR_SYS_CEILS", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_CEILS_TITLE {
            get {
                return ResourceManager.GetString("ERR_SYS_CEILS_TITLE", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_WALL_D0 {
            get {
                return ResourceManager.GetString("ERR_SYS_WALL_D0", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_WALL_D1 {
            get {
                return ResourceManager.GetString("ERR_SYS_WALL_D1", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_WALL_D2 {
            get {
                return ResourceManager.GetString("ERR_SYS_WALL_D2", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_WALL_GZ {
            get {
                return ResourceManager.GetString("ERR_SYS_WALL_GZ", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_WALL_H0 {
            get {
                return ResourceManager.GetString("ERR_SYS_WALL_H0", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_WALL_L0 {
            get {
                return ResourceManager.GetString("ERR_SYS_WALL_L0", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_WALL_MAT {
            get {
                return ResourceManager.GetString("ERR_SYS_WALL_MAT", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_WALL_SUPPORTING {
            get {
                return ResourceManager.GetString("ERR_SYS_WALL_SUPPORTING", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_WALL_TITLE_1 {
            get {
                return ResourceManager.GetString("ERR_SYS_WALL_TITLE_1", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_WALL_TITLE_2 {
            get {
                return ResourceManager.GetString("ERR_SYS_WALL_TITLE_2", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_WALL_TYPE {
            get {
                return ResourceManager.GetString("ERR_SYS_WALL_TYPE", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_WALLS {
            get {
                return ResourceManager.GetString("ERR_SYS_WALLS", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_WALLS_LENGTH_DIFF {
            get {
                return ResourceManager.GetString("ERR_SYS_WALLS_LENGTH_DIFF", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_WALLS_LENGTH_LESS_THICKNESS {
            get {
                return ResourceManager.GetString("ERR_SYS_WALLS_LENGTH_LESS_THICKNESS", resourceCulture);
            }
        }
        
        internal static string ERR_SYS_WALLS_TITLE {
            get {
                return ResourceManager.GetString("ERR_SYS_WALLS_TITLE", resourceCulture);
            }
        }
        
        internal static string FRM_SEL_ENAT_CMD_CANCEL {
            get {
                return ResourceManager.GetString("FRM_SEL_ENAT_CMD_CANCEL", resourceCulture);
            }
        }
        
        internal static string FRM_SEL_ENAT_CMD_OK {
            get {
                return ResourceManager.GetString("FRM_SEL_ENAT_CMD_OK", resourceCulture);
            }
        }
        
        internal static string FRM_SEL_ENAT_TITLE {
            get {
                return ResourceManager.GetString("FRM_SEL_ENAT_TITLE", resourceCulture);
            }
        }
        
        internal static string MAT_EN_CAT_I {
            get {
                return ResourceManager.GetString("MAT_EN_CAT_I", resourceCulture);
            }
        }
        
        internal static string MAT_EN_CAT_I_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_CAT_I_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_CAT_II {
            get {
                return ResourceManager.GetString("MAT_EN_CAT_II", resourceCulture);
            }
        }
        
        internal static string MAT_EN_CAT_II_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_CAT_II_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_GROUP_1 {
            get {
                return ResourceManager.GetString("MAT_EN_GROUP_1", resourceCulture);
            }
        }
        
        internal static string MAT_EN_GROUP_1_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_GROUP_1_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_GROUP_2 {
            get {
                return ResourceManager.GetString("MAT_EN_GROUP_2", resourceCulture);
            }
        }
        
        internal static string MAT_EN_GROUP_2_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_GROUP_2_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_GROUP_3 {
            get {
                return ResourceManager.GetString("MAT_EN_GROUP_3", resourceCulture);
            }
        }
        
        internal static string MAT_EN_GROUP_3_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_GROUP_3_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_GROUP_4 {
            get {
                return ResourceManager.GetString("MAT_EN_GROUP_4", resourceCulture);
            }
        }
        
        internal static string MAT_EN_GROUP_4_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_GROUP_4_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_GROUP_5 {
            get {
                return ResourceManager.GetString("MAT_EN_GROUP_5", resourceCulture);
            }
        }
        
        internal static string MAT_EN_GROUP_5_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_GROUP_5_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_MOTAR_GP {
            get {
                return ResourceManager.GetString("MAT_EN_MOTAR_GP", resourceCulture);
            }
        }
        
        internal static string MAT_EN_MOTAR_GP_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_MOTAR_GP_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_MOTAR_LW_1 {
            get {
                return ResourceManager.GetString("MAT_EN_MOTAR_LW_1", resourceCulture);
            }
        }
        
        internal static string MAT_EN_MOTAR_LW_1_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_MOTAR_LW_1_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_MOTAR_LW_2 {
            get {
                return ResourceManager.GetString("MAT_EN_MOTAR_LW_2", resourceCulture);
            }
        }
        
        internal static string MAT_EN_MOTAR_LW_2_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_MOTAR_LW_2_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_MOTAR_TL {
            get {
                return ResourceManager.GetString("MAT_EN_MOTAR_TL", resourceCulture);
            }
        }
        
        internal static string MAT_EN_MOTAR_TL_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_MOTAR_TL_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_MOTARTYPE_E {
            get {
                return ResourceManager.GetString("MAT_EN_MOTARTYPE_E", resourceCulture);
            }
        }
        
        internal static string MAT_EN_MOTARTYPE_E_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_MOTARTYPE_E_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_MOTARTYPE_R {
            get {
                return ResourceManager.GetString("MAT_EN_MOTARTYPE_R", resourceCulture);
            }
        }
        
        internal static string MAT_EN_MOTARTYPE_R_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_MOTARTYPE_R_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_STYP_BTN {
            get {
                return ResourceManager.GetString("MAT_EN_STYP_BTN", resourceCulture);
            }
        }
        
        internal static string MAT_EN_STYP_BTN_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_STYP_BTN_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_STYP_BTNW {
            get {
                return ResourceManager.GetString("MAT_EN_STYP_BTNW", resourceCulture);
            }
        }
        
        internal static string MAT_EN_STYP_BTNW_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_STYP_BTNW_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_STYP_KS {
            get {
                return ResourceManager.GetString("MAT_EN_STYP_KS", resourceCulture);
            }
        }
        
        internal static string MAT_EN_STYP_KS_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_STYP_KS_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_STYP_LB {
            get {
                return ResourceManager.GetString("MAT_EN_STYP_LB", resourceCulture);
            }
        }
        
        internal static string MAT_EN_STYP_LB_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_STYP_LB_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_STYP_MAUERZIEGEL {
            get {
                return ResourceManager.GetString("MAT_EN_STYP_MAUERZIEGEL", resourceCulture);
            }
        }
        
        internal static string MAT_EN_STYP_MAUERZIEGEL_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_STYP_MAUERZIEGEL_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_STYP_NWS_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_STYP_NWS_MSG", resourceCulture);
            }
        }
        
        internal static string MAT_EN_STYP_NWS {
            get {
                return ResourceManager.GetString("MAT_EN_STYP_NWS", resourceCulture);
            }
        }
        
        internal static string MAT_EN_STYP_PB {
            get {
                return ResourceManager.GetString("MAT_EN_STYP_PB", resourceCulture);
            }
        }
        
        internal static string MAT_EN_STYP_PB_MSG {
            get {
                return ResourceManager.GetString("MAT_EN_STYP_PB_MSG", resourceCulture);
            }
        }
        
        internal static string MWLib_MSGBOX_CURVAL {
            get {
                return ResourceManager.GetString("MWLib_MSGBOX_CURVAL", resourceCulture);
            }
        }
        
        internal static string MWLib_MSGBOX_ERRCOND {
            get {
                return ResourceManager.GetString("MWLib_MSGBOX_ERRCOND", resourceCulture);
            }
        }
        
        internal static string MWLib_MSGBOX_ERRSEC {
            get {
                return ResourceManager.GetString("MWLib_MSGBOX_ERRSEC", resourceCulture);
            }
        }
        
        internal static string MWLib_MSGBOX_LIMVAL {
            get {
                return ResourceManager.GetString("MWLib_MSGBOX_LIMVAL", resourceCulture);
            }
        }
        
        internal static string MWLib_MSGBOX_TITLE {
            get {
                return ResourceManager.GetString("MWLib_MSGBOX_TITLE", resourceCulture);
            }
        }
    }
}
