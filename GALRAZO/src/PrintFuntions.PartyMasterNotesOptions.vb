' Looks up one column of the master1 row whose code equals the given number and returns it as a
' string, giving an empty string when no row matches or the column is null. Every function repeats
' the same steps: build a query text, close the shared recordset GlobalConntion.KP_DBFY_Rs if it
' is open, reopen it on GlobalConntion.KP_DBFY_Conn, then read the first field of the first row.
' Because all of them reuse that one recordset, a call discards whatever another routine had open
' in it, so callers must finish reading it first. The connection has to be open before any call,
' and the recordset stays open after each return.
Partial Public Class PrintFuntions


    ''' <summary>
    ''' Returns column T4 for the given code. The address functions follow a fixed column map: Add3
    ''' reads T4 and Add4 reads T5, so address line n sits in column T(n+1).
    ''' </summary>
    Public Function Party_Add3_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Add3_Master = ""
        ' The Int64 is turned into digits by concatenation, so no quoting is needed. Code 1025
        ' yields "select T4 from master1 where code= 1025", and a negative code such as -5 gives
        ' "code= -5", which is still valid SQL. The trailing empty string adds nothing to the
        ' text.
        sSql = "select T4 from master1 where code= " & TMPMASTCODE & ""
        ' State 1 is ADO's open state. Opening a recordset that is already open raises an error,
        ' so it must be closed first. Closing it also ends any row position that another caller
        ' held in the same recordset.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        ' Opens with a dynamic cursor and optimistic locking on the shared connection. If the
        ' query fails, for instance because the connection is closed, the error propagates to the
        ' caller and no empty string is returned.
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Add3_Master = ""
        ' Only a positive count reaches the read. Zero rows, or a count of -1 when the provider
        ' cannot report one, leave the empty string in place.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' A NULL column comes back as DBNull, and converting DBNull to String throws.
            ' Screening it out here keeps the result at the empty string instead.
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' Reads the current record, which right after Open is the first row. If several
                ' rows share the code, only the first one's value is returned. A non-text value is
                ' converted to its string form on assignment.
                Party_Add3_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T40. The notes functions map note n to column T(39+n): Notes1 reads 39 + 1 = 40, and
    ''' Notes10 reads T49.
    ''' </summary>
    Public Function Party_Notes1_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Notes1_Master = ""
        ' Only the column name differs from the neighbouring functions. Changing it here is the
        ' single edit needed to point this function at another field.
        sSql = "select T40 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Notes1_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Notes1_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T41 of the matching row through the same close, open and read sequence. A call made
    ''' between two reads of another master1 column therefore replaces the earlier result set.
    ''' </summary>
    Public Function Party_Notes2_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Notes2_Master = ""
        sSql = "select T41 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Notes2_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Notes2_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T42; by the T(39+n) rule, Notes3 gives 39 + 3 = 42.
    ''' </summary>
    Public Function Party_Notes3_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Notes3_Master = ""
        sSql = "select T42 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Notes3_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Notes3_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T43 for the code. An unknown code gives an empty string, the same as a row whose T43
    ''' is null, so callers cannot tell the two cases apart from the result alone.
    ''' </summary>
    Public Function Party_Notes4_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Notes4_Master = ""
        sSql = "select T43 from master1 where code= " & TMPMASTCODE & ""
        ' On the first use of the recordset its state is closed (0), so Close is skipped and Open
        ' runs directly.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Notes4_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Notes4_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T44. The value reaches the function result only after both the row-count check and
    ''' the null check pass.
    ''' </summary>
    Public Function Party_Notes5_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Notes5_Master = ""
        sSql = "select T44 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Notes5_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Notes5_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T45, from 39 + 6 = 45.
    ''' </summary>
    Public Function Party_Notes6_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Notes6_Master = ""
        sSql = "select T45 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Notes6_Master = ""
        ' RecordCount is read before any field and no Move call is made, so the cursor stays on
        ' the first record for the read below.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Notes6_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T46, since Notes7 is 39 + 7.
    ''' </summary>
    Public Function Party_Notes7_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Notes7_Master = ""
        sSql = "select T46 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Notes7_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Notes7_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T47. Each call issues its own query, so reading several note columns for one party
    ''' makes one round trip per column.
    ''' </summary>
    Public Function Party_Notes8_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Notes8_Master = ""
        sSql = "select T47 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Notes8_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Notes8_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T48, from 39 + 9.
    ''' </summary>
    Public Function Party_Notes9_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Notes9_Master = ""
        sSql = "select T48 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Notes9_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Notes9_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T49, the last note column. The next column, T50, is read by Party_HSN_Code_Master.
    ''' </summary>
    Public Function Party_Notes10_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Notes10_Master = ""
        sSql = "select T49 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Notes10_Master = ""
        ' A missing row and a row with a null T49 both end here with the empty string set two
        ' lines earlier.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Notes10_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T5, the column right after the one Party_Add3_Master reads; Add4 follows the T(n+1)
    ''' rule with 4 + 1 = 5.
    ''' </summary>
    Public Function Party_Add4_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Add4_Master = ""
        sSql = "select T5 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Add4_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Add4_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T50, the single column between the notes block ending at T49 and the option fields
    ''' starting at T51.
    ''' </summary>
    Public Function Party_HSN_Code_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_HSN_Code_Master = ""
        sSql = "select T50 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_HSN_Code_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' The stored value is returned without trimming or padding, so any spaces kept in
                ' T50 reach the caller unchanged.
                Party_HSN_Code_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T51. Option field n maps to column T(50+n): Option_Field1 reads 50 + 1 = 51, and
    ''' Option_Field14 reads T64.
    ''' </summary>
    Public Function Party_Option_Field1_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Option_Field1_Master = ""
        sSql = "select T51 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Option_Field1_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Option_Field1_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T52, from 50 + 2.
    ''' </summary>
    Public Function Party_Option_Field2_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Option_Field2_Master = ""
        sSql = "select T52 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Option_Field2_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Option_Field2_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T53. The recordset is left open on this result until the next call, or other code,
    ''' closes it.
    ''' </summary>
    Public Function Party_Option_Field3_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Option_Field3_Master = ""
        sSql = "select T53 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Option_Field3_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Option_Field3_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T54, from 50 + 4.
    ''' </summary>
    Public Function Party_Option_Field4_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Option_Field4_Master = ""
        ' The WHERE clause is built the same way as in every other function here; only the
        ' selected column changes.
        sSql = "select T54 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Option_Field4_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Option_Field4_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T55. The column's value is converted to text on assignment, so a numeric column
    ''' yields its string form.
    ''' </summary>
    Public Function Party_Option_Field5_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Option_Field5_Master = ""
        sSql = "select T55 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Option_Field5_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Option_Field5_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T56, from 50 + 6.
    ''' </summary>
    Public Function Party_Option_Field6_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Option_Field6_Master = ""
        sSql = "select T56 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Option_Field6_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Option_Field6_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T57 for Option_Field7, reusing the same shared recordset as every other lookup in
    ''' this class part.
    ''' </summary>
    Public Function Party_Option_Field7_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Option_Field7_Master = ""
        sSql = "select T57 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Option_Field7_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Option_Field7_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T58, from 50 + 8.
    ''' </summary>
    Public Function Party_Option_Field8_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Option_Field8_Master = ""
        sSql = "select T58 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Option_Field8_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Option_Field8_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T59 for Option_Field9. An empty result means either no matching code or a null
    ''' column.
    ''' </summary>
    Public Function Party_Option_Field9_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Option_Field9_Master = ""
        sSql = "select T59 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Option_Field9_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Option_Field9_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T60, since 50 + 10 = 60.
    ''' </summary>
    Public Function Party_Option_Field10_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Option_Field10_Master = ""
        sSql = "select T60 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Option_Field10_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Option_Field10_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T61 for Option_Field11.
    ''' </summary>
    Public Function Party_Option_Field11_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Option_Field11_Master = ""
        sSql = "select T61 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Option_Field11_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Option_Field11_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T62, from 50 + 12.
    ''' </summary>
    Public Function Party_Option_Field12_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Option_Field12_Master = ""
        sSql = "select T62 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Option_Field12_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Option_Field12_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T63 for Option_Field13.
    ''' </summary>
    Public Function Party_Option_Field13_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Option_Field13_Master = ""
        sSql = "select T63 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Option_Field13_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Party_Option_Field13_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns T64, the highest column this group reads; Option_Field14 is 50 + 14.
    ''' </summary>
    Public Function Party_Option_Field14_Master(ByVal TMPMASTCODE As Int64) As String
        Dim sSql As String
        Party_Option_Field14_Master = ""
        sSql = "select T64 from master1 where code= " & TMPMASTCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(sSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Party_Option_Field14_Master = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' As in the other functions, the last successful query stays open in the shared
                ' recordset after this assignment, and the next lookup closes it.
                Party_Option_Field14_Master = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

End Class
