' Stand-in for the outside library Spacejock (module modGlobals): the path separator.
Namespace Spacejock

    Public Module modGlobals
        Public Const SEPCHAR As String = "\"
    End Module

End Namespace
