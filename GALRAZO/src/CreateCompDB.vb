' Provides database setup helpers. One method finds the lowest unused numbered company database
' name on a SQL Server instance. Another opens or creates a password-protected Jet license file, a
' third rebuilds the COMPSINFO license database on the server, and a fourth opens a Jet date
' database stored beside the program. Server and folder settings come from values under
' HKEY_CURRENT_USER. Work goes through shared connection objects, which are closed before they are
' reconfigured and reopened.
Imports System.IO
Imports System.Threading
Imports ADOX
Partial Public Class CreateCompDB
    Private tmpBackDir As String
    Private tmpSetDataDir As String
    Private tmpRestoreCode As String
    ''' <summary>
    ''' Reset to 1 by each SQLDatabaseMax call and left at the number that was picked.
    ''' </summary>
    Private companyNumber As Integer
    Public CompanyDatabase_path As String
    Public CompanyCode As String
    ''' <summary>
    ''' Blocks the caller for a fixed five seconds and does not wait for the program to exit. Close
    ''' only releases this object's resources, so the started program keeps running. A failure to
    ''' start, such as a bad path, is swallowed and the caller gets no signal.
    ''' </summary>
    Public Sub ShellandWait(ByVal ProcessPath As String)
        ' Start the program and give it time to run
        'Set the process parameters. The first is the FileName, 
        'which is the program you want to run. This can be an executable,
        'batch or any file associated with a program on the file system.
        ' The second line
        'tells the program how to start. Normal starts the program 
        'in focus and showing.
        'The third line actually starts the program
        'Wait 5 seconds
        Try
            Dim myProcess As New System.Diagnostics.Process()
            myProcess.StartInfo.FileName = ProcessPath
            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            myProcess.Start()
            System.Threading.Thread.Sleep(5000)
            myProcess.Close()
        Catch ex As Exception

        End Try
    End Sub
    Public Function SQLDatabaseMax() As String
        Dim sSQL As String
        Dim SetSQLDatabase As String
        Dim SetSqlPassword As String
        Dim SetSQLUser As String
        Dim SetSQLServer As String
        Dim rs As ADODB.Recordset
        ' GetValue returns Nothing when the key or value is absent, which leaves that part of the
        ' connection string empty. SetSQLDatabase is read, but the connection below always uses
        ' master.
        SetSQLDatabase = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\DollarERP\", "SetSQLDatabase", Nothing), String)
        SetSqlPassword = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\DollarERP\", "SetPassword", Nothing), String)
        SetSQLUser = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\DollarERP\", "SetUser", Nothing), String)
        SetSQLServer = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\DollarERP\", "SetServer", Nothing), String)

        companyNumber = 1
        ' Sets the default before the query, so an empty result still yields number 0001.
        Me.tmpRestoreCode = "DollarCOMP" & Format(companyNumber, "0000") & "_db"
        ' Errors from the following lines are passed over. Only the query error is checked, and On
        ' Error GoTo 0 is set first so that the rethrown exception reaches the caller.
        On Error Resume Next

        ' An already open connection is closed before the variable is replaced, so it is not left
        ' open.
        If KP_DBFY_Conn IsNot Nothing AndAlso KP_DBFY_Conn.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Conn.Close()
        End If
        KP_DBFY_Conn = New ADODB.Connection()
        ' Connects to master because that database holds the sys.databases list.
        KP_DBFY_Conn.ConnectionString = "driver={SQL Server};server=" & SetSQLServer & ";uid=" & SetSQLUser & ";pwd=" & SetSqlPassword & ";database=" & "master"
        KP_DBFY_Conn.Open()

        ' The "0000" padding makes name order match number order: 0002 sorts before 0010 as a
        ' string, which the walk below depends on.
        sSQL = "select Name from   master.sys.databases where name like '%DollarCOMP%_db' order by Name"
        rs = KP_DBFY_Conn.Execute(sSQL)
        If Err.Number <> 0 Then
            Dim queryError As Exception = Err.GetException()
            On Error GoTo 0
            Throw queryError
        End If

        ' The walk stops at the first row whose name is not the expected next number; the rows
        ' arrive in ascending name order, so the result is the lowest free number. Example:
        ' rows DollarCOMP0001_db, DollarCOMP0002_db give DollarCOMP0003_db; no rows leaves
        ' DollarCOMP0001_db.
        Do While rs.EOF = False

            If rs.Fields(0).Value = "DollarCOMP" & Format(companyNumber, "0000") & "_db" Then

                companyNumber += 1

                Me.tmpRestoreCode = "DollarCOMP" & Format(companyNumber, "0000") & "_db"

            Else

                Me.tmpRestoreCode = "DollarCOMP" & Format(companyNumber, "0000") & "_db"

                Exit Do

            End If
            rs.MoveNext()

        Loop
        rs.Close()
        KP_DBFY_Conn.Close()
        ' Returns the chosen name, which also stays in tmpRestoreCode.
        SQLDatabaseMax = Me.tmpRestoreCode
    End Function
    ''' <summary>
    ''' The argument is a path without an extension, and ".dds" is appended. The existence test
    ''' looks only for TempCOMPSINFO.dds in the registry data folder, independent of the path that
    ''' is opened or created.
    ''' </summary>
    Public Sub TempLicenceDatabase(ByRef TmpDatabaseNamePath As String)

        'Create a new instance of the ADOX catalog class (Access accessor)

        Dim cat As New ADOX.Catalog
        Dim strCon As String

        Try
            Dim tmpDataDirName As String
            tmpDataDirName = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\DollarERP\", "SetDataDir", Nothing)

            Dim myPath As String
            myPath = tmpDataDirName
            ' GetFiles throws when the registry value is missing or the folder does not exist,
            ' which sends control to the Catch block.
            Dim myDirectory = System.IO.Directory.GetFiles(myPath, "TempCOMPSINFO.dds")
            Dim myNameFiles = myDirectory.Length > 0
            If myNameFiles = True Then

                ' State 1 is the open state, so an open connection is closed before its string is
                ' changed.
                If KP_DB_TmpLicenseConn.State = 1 Then KP_DB_TmpLicenseConn.Close()
                KP_DB_TmpLicenseConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=DbPasswordPlaceholder;Data Source=" & TmpDatabaseNamePath & ".dds"
                KP_DB_TmpLicenseConn.Open()

            Else
                'Create a new Access database (create method) 
                strCon = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=DbPasswordPlaceholder;Data Source=" & TmpDatabaseNamePath & ".dds"
                ' Create makes a new password-protected Jet file and throws if the file already
                ' exists.
                cat.Create(strCon)
                ' Releases the catalog's hold on the new file before KP_DB_TmpLicenseConn opens
                ' it.
                cat.ActiveConnection.Close()
                cat = Nothing

                If KP_DB_TmpLicenseConn.State = 1 Then KP_DB_TmpLicenseConn.Close()
                KP_DB_TmpLicenseConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=DbPasswordPlaceholder;Data Source=" & TmpDatabaseNamePath & ".dds"
                KP_DB_TmpLicenseConn.Open()

                ' The table is created only for a newly made file. An existing file is opened as
                ' it is.
                KP_DB_TmpLicenseConn.Execute("CREATE TABLE licinfo ([licenseinfo] TEXT,[licenseinfo2] varchar(50))")
            End If

        Catch ex As Exception
            ' Fallback: opens the file only if TempCOMPSINFO.dds is now found. A second failure is
            ' swallowed, so the connection may be left closed.
            Try
                Dim tmpDataDirName2 As String
                tmpDataDirName2 = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\DollarERP\", "SetDataDir", Nothing)

                Dim myPath2 As String
                myPath2 = tmpDataDirName2
                Dim myDirectory2 = System.IO.Directory.GetFiles(myPath2, "TempCOMPSINFO.dds")
                Dim myNameFiles2 = myDirectory2.Length > 0

                If myNameFiles2 = True Then
                    If KP_DB_TmpLicenseConn.State = 1 Then KP_DB_TmpLicenseConn.Close()
                    KP_DB_TmpLicenseConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=DbPasswordPlaceholder;Data Source=" & TmpDatabaseNamePath & ".dds"
                    KP_DB_TmpLicenseConn.Open()
                End If
            Catch ex2 As Exception

            End Try
        End Try

    End Sub
    ''' <summary>
    ''' Drops and recreates COMPSINFO, so any data in it is lost. Errors are swallowed at every
    ''' level, and the caller cannot tell whether the rebuild succeeded.
    ''' </summary>
    Public Sub TempSqlLicenceDatabase()
        Dim sSQL As String
        Dim SetSQLDatabase As String
        Dim SetSqlPassword As String
        Dim SetSQLUser As String
        Dim SetSQLServer As String

        SetSQLDatabase = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\DollarERP\", "SetSQLDatabase", Nothing), String)
        SetSqlPassword = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\DollarERP\", "SetPassword", Nothing), String)
        SetSQLUser = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\DollarERP\", "SetUser", Nothing), String)
        SetSQLServer = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\DollarERP\", "SetServer", Nothing), String)

        Try
            ' Works from master because the database being dropped cannot be the one this
            ' connection is using.
            SqlLicenceConString = "Server=" & SetSQLServer & ";uid=" & SetSQLUser & ";pwd=" & SetSqlPassword & ";database=" & "master"
            SqlLicenceCon = New SqlClient.SqlConnection(SqlLicenceConString)
            If SqlLicenceCon.State = ConnectionState.Open Then SqlLicenceCon.Close()
            SqlLicenceCon.Open()
            sSQL = ""
            Try
                sSQL = "drop database COMPSINFO"
                SqlLicenceComand = New SqlClient.SqlCommand(sSQL, SqlLicenceCon)
                ' If the drop fails, for example because the database does not exist yet, the
                ' create is skipped here and the Catch creates it instead.
                SqlLicenceComand.ExecuteNonQuery()
                sSQL = "create database COMPSINFO"
                SqlLicenceComand = New SqlClient.SqlCommand(sSQL, SqlLicenceCon)
                SqlLicenceComand.ExecuteNonQuery()

            Catch ex As Exception

                sSQL = "create database COMPSINFO"
                SqlLicenceComand = New SqlClient.SqlCommand(sSQL, SqlLicenceCon)
                SqlLicenceComand.ExecuteNonQuery()

            End Try
            SqlLicenceCon.Close()

            ' Reconnects inside COMPSINFO so the tables below are created in it.
            SqlLicenceConString = "Server=" & SetSQLServer & ";uid=" & SetSQLUser & ";pwd=" & SetSqlPassword & ";database=" & "COMPSINFO"
            SqlLicenceCon = New SqlClient.SqlConnection(SqlLicenceConString)

            If SqlLicenceCon.State = ConnectionState.Open Then SqlLicenceCon.Close()
            SqlLicenceCon.Open()
            ' If creating info fails, licinfo is never attempted.
            Try
                sSQL = "create table info (Signature varchar(255))"
                SqlLicenceComand = New SqlClient.SqlCommand(sSQL, SqlLicenceCon)
                SqlLicenceComand.ExecuteNonQuery()

                sSQL = "CREATE TABLE licinfo ([licenseinfo] TEXT,[licenseinfo2] varchar(50))"
                SqlLicenceComand = New SqlClient.SqlCommand(sSQL, SqlLicenceCon)
                SqlLicenceComand.ExecuteNonQuery()
            Catch ex As Exception

            End Try
            SqlLicenceCon.Close()

            ' Only sets the connection string. Opening it is left to a later caller.
            KP_DB_TmpLicenseConn.ConnectionString = "driver={SQL Server};server=" & SetSQLServer & ";uid=" & SetSQLUser & ";pwd=" & SetSqlPassword & ";database=" & "COMPSINFO"
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' The argument is not used. The file is always NepaliDate.dds in the program's own folder, and
    ''' an open failure propagates to the caller.
    ''' </summary>
    Public Sub NepaliDatabase(ByRef TmpDatabaseName As String)
        If KP_DB_NepaliConn.State = 1 Then KP_DB_NepaliConn.Close()
        KP_DB_NepaliConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=DbPasswordPlaceholder;Data Source=" & My.Application.Info.DirectoryPath & "\NepaliDate.dds"
        KP_DB_NepaliConn.Open()
    End Sub

End Class
