' Stand-in for System.Data.OleDb with Microsoft's Jet OLE DB provider (Mono has no OleDb), as the testing screen
' FrmTesting uses it: OleDbConnection, OleDbCommand and OleDbDataAdapter.Fill(DataSet), on the SQLite files the ADODB
' stand-in opens, with its connection strings and Jet SQL. In namespace BusyToDollar, so FrmTesting's names find these
' before its Imports System.Data.OleDb.
Namespace BusyToDollar
    Public Class OleDbConnection
        Friend ReadOnly Conn As New ADODB.Connection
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
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public Sub New(ByVal CommandText As String, ByVal Connection As OleDbConnection)
            Me.CommandText = CommandText : Me.Connection = Connection
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        ' Adds the result as table "Table" (its columns even when no rows come back) and returns the number of rows.
        ' A column whose values are not all of one type holds Object.
        Public Function Fill(ByVal DataSet As DataSet) As Integer
            Dim Names As String() = Nothing, Rows As New List(Of Object())
            SelectCommand.Connection.Conn.Run(SelectCommand.CommandText, Names, Rows)
            Dim Tb = DataSet.Tables.Add("Table")
            For i = 0 To Names.Length - 1
                Dim Types = Rows.Where(Function(r) Not IsDBNull(r(i))).Select(Function(r) r(i).GetType()).Distinct().ToList()
                Tb.Columns.Add(Names(i), If(Types.Count = 1, Types(0), GetType(Object)))
            Next
            For Each r In Rows
                Tb.Rows.Add(r)
            Next
            Return Rows.Count
        End Function
    End Class
End Namespace
