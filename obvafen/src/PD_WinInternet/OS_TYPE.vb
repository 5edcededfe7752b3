' Defines operating-system kind constants under PD_WinInternet, with zero meaning no kind has been
' set.
Namespace PD_WinInternet

    ' *************************************************************************************************************
    ' LIST CONSTANTS
    ' *************************************************************************************************************

    Public Enum OS_TYPE
        UNDEFINED = 0
        WINDOWS = 1
        UNIX = 2
    End Enum

End Namespace
