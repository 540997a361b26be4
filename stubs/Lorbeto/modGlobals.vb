' Stand-in for the outside library Lorbeto (module modGlobals): the path separator.
Namespace Lorbeto

    Public Module modGlobals
        Public Const SEPCHAR As String = "\"
    End Module

End Namespace
