' Stand-in for the source program's COM library BusyDDC2110: its structures (udtServerInfo, udtDHSUSersInfo)
' are 001's BusyDDC2110/BusyDDC2110.vb; this local attribute lets them compile as plain types other
' assemblies can use.
Namespace BusyDDC2110
    <AttributeUsage(AttributeTargets.All)> Friend Class TypeIdentifierAttribute
        Inherits Attribute
        Public Sub New(Optional ByVal Scope As String = "", Optional ByVal Identifier As String = "")
        End Sub
    End Class
End Namespace
