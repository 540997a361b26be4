' Holds only a private module-name constant and no routines.
Imports System.Reflection.MethodBase
Imports SJVars.clsShared

Module modInserts
    Private Const Modulename As String = "modInserts"
End Module
