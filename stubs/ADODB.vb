' Stand-in for Microsoft's ADO (ADODB/ADOX COM library): compile skeleton, filled on SQLite by issue 3.
Namespace ADODB
    Public Interface _ADO
    End Interface
    Public Interface _Collection
        Inherits System.Collections.IEnumerable
        ReadOnly Property Count As Integer
    End Interface
    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum
    Public Class Connection
        Public Property ConnectionString As String
        Public Property ConnectionTimeout As Integer
        Public Property CommandTimeout As Integer
        Public ReadOnly Property State As Integer
        Public Sub Open(Optional ByVal ConnectionString As String = "", Optional ByVal UserID As String = "", Optional ByVal Password As String = "", Optional ByVal Options As Integer = -1)
        End Sub
        Public Sub Close()
        End Sub
        Public Function Execute(ByVal CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional ByVal Options As Integer = -1) As Recordset
            Return Nothing
        End Function
    End Class
    Public Class Recordset
        Default Public Property Collect(ByVal Index As Object) As Object
            Get
                Return Nothing
            End Get
            Set(value As Object)
            End Set
        End Property
        Public ReadOnly Property Fields As Fields
        Public ReadOnly Property EOF As Boolean
        Public ReadOnly Property BOF As Boolean
        Public ReadOnly Property RecordCount As Integer
        Public ReadOnly Property State As Integer
        Public Property CursorLocation As CursorLocationEnum
        Public Sub Open(Optional ByVal Source As Object = Nothing, Optional ByVal ActiveConnection As Object = Nothing, Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional ByVal Options As Integer = -1)
        End Sub
        Public Sub Close()
        End Sub
        Public Sub MoveNext()
        End Sub
        Public Sub MoveFirst()
        End Sub
        Public Function Clone(Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified) As Recordset
            Return Nothing
        End Function
    End Class
End Namespace
Namespace ADOX
    Public Interface _Collection
        Inherits System.Collections.IEnumerable
    End Interface
    Public Class Catalog
        Public ActiveConnection As Object
        Public Function Create(ByVal ConnectString As String) As Object
            Return Nothing
        End Function
    End Class
    Public Interface Table
    End Interface
    Public Interface Column
    End Interface
End Namespace
Namespace ADODB
    <AttributeUsage(AttributeTargets.All)> Friend Class TypeIdentifierAttribute
        Inherits Attribute
        Public Sub New(Optional ByVal Scope As String = "", Optional ByVal Identifier As String = "")
        End Sub
    End Class
End Namespace
Namespace ADOX
    <AttributeUsage(AttributeTargets.All)> Friend Class TypeIdentifierAttribute
        Inherits Attribute
        Public Sub New(Optional ByVal Scope As String = "", Optional ByVal Identifier As String = "")
        End Sub
    End Class
End Namespace
