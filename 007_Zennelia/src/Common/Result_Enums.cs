namespace Zennelia.Common
{
    /// <summary>
    /// Dateioperationen - Ergebnis 
    /// </summary>
    /// <seealso cref="IProjectController"/>
    public enum FileResult
    { 
        /// <summary>
        /// Operation war erfolgreich
        /// </summary>
        Success, 

        /// <summary>
        /// Datei lässt sich nicht finden
        /// </summary>
        FileMissing,

        /// <summary>
        /// Zugriff auf die Datei wurde verweigert
        /// </summary>
        AccessDenied,

        /// <summary>
        /// die notwendigen Rechte zum Durchführen der Operation fehlen
        /// </summary>
        RightsMissing,

        /// <summary>
        /// Objekt der Datei lässt sich nicht finden (ODBC)
        /// </summary>
        ObjectMissing,

        /// <summary>
        /// Operation wurde nicht ausgeführt
        /// </summary>
        Nothing 
    };

    /// <summary>
    /// Verzeichnisoperationen - Ergebnis
    /// </summary>
    /// <see cref="ProjectController.CreatePath"/>
    public enum PathResult
    { 
        /// <summary>
        /// Verzeichnisse wurde angelegt
        /// </summary>
        Success, 

        /// <summary>
        /// alle Verzeichnisse sind bereits vorhanden
        /// </summary>
        PathExist,

        /// <summary>
        /// Zugriff auf die Datei wurde verweigert
        /// </summary>
        AccessDenied,

        /// <summary>
        /// die notwendigen Rechte zum Durchführen der Operation fehlen
        /// </summary>
        RightsMissing,

        /// <summary>
        /// Verzeichnis ist nicht leer
        /// </summary>
        NotEmpty,

        /// <summary>
        /// Operation wurde nicht ausgeführt
        /// </summary>
        Nothing 
    };



    /// <summary>
    /// Zugriffsrechte
    /// </summary>
    public enum EnumFileAccess : int
    {
        FileReadData = 0x0001,    // file & pipe

        FileWriteData = 0x0002,    // file & pipe

        FileAppendData = 0x0004,    // file

        FileReadEA = 0x0008,    // file & directory

        FileWriteEA = 0x0010,    // file & directory

        FileExecute = 0x0020,    // file

        FileDeleteChild = 0x0040,    // directory

        FileReadAttributes = 0x0080,    // all

        FileWriteAttributes = 0x0100,    // all

        // Standard Section

        Delete = 0x00010000,  // all

        ReadControl = 0x00020000,  // all

        WriteDAC = 0x00040000,  // all

        WriteOwner = 0x00080000,  // all

        Synchronize = 0x00100000,  // all

        AccessSystemSecurrity = 0x01000000,  // all

        MaximumAllowed = 0x02000000,  // all

        StandartRightsRequired = 0x000F0000,  // all

        FileAllAccess = FileReadData | FileWriteData | FileAppendData | FileReadEA | FileWriteEA | FileExecute | FileDeleteChild | FileReadAttributes | FileWriteAttributes | StandartRightsRequired | Synchronize,  // all

        FileGenericRead = 0x00120089,  // all

        FileGenericWrite = 0x00120116,  // all

        /// <summary>
        /// kein Zugriff möglich
        /// </summary>
        NotValid = 0x00000000    // all
    };
}
