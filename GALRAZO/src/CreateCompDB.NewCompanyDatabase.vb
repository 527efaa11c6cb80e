' Creates a new company's data store by picking the first free COMPnnnn folder under the base
' directory read from the registry, then creating two password-protected Jet databases in it. One
' is the company database, db.dds, and the other is a financial-year database named from
' StartFYear. After creating the files, the shared connections KP_DB_Conn and KP_DBFY_Conn are
' reopened on them, and the year path and company code are recorded for later use. SQL statements
' are then routed to one of those two connections by a type flag.
Imports Microsoft.Win32

Partial Public Class CreateCompDB

    Public Function ACCDatabase(ByRef StartFYear As String) As Boolean
        Dim withJobCode As Boolean = False

        Dim BaseDirectory As String = Registry.GetValue("HKEY_CURRENT_USER\DollarERP\", "SetDataDir", Nothing)


        ' The sorted folder list is scanned against an expected counter, and the first gap is
        ' taken. For example, COMP0001, COMP0002 and COMP0004 give COMP0003, while COMP0001 and
        ' COMP0002 alone give COMP0003 after the loop ends.
        companyNumber = 1
        tmpRestoreCode = "COMP" & Format(companyNumber, "0000")
        Dim companyDir As String
        Dim dirs() As String = System.IO.Directory.GetDirectories(BaseDirectory, "COMP*")
        Array.Sort(dirs, StringComparer.OrdinalIgnoreCase)
        For Each companyDir In dirs
            If System.IO.Path.GetFileName(companyDir) = "COMP" & Format(companyNumber, "0000") Then
                companyNumber = companyNumber + 1
                tmpRestoreCode = "COMP" & Format(companyNumber, "0000")
            Else
                tmpRestoreCode = "COMP" & Format(companyNumber, "0000")
                Exit For
            End If
        Next

        ' If the chosen folder already exists, nothing is created and the function returns False,
        ' but CompanyCode is still set below.
        If System.IO.Directory.Exists(BaseDirectory & "\" & tmpRestoreCode) = False Then
            System.IO.Directory.CreateDirectory(BaseDirectory & "\" & tmpRestoreCode)

            Dim dbsdb As New ADOX.Catalog
            Dim dbsdbfy As New ADOX.Catalog
            Dim strDBConnection As String = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;" & "Data Source=" & BaseDirectory & "\" & tmpRestoreCode & "\db.dds"
            dbsdb.Create(strDBConnection)
            withJobCode = True

            dbsdb.ActiveConnection.Close()
            dbsdb = Nothing

            ' Mid takes the last four characters of StartFYear, so "01/04/2024" names the file
            ' db2024.dds.
            Dim strDBConnectionFY As String = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;" & "Data Source=" & BaseDirectory & "\" & tmpRestoreCode & "\db" & Mid(StartFYear, Len(StartFYear) - 3) & ".dds"


            dbsdbfy.Create(strDBConnectionFY)
            withJobCode = True

            dbsdbfy.ActiveConnection.Close()
            dbsdbfy = Nothing

            ' The year connection is replaced with a fresh object, so an earlier company's open
            ' year database is closed first.
            If KP_DBFY_Conn IsNot Nothing AndAlso KP_DBFY_Conn.State = ADODB.ObjectStateEnum.adStateOpen Then
                KP_DBFY_Conn.Close()
            End If
            KP_DBFY_Conn = New ADODB.Connection

            If KP_DB_Conn.State = ADODB.ObjectStateEnum.adStateOpen Then
                KP_DB_Conn.Close()
            End If
            KP_DB_Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;" & "Data source = " & BaseDirectory & "\" & tmpRestoreCode & "\db.dds"
            KP_DB_Conn.Open()
            ACC_DataPathFY = BaseDirectory & "\" & tmpRestoreCode & "\db" & Mid(StartFYear, Len(StartFYear) - 3) & ".dds"
            If KP_DBFY_Conn.State = ADODB.ObjectStateEnum.adStateOpen Then
                KP_DBFY_Conn.Close()
            End If

            KP_DBFY_Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;" & "Data source = " & BaseDirectory & "\" & tmpRestoreCode & "\db" & Mid(StartFYear, Len(StartFYear) - 3) & ".dds"
            KP_DBFY_Conn.Open()


            CompanyDatabase_path = BaseDirectory & "\" & tmpRestoreCode & "\db" & Mid(StartFYear, Len(StartFYear) - 3) & ".dds"
            ' Both connections are already open on the new files, so statements run through them
            ' land in this company's databases.
            Create_Sql_Access_Table()
            ACCDatabase = True
        End If
        CompanyCode = tmpRestoreCode

    End Function


    ''' <summary>
    ''' DBType 0 runs the statement on the company database and 1 on the year database; any other
    ''' value runs nothing.
    ''' </summary>
    Private Sub Save_Sql_Access_Table(ByVal SqlQuery As String, ByVal DBType As Integer)
        Dim StringMod As String = Registry.GetValue("HKEY_CURRENT_USER\DollarERP\", "StringModel", Nothing)

        If DBType = 0 Then
            KP_DB_Conn.Execute(SqlQuery)
        End If

        If DBType = 1 Then
            KP_DBFY_Conn.Execute(SqlQuery)
        End If

    End Sub

End Class
