' Stand-in for Microsoft's ADO (the ADODB COM library): Connection and Recordset on SQLite through Mono.Data.Sqlite.
' A Jet string (Provider=Microsoft.Jet.OLEDB.4.0;Data Source=<file>) opens <file> as an SQLite database. A SQL Server
' string (Provider=SQLOLEDB.1 or driver={SQL Server}; Data Source/Server=<server>; Initial Catalog/Database=<db>) opens
' <dir>/<server>/<db>.mdf, <dir> being $ADODB_SQLSERVER_DIR or the folder SqlServer beside the program; the catalog
' master answers sysdatabases with the .mdf files there. The Jet SQL sent is turned into SQLite by JetSql below.
Imports System.IO
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.CompilerServices
Imports Mono.Data.Sqlite

Namespace ADODB
    Public Interface _ADO
    End Interface
    Public Interface _Collection
        Inherits IEnumerable
        ReadOnly Property Count As Integer
    End Interface
    ''' <summary>
    ''' The State properties here only ever give 0 or 1. ADO can also report connecting, executing
    ''' and fetching.
    ''' </summary>
    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Friend Module AdoErr
        Friend Const EofBof As Integer = &H800A0BCD, NotFound As Integer = &H800A0CC1, IsClosed As Integer = &H800A0E78
        Friend Const IsOpen As Integer = &H800A0E79, BadConn As Integer = &H800A0E7D, SqlFail As Integer = &H80040E14
        ' Raises the error ADO would raise; Err.Description carries the message, Err.Number ADO's number (3021...).
        Friend Sub Fail(ByVal Message As String, ByVal HResult As Integer)
            Throw New COMException(Message, HResult)
        End Sub
    End Module

    Public Class Connection
        Implements _Connection
        Private Db As SqliteConnection
        Private IsServer As Boolean, IsMaster As Boolean

        Public Property ConnectionString As String = "" Implements _Connection.ConnectionString, Connection15.ConnectionString
        ''' <summary>
        ''' Stored only and never read. ADO gives up opening the connection after this many seconds.
        ''' </summary>
        Public Property ConnectionTimeout As Integer = 15

        Public ReadOnly Property State As Integer Implements _Connection.State
            Get
                Return If(Db Is Nothing, 0, 1)
            End Get
        End Property

        Shared Sub New()
            For Each f In {GetType(JetVal), GetType(JetText), GetType(JetYear), GetType(JetMonth), GetType(JetDay), GetType(JetNoCase)}
                SqliteFunction.RegisterFunction(f)
            Next
        End Sub

        ''' <summary>
        ''' UserID, Password and Options are ignored. ADO passes the credentials to the provider in
        ''' place of any in the connection string.
        ''' </summary>
        Public Sub Open(Optional ByVal ConnectionString As String = "", Optional ByVal UserID As String = "", Optional ByVal Password As String = "", Optional ByVal Options As Integer = -1) Implements _Connection.Open
            If Db IsNot Nothing Then Fail("Operation is not allowed when the object is open.", IsOpen)
            If ConnectionString <> "" Then Me.ConnectionString = ConnectionString
            Dim Parts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each p In Me.ConnectionString.Split(";"c)
                If p.Contains("=") Then Parts(p.Substring(0, p.IndexOf("=")).Trim()) = p.Substring(p.IndexOf("=") + 1).Trim()
            Next
            Dim Get1 = Function(a As String, b As String) If(Parts.ContainsKey(a), Parts(a), If(Parts.ContainsKey(b), Parts(b), ""))
            Dim Catalog = Get1("Initial Catalog", "Database"), FileName As String
            IsServer = Catalog <> "" : IsMaster = String.Equals(Catalog, "master", StringComparison.OrdinalIgnoreCase)
            If IsServer Then
                Dim Dir = Path.Combine(ServerRoot(), Regex.Replace(Get1("Data Source", "Server"), "[\\/:]", "_"))
                FileName = If(IsMaster, ":memory:", Path.Combine(Dir, Catalog & ".mdf"))
                If Not IsMaster AndAlso Not File.Exists(FileName) Then Fail("Cannot open database """ & Catalog & """ requested by the login. The login failed.", &H80004005)
                Db = OpenFile(FileName)
                If IsMaster Then
                    Run("CREATE TABLE sysdatabases (name TEXT COLLATE NOCASE, dbid INTEGER); INSERT INTO sysdatabases VALUES ('master', 1)", Nothing, Nothing)
                    Dim n = 4
                    If Directory.Exists(Dir) Then
                        For Each f In Directory.GetFiles(Dir, "*.mdf")
                            n += 1 : Run("INSERT INTO sysdatabases VALUES ('" & Path.GetFileNameWithoutExtension(f).Replace("'", "''") & "', " & n & ")", Nothing, Nothing)
                        Next
                    End If
                End If
            Else
                FileName = LocalPath(Get1("Data Source", "Dbq"))
                If Not File.Exists(FileName) Then Fail("Could not find file '" & FileName & "'.", &H80004005)
                Db = OpenFile(FileName)
            End If
        End Sub

        Friend Shared Function ServerRoot() As String
            Dim d = Environment.GetEnvironmentVariable("ADODB_SQLSERVER_DIR")
            Return If(String.IsNullOrEmpty(d), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SqlServer"), d)
        End Function

        ' The code's Windows paths: "\" becomes "/", and a name that differs only in case from one on disk is taken.
        Friend Shared Function LocalPath(ByVal P As String) As String
            P = P.Trim().Replace("\"c, "/"c)
            If File.Exists(P) Then Return P
            Dim Cur = If(P.StartsWith("/"), "/", "")
            For Each s In P.Split("/"c)
                If s = "" Then Continue For
                Dim Nx = Path.Combine(Cur, s), Parent = If(Cur = "", ".", Cur)
                If Not File.Exists(Nx) AndAlso Not Directory.Exists(Nx) AndAlso Directory.Exists(Parent) Then
                    Dim m = Directory.GetFileSystemEntries(Parent).FirstOrDefault(Function(e) String.Equals(Path.GetFileName(e), s, StringComparison.OrdinalIgnoreCase))
                    If m IsNot Nothing Then Nx = Path.Combine(Cur, Path.GetFileName(m))
                End If
                Cur = Nx
            Next
            Return Cur
        End Function

        Friend Shared Function OpenFile(ByVal FileName As String) As SqliteConnection
            Dim c As New SqliteConnection("Data Source=" & FileName)
            Try
                c.Open()
            Catch ex As Exception
                Fail(ex.Message, &H80004005)
            End Try
            Return c
        End Function

        Public Sub Close() Implements _Connection.Close
            If Db Is Nothing Then Fail("Operation is not allowed when the object is closed.", IsClosed)
            Db.Close() : Db.Dispose() : Db = Nothing
        End Sub

        ''' <summary>
        ''' Options is ignored, and every statement goes through JetSql whatever command type it
        ''' names. All rows are loaded into memory at once, unlike the forward-only, read-only
        ''' recordset ADO's Execute returns.
        ''' </summary>
        Public Function Execute(ByVal CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional ByVal Options As Integer = -1) As Recordset Implements _Connection.Execute
            Dim Rs As New Recordset
            RecordsAffected = Rs.Load(Me, CommandText)
            Return Rs
        End Function

        ' Runs the statement(s) after translation, Values(k) standing for @pk; a result set goes to Names/Rows. Returns
        ' the rows changed. Jet's [MS Access;…;DATABASE=<file>].table is that table of that file, attached meanwhile.
        Friend Function Run(ByVal Sql As String, ByRef Names As String(), ByVal Rows As List(Of Object()), ParamArray Values As Object()) As Integer
            If Db Is Nothing Then Fail("The connection cannot be used to perform this operation. It is either closed or invalid in this context.", BadConn)
            If IsMaster Then Sql = Regex.Replace(Sql, "\b(master\s*\.\s*(dbo\s*)?\.?\s*)?(sys\s*\.\s*databases|sysdatabases)\b", "sysdatabases", RegexOptions.IgnoreCase)
            Dim Ext = Regex.Match(Sql, "\[MS Access;[^\]]*?DATABASE=([^\]]*)\]\s*\.", RegexOptions.IgnoreCase)
            If Ext.Success Then
                Run("ATTACH DATABASE @p0 AS jetext", Nothing, Nothing, LocalPath(Ext.Groups(1).Value))
                Try
                    Return Run(Sql.Remove(Ext.Index, Ext.Length).Insert(Ext.Index, "jetext."), Names, Rows, Values)
                Finally
                    Run("DETACH DATABASE jetext", Nothing, Nothing)
                End Try
            End If
            Dim n = 0
            Try
                For Each s In JetSql.Translate(Sql, IsServer)
                    Using Cmd = Db.CreateCommand()
                        Cmd.CommandText = s
                        For k = 0 To Values.Length - 1  ' stored as the SQL sent stores them: dates as text, True as -1
                            Dim v = Values(k)
                            If TypeOf v Is Date Then v = CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
                            If TypeOf v Is Boolean Then v = If(CBool(v), -1, 0)
                            Cmd.Parameters.AddWithValue("@p" & k, v)
                        Next
                        Using r = Cmd.ExecuteReader()
                            If r.FieldCount > 0 AndAlso Rows IsNot Nothing Then
                                Names = Enumerable.Range(0, r.FieldCount).Select(Function(i) r.GetName(i)).ToArray()
                                While r.Read()
                                    Rows.Add(Enumerable.Range(0, r.FieldCount).Select(Function(i) Cell(r, i)).ToArray())
                                End While
                            End If
                            r.Close()
                            n += Math.Max(r.RecordsAffected, 0)
                        End Using
                    End Using
                Next
            Catch ex As SqliteException
                Fail(ex.Message.Substring(ex.Message.IndexOf(vbLf) + 1).Trim(), SqlFail)
            End Try
            Return n
        End Function

        ' NULL is DBNull, whole numbers Integer (Long when too big), Currency/Decimal Double, and a date kept as text
        ' in a column of no declared type (an expression) is a Date again.
        Private Shared Function Cell(ByVal r As SqliteDataReader, ByVal i As Integer) As Object
            If r.IsDBNull(i) Then Return DBNull.Value
            Dim v As Object
            Try
                v = r.GetValue(i)
            Catch ex As FormatException
                v = r.GetString(i)
            End Try
            If TypeOf v Is Long Then
                If CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then Return CInt(v)
            ElseIf TypeOf v Is Decimal OrElse TypeOf v Is Single Then
                Return CDbl(v)
            ElseIf TypeOf v Is String AndAlso r.GetDataTypeName(i) = "" AndAlso JetSql.IsoDate.IsMatch(CStr(v)) Then
                Return Date.ParseExact(CStr(v), "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            End If
            Return v
        End Function
    End Class

    Public Class Recordset
        Implements _Recordset
        Private Names As String(), Rows As List(Of Object()), Pos As Integer
        Private ReadOnly MyFields As FieldList

        Public Sub New()
            MyFields = New FieldList(Me)
        End Sub

        ''' <summary>rs("name") and rs!name: the field, which also stands for its value where a value is wanted.</summary>
        Default Public ReadOnly Property Collect(ByVal Index As Object) As Object
            Get
                ' ADO's Collect gives the field's value itself. Here it gives the FieldItem, which
                ' converts to that value where one is wanted.
                Return MyFields(Index)
            End Get
        End Property
        Public ReadOnly Property Fields As Fields Implements _Recordset.Fields, Recordset21.Fields, Recordset20.Fields, Recordset15.Fields
            Get
                Return MyFields
            End Get
        End Property
        ''' <summary>
        ''' Stored only. Rows are always loaded into memory at once, whatever location is set.
        ''' </summary>
        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer Implements _Recordset.CursorLocation
        Public ReadOnly Property State As Integer Implements _Recordset.State
            Get
                Return If(Rows Is Nothing, 0, 1)
            End Get
        End Property
        Public ReadOnly Property EOF As Boolean Implements _Recordset.EOF
            Get
                Return Pos >= Opened.Count
            End Get
        End Property
        ''' <summary>
        ''' This is the count of loaded rows whatever cursor was asked for. ADO gives -1 for a
        ''' forward-only cursor, which includes the recordset Connection.Execute returns.
        ''' </summary>
        Public ReadOnly Property RecordCount As Integer Implements _Recordset.RecordCount
            Get
                Return Opened.Count
            End Get
        End Property

        Private Function Opened() As List(Of Object())
            If Rows Is Nothing Then Fail("Operation is not allowed when the object is closed.", IsClosed)
            Return Rows
        End Function

        ''' <summary>
        ''' CursorType, LockType and Options are ignored. Every recordset is a fully loaded copy of
        ''' the rows, read in order with MoveNext and MoveFirst.
        ''' </summary>
        Public Sub Open(Optional ByVal Source As Object = Nothing, Optional ByVal ActiveConnection As Object = Nothing, Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional ByVal Options As Integer = -1) Implements _Recordset.Open
            If Rows IsNot Nothing Then Fail("Operation is not allowed when the object is open.", IsOpen)
            Dim Conn = TryCast(ActiveConnection, Connection)
            If TypeOf ActiveConnection Is String Then Conn = New Connection : Conn.Open(CStr(ActiveConnection))
            If Conn Is Nothing Then Fail("The connection cannot be used to perform this operation. It is either closed or invalid in this context.", BadConn)
            Dim Sql = CStr(Source).Trim()
            If Regex.IsMatch(Sql, "^(\w+|\[[^\]]+\])$") Then Sql = "SELECT * FROM " & Sql
            Load(Conn, Sql)
        End Sub

        ' Runs Sql on Conn and holds all its rows; a statement without a result set leaves the recordset closed.
        Friend Function Load(ByVal Conn As Connection, ByVal Sql As String) As Integer
            Dim NewRows As New List(Of Object()), NewNames As String() = Nothing
            Load = Conn.Run(Sql, NewNames, NewRows)
            If NewNames IsNot Nothing Then Names = NewNames : Rows = NewRows : Pos = 0
        End Function

        Public Sub Close() Implements _Recordset.Close
            If Rows Is Nothing Then Fail("Operation is not allowed when the object is closed.", IsClosed)
            Rows = Nothing : Names = Nothing
        End Sub
        Public Sub MoveNext() Implements _Recordset.MoveNext
            If EOF Then Fail("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.", EofBof)
            Pos += 1
        End Sub
        Public Sub MoveFirst()
            If Opened.Count = 0 Then Fail("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.", EofBof)
            Pos = 0
        End Sub
        ''' <summary>
        ''' LockType is ignored, and the clone shares the same row list, so values set through one
        ''' are seen through the other. ADO makes the clone read-only when adLockReadOnly is passed.
        ''' </summary>
        Public Function Clone(Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified) As Recordset Implements _Recordset.Clone
            Dim c As New Recordset With {.Names = Names, .Rows = Opened, .CursorLocation = CursorLocation}
            Return c
        End Function

        Friend Function Ordinal(ByVal Index As Object) As Integer
            Opened()
            Dim i = -1
            If TypeOf Index Is String Then
                i = Array.FindIndex(Names, Function(n) String.Equals(n, CStr(Index), StringComparison.OrdinalIgnoreCase))
            ElseIf IsNumeric(Index) Then
                i = CInt(Index)
            End If
            If i < 0 OrElse i >= Names.Length Then Fail("Item cannot be found in the collection corresponding to the requested name or ordinal.", NotFound)
            Return i
        End Function
        Friend ReadOnly Property ColumnCount As Integer
            Get
                Return If(Names Is Nothing, 0, Names.Length)
            End Get
        End Property
        Friend Property Cell(ByVal i As Integer) As Object
            Get
                If EOF Then Fail("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.", EofBof)
                Return Rows(Pos)(i)
            End Get
            Set(ByVal value As Object)
                If EOF Then Fail("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.", EofBof)
                Rows(Pos)(i) = value
            End Set
        End Property
    End Class

    Friend Class FieldList
        Implements Fields
        Private ReadOnly Rs As Recordset
        Public Sub New(ByVal Rs As Recordset)
            Me.Rs = Rs
        End Sub
        Default Public ReadOnly Property Item(ByVal Index As Object) As Field Implements Fields.Item, Fields20.Item, Fields15.Item
            Get
                Return New FieldItem(Rs, Rs.Ordinal(Index))
            End Get
        End Property
        Public ReadOnly Property Count As Integer Implements _Collection.Count
            Get
                Return Rs.ColumnCount
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Enumerable.Range(0, Count).Select(Function(i) Item(i)).GetEnumerator()
        End Function
    End Class

    ' rs!name (Recordset.Collect) gives this field; IConvertible and the operators below let it stand for its value.
    Friend Class FieldItem
        Implements Field, IConvertible
        Private ReadOnly Rs As Recordset, Ordinal As Integer
        Friend Sub New(ByVal Rs As Recordset, ByVal Ordinal As Integer)
            Me.Rs = Rs : Me.Ordinal = Ordinal
        End Sub
        Public Property Value As Object Implements Field.Value, Field20.Value
            Get
                Return Rs.Cell(Ordinal)
            End Get
            Set(ByVal v As Object)
                Rs.Cell(Ordinal) = v
            End Set
        End Property
        ' rs!name in late-bound comparisons and arithmetic is its value, as a COM field's default property is.
        Private Shared Function ValueOf(ByVal x As Object) As Object
            Return If(TypeOf x Is FieldItem, DirectCast(x, FieldItem).Value, x)
        End Function
        Public Shared Operator =(ByVal a As FieldItem, ByVal b As Object) As Object
            Return Operators.CompareObjectEqual(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator =(ByVal a As Object, ByVal b As FieldItem) As Object
            Return Operators.CompareObjectEqual(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator =(ByVal a As FieldItem, ByVal b As FieldItem) As Object
            Return Operators.CompareObjectEqual(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator <>(ByVal a As FieldItem, ByVal b As Object) As Object
            Return Operators.CompareObjectNotEqual(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator <>(ByVal a As Object, ByVal b As FieldItem) As Object
            Return Operators.CompareObjectNotEqual(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator <>(ByVal a As FieldItem, ByVal b As FieldItem) As Object
            Return Operators.CompareObjectNotEqual(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator <(ByVal a As FieldItem, ByVal b As Object) As Object
            Return Operators.CompareObjectLess(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator <(ByVal a As Object, ByVal b As FieldItem) As Object
            Return Operators.CompareObjectLess(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator <(ByVal a As FieldItem, ByVal b As FieldItem) As Object
            Return Operators.CompareObjectLess(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator >(ByVal a As FieldItem, ByVal b As Object) As Object
            Return Operators.CompareObjectGreater(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator >(ByVal a As Object, ByVal b As FieldItem) As Object
            Return Operators.CompareObjectGreater(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator >(ByVal a As FieldItem, ByVal b As FieldItem) As Object
            Return Operators.CompareObjectGreater(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator <=(ByVal a As FieldItem, ByVal b As Object) As Object
            Return Operators.CompareObjectLessEqual(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator <=(ByVal a As Object, ByVal b As FieldItem) As Object
            Return Operators.CompareObjectLessEqual(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator <=(ByVal a As FieldItem, ByVal b As FieldItem) As Object
            Return Operators.CompareObjectLessEqual(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator >=(ByVal a As FieldItem, ByVal b As Object) As Object
            Return Operators.CompareObjectGreaterEqual(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator >=(ByVal a As Object, ByVal b As FieldItem) As Object
            Return Operators.CompareObjectGreaterEqual(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator >=(ByVal a As FieldItem, ByVal b As FieldItem) As Object
            Return Operators.CompareObjectGreaterEqual(ValueOf(a), ValueOf(b), False)
        End Operator
        Public Shared Operator +(ByVal a As FieldItem, ByVal b As Object) As Object
            Return Operators.AddObject(ValueOf(a), ValueOf(b))
        End Operator
        Public Shared Operator +(ByVal a As Object, ByVal b As FieldItem) As Object
            Return Operators.AddObject(ValueOf(a), ValueOf(b))
        End Operator
        Public Shared Operator +(ByVal a As FieldItem, ByVal b As FieldItem) As Object
            Return Operators.AddObject(ValueOf(a), ValueOf(b))
        End Operator
        Public Shared Operator -(ByVal a As FieldItem, ByVal b As Object) As Object
            Return Operators.SubtractObject(ValueOf(a), ValueOf(b))
        End Operator
        Public Shared Operator -(ByVal a As Object, ByVal b As FieldItem) As Object
            Return Operators.SubtractObject(ValueOf(a), ValueOf(b))
        End Operator
        Public Shared Operator -(ByVal a As FieldItem, ByVal b As FieldItem) As Object
            Return Operators.SubtractObject(ValueOf(a), ValueOf(b))
        End Operator
        Public Shared Operator *(ByVal a As FieldItem, ByVal b As Object) As Object
            Return Operators.MultiplyObject(ValueOf(a), ValueOf(b))
        End Operator
        Public Shared Operator *(ByVal a As Object, ByVal b As FieldItem) As Object
            Return Operators.MultiplyObject(ValueOf(a), ValueOf(b))
        End Operator
        Public Shared Operator *(ByVal a As FieldItem, ByVal b As FieldItem) As Object
            Return Operators.MultiplyObject(ValueOf(a), ValueOf(b))
        End Operator
        Public Shared Operator /(ByVal a As FieldItem, ByVal b As Object) As Object
            Return Operators.DivideObject(ValueOf(a), ValueOf(b))
        End Operator
        Public Shared Operator /(ByVal a As Object, ByVal b As FieldItem) As Object
            Return Operators.DivideObject(ValueOf(a), ValueOf(b))
        End Operator
        Public Shared Operator /(ByVal a As FieldItem, ByVal b As FieldItem) As Object
            Return Operators.DivideObject(ValueOf(a), ValueOf(b))
        End Operator
        Private Function V() As IConvertible
            Return TryCast(Value, IConvertible)
        End Function
        Public Overrides Function ToString() As String
            Return Value.ToString()
        End Function
        Public Function GetTypeCode() As TypeCode Implements IConvertible.GetTypeCode
            Return If(V() Is Nothing, TypeCode.Object, V.GetTypeCode())
        End Function
        Public Function ToBoolean(p As IFormatProvider) As Boolean Implements IConvertible.ToBoolean
            Return V.ToBoolean(p)
        End Function
        Public Function ToChar(p As IFormatProvider) As Char Implements IConvertible.ToChar
            Return V.ToChar(p)
        End Function
        Public Function ToSByte(p As IFormatProvider) As SByte Implements IConvertible.ToSByte
            Return V.ToSByte(p)
        End Function
        Public Function ToByte(p As IFormatProvider) As Byte Implements IConvertible.ToByte
            Return V.ToByte(p)
        End Function
        Public Function ToInt16(p As IFormatProvider) As Short Implements IConvertible.ToInt16
            Return V.ToInt16(p)
        End Function
        Public Function ToUInt16(p As IFormatProvider) As UShort Implements IConvertible.ToUInt16
            Return V.ToUInt16(p)
        End Function
        Public Function ToInt32(p As IFormatProvider) As Integer Implements IConvertible.ToInt32
            Return V.ToInt32(p)
        End Function
        Public Function ToUInt32(p As IFormatProvider) As UInteger Implements IConvertible.ToUInt32
            Return V.ToUInt32(p)
        End Function
        Public Function ToInt64(p As IFormatProvider) As Long Implements IConvertible.ToInt64
            Return V.ToInt64(p)
        End Function
        Public Function ToUInt64(p As IFormatProvider) As ULong Implements IConvertible.ToUInt64
            Return V.ToUInt64(p)
        End Function
        Public Function ToSingle(p As IFormatProvider) As Single Implements IConvertible.ToSingle
            Return V.ToSingle(p)
        End Function
        Public Function ToDouble(p As IFormatProvider) As Double Implements IConvertible.ToDouble
            Return V.ToDouble(p)
        End Function
        Public Function ToDecimal(p As IFormatProvider) As Decimal Implements IConvertible.ToDecimal
            Return V.ToDecimal(p)
        End Function
        Public Function ToDateTime(p As IFormatProvider) As Date Implements IConvertible.ToDateTime
            Return V.ToDateTime(p)
        End Function
        Public Overloads Function ToString(p As IFormatProvider) As String Implements IConvertible.ToString
            Return V.ToString(p)
        End Function
        Public Function ToType(t As Type, p As IFormatProvider) As Object Implements IConvertible.ToType
            Return V.ToType(t, p)
        End Function
    End Class

    ' Jet SQL to SQLite, by rules on the statement's tokens.
    Friend Module JetSql
        Friend ReadOnly IsoDate As New Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d$")
        Private ReadOnly DateForms As String() = {"dd-MMM-yyyy", "d-MMM-yyyy", "dd-MMM-yy", "dd-MMM-yyyy HH:mm:ss", "dd-MMM-yyyy hh:mm:ss tt",
            "MM/dd/yyyy", "M/d/yyyy", "MM-dd-yyyy", "M-d-yyyy", "dd/MM/yyyy", "dd-MM-yyyy", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss",
            "M/d/yyyy h:mm:ss tt", "M/d/yyyy H:mm:ss", "MM/dd/yyyy HH:mm:ss", "dd-MM-yyyy HH:mm:ss"}

        ' Every date is stored as 'yyyy-MM-dd HH:mm:ss', so text order is date order.
        Friend Function ToIso(ByVal Text As String) As String
            Dim d As Date
            If Not Date.TryParseExact(Text.Trim(), DateForms, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) AndAlso
               Not Date.TryParse(Text, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then
                Fail("Syntax error in date in query expression '#" & Text & "#'.", SqlFail)
            End If
            Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        Private Function Tokens(ByVal Sql As String) As List(Of String)
            Dim t As New List(Of String), i = 0
            While i < Sql.Length
                Dim c = Sql(i), j = i + 1
                If Char.IsWhiteSpace(c) Then
                    While j < Sql.Length AndAlso Char.IsWhiteSpace(Sql(j)) : j += 1 : End While
                    t.Add(" ")
                ElseIf c = "'"c OrElse c = """"c Then  ' Jet takes "..." as a string too
                    Do
                        j = Sql.IndexOf(c, j)
                        If j < 0 Then j = Sql.Length : Exit Do
                        If j + 1 < Sql.Length AndAlso Sql(j + 1) = c Then j += 2 Else j += 1 : Exit Do
                    Loop
                    t.Add("'" & Sql.Substring(i + 1, Math.Max(j - i - 2, 0)).Replace(c & c, c).Replace("'", "''") & "'")
                ElseIf c = "["c OrElse c = "#"c Then
                    j = Sql.IndexOf(If(c = "["c, "]"c, "#"c), i + 1) + 1
                    If j = 0 Then j = Sql.Length
                    t.Add(If(c = "["c, Sql.Substring(i, j - i), "'" & ToIso(Sql.Substring(i + 1, j - i - 2)) & "'"))
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    While j < Sql.Length AndAlso (Char.IsLetterOrDigit(Sql(j)) OrElse Sql(j) = "_"c) : j += 1 : End While
                    t.Add(Sql.Substring(i, j - i))
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso j < Sql.Length AndAlso Char.IsDigit(Sql(j))) Then
                    Dim m = Regex.Match(Sql.Substring(i), "^\d*\.?\d*([eE][-+]?\d+)?")
                    j = i + m.Length : t.Add(m.Value)
                Else
                    If j < Sql.Length AndAlso {"<=", ">=", "<>", "!=", "||"}.Contains(Sql.Substring(i, 2)) Then j += 1
                    t.Add(Sql.Substring(i, j - i))
                End If
                i = j
            End While
            Return t
        End Function

        Private Function IsW(ByVal Tok As String, ParamArray Words As String()) As Boolean
            Return Words.Any(Function(w) String.Equals(Tok, w, StringComparison.OrdinalIgnoreCase))
        End Function
        Private Function IsName(ByVal Tok As String) As Boolean
            Return Tok <> "" AndAlso (Char.IsLetter(Tok(0)) OrElse Tok(0) = "_"c OrElse Tok(0) = "["c)
        End Function
        Private Function Nx(ByVal t As List(Of String), ByVal i As Integer) As Integer
            Do : i += 1 : Loop While i < t.Count AndAlso t(i) = " "
            Return If(i < t.Count, i, -1)
        End Function
        Private Function Pv(ByVal t As List(Of String), ByVal i As Integer) As Integer
            Do : i -= 1 : Loop While i >= 0 AndAlso t(i) = " "
            Return i
        End Function
        ' Index of the bracket matching t(i), searching in Dir (+1 forward from "(", -1 back from ")").
        Private Function Match(ByVal t As List(Of String), ByVal i As Integer, ByVal Dir As Integer) As Integer
            Dim d = 0
            Do
                If t(i) = "(" Then d += Dir Else If t(i) = ")" Then d -= Dir
                If d = 0 Then Return i
                i += Dir
            Loop While i >= 0 AndAlso i < t.Count
            Return If(Dir > 0, t.Count - 1, 0)
        End Function
        ' Splits t(From..To) at commas outside brackets.
        Private Function Items(ByVal t As List(Of String), ByVal From As Integer, ByVal [To] As Integer) As List(Of List(Of String))
            Dim r As New List(Of List(Of String)) From {New List(Of String)}, d = 0
            For i = From To [To]
                If t(i) = "(" Then d += 1 Else If t(i) = ")" Then d -= 1
                If t(i) = "," AndAlso d = 0 Then r.Add(New List(Of String)) Else r.Last().Add(t(i))
            Next
            Return r
        End Function

        ' One Jet column definition: Jet type names become SQLite's, text compares without case as in Jet, and a
        ' yes/no column without DEFAULT holds 0 as Jet's does.
        Private Function ColumnDef(ByVal c As List(Of String)) As String
            Dim k = Nx(c, Nx(c, -1)), Size = ""
            If k < 0 OrElse IsW(c(Nx(c, -1)), "CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK") Then Return String.Concat(c)
            Dim e = Nx(c, k)
            If e >= 0 AndAlso c(e) = "(" Then Size = String.Concat(c.GetRange(e, Match(c, e, 1) - e + 1)) : c.RemoveRange(k + 1, Match(c, e, 1) - k)
            Dim Wi = c.FindIndex(Function(x) IsW(x, "WITH"))
            If Wi > 0 Then c.RemoveRange(Wi, Math.Min(3, c.Count - Wi))
            Dim Tail = ""
            Select Case c(k).ToUpperInvariant()
                Case "TEXT", "VARCHAR", "CHAR", "NVARCHAR", "NCHAR", "STRING", "ALPHANUMERIC", "CHARACTER", "MEMO", "LONGTEXT", "LONGCHAR", "NOTE", "NTEXT", "HYPERLINK", "GUID"
                    c(k) = If(IsW(c(k), "TEXT", "VARCHAR", "CHAR", "NVARCHAR", "NCHAR"), c(k) & Size, "TEXT") : Tail = " COLLATE NOCASE"
                Case "FLOAT", "DOUBLE", "REAL", "SINGLE", "FLOAT4", "FLOAT8", "IEEEDOUBLE", "IEEESINGLE", "NUMBER", "NUMERIC", "DECIMAL", "DEC", "CURRENCY", "MONEY"
                    c(k) = "DOUBLE"
                Case "LONG", "INT", "INTEGER", "SHORT", "SMALLINT", "BYTE", "TINYINT", "INTEGER1", "INTEGER2", "INTEGER4"
                    c(k) = "INTEGER"
                Case "YESNO", "BIT", "LOGICAL", "LOGICAL1", "BOOLEAN"
                    c(k) = "BIT" : If Not c.Any(Function(x) IsW(x, "DEFAULT")) Then Tail = " DEFAULT 0"
                Case "DATE", "TIME", "DATETIME", "TIMESTAMP"
                    c(k) = "DATETIME"
                Case "COUNTER", "AUTOINCREMENT", "IDENTITY"
                    c(k) = "INTEGER PRIMARY KEY AUTOINCREMENT"
                Case "BINARY", "VARBINARY", "LONGBINARY", "OLEOBJECT", "IMAGE"
                    c(k) = "BLOB"
                Case Else
                    c(k) &= Size
            End Select
            Return String.Concat(c).TrimEnd() & Tail
        End Function

        Private Function Unbracket(ByVal s As String) As String
            Return s.Trim("["c, "]"c)
        End Function

        ' The SQLite statement(s) for one Jet statement.
        Friend Function Translate(ByVal Sql As String, ByVal IsServer As Boolean) As List(Of String)
            ' UPDATE a x, b y SET x.c = ... WHERE ... (Jet) and UPDATE x SET c = ... FROM a x INNER JOIN b y ON j WHERE ...
            ' (SQL Server) become SQLite's UPDATE a AS x SET c = ... FROM b AS y WHERE ...
            Dim m = Regex.Match(Sql, "^\s*UPDATE\s+(\[?\w+\]?)\s+(?:AS\s+)?(\w+)\s*,\s*(.+?)\s+SET\s+(.*?)(\s+WHERE\s+.*)?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If m.Success AndAlso Not IsW(m.Groups(2).Value, "SET") Then
                Sql = "UPDATE " & m.Groups(1).Value & " AS " & m.Groups(2).Value & " SET " & Regex.Replace(m.Groups(4).Value, "(^|,)\s*" & m.Groups(2).Value & "\.", "$1 ", RegexOptions.IgnoreCase) & " FROM " & m.Groups(3).Value & m.Groups(5).Value
            End If
            m = Regex.Match(Sql, "^\s*UPDATE\s+(\w+)\s+SET\s+(.*?)\s+FROM\s+(\[?\w+\]?)\s+(?:AS\s+)?\1\s+INNER\s+JOIN\s+(\[?\w+\]?\s+(?:AS\s+)?\w+)\s+ON\s+(.*?)(?:\s+WHERE\s+(.*))?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If m.Success Then
                Sql = "UPDATE " & m.Groups(3).Value & " AS " & m.Groups(1).Value & " SET " & m.Groups(2).Value & " FROM " & m.Groups(4).Value & " WHERE (" & m.Groups(5).Value & ")" & If(m.Groups(6).Success, " AND (" & m.Groups(6).Value & ")", "")
            End If
            Dim t = Tokens(Sql)
            For i = 0 To t.Count - 1
                Dim Tk = t(i)
                If IsW(Tk, "True") Then
                    t(i) = "-1"
                ElseIf IsW(Tk, "False") Then
                    t(i) = "0"
                ElseIf IsW(Tk, "Len") AndAlso Nx(t, i) > 0 AndAlso t(Nx(t, i)) = "(" Then
                    t(i) = "length"
                ElseIf IsW(Tk, "isnull") AndAlso IsServer Then
                    t(i) = "ifnull"
                ElseIf Tk = "/" Then
                    t(i) = "*1.0/"  ' Jet's / divides in floating point
                ElseIf Tk.StartsWith("'") AndAlso (Regex.IsMatch(Tk, "^'\d{1,2}-[A-Za-z]{3}-\d{4}'$") OrElse (IsServer AndAlso Regex.IsMatch(Tk, "^'\d{1,2}[-/]\d{1,2}[-/]\d{4}'$"))) Then
                    t(i) = "'" & ToIso(Tk.Trim("'"c)) & "'"
                End If
            Next

            ' a & b: Jet joins the text of its operands, Null as "" and 180.0 as "180", so each operand goes into JETTEXT().
            If t.Contains("&") Then
                Dim Pre(t.Count) As Integer, Post(t.Count) As Integer, Seen As New HashSet(Of Integer)
                For i = 0 To t.Count - 1
                    If t(i) <> "&" Then Continue For
                    t(i) = "||"
                    Dim a = Pv(t, i), b = Nx(t, i)
                    If a < 0 OrElse b < 0 Then Continue For
                    Dim s = a, e = b
                    If t(a) = ")" Then s = Match(t, a, -1) : If s > 0 AndAlso IsName(t(s - 1)) Then s -= 1
                    While s >= 2 AndAlso t(s - 1) = "." AndAlso IsName(t(s - 2)) : s -= 2 : End While
                    If t(b) = "(" OrElse (IsName(t(b)) AndAlso b + 1 < t.Count AndAlso t(b + 1) = "(") Then e = Match(t, If(t(b) = "(", b, b + 1), 1)
                    While e + 2 < t.Count AndAlso t(e + 1) = "." AndAlso IsName(t(e + 2)) : e += 2 : End While
                    For Each r In {Tuple.Create(s, a), Tuple.Create(b, e)}
                        If (r.Item1 <> r.Item2 OrElse IsName(t(r.Item1))) AndAlso Seen.Add(r.Item1 * 65536 + r.Item2) Then Pre(r.Item1) += 1 : Post(r.Item2) += 1
                    Next
                Next
                Dim o As New List(Of String)
                For i = 0 To t.Count - 1
                    For k = 1 To Pre(i) : o.Add("JETTEXT") : o.Add("(") : Next
                    o.Add(t(i))
                    For k = 1 To Post(i) : o.Add(")") : Next
                Next
                t = o
            End If

            Dim f = Nx(t, -1), f2 = If(f >= 0, Nx(t, f), -1)
            If f2 < 0 Then Return New List(Of String) From {String.Concat(t)}
            Dim W2 = Function(i As Integer) If(i >= 0 AndAlso Nx(t, i) >= 0, t(Nx(t, i)), "")
            If IsW(t(f), "DELETE") AndAlso t(f2) = "*" Then t(f2) = ""                ' DELETE * FROM x
            If IsW(t(f), "CREATE") AndAlso IsW(t(f2), "TABLE") Then                    ' CREATE TABLE x (col type, ...)
                Dim p = t.IndexOf("("), q = Match(t, p, 1)
                Return New List(Of String) From {String.Concat(t.GetRange(0, p + 1)) & String.Join(",", Items(t, p + 1, q - 1).Select(AddressOf ColumnDef)) & String.Concat(t.GetRange(q, t.Count - q))}
            End If
            If IsW(t(f), "ALTER") AndAlso IsW(t(f2), "TABLE") Then                     ' ALTER TABLE x ADD [COLUMN] a type, b type
                Dim Tb = Nx(t, f2), Act = Nx(t, Tb), k = Nx(t, Act), Head = "ALTER TABLE " & t(Tb) & " "
                If IsW(t(k), "COLUMN") Then k = Nx(t, k)
                Dim Last = Pv(t, t.Count)
                If t(k) = "(" AndAlso Match(t, k, 1) = Last Then k += 1 : Last -= 1
                If IsW(t(Act), "ADD") Then Return Items(t, k, Last).Select(Function(c) Head & "ADD COLUMN " & ColumnDef(c)).ToList()
                If IsW(t(Act), "DROP") Then Return Items(t, k, Last).Select(Function(c) Head & "DROP COLUMN " & String.Concat(c)).ToList()
            End If
            ' Jet names an index within its table, SQLite within the database: the index takes the table's name in front.
            Dim Ix = If(IsW(t(f2), "INDEX"), f2, If(IsW(t(f2), "UNIQUE") AndAlso IsW(W2(f2), "INDEX"), Nx(t, f2), -1))
            If IsW(t(f), "CREATE", "DROP") AndAlso Ix > 0 Then
                Dim Nm = Nx(t, Ix), Tb = Nx(t, Nx(t, Nm))
                Dim Name = "[" & Unbracket(t(Tb)) & "_" & Unbracket(t(Nm)) & "]"
                If IsW(t(f), "DROP") Then Return New List(Of String) From {"DROP INDEX " & Name}
                t(Nm) = Name
                Dim Wi = t.FindIndex(Function(x) IsW(x, "WITH"))
                If Wi > 0 Then t.RemoveRange(Wi, t.Count - Wi)
            End If

            ' SELECT [DISTINCT] TOP n ...: LIMIT n at the end of that select; a member of a UNION is wrapped first.
            For i = t.Count - 1 To 0 Step -1
                If Not IsW(t(i), "SELECT") Then Continue For
                Dim k = Nx(t, i)
                If k > 0 AndAlso IsW(t(k), "DISTINCT", "ALL") Then k = Nx(t, k)
                If k < 0 OrElse Not IsW(t(k), "TOP") Then Continue For
                Dim n = t(Nx(t, k))
                t.RemoveRange(k, Nx(t, k) - k + 1)
                Dim d = 0, e = i + 1, Before = Pv(t, i), InUnion = Before >= 0 AndAlso IsW(t(Before), "UNION", "ALL")
                While e < t.Count
                    If t(e) = "(" Then d += 1
                    If t(e) = ")" Then d -= 1 : If d < 0 Then Exit While
                    If d = 0 AndAlso IsW(t(e), "UNION") Then InUnion = True : Exit While
                    e += 1
                End While
                t.Insert(e, " LIMIT " & n & " ")
                If InUnion Then t.Insert(e + 1, ") ") : t.Insert(i, "SELECT * FROM (")
            Next
            Return New List(Of String) From {String.Concat(t)}
        End Function
    End Module

    ' Jet compares text without case and, padding as SQL-92 does, without trailing spaces ('a' = 'a  '): the text
    ' columns' collation NOCASE does both here.
    <SqliteFunction(Name:="NOCASE", FuncType:=FunctionType.Collation)>
    Friend Class JetNoCase
        Inherits SqliteFunction
        Public Overrides Function Compare(ByVal a As String, ByVal b As String) As Integer
            Return String.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), StringComparison.OrdinalIgnoreCase)
        End Function
    End Class
    ' Jet functions SQLite lacks.
    <SqliteFunction(Name:="VAL", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetVal
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal a() As Object) As Object
            Return If(IsDBNull(a(0)), a(0), Val(a(0)))
        End Function
    End Class
    <SqliteFunction(Name:="JETTEXT", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetText
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal a() As Object) As Object
            Return If(IsDBNull(a(0)), "", CStr(a(0)))
        End Function
    End Class
    Friend MustInherit Class JetDatePart
        Inherits SqliteFunction
        Protected MustOverride Function Part(ByVal d As Date) As Integer
        Public Overrides Function Invoke(ByVal a() As Object) As Object
            If IsDBNull(a(0)) Then Return a(0)
            Return Part(If(TypeOf a(0) Is Date, CDate(a(0)), Date.ParseExact(JetSql.ToIso(CStr(a(0))), "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)))
        End Function
    End Class
    <SqliteFunction(Name:="YEAR", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetYear
        Inherits JetDatePart
        Protected Overrides Function Part(ByVal d As Date) As Integer
            Return d.Year
        End Function
    End Class
    <SqliteFunction(Name:="MONTH", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetMonth
        Inherits JetDatePart
        Protected Overrides Function Part(ByVal d As Date) As Integer
            Return d.Month
        End Function
    End Class
    <SqliteFunction(Name:="DAY", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetDay
        Inherits JetDatePart
        Protected Overrides Function Part(ByVal d As Date) As Integer
            Return d.Day
        End Function
    End Class
End Namespace
Namespace ADODB
    <AttributeUsage(AttributeTargets.All)> Friend Class TypeIdentifierAttribute
        Inherits Attribute
        ''' <summary>
        ''' Both arguments are dropped. The framework's TypeIdentifierAttribute keeps them in its
        ''' Scope and Identifier properties, which this class does not have.
        ''' </summary>
        Public Sub New(Optional ByVal Scope As String = "", Optional ByVal Identifier As String = "")
        End Sub
    End Class
End Namespace
Namespace ADOX
    <AttributeUsage(AttributeTargets.All)> Friend Class TypeIdentifierAttribute
        Inherits Attribute
        ''' <summary>
        ''' Both arguments are dropped here as well. The framework's TypeIdentifierAttribute exposes
        ''' them as Scope and Identifier.
        ''' </summary>
        Public Sub New(Optional ByVal Scope As String = "", Optional ByVal Identifier As String = "")
        End Sub
    End Class
End Namespace
