' Embedded COM interface whose Load reports success as Boolean and passes error text back through
' ByRef.
Imports System.Runtime.InteropServices
Namespace Busy2110
<ComImport(), Guid("4A432F50-146E-4A51-A6F1-B6E94FD516CA"), TypeIdentifier()> _
Public Interface _CCompany
    <DispId(1610810095)> _
    Function Load(<[In](), Out(), MarshalAs(UnmanagedType.BStr)> ByRef p_strError As String, <[In](), Out()> Optional ByRef p_FinYr As Short = 0) As Boolean
End Interface
End Namespace
