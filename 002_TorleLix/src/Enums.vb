''' <summary>The states that the configuration compares m_InstallStatus and m_Firebird_Status with.</summary>
Friend Module Enums
    ''' <summary>m_InstallStatus: 1 no installation, 2 installed (client/server), 3 undefined.</summary>
    Public Enum StateInstallation
        NoInstallation = mC_Install_Status_NoInstallation
        Netzwerk_CS = mC_Install_Status_OK
        Netzwerk_B2B = mC_Install_Status_Undefined
    End Enum

    Public Enum eInstallStatus
        NotPresent = mC_Install_Status_NoInstallation
        Active = mC_Install_Status_OK
    End Enum

    Public Enum Firebird_Serverstart
        NoFirebirdInstalled = mC_Firebird_Not_Available
    End Enum

    ''' <summary>Column alignments handed to fxSetColAlign as TextAlignEnum values.</summary>
    Public Enum eFlexAlign
        MiddleRight = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
    End Enum
End Module

Namespace Global.FL.Tools
    ''' <summary>Stand-in for the part of the maker's FL.Tools library that the configuration uses.</summary>
    Public Class CheckX
        ''' <summary>m_dbStatus -1: the project DLLs fit no mode, so the mode is not to be chosen.</summary>
        Public Enum CheckbasicEnvironmentStatus
            m_ZENNELIA_Registrieren = -1
        End Enum
    End Class
End Namespace
