Namespace BusyToDollar
''' <summary>
''' Builds one INSERT into TableName: call AddNew, then ThrowData or ThrowDate per column, then
''' Execute.
''' </summary>
Public Class ClsUpDateData
    Dim ColumnStr As String
    Dim DataStr As String
    Public TableName As String
    Public SQLQuery As String
    Public LastError As String

    Public Sub AddNew()
        ColumnStr = ""
        DataStr = ""
        SQLQuery = ""
    End Sub


    Public Sub ThrowData(P_ColumnName, P_DataValue)
        P_DataValue = Replace(P_DataValue, "'", "''")
        ' Each call prepends a comma, so ThrowData("A","x") then ThrowData("B","O'Neil") gives
        ' ",A,B" and ",'x','O''Neil'"; Execute drops the leading comma.
        ColumnStr = ColumnStr & "," & P_ColumnName
        DataStr = DataStr & ",'" & P_DataValue & "'"
    End Sub

    Public Sub ThrowDate(P_ColumnName, P_DataValue)

        ColumnStr = ColumnStr & ",[" & P_ColumnName & "]"
        ' The date text goes in unquoted here, unlike ThrowData values.
        DataStr = DataStr & "," & GetDateQrySTr(GetDateString(SStr(P_DataValue)))

    End Sub

    Public Function Execute(ByVal P_Conn As ADODB.Connection) As String
        On Error GoTo L0
        Dim SQLText As String
        LastError = ""
        ' With no column added the length is -1, so Right raises an error and the handler returns
        ' its message.
        ColumnStr = Right(ColumnStr, Len(ColumnStr) - 1)
        DataStr = Right(DataStr, Len(DataStr) - 1)

        SQLText = "Insert Into " & TableName & "  (" & ColumnStr & ")  " & " Values (" & DataStr & ") "
        P_Conn.Execute(SQLText)
        ' Callers test for "Done"; otherwise the result and LastError hold the error text.
        Execute = "Done"
        Exit Function
L0:
        LastError = Err.Description
        Execute = Err.Description
    End Function

    Public Function ExecuteQuery(ByVal P_SqlQry As String, ByVal P_Conn As ADODB.Connection) As String
        On Error GoTo L0
        LastError = ""
        P_Conn.Execute(P_SqlQry)

        ExecuteQuery = "Done"
        Exit Function
L0:
        LastError = Err.Description
        ExecuteQuery = Err.Description
    End Function



    Private Function SStr(ByVal P_Str) As Object
        SStr = Replace(P_Str, "'", "''")
    End Function


End Class
End Namespace
