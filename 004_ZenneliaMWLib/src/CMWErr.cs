/*
 * Holds one error record, made up of type, target site, error number, item, number and help
 * context, and turns it into user-facing text and a message box. The constructors chain into one
 * another, and each one sets one more field on top of the defaults that the parameterless
 * constructor sets. Message, Title and Question are worked out afresh on every read. Each switches
 * on the error number and looks up a string through the assembly's resource manager, and Title
 * also puts Item and Number into the text when they are nonzero. Raise passes control to the
 * virtual OnRaise, which shows those strings in a modal Windows Forms box, and Clear passes
 * control to OnClear, which restores the defaults.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;
using System.Resources;

namespace Zennelia.MWLib
{
    /// <summary>
    /// Das Klasse verwendet man zum Erzeugen und Anzeigen von Fehlermeldungen. 
    /// Diese Klasse enthaelt folgende Informationen:
    /// - Nr. der Fehlermeldung
    /// - Titel
    /// - Fehlertext
    /// - Fragestellung(falls zutrifft)
    /// - PositionsNr eines Lastes, falls ein Fehler fuer ein Last erzeugt wird. (sonst 0)
    /// </summary>
    [ProgId("Zennelia.MWLib.CMWErr")]
    [ClassInterface(ClassInterfaceType.None)]
    public class CMWErr : Interfaces.IMWErr
    {
        #region Private Values
        /// <summary>
        /// error type
        /// </summary>
        private eMWErrType m_ErrType;
        /// <summary>
        /// target site
        /// </summary>
        private eMWTargetSite m_TargetSite;
        /// <summary>
        /// err number
        /// </summary>
        private eMWErrNumber m_ErrNumber;
        /// <summary>
        /// item
        /// </summary>
        private int m_Item;
        /// <summary>
        /// Number
        /// </summary>
        private int m_Number;

        /// <summary>
        /// help context number
        /// </summary>
        private int m_HelpContext;

        /// <summary>
        /// resource manager
        /// </summary>
        private ResourceManager m_ResMan;
        #endregion

        #region Constructors
        /// <summary>
        /// Default constructor
        /// </summary>
        public CMWErr()
        {
            // Starts in the "nothing to report" state: NoErr, NoError and NoMessage. With these
            // values, Message, Title and Question all fall to their default branches and return
            // empty strings, and OnRaise shows no box.
            m_ErrType = eMWErrType.NoErr;
            m_TargetSite = eMWTargetSite.NoError;
            m_ErrNumber = eMWErrNumber.NoMessage;
            // Zero in Item and Number means "no specific element or load". Title tests for this to
            // choose between its numbered and generic texts, so callers should leave these at 0
            // when there is no position to report.
            m_Item = 0;
            m_Number = 0;
            //Call the ResourceManager to read resources 
            m_ResMan = Properties.Resources.ResourceManager;
        }

        /// <summary>
        /// erstellt das Objekt mit generellen Informationen
        /// </summary>
        /// <param name="Type">Type der Fehler</param>
        public CMWErr(eMWErrType Type)
            : this()
        {
            // Runs after this() has set all defaults and the resource manager, so only the type
            // differs from a cleared object. The constructors below build on this one in the same
            // way, each adding one more argument.
            m_ErrType = Type;
        }

        /// <summary>
        /// erstellt das Objekt mit generellen Informationen
        /// </summary>
        /// <param name="Type">Type der Fehler</param>
        /// <param name="TargetSite">target Site</param>
        public CMWErr(eMWErrType Type, eMWTargetSite TargetSite)
            : this(Type)
        {
            // Set after the chained constructor has set the type, so a caller can give type and
            // site and leave the number at NoMessage.
            m_TargetSite = TargetSite;
        }

        /// <summary>
        /// erstellt das Objekt mit generellen Informationen
        /// </summary>
        /// <param name="Type">Type der Fehler</param>
        /// <param name="TargetSite">target Site</param>
        /// <param name="ErrNumber">error number</param>
        public CMWErr(eMWErrType Type, eMWTargetSite TargetSite, eMWErrNumber ErrNumber)
            : this(Type, TargetSite)
        {
            // The error number is what selects the texts. Without it, Message, Title and Question
            // stay empty even when ErrType is Error.
            m_ErrNumber = ErrNumber;
        }

        /// <summary>
        /// erstellt das Objekt mit generellen Informationen
        /// </summary>
        /// <param name="Type">Type der Fehler</param>
        /// <param name="TargetSite">target Site</param>
        /// <param name="ErrNumber">error number</param>
        /// <param name="Item">item</param>
        public CMWErr(eMWErrType Type, eMWTargetSite TargetSite, eMWErrNumber ErrNumber, int Item)
            : this(Type, TargetSite, ErrNumber)
        {
            // Item is the position of the wall, ceiling or load that the error concerns. For wall
            // and ceiling errors, a nonzero Item alone is enough to get the numbered title.
            m_Item = Item;
        }

        /// <summary>
        /// erstellt das Objekt mit generellen Informationen
        /// </summary>
        /// <param name="Type">Type der Fehler</param>
        /// <param name="TargetSite">target Site</param>
        /// <param name="ErrNumber">error number</param>
        /// <param name="Item">item</param>
        /// <param name="Number">number</param>
        public CMWErr(eMWErrType Type, eMWTargetSite TargetSite, eMWErrNumber ErrNumber, int Item, int Number)
            : this(Type, TargetSite, ErrNumber, Item)
        {
            // Number is the second index, used with Item only by the vertical-load and
            // ceiling-load titles. Both must be nonzero for those titles to carry positions.
            m_Number = Number;
        }
        #endregion

        #region Public Properties
        /// <summary>
        /// error type
        /// </summary>
        public eMWErrType ErrType
        {
            // Plain read and write with no checks. Changing ErrType after construction changes
            // which kind of box OnRaise shows.
            get { return m_ErrType; }
            set { m_ErrType = value; }
        }

        /// <summary>
        /// target site
        /// </summary>
        public eMWTargetSite TargetSite
        {
            get { return m_TargetSite; }
            // Stored and returned only. None of the text lookups or OnRaise in this class reads
            // the target site.
            set { m_TargetSite = value; }
        }

        /// <summary>
        /// error number
        /// </summary>
        public eMWErrNumber ErrNumber
        {
            get { return m_ErrNumber; }
            // Writing a new error number changes the result of the next Message, Title or Question
            // read, because none of them caches its result.
            set { m_ErrNumber = value; }
        }

        /// <summary>
        /// item
        /// </summary>
        public int Item
        {
            get { return m_Item; }
            // Any integer is accepted, including negatives. The titles test only for != 0, so a
            // negative Item still selects the numbered text.
            set { m_Item = value; }
        }

        /// <summary>
        /// number
        /// </summary>
        public int Number
        {
            get { return m_Number; }
            // Like Item, any integer is stored. Only the load titles read it, and then only when
            // Item is nonzero as well.
            set { m_Number = value; }
        }

        /// <summary>
        /// message
        /// </summary>
        public string Message
        {
            get
            {
                // Maps each error number to its own resource key and returns the string for the
                // current UI culture. If a key has no resource, ResourceManager.GetString returns
                // null, so a caller can get null here as well as an empty string. This switch
                // reads the ErrNumber property, which returns the same field that Title and
                // Question switch on directly.
                switch (ErrNumber)
                {
                    case eMWErrNumber.GeneralInvalidHorzLoads:
                        {
                            return (m_ResMan.GetString("ERR_GENERAL_INVALIDHORZLOADS_MSG"));
                        }
                    case eMWErrNumber.ParamInvalidNorm:
                        {
                            return (m_ResMan.GetString("ERR_PARAM_INVALID_NORM"));
                        }
                    case eMWErrNumber.ParamInvalidDesign:
                        {
                            return (m_ResMan.GetString("ERR_PARAM_INVALID_DESIGN"));
                        }
                    case eMWErrNumber.ParamInvalidLoadDistr:
                        {
                            return (m_ResMan.GetString("ERR_PARAM_INVALID_LOADDISTR"));
                        }
                    // ParamInvalidOptBending2 has a message here but no matching case in Title, so
                    // its box shows this text with an empty caption.
                    case eMWErrNumber.ParamInvalidOptBending2:
                        {
                            return (m_ResMan.GetString("ERR_PARAM_INVALID_OPTBENDING2"));
                        }
                    case eMWErrNumber.ParamInvalidCtrlsf:
                        {
                            return (m_ResMan.GetString("ERR_PARAM_INVALID_Ctrlsf"));
                        }
                    case eMWErrNumber.ParamMinAlpha:
                        {
                            return (m_ResMan.GetString("ERR_PARAM_INVALID_MINALPHA"));
                        }
                    case eMWErrNumber.ParamMaxAlpha:
                        {
                            return (m_ResMan.GetString("ERR_PARAM_INVALID_MAXALPHA"));
                        }
                    case eMWErrNumber.ParamInvalidK3:
                        {
                            return (m_ResMan.GetString("ERR_PARAM_INVALID_K3"));
                        }
                    case eMWErrNumber.ParamInvalidBType:
                        {
                            return (m_ResMan.GetString("ERR_PARAM_INVALID_BTYPE"));
                        }
                    case eMWErrNumber.ParamMinHG:
                        {
                            return (m_ResMan.GetString("ERR_PARAM_INVALID_HG"));
                        }
                    case eMWErrNumber.ParamInvalidQ0:
                        {
                            return (m_ResMan.GetString("ERR_PARAM_INVALID_Q0"));
                        }
                    case eMWErrNumber.ParamInvalidZ0:
                        {
                            return (m_ResMan.GetString("ERR_PARAM_INVALID_Z0"));
                        }
                    case eMWErrNumber.ParamInvalidCtrlReac:
                        {
                            return (m_ResMan.GetString("ERR_PARAM_INVALID_CTRLREAC"));
                        }
                    case eMWErrNumber.MatInvalidNorm:
                        {
                            return (m_ResMan.GetString("ERR_MAT_INVALIDNORM"));
                        }
                    case eMWErrNumber.MatInvalidSTyp:
                        {
                            return (m_ResMan.GetString("ERR_MAT_INVALIDSTYP"));
                        }
                    case eMWErrNumber.MatInvalidTyp:
                        {
                            return (m_ResMan.GetString("ERR_MAT_INVALIDTYP"));
                        }
                    case eMWErrNumber.MatInvalidStFk:
                        {
                            return (m_ResMan.GetString("ERR_MAT_INVALIDSTFK"));
                        }
                    case eMWErrNumber.MatInvalidMG:
                        {
                            return (m_ResMan.GetString("ERR_MAT_INVALIDMG"));
                        }
                    case eMWErrNumber.MatInvalidRk:
                        {
                            return (m_ResMan.GetString("ERR_MAT_INVALIDRK"));
                        }
                    case eMWErrNumber.MatInvalidValues:
                        {
                            return (m_ResMan.GetString("ERR_MAT_INVALIDVALUES"));
                        }
                    case eMWErrNumber.MatInvalidUsedNorm:
                        {
                            return (m_ResMan.GetString("ERR_MAT_INVALIDUSEDNORM"));
                        }
                    case eMWErrNumber.MatInvalidUsedDesign:
                        {
                            return (m_ResMan.GetString("ERR_MAT_INVALIDUSEDDESIGN"));
                        }
                    case eMWErrNumber.WallInvalidType:
                        {
                            return m_ResMan.GetString("ERR_SYS_WALL_TYPE");

                        }
                    case eMWErrNumber.WallInvalidMat:
                        {
                            return m_ResMan.GetString("ERR_SYS_WALL_MAT");
                        }
                    case eMWErrNumber.WallInvalidSupporting:
                        {
                            return m_ResMan.GetString("ERR_SYS_WALL_SUPPORTING");
                        }
                    case eMWErrNumber.WallInvalidMinH0:
                        {
                            return m_ResMan.GetString("ERR_SYS_WALL_H0");
                        }
                    case eMWErrNumber.WallInvalidMinD0:
                        {
                            return m_ResMan.GetString("ERR_SYS_WALL_D0");
                        }
                    case eMWErrNumber.WallInvalidMinL0:
                        {
                            return m_ResMan.GetString("ERR_SYS_WALL_L0");
                        }
                    case eMWErrNumber.WallInvalidMinD1:
                        {
                            return m_ResMan.GetString("ERR_SYS_WALL_D1");
                        }
                    case eMWErrNumber.WallInvalidMinD2:
                        {
                            return m_ResMan.GetString("ERR_SYS_WALL_D2");
                        }
                    case eMWErrNumber.WallInvalidGz:
                        {
                            return m_ResMan.GetString("ERR_SYS_WALL_GZ");
                        }
                    case eMWErrNumber.WallsCountIsNull:
                        {
                            return m_ResMan.GetString("ERR_SYS_WALLS");
                        }
                    case eMWErrNumber.WallLenghtIsDifferent:
                        {
                            return m_ResMan.GetString("ERR_SYS_WALLS_LENGTH_DIFF");
                        }
                    case eMWErrNumber.WallLengthIsLessThanThickness:
                        {
                            return m_ResMan.GetString("ERR_SYS_WALLS_LENGTH_LESS_THICKNESS");
                        }
                    case  eMWErrNumber.CeilingInvalidSys:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_SYSTEM");
                        }
                    case eMWErrNumber.CeilingInvalidType:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_TYPE");
                        }
                    case eMWErrNumber.CeilingInvalidMinali:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_MInAli");
                        }
                    case eMWErrNumber.CeilingInvalidMinare:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_MinAre");
                        }
                    case eMWErrNumber.CeilingInvalidMaxali:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_MaxAli");
                        }
                    case eMWErrNumber.CeilingInvalidMaxare:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_MAxAre");
                        }
                    case eMWErrNumber.CeilingInvalidOverlapped:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_OVERLAPPED");
                        }
                    case eMWErrNumber.CeilingInvalidMindli:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_MinDli");
                        }
                    case eMWErrNumber.CeilingInvalidMindre:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_MinDre");
                        }
                    case eMWErrNumber.CeilingDiffOfThickness:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_DIFFD");
                        }
                    case eMWErrNumber.CeilingInvalidMinbli:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_MinBli");
                        }
                    case eMWErrNumber.CeilingInvalidMinbre:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_MinBre");
                        }
                    case eMWErrNumber.CeilingInvalidMinlliCant:
                        {
                            // CeilingInvalidMinlliCant and CeilingInvalidMinlliOrd (below) read
                            // the same key, so the two numbers give the same message. Only the
                            // enum value tells them apart.
                            return m_ResMan.GetString("ERR_SYS_CEIL_MinLli");
                        }
                    case eMWErrNumber.CeilingInvalidMinlliOrd:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_MinLli");
                        }
                    case eMWErrNumber.CeilingInvalidMinlreCant:
                        {
                            // In the same way, CeilingInvalidMinlreCant and
                            // CeilingInvalidMinlreOrd share one key and show the same message.
                            return m_ResMan.GetString("ERR_SYS_CEIL_MinLre");
                        }
                    case eMWErrNumber.CeilingInvalidMinlreOrd:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_MinLre");
                        }
                    case eMWErrNumber.CeilingInvalidSupportli:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_SUPPORTLI");
                        }
                    case eMWErrNumber.CeilingInvalidSupportre:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_SUPPORTRE");
                        }
                    case eMWErrNumber.CeilingInvalidgzli:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_GZLI");
                        }
                    case eMWErrNumber.CeilingInvalidgzre:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEIL_GZRE");
                        }
                    case eMWErrNumber.CeilingCountIsNull:
                        {
                            return m_ResMan.GetString("ERR_SYS_CEILS");
                        }
                    case eMWErrNumber.WallLoadInvalidType:
                        {
                            return m_ResMan.GetString("ERR_LOAD_VERT_TYPE");
                        }
                    case eMWErrNumber.WallLoadInvalidVert:
                        {
                            return m_ResMan.GetString("ERR_LOAD_VERT_VERT");
                        }
                    case eMWErrNumber.WallLoadInvalidGl:
                        {
                            return m_ResMan.GetString("ERR_LOAD_VERT_GL");
                        }
                    case eMWErrNumber.WallLoadInvalidMaxA:
                        {
                            return m_ResMan.GetString("ERR_LOAD_VERT_MAXA");
                        }
                    case eMWErrNumber.WallLoadInvalidMaxL:
                        {
                            return m_ResMan.GetString("ERR_LOAD_VERT_MAXL");
                        }
                    case eMWErrNumber.WallLoadInvalidMaxAL:
                        {
                            return m_ResMan.GetString("ERR_LOAD_VERT_MAXAL");
                        }
                    case eMWErrNumber.WallLoadInvalidMaxEd:
                        {
                            return m_ResMan.GetString("ERR_LOAD_VERT_MAXED");
                        }
                    case eMWErrNumber.WallLoadInvalidEdBySingleLoads:
                        {
                            // Read through the generated strongly typed resource property rather
                            // than a key string. The name is therefore checked at compile time,
                            // and renaming the resource breaks the build instead of returning
                            // null.
                            return Properties.Resources.ERR_LOAD_VERT_EDBYSINGLELOAD;
                        }
                    case eMWErrNumber.WallLoadInvalidEd:
                        {
                            // Also read through a generated property. This number is one of the
                            // few that also has a question text, so a Question-type error with it
                            // gets a yes/no prompt.
                            return Properties.Resources.ERR_LOAD_VERT_ED;
                        }
                    case eMWErrNumber.WallLoadsInvalidRef:
                        {
                            return m_ResMan.GetString("ERR_LOADS_VERT_REF");
                        }
                    case eMWErrNumber.CeilingLoadInvalidType:
                        {
                            return m_ResMan.GetString("ERR_LOAD_CEIL_TYPE");
                        }
                    case eMWErrNumber.CeilingLoadInvalidGl:
                        {
                            return m_ResMan.GetString("ERR_LOAD_CEIL_GL");
                        }
                    case eMWErrNumber.CeilingLoadInvalidGr:
                        {
                            return m_ResMan.GetString("ERR_LOAD_CEIL_GR");
                        }
                    case eMWErrNumber.CeilingLoadInvalidFloor:
                        {
                            return m_ResMan.GetString("ERR_LOAD_CEIL_REF");
                        }
                    case eMWErrNumber.HorzLoadInvalidType:
                        {
                            return m_ResMan.GetString("ERR_LOAD_HORZ_TYPE");
                        }
                    case eMWErrNumber.HorzLoadInvalidMinA:
                        {
                            return m_ResMan.GetString("ERR_LOAD_HORZ_MINA");
                        }
                    case eMWErrNumber.HorzLoadInvalidMaxA:
                        {
                            return m_ResMan.GetString("ERR_LOAD_HORZ_MAXA");
                        }
                    case eMWErrNumber.HorzLoadInvalidMinL:
                        {
                            return m_ResMan.GetString("ERR_LOAD_HORZ_MINL");
                        }
                    case eMWErrNumber.HorzLoadInvalidMaxL:
                        {
                            return m_ResMan.GetString("ERR_LOAD_HORZ_MAXL");
                        }
                    case eMWErrNumber.HorzLoadInvalidMaxAL:
                        {
                            return m_ResMan.GetString("ERR_LOAD_HORZ_MAXAL");
                        }
                    case eMWErrNumber.ShearLoadInvalidType:
                        {
                            return m_ResMan.GetString("ERR_LOAD_SHEAR_TYPE");
                        }
                    case eMWErrNumber.ShearLoadInvalidMinH:
                        {
                            return m_ResMan.GetString("ERR_LOAD_SHEAR_MINH");
                        }
                    // LoadInvalidEwGrp and InvalidAGrpForZGrp below have messages but no case in
                    // Title, so a box raised for either shows this text under an empty caption.
                    case eMWErrNumber.LoadInvalidEwGrp:
                        {
                            return m_ResMan.GetString("ERR_LOADS_EWGRP");
                        }
                    case eMWErrNumber.InvalidAGrpForZGrp:
                        {
                            return m_ResMan.GetString("ERR_LOADS_IVALID_EWGRP_FOR_ZGRP");
                        }
                    // The two ASCII-read numbers are the last mapped entries. Each has its own
                    // message key and, in Title, its own title key.
                    case eMWErrNumber.AsciiReadCanotReadLine:
                        {
                            return m_ResMan.GetString("ERR_ASCII_READ_FILECANTREADLINE");
                        }
                    case eMWErrNumber.AsciiReadCanotConvertLine:
                        {
                            return m_ResMan.GetString("ERR_ASCII_READ_FILECANTCONVERTLINE");
                        }
                    default:
                        // Reached for NoMessage and for any error number without an entry above.
                        // An empty message is shown as an empty box body if such an error is
                        // raised.
                        return ("");
                }
            }
        }

        /// <summary>
        /// title
        /// </summary>
        public string Title
        {
            get
            {
                // Groups error numbers by area, with one title key per group, so many numbers
                // share a title while keeping different messages. For example, all seven general
                // parameter numbers from ParamInvalidNorm to ParamInvalidCtrlReac give the
                // ERR_PARAM_TITLE text.
                switch (m_ErrNumber)
                {
                    case eMWErrNumber.GeneralInvalidHorzLoads:
                        {
                            return (m_ResMan.GetString("ERR_GENERAL_TITLE"));
                        }

                    case eMWErrNumber.ParamInvalidNorm:
                    case eMWErrNumber.ParamInvalidDesign:
                    case eMWErrNumber.ParamInvalidLoadDistr:
                    case eMWErrNumber.ParamInvalidCtrlsf:
                    case eMWErrNumber.ParamMinAlpha:
                    case eMWErrNumber.ParamMaxAlpha:
                    case eMWErrNumber.ParamInvalidCtrlReac:
                        {
                            return (m_ResMan.GetString("ERR_PARAM_TITLE"));
                        }
                    // A second parameter group with its own title key. Which title a parameter
                    // error gets depends on the group its number is listed in, not on the order of
                    // the enum.
                    case eMWErrNumber.ParamInvalidK3:
                    case eMWErrNumber.ParamInvalidBType:
                    case eMWErrNumber.ParamMinHG:
                    case eMWErrNumber.ParamInvalidQ0:
                    case eMWErrNumber.ParamInvalidZ0:
                        {
                            return (m_ResMan.GetString("ERR_PARAM_SM_TITLE"));
                        }
                    // Every material number that has a message also has a title here, including
                    // the two "used" cases that also have question texts.
                    case eMWErrNumber.MatInvalidNorm:
                    case eMWErrNumber.MatInvalidSTyp:
                    case eMWErrNumber.MatInvalidTyp:
                    case eMWErrNumber.MatInvalidStFk:
                    case eMWErrNumber.MatInvalidMG:
                    case eMWErrNumber.MatInvalidRk:
                    case eMWErrNumber.MatInvalidValues:
                    case eMWErrNumber.MatInvalidUsedNorm:
                    case eMWErrNumber.MatInvalidUsedDesign:
                        {
                            return (m_ResMan.GetString("ERR_MAT_TITLE"));
                        }
                    case eMWErrNumber.WallInvalidType:
                    case eMWErrNumber.WallInvalidMat:
                    case eMWErrNumber.WallInvalidSupporting:
                    case eMWErrNumber.WallInvalidMinH0:
                    case eMWErrNumber.WallInvalidMinD0:
                    case eMWErrNumber.WallInvalidMinL0:
                    case eMWErrNumber.WallInvalidMinD1:
                    case eMWErrNumber.WallInvalidMinD2:
                    case eMWErrNumber.WallInvalidGz:
                        {
                            // A nonzero Item makes the resource string a format pattern with the
                            // item as argument 0. For example, Item = 3 formats
                            // ERR_SYS_WALL_TITLE_1 with 3. Item = 0 returns the fixed TITLE_2 text
                            // with no formatting.
                            if (m_Item != 0)
                            {
                                return (string.Format(m_ResMan.GetString("ERR_SYS_WALL_TITLE_1"),this.Item));
                            }
                            else
                            {
                                return (m_ResMan.GetString("ERR_SYS_WALL_TITLE_2"));
                            }
                        }
                    // Errors about the whole set of walls carry no item index, so they always use
                    // one unnumbered title.
                    case eMWErrNumber.WallsCountIsNull:
                    case eMWErrNumber.WallLenghtIsDifferent:
                    case eMWErrNumber.WallLengthIsLessThanThickness:
                        {
                            return (m_ResMan.GetString("ERR_SYS_WALLS_TITLE"));
                        }
                    case eMWErrNumber.CeilingInvalidSys:
                    case eMWErrNumber.CeilingInvalidType:
                    case eMWErrNumber.CeilingInvalidMinali:
                    case eMWErrNumber.CeilingInvalidMinare:
                    case eMWErrNumber.CeilingInvalidMaxali:
                    case eMWErrNumber.CeilingInvalidMaxare:
                    case eMWErrNumber.CeilingInvalidOverlapped:
                    case eMWErrNumber.CeilingInvalidMindli:
                    case eMWErrNumber.CeilingInvalidMindre:
                    case eMWErrNumber.CeilingDiffOfThickness:
                    case eMWErrNumber.CeilingInvalidMinbli:
                    case eMWErrNumber.CeilingInvalidMinbre:
                    case eMWErrNumber.CeilingInvalidMinlliCant:
                    case eMWErrNumber.CeilingInvalidMinlreCant:
                    case eMWErrNumber.CeilingInvalidMinlliOrd:
                    case eMWErrNumber.CeilingInvalidMinlreOrd:
                    case eMWErrNumber.CeilingInvalidSupportli:
                    case eMWErrNumber.CeilingInvalidSupportre:
                    case eMWErrNumber.CeilingInvalidgzli:
                    case eMWErrNumber.CeilingInvalidgzre:
                        {
                            // Same rule as the walls: the per-ceiling title is formatted with Item
                            // when it is nonzero, and otherwise the generic ceiling title is used.
                            if (m_Item != 0)
                            {
                                return (string.Format(m_ResMan.GetString("ERR_SYS_CEIL_TITLE_1"),this.Item));
                            }
                            else
                            {
                                return (m_ResMan.GetString("ERR_SYS_CEIL_TITLE_2"));
                            }
                        }
                    // CeilingCountIsNull concerns the set of ceilings rather than one ceiling, so
                    // it has its own fixed title and never reads Item.
                    case eMWErrNumber.CeilingCountIsNull:
                        {
                            return (m_ResMan.GetString("ERR_SYS_CEILS_TITLE"));
                        }
                    case eMWErrNumber.WallLoadInvalidType:
                    case eMWErrNumber.WallLoadInvalidVert:
                    case eMWErrNumber.WallLoadInvalidGl:
                    case eMWErrNumber.WallLoadInvalidMaxA:
                    case eMWErrNumber.WallLoadInvalidMaxL:
                    case eMWErrNumber.WallLoadInvalidMaxAL:
                    case eMWErrNumber.WallLoadInvalidMaxEd:
                    case eMWErrNumber.WallLoadInvalidEdBySingleLoads:
                    case eMWErrNumber.WallLoadInvalidEd:
                        {
                            // Both indexes are needed. With Number = 2 and Item = 5, the pattern
                            // gets 2 as {0} and 5 as {1}. If either one is 0, for example Number =
                            // 2 and Item = 0, the generic TITLE_2 text is used and neither index
                            // appears.
                            if (m_Item != 0 && m_Number != 0)
                            {
                                return (string.Format(m_ResMan.GetString("ERR_LOAD_VERT_TITLE_1"),Number,this.Item));
                            }
                            else
                            {
                                return (m_ResMan.GetString("ERR_LOAD_VERT_TITLE_2"));
                            }
                        }
                    // The title for this number uses the same resource key as its message, so
                    // caption and body show the same text.
                    case eMWErrNumber.WallLoadsInvalidRef:
                        {
                            return (m_ResMan.GetString("ERR_LOADS_VERT_REF"));
                        }
                    case eMWErrNumber.CeilingLoadInvalidType:
                    case eMWErrNumber.CeilingLoadInvalidGl:
                    case eMWErrNumber.CeilingLoadInvalidGr:
                    case eMWErrNumber.CeilingLoadInvalidFloor:
                        {
                            // Ceiling loads follow the vertical-load rule: Number goes to {0} and
                            // Item to {1}, and only when both are nonzero. Otherwise the generic
                            // ceiling-load title is returned.
                            if (m_Item != 0 && m_Number != 0)
                            {
                                return (string.Format(m_ResMan.GetString("ERR_LOAD_CEIL_TITLE_1"),Number,Item));
                            }
                            else
                            {
                                return (m_ResMan.GetString("ERR_LOAD_CEIL_TITLE_2"));
                            }
                        }
                    // Horizontal-load titles never include indexes, even when Item or Number is
                    // set.
                    case eMWErrNumber.HorzLoadInvalidType:
                    case eMWErrNumber.HorzLoadInvalidMinA:
                    case eMWErrNumber.HorzLoadInvalidMaxA:
                    case eMWErrNumber.HorzLoadInvalidMinL:
                    case eMWErrNumber.HorzLoadInvalidMaxL:
                    case eMWErrNumber.HorzLoadInvalidMaxAL:
                        {
                            return (m_ResMan.GetString("ERR_LOAD_HORZ_TITLE"));
                        }
                    // Shear-load errors share one fixed title, with no position in it.
                    case eMWErrNumber.ShearLoadInvalidType:
                    case eMWErrNumber.ShearLoadInvalidMinH:
                        {
                            return (m_ResMan.GetString("ERR_LOAD_SHEAR_TITLE"));
                        }
                    // Each ASCII-read error has a dedicated title key ending in _TITLE, paired
                    // with the message key of the same stem.
                    case eMWErrNumber.AsciiReadCanotReadLine:
                        {
                            return (m_ResMan.GetString("ERR_ASCII_READ_FILECANTREADLINE_TITLE"));
                        }
                    case eMWErrNumber.AsciiReadCanotConvertLine:
                        {
                            return (m_ResMan.GetString("ERR_ASCII_READ_FILECANTCONVERTLINE_TITLE"));
                        }
                    default:
                        // NoMessage, and any number listed in Message but not here, returns an
                        // empty caption.
                        return ("");
                }
            }
        }

        /// <summary>
        /// question
        /// </summary>
        public string Question
        {
            get
            {
                // Only four error numbers have question text. OnRaise adds this text below the
                // message when ErrType is Question. For any other number the prompt ends with a
                // newline and nothing after it.
                switch (m_ErrNumber)
                {
                    case eMWErrNumber.GeneralInvalidHorzLoads:
                        {
                            return (m_ResMan.GetString("ERR_GENERAL_INVALIDHORZLOADS_QUEST"));
                        }
                    case eMWErrNumber.MatInvalidUsedNorm:
                        {
                            return (m_ResMan.GetString("ERR_MAT_INVALIDUSEDNORM_QUEST"));
                        }
                    case eMWErrNumber.MatInvalidUsedDesign:
                        {
                            return (m_ResMan.GetString("ERR_MAT_INVALIDUSEDDESIGN_QUEST"));
                        }
                    case eMWErrNumber.WallLoadInvalidEd:
                        {
                            // Read through the generated strongly typed property, like the
                            // matching message for the same number.
                            return Properties.Resources.ERR_LOAD_VERT_ED_QUEST;
                        }
                    default:
                        // An empty question is still added by OnRaise for Question-type errors, so
                        // the box body ends with a bare line break.
                        return ("");
                }
            }
        }

        /// <summary>
        /// help context
        /// </summary>
        public int HelpContext
        {
            // Read-only outside the class. Nothing in this class sets it to anything other than
            // its initial value or the 0 that OnClear writes.
            get { return m_HelpContext; }
        }
        #endregion

        #region Public Methods
        /// <summary>
        /// return true for Question, false for others
        /// </summary>
        /// <returns></returns>
        public bool Raise()
        {
            // The return value is true only when ErrType is Question and the user answers Yes.
            // Every other type, including NoErr, returns false.
            return (OnRaise());
        }

        /// <summary>
        /// Clear
        /// </summary>
        public void Clear()
        {
            // Resets the record so the same instance can be reused for the next error. The
            // resource manager is kept.
            OnClear();
        }
        #endregion

        #region Protected Methods
        /// <summary>
        /// When this Err is raised, perform this action
        /// </summary>
        /// <returns>true for questions.</returns>
        protected virtual bool OnRaise()
        {
            // Chooses the box style from ErrType and reads Message, Title and Question at this
            // moment, so the texts reflect the fields as they are at the time of the call.
            // MessageBox.Show is modal and blocks until the user closes the box.
            switch (this.ErrType)
            {
                case eMWErrType.Error:
                    // Error and Information boxes have only an OK button, so the result is ignored
                    // and false is returned after the user dismisses the box.
                    MessageBox.Show(Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return (false);
                case eMWErrType.Information:
                    MessageBox.Show(Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return (false);
                case eMWErrType.Question:
                    // The message and question are joined with a newline into one body. The result
                    // is true only for DialogResult.Yes, so closing the box or choosing No gives
                    // false.
                    return (MessageBox.Show(Message + "\n" + Question, Title,
                                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes);
                default:
                    // NoErr and any other type show nothing and return false, so calling Raise on
                    // a cleared object has no visible effect.
                    return (false);
            }
        }

        /// <summary>
        /// Clear mwErr
        /// </summary>
        protected virtual void OnClear()
        {
            // Puts back the same defaults the parameterless constructor sets, and also sets the
            // help context to 0. After this call, all three text properties return empty strings.
            m_ErrType = eMWErrType.NoErr;
            m_TargetSite = eMWTargetSite.NoError;
            m_ErrNumber = eMWErrNumber.NoMessage;
            m_HelpContext = 0;
            m_Item = 0;
            m_Number = 0;
        }
        #endregion
    }
}
