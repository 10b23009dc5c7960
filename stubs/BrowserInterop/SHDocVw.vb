' Stand-in for the browser's command interop types (SHDocVw), which no package serves: only the
' members that the project names. Nothing here runs a command.
Namespace SHDocVw

    Public Enum OLECMDID
        OLECMDID_PRINT = 6
    End Enum

    Public Enum OLECMDEXECOPT
        OLECMDEXECOPT_DODEFAULT = 0
    End Enum
End Namespace
