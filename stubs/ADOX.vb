' Stand-in for Microsoft's ADOX (ADO Extensions) COM library: Catalog.Create makes the database file of a Jet
' connection string as an empty SQLite database (see ADODB.vb) and leaves it open in ActiveConnection.
Imports System.IO

Namespace ADOX
    Public Interface _Collection
        Inherits IEnumerable
    End Interface
    Public Interface Table
    End Interface
    Public Interface Column
    End Interface

    Public Class Catalog
        Public Property ActiveConnection As Object

        ' Fails, as Jet does, when the file already exists.
        Public Function Create(ByVal ConnectString As String) As Object
            Dim m = Text.RegularExpressions.Regex.Match(ConnectString, "Data\s+Source\s*=\s*([^;]+)", Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim FileName = ADODB.Connection.LocalPath(m.Groups(1).Value)
            If File.Exists(FileName) Then Throw New Runtime.InteropServices.COMException("Database already exists.", &H80040E17)
            ADODB.Connection.OpenFile(FileName).Close()
            Dim Conn As New ADODB.Connection
            Conn.Open(ConnectString)
            ActiveConnection = Conn
            Return Conn
        End Function
    End Class
End Namespace
