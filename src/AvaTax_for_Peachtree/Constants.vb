Option Explicit On

Namespace AvaTax_for_Peachtree
''' <summary>
''' Offsets that mark a field missing from a layout (all negative, so the buffer helpers read the
''' type's default and write nothing), and the sizes of the repeated blocks.
''' </summary>
Public Module Constants
    Public Const NULL_OFFSET As Short = -1
    Public Const MethodNotSupported As Short = -2
    Public Const MethodNotYetSupported As Short = -3
    Public Const MAX_DIRECT_DEPOSITS As Short = 4
    Public Const MAX_PAY_LEVELS As Short = 20
End Module
End Namespace
