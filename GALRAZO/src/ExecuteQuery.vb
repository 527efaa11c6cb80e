Imports ADODB
Imports System.Data.SqlClient
Imports System.Data.Sql
Public Class ExecuteQuery

    Private ErrorCountReuse As Integer

    Public Sub RunSqlQuery(ByRef SQLQuery As String, Optional ByRef DB As Integer = 1, Optional ByRef ErrNo As Integer = 0)
        On Error GoTo Err
        ' Every occurrence of True and False is replaced, including inside names or string
        ' literals; for example "SET Active = True" becomes "SET Active = -1". SQLQuery is ByRef,
        ' so the caller's variable is rewritten too.
        SQLQuery = Replace(SQLQuery, "True", "-1")
        SQLQuery = Replace(SQLQuery, "False", "0")
        If QueryTest Then
            Call TestingQuery(SQLQuery)
        End If
        ' DB 0 selects KP_DB_Conn; the default 1, and any other value, go to KP_DBFY_Conn.
        If DB = 0 Then

            KP_DB_Conn.Execute(SQLQuery)
        Else
            KP_DBFY_Conn.Execute(SQLQuery)
        End If
        Exit Sub
' ErrNo keeps its incoming value on success. Because ErrorsFY takes the query ByRef, after a
' failure the caller's SQLQuery holds the INSERT text that ErrorsFY built.
Err:
        ErrNo = Err.Number
        Call ErrorsFY(SQLQuery, Err.Description)
    End Sub


    ''' <summary>
    ''' Returns the Recordset from Connection.Execute; for statements that return no rows ADO gives
    ''' back a closed Recordset.
    ''' </summary>
    Public Function RunSqlQueryExecute(ByRef SQLQuery As String, Optional ByRef DB As Integer = 1, Optional ByRef ErrNo As Integer = 0, Optional ByRef ErrDesc As String = "") As Recordset
        On Error GoTo Err
        SQLQuery = Replace(SQLQuery, "True", "-1")
        SQLQuery = Replace(SQLQuery, "False", "0")
        If QueryTest Then
            Call TestingQuery(SQLQuery)
        End If
        Dim Rs As Recordset
        Rs = New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        If Rs.State = ObjectStateEnum.adStateOpen Then
            Rs.Close()
        End If

        If DB = 0 Then
            Rs = KP_DB_Conn.Execute(SQLQuery)
        Else
            Rs = KP_DBFY_Conn.Execute(SQLQuery)
        End If
        Return Rs
' If Execute fails, Rs still holds the unopened Recordset created above, so the result is not
' Nothing; callers should check ErrNo or ErrDesc.
Err:
        ErrNo = Err.Number
        ErrDesc = Err.Description
        Call ErrorsFY(SQLQuery, Err.Description)
        Return Rs
    End Function

    ''' <summary>
    ''' Runs a non-query over a new SqlClient connection, using SqlDBConString for DB 0 or
    ''' SqlDBFYConString for DB 1; any other DB value runs nothing. Errors jump to the end without
    ''' being logged.
    ''' </summary>
    Public Function Save_RunSqlQueryExecute(ByVal SqlQuery As String, Optional ByVal DB As Integer = 1)
        Dim Rs As Recordset
        On Error GoTo Err
        SqlQuery = Replace(SqlQuery, "True", "-1")
        SqlQuery = Replace(SqlQuery, "False", "0")
        If QueryTest Then
            Call TestingQuery(SqlQuery)
        End If

        If DB = 0 Then
            SqlDBCon = New SqlClient.SqlConnection(SqlDBConString)
            If (SqlDBCon.State = ConnectionState.Open) Then
                SqlDBCon.Close()
            End If
            SqlDBCon.Open()
            SqlComand = New SqlClient.SqlCommand(SqlQuery, SqlDBCon)
            SqlComand.ExecuteNonQuery()
            SqlDBCon.Close()

        End If
        If DB = 1 Then
            SqlDBFYCon = New SqlClient.SqlConnection(SqlDBFYConString)
            If (SqlDBFYCon.State = ConnectionState.Open) Then
                SqlDBFYCon.Close()
            End If
            SqlDBFYCon.Open()
            SqlComand = New SqlClient.SqlCommand(SqlQuery, SqlDBFYCon)
            SqlComand.ExecuteNonQuery()
            SqlDBFYCon.Close()
        End If
Err:
    End Function

    ''' <summary>
    ''' Opens a client-side Recordset, so its rows stay readable without further server round trips.
    ''' ADO serves client cursors as static even when dynamic is requested, and batch optimistic
    ''' locking keeps edits local until UpdateBatch. Booleans are not rewritten here.
    ''' </summary>
    Public Function RunSqlQueryReturn(ByRef SQLQuery As String, Optional ByRef DB As Integer = 1) As Recordset
        Dim Rs As Recordset
        Dim Rsn As Recordset
        On Error GoTo Err
        Rs = New Recordset

        Rs.CursorLocation = CursorLocationEnum.adUseClient
        If QueryTest Then
            Call TestingQuery(SQLQuery)
        End If
        If DB = 0 Then

            Rs.Open(SQLQuery, KP_DB_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        Else

            Rs.Open(SQLQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        End If
        Return (Rs)

' Rsn is never assigned, so a failed open returns Nothing after logging.
Err:
        Call ErrorsFY(SQLQuery, Err.Description)
        Return (Rsn)
    End Function

    ''' <summary>
    ''' Same as RunSqlQueryReturn but with a server-side cursor, so the connection must stay open
    ''' while the rows are read.
    ''' </summary>
    Public Function RunSqlQueryReturnSer(ByRef SQLQuery As String, Optional ByRef DB As Integer = 1) As Recordset
        Dim Rs As Recordset
        Dim Rsn As Recordset
        On Error GoTo Err
        Rs = New Recordset

        Rs.CursorLocation = CursorLocationEnum.adUseServer
        If QueryTest Then
            Call TestingQuery(SQLQuery)
        End If
        If DB = 0 Then

            Rs.Open(SQLQuery, KP_DB_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        Else

            Rs.Open(SQLQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        End If
        Return (Rs)

Err:
        Call ErrorsFY(SQLQuery, Err.Description)
        Return (Rsn)

    End Function

    ''' <summary>
    ''' Both branches open on KP_DB_NepaliConn, so DB has no effect.
    ''' </summary>
    Public Function RunNepaliSqlQueryReturn(ByRef SQLQuery As String, Optional ByRef DB As Integer = 1) As Recordset
        Dim Rs As Recordset
        Dim Rsn As Recordset
        On Error GoTo Err
        Rs = New Recordset

        Rs.CursorLocation = CursorLocationEnum.adUseClient
        If QueryTest Then
            Call TestingQuery(SQLQuery)
        End If
        If DB = 0 Then

            Rs.Open(SQLQuery, KP_DB_NepaliConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        Else

            Rs.Open(SQLQuery, KP_DB_NepaliConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        End If
        Return (Rs)

Err:
        Call ErrorsFY(SQLQuery, Err.Description)
        Return (Rsn)
    End Function


    ''' <summary>
    ''' Reads through KP_DB_TmpConn whatever DB holds; failures return Nothing and are not logged.
    ''' </summary>
    Public Function RunTmpSqlQueryReturn(ByRef SQLQuery As String, Optional ByRef DB As Integer = 1) As Recordset
        Dim Rs As Recordset
        Dim Rsn As Recordset
        On Error GoTo Err
        Rs = New Recordset

        Rs.CursorLocation = CursorLocationEnum.adUseClient
        If QueryTest Then
            Call TestingQuery(SQLQuery)
        End If
        If DB = 0 Then

            Rs.Open(SQLQuery, KP_DB_TmpConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        Else

            Rs.Open(SQLQuery, KP_DB_TmpConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        End If
        Return (Rs)

Err:
        Return (Rsn)
    End Function
    Public Function RunTmpLicenseSqlQueryReturn(ByRef SQLQuery As String, Optional ByRef DB As Integer = 1) As Recordset
        Dim Rs As Recordset
        Dim Rsn As Recordset
        On Error GoTo Err
        Rs = New Recordset

        Rs.CursorLocation = CursorLocationEnum.adUseClient
        If QueryTest Then
            Call TestingQuery(SQLQuery)
        End If
        If DB = 0 Then

            Rs.Open(SQLQuery, KP_DB_TmpLicenseConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        Else

            Rs.Open(SQLQuery, KP_DB_TmpLicenseConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        End If
        Return (Rs)

' DB is ByRef, so a failure sets the caller's variable to 0 before Nothing is returned.
Err:
        DB = 0

        Return (Rsn)
    End Function

    ''' <summary>
    ''' Logs a failed statement into an ErrorsFY table on KP_DBFY_Conn. The CREATE TABLE runs on
    ''' every call; once the table exists it raises an error, Resume Next skips it, and the INSERT
    ''' still runs.
    ''' </summary>
    Private Function ErrorsFY(ByRef SqlQuery As String, ByVal ErrorDescrption As String)
        On Error Resume Next
        KP_DBFY_Conn.Execute("CREATE TABLE ErrorsFY ([Dated] DateTime, [SqlQuery] Text ,[ErrorDescrption] Text) ")
        ' Single quotes are removed so the text can sit inside the quoted literals of the INSERT
        ' below; slashes are removed from the query as well, and KP_DateQry supplies the date
        ' value.
        ErrorDescrption = Replace(ErrorDescrption, "'", "")
        SqlQuery = Replace(SqlQuery, "'", "")
        SqlQuery = Replace(SqlQuery, "/", "")
        SqlQuery = "Insert into  ErrorsFY (Dated,SqlQuery,ErrorDescrption)   VALUES (" & KP_DateQry(Now, 0) & ",'" & SqlQuery & "', '" & ErrorDescrption & "')  "
        KP_DBFY_Conn.Execute(SqlQuery)
    End Function

    ''' <summary>
    ''' Works like ErrorsFY but writes to an Errors table on KP_DB_TmpConn, with no date and no
    ''' CREATE TABLE.
    ''' </summary>
    Private Function Errors9(ByRef SqlQuery As String, ByVal ErrorDescrption As String)
        On Error Resume Next

        ErrorDescrption = Replace(ErrorDescrption, "'", "")
        SqlQuery = Replace(SqlQuery, "'", "")
        SqlQuery = Replace(SqlQuery, "/", "")
        SqlQuery = "Insert into  Errors (SqlQuery,ErrorDescrption)   VALUES ('" & SqlQuery & "', '" & ErrorDescrption & "')  "
        KP_DB_TmpConn.Execute(SqlQuery)
    End Function

    ''' <summary>
    ''' An empty query returns Nothing without touching the database. Otherwise the statement runs
    ''' on KP_DB_TmpConn whatever DB holds, and a failure also returns Nothing with nothing logged.
    ''' </summary>
    Public Function RunTmpSqlQueryExecute(ByRef SQLQuery As String, Optional ByRef DB As Integer = 1) As Recordset
        Dim Rs As Recordset
        Dim Rsn As Recordset
        Dim ErrNo As String
        On Error GoTo Err
        If SQLQuery = "" Then
            Exit Function
        End If
        Rs = New Recordset

        Rs.CursorLocation = CursorLocationEnum.adUseClient
        Rs = Nothing
        If QueryTest Then
            Call TestingQuery(SQLQuery)
        End If
        Rs = KP_DB_TmpConn.Execute(SQLQuery)
        Return Rs
Err:
    End Function


    ''' <summary>
    ''' Runs the statement on KP_DB_TmpLicenseConn and ignores DB; failures return Nothing silently.
    ''' </summary>
    Public Function RunTmpLicenseSqlQueryExecute(ByRef SQLQuery As String, Optional ByRef DB As Integer = 1) As Recordset
        Dim Rs As Recordset
        Dim Rsn As Recordset
        On Error GoTo Err
        If QueryTest Then
            Call TestingQuery(SQLQuery)
        End If
        Rs = New Recordset

        Rs.CursorLocation = CursorLocationEnum.adUseClient

        Rs = KP_DB_TmpLicenseConn.Execute(SQLQuery)
        Return Rs
Err:
    End Function


    ''' <summary>
    ''' Follows the Save_RunSqlQueryExecute pattern against SqlLicenceConString, and swallows
    ''' errors.
    ''' </summary>
    Public Function Save_SqlLicenceFile(ByVal SqlQuery As String)
        Dim Rs As Recordset
        On Error GoTo Err
        SqlLicenceCon = New SqlClient.SqlConnection(SqlLicenceConString)
        If (SqlLicenceCon.State = ConnectionState.Open) Then
            SqlLicenceCon.Close()
        End If
        SqlLicenceCon.Open()
        SqlLicenceComand = New SqlClient.SqlCommand(SqlQuery, SqlLicenceCon)
        SqlLicenceComand.ExecuteNonQuery()
        SqlLicenceCon.Close()
Err:
    End Function


    ''' <summary>
    ''' Executes on KP_Sys_Conn without the boolean rewrite or the QueryTest hook; errors are
    ''' ignored.
    ''' </summary>
    Public Sub RunSysMasterSqlQuery(ByRef SQLQuery As String)
        On Error GoTo Err

        KP_Sys_Conn.Execute(SQLQuery)
        Exit Sub
Err:
    End Sub

    ''' <summary>
    ''' Returns the Recordset from KP_Sys_Conn.Execute, or Nothing on failure.
    ''' </summary>
    Public Function RunSysMasterSqlQueryReturn(ByRef SQLQuery As String) As Recordset
        On Error GoTo Err
        Dim Rs As Recordset
        Dim Rsn As Recordset
        Rs = New Recordset
        Rs = KP_Sys_Conn.Execute(SQLQuery)
        Return (Rs)
Err:
        Return (Rsn)
    End Function
End Class
