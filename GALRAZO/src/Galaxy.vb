Option Strict Off
Option Explicit On

''' <summary>
''' One column of a statement being built: the column name and its value already written as SQL
''' text (a number, a KP_StringValue string or a KP_DateQry date).
''' </summary>
Public Class Galaxy
    Public ColumnName As String
    Public ColumnValue As Object

    Public Sub New(ByVal ColumnName As String, ByVal ColumnValue As Object)
        Me.ColumnName = ColumnName
        Me.ColumnValue = ColumnValue
    End Sub
End Class
