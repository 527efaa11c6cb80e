' Declares the ADO and ADOX COM automation interfaces and enums this program uses as embedded
' interop types, which the runtime matches to the registered COM library by GUID. A _Connection is
' opened with a connection string. Its Execute returns a recordset, whose default Fields member is
' indexed to get a Field, whose default Value holds the data. The interfaces form inheritance
' chains such as Recordset15, Recordset20, Recordset21 and _Recordset. Each level redeclares its
' DispId 0 default member with Shadows, so default-member syntax keeps working on every type in
' the chain. A connection must be open before Execute or Recordset.Open uses it, and recordsets
' are read with EOF and MoveNext, then closed.
Imports VB = Microsoft.VisualBasic
Imports System.Reflection
Imports System.Runtime.InteropServices
Namespace ADODB
'--------------------------------------------------------------------------------
'    Interface: Connection15
'      GUID: {00000515-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<ComImport(), TypeIdentifier(), Guid("00000515-0000-0010-8000-00AA006D2EA4"), DefaultMember("ConnectionString")> _
Public Interface Connection15
    Inherits _ADO

    ''' <summary>
    ''' DispId 0 makes ConnectionString the default member, in line with the DefaultMember
    ''' attribute. _Connection redeclares it with Shadows so the default still binds on that type.
    ''' </summary>
    <DispId(0)> _
    Property ConnectionString As <MarshalAs(UnmanagedType.BStr)> String

End Interface 

'--------------------------------------------------------------------------------
'    Enum CursorLocationEnum
'      GUID: {0000052F-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<TypeIdentifier("2a75196c-d9eb-4129-b803-931327f72d5c", "ADODB.CursorLocationEnum"), Guid("0000052F-0000-0010-8000-00AA006D2EA4")> _
Public Enum CursorLocationEnum
    adUseNone = 1
    adUseServer = 2
    adUseClient = 3
    ''' <summary>
    ''' adUseClientBatch reuses adUseClient's value 3, so the two are aliases, and code that turns 3
    ''' back into a name cannot tell which one was meant.
    ''' </summary>
    adUseClientBatch = 3
End Enum

'--------------------------------------------------------------------------------
'    Enum CursorTypeEnum
'      GUID: {0000051B-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<TypeIdentifier("2a75196c-d9eb-4129-b803-931327f72d5c", "ADODB.CursorTypeEnum"), Guid("0000051B-0000-0010-8000-00AA006D2EA4")> _
Public Enum CursorTypeEnum
    ''' <summary>
    ''' -1 is the default CursorType of _Recordset.Open, so leaving that argument out passes -1
    ''' rather than one of the concrete cursor types below.
    ''' </summary>
    adOpenUnspecified = -1
    adOpenForwardOnly = 0
    adOpenKeyset = 1
    adOpenDynamic = 2
    adOpenStatic = 3
End Enum

'--------------------------------------------------------------------------------
'    Interface: Error
'      GUID: {00000500-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<ComImport(), TypeIdentifier(), Guid("00000500-0000-0010-8000-00AA006D2EA4"), DefaultMember("Description")> _
Public Interface [Error]

    ''' <summary>
    ''' Read-only default member, marshaled from a COM BSTR into a .NET String.
    ''' </summary>
    <DispId(0)> _
    ReadOnly Property Description As <MarshalAs(UnmanagedType.BStr)> String

End Interface 

'--------------------------------------------------------------------------------
'    Interface: Field
'      GUID: {00000569-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<ComImport(), Guid("00000569-0000-0010-8000-00AA006D2EA4"), TypeIdentifier(), DefaultMember("Value")> _
Public Interface Field
    Inherits Field20

    ''' <summary>
    ''' Value crosses as a VARIANT (UnmanagedType.Struct), so it arrives boxed as Object. It can be
    ''' DBNull for a database NULL, so callers test it before converting.
    ''' </summary>
    <DispId(0)> _
    Shadows Property Value As <MarshalAs(UnmanagedType.Struct)> Object

End Interface 

'--------------------------------------------------------------------------------
'    Interface: Field20
'      GUID: {0000054C-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<ComImport(), DefaultMember("Value"), Guid("0000054C-0000-0010-8000-00AA006D2EA4"), TypeIdentifier()> _
Public Interface Field20
    Inherits _ADO

    ''' <summary>
    ''' Base declaration of Value. Field shadows it with the same DispId and signature, so
    ''' default-property access binds on either interface.
    ''' </summary>
    <DispId(0)> _
    Property Value As <MarshalAs(UnmanagedType.Struct)> Object

End Interface 

'--------------------------------------------------------------------------------
'    Interface: Fields
'      GUID: {00000564-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<ComImport(), TypeIdentifier(), Guid("00000564-0000-0010-8000-00AA006D2EA4")> _
Public Interface Fields
    Inherits Fields20

    ''' <summary>
    ''' Index is marshaled as a VARIANT, so it may be a zero-based ordinal such as 0 or a field name
    ''' string. The returned Field's default Value then yields the data, as in
    ''' rs.Fields("Name").Value.
    ''' </summary>
    <DispId(0)> _
    Shadows Default ReadOnly Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal Index As Object) As <MarshalAs(UnmanagedType.Interface)> Field

End Interface 

'--------------------------------------------------------------------------------
'    Interface: Fields15
'      GUID: {00000506-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<ComImport(), Guid("00000506-0000-0010-8000-00AA006D2EA4"), TypeIdentifier()> _
Public Interface Fields15
        Inherits _Collection

    ''' <summary>
    ''' Root declaration of the default indexer. Fields20 and Fields shadow it with the same DispId
    ''' 0 and return type, so every level of the chain keeps indexer syntax.
    ''' </summary>
    <DispId(0)> _
    Default ReadOnly Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal Index As Object) As <MarshalAs(UnmanagedType.Interface)> Field


End Interface 

'--------------------------------------------------------------------------------
'    Interface: Fields20
'      GUID: {0000054D-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<ComImport(), TypeIdentifier(), Guid("0000054D-0000-0010-8000-00AA006D2EA4")> _
Public Interface Fields20
    Inherits Fields15

    <DispId(0)> _
    Shadows Default ReadOnly Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal Index As Object) As <MarshalAs(UnmanagedType.Interface)> Field

End Interface 

'--------------------------------------------------------------------------------
'    Enum LockTypeEnum
'      GUID: {0000051D-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<Guid("0000051D-0000-0010-8000-00AA006D2EA4"), TypeIdentifier("2a75196c-d9eb-4129-b803-931327f72d5c", "ADODB.LockTypeEnum")> _
Public Enum LockTypeEnum
    ''' <summary>
    ''' -1 is the default LockType of both _Recordset.Open and Clone, so omitting the argument
    ''' passes no explicit locking choice.
    ''' </summary>
    adLockUnspecified = -1
    adLockReadOnly = 1
    adLockPessimistic = 2
    adLockOptimistic = 3
    adLockBatchOptimistic = 4
End Enum

'--------------------------------------------------------------------------------
'    Interface: Recordset15
'      GUID: {0000050E-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<ComImport(), Guid("0000050E-0000-0010-8000-00AA006D2EA4"), DefaultMember("Fields"), TypeIdentifier()> _
Public Interface Recordset15
    Inherits _ADO

    <DispId(0)> _
    ReadOnly Property Fields As <MarshalAs(UnmanagedType.Interface)> Fields

End Interface 

'--------------------------------------------------------------------------------
'    Interface: Recordset20
'      GUID: {0000054F-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<ComImport(), Guid("0000054F-0000-0010-8000-00AA006D2EA4"), TypeIdentifier(), DefaultMember("Fields")> _
Public Interface Recordset20
    Inherits Recordset15

    ''' <summary>
    ''' Shadows the inherited Fields with the same DispId 0, so default-member access on a
    ''' Recordset20 binds here.
    ''' </summary>
    <DispId(0)> _
    Shadows ReadOnly Property Fields As <MarshalAs(UnmanagedType.Interface)> Fields

End Interface 

'--------------------------------------------------------------------------------
'    Interface: Recordset21
'      GUID: {00000555-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<ComImport(), TypeIdentifier(), DefaultMember("Fields"), Guid("00000555-0000-0010-8000-00AA006D2EA4")> _
Public Interface Recordset21
    Inherits Recordset20

    <DispId(0)> _
    Shadows ReadOnly Property Fields As <MarshalAs(UnmanagedType.Interface)> Fields

End Interface 

'--------------------------------------------------------------------------------
'    Interface: _Connection
'      GUID: {00000550-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<ComImport(), DefaultMember("ConnectionString"), TypeIdentifier(), Guid("00000550-0000-0010-8000-00AA006D2EA4")> _
Public Interface _Connection
    Inherits Connection15

    <DispId(0)> _
    Shadows Property ConnectionString As <MarshalAs(UnmanagedType.BStr)> String

    <DispId(5)> _
    Sub Close()

    ''' <summary>
    ''' Runs CommandText on an open connection and returns the resulting recordset. RecordsAffected
    ''' is an optional Out VARIANT that COM writes the count into, and Options left at -1 passes no
    ''' explicit option.
    ''' </summary>
    <DispId(6)> _
    Function Execute(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal CommandText As String, <Out(), MarshalAs(UnmanagedType.Struct)> Optional ByRef RecordsAffected As Object = Nothing, <[In]()> Optional ByVal Options As Integer = -1) As <MarshalAs(UnmanagedType.Interface)> Recordset

    ''' <summary>
    ''' Every argument is optional, and Options -1 means none is given. The connection must be open
    ''' before Execute or a recordset open uses it.
    ''' </summary>
    <DispId(10)> _
    Sub Open(<[In](), MarshalAs(UnmanagedType.BStr)> Optional ByVal ConnectionString As String = "", <[In](), MarshalAs(UnmanagedType.BStr)> Optional ByVal UserID As String = "", <[In](), MarshalAs(UnmanagedType.BStr)> Optional ByVal Password As String = "", <[In]()> Optional ByVal Options As Integer = -1)

    ''' <summary>
    ''' State is an integer bit mask, not a Boolean, so compare it with ADO's state values rather
    ''' than with True.
    ''' </summary>
    <DispId(18)> _
    ReadOnly Property State As Integer

End Interface 

'--------------------------------------------------------------------------------
'    Interface: _Recordset
'      GUID: {00000556-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<ComImport(), Guid("00000556-0000-0010-8000-00AA006D2EA4"), TypeIdentifier(), DefaultMember("Fields")> _
Public Interface _Recordset
    Inherits Recordset21

    ''' <summary>
    ''' EOF is True at once for an empty result and becomes True after MoveNext passes the last row,
    ''' so a read loop tests it before touching Fields.
    ''' </summary>
    <DispId(1006)> _
    ReadOnly Property EOF As Boolean

    <DispId(0)> _
    Shadows ReadOnly Property Fields As <MarshalAs(UnmanagedType.Interface)> Fields

    ''' <summary>
    ''' RecordCount can be -1 when the cursor cannot count rows, as with a forward-only cursor, so
    ''' looping on EOF is the dependable way to visit every row.
    ''' </summary>
    <DispId(1010)> _
    ReadOnly Property RecordCount As Integer

    <DispId(1014)> _
    Sub Close()

    ''' <summary>
    ''' Advances one row. Calling it when EOF is already True raises a COM error.
    ''' </summary>
    <DispId(1018)> _
    Sub MoveNext()

    ''' <summary>
    ''' Source and ActiveConnection are VARIANTs, so Source may be SQL text and ActiveConnection an
    ''' open connection object. Cursor and lock types default to their -1 unspecified members.
    ''' </summary>
    <DispId(1022)> _
    Sub Open(<[In](), MarshalAs(UnmanagedType.Struct)> Optional ByVal Source As Object = Nothing, <[In](), MarshalAs(UnmanagedType.Struct)> Optional ByVal ActiveConnection As Object = Nothing, <[In]()> Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, <[In]()> Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, <[In]()> Optional ByVal Options As Integer = -1)

    <DispId(1054)> _
    ReadOnly Property State As Integer

    ''' <summary>
    ''' Read-write, and set before Open for it to take effect on that recordset.
    ''' </summary>
    <DispId(1051)> _
    Property CursorLocation As CursorLocationEnum

    ''' <summary>
    ''' Returns a second recordset over the same data. The -1 LockType default leaves locking
    ''' unspecified.
    ''' </summary>
    <DispId(1034)> _
    Function Clone(<[In]()> Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified) As <MarshalAs(UnmanagedType.Interface)> Recordset

End Interface 

End Namespace

Namespace ADOX
'--------------------------------------------------------------------------------
'    Interface: Columns
'      GUID: {0000061D-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<ComImport(), Guid("0000061D-0000-0010-8000-00AA006D2EA4"), TypeIdentifier()> _
Public Interface Columns
    Inherits _Collection

    ''' <summary>
    ''' Default indexer taking a VARIANT index, either an ordinal or a name, and returning a Column.
    ''' </summary>
    <DispId(0)> _
    Default ReadOnly Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal Index As Object) As <MarshalAs(UnmanagedType.Interface)> Column

End Interface 

'--------------------------------------------------------------------------------
'    Interface: Tables
'      GUID: {00000611-0000-0010-8000-00AA006D2EA4}
'--------------------------------------------------------------------------------
<ComImport(), TypeIdentifier(), Guid("00000611-0000-0010-8000-00AA006D2EA4")> _
Public Interface Tables
    Inherits _Collection

    ''' <summary>
    ''' Same VARIANT indexing as Columns, returning a Table.
    ''' </summary>
    <DispId(0)> _
    Default ReadOnly Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal Index As Object) As <MarshalAs(UnmanagedType.Interface)> Table

End Interface 

End Namespace
