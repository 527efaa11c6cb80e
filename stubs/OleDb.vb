' Stand-in for System.Data.OleDb with Microsoft's Jet OLE DB provider (Mono has no OleDb), as the testing screen
' FrmTesting and CreateCompDB.CopyMasterFromAnotherDB use it: OleDbConnection, OleDbCommand, OleDbDataAdapter (Fill,
' Update of added rows) and OleDbCommandBuilder.GetInsertCommand, on the SQLite files the ADODB stand-in opens, with its
' connection strings and Jet SQL. In the global namespace of the stand-ins, so the names of both the tool (namespace
' BusyToDollar) and GALRAZO find these before their Imports System.Data.OleDb.
Imports System.Text.RegularExpressions

Public Class OleDbConnection
    Implements IDisposable
    Friend ReadOnly Conn As New ADODB.Connection
    Public Sub New()
    End Sub
    Public Sub New(ByVal ConnectionString As String)
        Me.ConnectionString = ConnectionString
    End Sub
    Public Property ConnectionString As String
        Get
            Return Conn.ConnectionString
        End Get
        Set(ByVal value As String)
            Conn.ConnectionString = value
        End Set
    End Property
    Public Sub Open()
        Conn.Open()
    End Sub
    Public Sub Close()
        If Conn.State = 1 Then Conn.Close()
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub

    ' Runs Sql, opening the connection for it and closing it again when it was closed, as the adapter does.
    Friend Function Run(ByVal Sql As String, ByRef Names As String(), ByVal Rows As List(Of Object()), ParamArray Values As Object()) As Integer
        Dim WasClosed = Conn.State = 0
        If WasClosed Then Conn.Open()
        Try
            Return Conn.Run(Sql, Names, Rows, Values)
        Finally
            If WasClosed Then Conn.Close()
        End Try
    End Function
End Class

Public Class OleDbCommand
    Public Property CommandText As String
    Public Property Connection As OleDbConnection
    Friend SourceColumns As String()   ' the columns whose values go to @p0, @p1, ...
    Public Sub New(ByVal CommandText As String, Optional ByVal Connection As OleDbConnection = Nothing)
        Me.CommandText = CommandText : Me.Connection = Connection
    End Sub
End Class

Public Class OleDbDataAdapter
    Public Property SelectCommand As OleDbCommand
    Public Property InsertCommand As OleDbCommand
    Public Property AcceptChangesDuringFill As Boolean = True
    Public Sub New(Optional ByVal SelectCommand As OleDbCommand = Nothing)
        Me.SelectCommand = SelectCommand
    End Sub

    ' Adds the result as table "Table" (its columns even when no rows come back) and returns the number of rows.
    Public Function Fill(ByVal DataSet As DataSet) As Integer
        Return Fill(DataSet.Tables.Add("Table"))
    End Function

    ' A column whose values are not all of one type holds Object. The rows stay Added unless AcceptChangesDuringFill.
    Public Function Fill(ByVal Tb As DataTable) As Integer
        Dim Names As String() = Nothing, Rows As New List(Of Object())
        SelectCommand.Connection.Run(SelectCommand.CommandText, Names, Rows)
        For i = 0 To Names.Length - 1
            Dim Types = Rows.Where(Function(r) Not IsDBNull(r(i))).Select(Function(r) r(i).GetType()).Distinct().ToList()
            Tb.Columns.Add(Names(i), If(Types.Count = 1, Types(0), GetType(Object)))
        Next
        For Each r In Rows
            Dim Row = Tb.Rows.Add(r)
            If AcceptChangesDuringFill Then Row.AcceptChanges()
        Next
        Return Rows.Count
    End Function

    ' Runs InsertCommand for each Added row, its values taken from the row by column name; returns the rows inserted.
    Public Function Update(ByVal Tb As DataTable) As Integer
        Dim Added = Tb.Rows.Cast(Of DataRow)().Where(Function(r) r.RowState = DataRowState.Added).ToList()
        For Each Row In Added
            InsertCommand.Connection.Run(InsertCommand.CommandText, Nothing, Nothing, InsertCommand.SourceColumns.Select(Function(c) Row(c)).ToArray())
            Row.AcceptChanges()
        Next
        Return Added.Count
    End Function
End Class

Public Class OleDbCommandBuilder
    Private ReadOnly Adapter As OleDbDataAdapter
    Public Sub New(ByVal Adapter As OleDbDataAdapter)
        Me.Adapter = Adapter
    End Sub

    ' INSERT INTO the table the adapter's SELECT reads, of the columns that SELECT returns.
    Public Function GetInsertCommand() As OleDbCommand
        Dim Sel = Adapter.SelectCommand, Names As String() = Nothing
        Sel.Connection.Run(Sel.CommandText, Names, New List(Of Object()))
        Dim Table = Regex.Match(Sel.CommandText, "\bFROM\s+(\[[^\]]+\]|\w+)", RegexOptions.IgnoreCase).Groups(1).Value
        Return New OleDbCommand("INSERT INTO " & Table & " (" & String.Join(", ", Names.Select(Function(n) "[" & n & "]")) & ") VALUES (" &
                                String.Join(", ", Names.Select(Function(n, k) "@p" & k)) & ")", Sel.Connection) With {.SourceColumns = Names}
    End Function
End Class
