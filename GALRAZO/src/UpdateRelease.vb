' Runs data upgrades through two ADODB connections. It fills CheckList.EntryDate1 from the date
' part of entrydate, numbers non-superuser UserControl rows in sequence, and seeds
' MasterVchApproval rows for Master1 records of type 2 or 6. Each routine reads a keyset
' recordset, builds SQL text row by row, and passes it to Save_Sql_Access_Table. Tables read
' through KP_DBFY_Conn get flag 1 and those on KP_DB_Conn get flag 0.
Imports ADODB

Partial Public Class UpdateRelease

    Private Sub UpgradeCheckList()
        Dim n As Integer
        Dim RS As New ADODB.Recordset
        Dim str, sql, Narr As String
        Dim EntryDate As DateTime

        Narr = ""
        sql = "select entrydate  from CheckList "
        If RS.State = 1 Then RS.Close()
        RS.Open(sql, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        Try
        n = 0
        If RS.RecordCount > 0 Then
            While Not RS.EOF
                If Not IsDBNull(RS.Fields("entrydate").Value) Then
                    str = "update CheckList set [EntryDate1] = "
                    ' Only the first 11 characters of the value's text are parsed, which drops any
                    ' time part when the date is in dd-MMM-yyyy form.
                    EntryDate = CDate(Mid$(RS.Fields("entrydate").Value, 1, 11))
                    ' The WHERE clause matches the original entrydate text, so rows sharing that
                    ' value are updated together and again on each duplicate.
                    Narr = str & KP_DateQry(EntryDate, 0) & " where entrydate = '" & RS.Fields("entrydate").Value & "'"
                    Save_Sql_Access_Table(Narr, 1)
                End If
                RS.MoveNext()
            End While
        End If
        Finally
            ' Finally closes the recordset even when CDate or the save throws.
            If RS.State = 1 Then RS.Close()
        End Try
    End Sub

    Private Sub UpgradeUserSrNo()
        Dim n As Integer
        Dim RS As New ADODB.Recordset
        Dim sql, Narr As String

        Narr = ""
        sql = "select name from usercontrol where superuser<>-1"
        If RS.State = 1 Then RS.Close()
        RS.Open(sql, KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' Numbers start at 1 and follow recordset order, since the query has no ORDER BY.
        n = 1
        If RS.RecordCount > 0 Then
            While Not RS.EOF
                ' Rows sharing a name are all overwritten, so the last number assigned wins.
                Narr = "update UserControl set [SrNo] = " & n & " where name = '" & Replace(CStr(RS.Fields("name").Value), "'", "''") & "'"
                Save_Sql_Access_Table(Narr, 0)
                n = n + 1
                RS.MoveNext()
            End While
        End If
        If RS.State = 1 Then RS.Close()
    End Sub

    Private Sub MasterVoucherApproval()
        Dim RS As New ADODB.Recordset
        Dim sql, AdminName, str As String
        sql = "select top 1 name from usercontrol where superuser=-1"
        If RS.State = 1 Then RS.Close()
        RS.Open(sql, KP_DB_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        AdminName = ""
        ' With no superuser, AdminName stays empty and T1 is stored blank.
        If RS.RecordCount > 0 Then
            AdminName = RS.Fields("name").Value
        End If
        sql = "select Code,Name,Mastertype from Master1 where Mastertype in (2,6)"
        If RS.State = 1 Then RS.Close()
        RS.Open(sql, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If RS.RecordCount > 0 Then
            While Not RS.EOF
                str = "Insert into MasterVchApproval ([Code],[Dated],[V1],[V2],[V3],[V4],[V5],[V6],[V7],[V8],[V9],[V10],[T1],[T2],[T3],[T4],[T5],[T6],[T7],[T8],[T9],[T10])"
                ' Code and Mastertype are inserted unquoted, V1 takes the master type, and T2 and
                ' T3 record the time and machine name.
                str = str & " values (" & RS.Fields("code").Value & "," & getDateDDMM(Now) & "," & RS.Fields("Mastertype").Value & ",1,0,1,0,0,0,0,0,0," & " '" & Replace(AdminName, "'", "''") & "','" & Format(Now, "dd-MM-yyyy hh:mm:ss tt") & "','" & System.Environment.MachineName.ToString() & "','','','','','','',''"
                str = str & ")"
                Save_Sql_Access_Table(str, 1)
                RS.MoveNext()
            End While
        End If
        If RS.State = 1 Then RS.Close()

        ' Runs whether or not any approval rows were inserted.
        sql = "Update Master1 set G1=0,G2=1 where Mastertype in (2,6)"
        Save_Sql_Access_Table(sql, 1)
    End Sub

    Public Function getDateDDMM(ByRef KPDate As DateTime) As String
        Dim str As String = ""
        ' Access date literals need # delimiters, while other models use quotes; both are padded
        ' with spaces for concatenation.
        If KP_Model = "Acc_Model" Then
            str = " #" & KPDate.ToString("dd-MMM-yyyy") & "# "
        Else
            str = " '" & KPDate.ToString("dd-MMM-yyyy") & "' "
        End If
        Return str
    End Function

End Class
