' Embedded COM interface for a VBA collection, giving indexed access through Item and For Each
' iteration through IEnumerable.
Imports VB = Microsoft.VisualBasic
Imports System.Reflection
Imports System.Runtime.InteropServices
Namespace VBA
'--------------------------------------------------------------------------------
'    Interface: _Collection
'      GUID: {A4C46780-499F-101B-BB78-00AA00383CBB}
'--------------------------------------------------------------------------------
<ComImport(), TypeIdentifier(), DefaultMember("Item"), Guid("A4C46780-499F-101B-BB78-00AA00383CBB")> _
Public Interface _Collection
    Inherits System.Collections.IEnumerable

    ''' <summary>
    ''' Index is passed ByRef as a VARIANT, so it may be a position or a key, and the item comes
    ''' back boxed as Object.
    ''' </summary>
    <DispId(0)> _
    Function Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByRef Index As Object) As <MarshalAs(UnmanagedType.Struct)> Object

End Interface 

End Namespace
