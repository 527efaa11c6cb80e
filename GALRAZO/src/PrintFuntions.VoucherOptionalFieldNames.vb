' Resolves per-voucher optional values, and the captions for numbered optional slots, as strings
' for voucher printing. The value functions for fields 17 to 20 each read one OPnn column of
' VCHOTHERINFO for the voucher code and pass any non-null value to MasterOptFldCode2Name. The
' caption functions first read the voucher's seriescode from tran1, then read the caption stored
' in masteroptional for that series and a fixed slot number. Every function reuses the shared
' KP_DBFY_Rs recordset on KP_DBFY_Conn and closes it first if it is open, so a call discards
' whatever rows that recordset held before. Callers must not keep reading KP_DBFY_Rs across a call
' to any of these functions.
Imports ADODB

Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns the text for optional value 17 of a voucher. It returns the empty string when the
    ''' voucher has no VCHOTHERINFO row or when OP17 is null.
    ''' </summary>
    Public Function Voucher_Optional_Field17(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SSQL As String
        Dim Result As String
        Result = ""
        ' The Long voucher code is concatenated straight into the statement. For a code of 501 the
        ' text becomes SELECT OP17 FROM VCHOTHERINFO WHERE VCHCODE=501, and the trailing empty
        ' string adds nothing.
        SSQL = "SELECT OP17 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        ' ADO raises an error when Open is called on a recordset that is already open, so the
        ' shared recordset is closed first. Any earlier rows it held are gone once this line runs.
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' Only the row the cursor is positioned on after Open, the first one, is read. Any further
        ' rows with the same voucher code are ignored.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A null column leaves Result as the empty string, so MasterOptFldCode2Name is never
            ' given DBNull.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            Else
                ' The stored column value goes to MasterOptFldCode2Name, and whatever string it
                ' returns is passed back to the caller unchanged.
                Result = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        ' Assigning to the function name sets the return value. KP_DBFY_Rs is left open on the
        ' OP17 row when the function returns.
        Voucher_Optional_Field17 = Result
    End Function
    ''' <summary>
    ''' Uses the same steps as field 17 but reads column OP18. The four value functions differ only
    ''' in the column name, so a change to one usually has to be repeated in the other three.
    ''' </summary>
    Public Function Voucher_Optional_Field18(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SSQL As String
        Dim Result As String
        Result = ""
        SSQL = "SELECT OP18 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            Else
                Result = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Voucher_Optional_Field18 = Result
    End Function
    ''' <summary>
    ''' Reads OP19, with the same empty-string result for a missing row or a null column.
    ''' </summary>
    Public Function Voucher_Optional_Field19(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SSQL As String
        Dim Result As String
        Result = ""
        SSQL = "SELECT OP19 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            Else
                Result = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Voucher_Optional_Field19 = Result
    End Function
    ''' <summary>
    ''' Reads OP20, the last of the value functions. The functions below follow a two-query pattern
    ''' and use a different default.
    ''' </summary>
    Public Function Voucher_Optional_Field20(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SSQL As String
        Dim Result As String
        Result = ""
        SSQL = "SELECT OP20 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            Else
                Result = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Voucher_Optional_Field20 = Result
    End Function

    ''' <summary>
    ''' Returns the caption set for optional slot 1 of the voucher's series, using two lookups. The
    ''' first maps the voucher code to a seriescode in tran1. The second maps that seriescode and
    ''' slot number to a caption in masteroptional.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' A second recordset is needed because KP_DBFY_Rs must stay on the seriescode row while
        ' the second statement is built from it. The client-side cursor makes RecordCount report
        ' the number of rows fetched.
        Dim Rs As Recordset = New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        Dim SQL, Result, SQL1 As String
        ' The default is a single space, not the empty string the value functions use. A missing
        ' tran1 row, a missing masteroptional row or a null caption therefore all print as one
        ' blank character.
        Result = " "
        SQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        ' Closing and reopening the shared recordset lets this function run right after any other
        ' function in the class. The seriescode row stays open in KP_DBFY_Rs when the function
        ' returns.
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        ' If tran1 has no row for the voucher, the caption query is skipped and the single-space
        ' default is returned.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Example: if the voucher's seriescode is 12, the statement ends WHERE Mastercode = 12
            ' and  srno = 1. The srno literal is the only difference between the twelve caption
            ' functions.
            SQL1 = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = " & 1 & " "
            If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
            Rs.Open(SQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            ' AndAlso short-circuits, so the field is read only when the query returned a row. A
            ' null caption keeps the default.
            If Rs.RecordCount > 0 AndAlso Not IsDBNull(Rs.Fields(0).Value) Then
                ' The caption value is converted to String when it is assigned.
                Result = Rs.Fields(0).Value
            End If
            ' Rs is closed only on the path where the second query ran; on the skip path it was
            ' never opened.
            Rs.Close()
        End If
        Voucher_Optional_Field_Name1 = Result
    End Function

    ''' <summary>
    ''' Caption for slot 2. It is identical to slot 1 except that srno is 2.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Rs As Recordset = New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        Dim SQL, Result, SQL1 As String
        Result = " "
        SQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If KP_DBFY_Rs.RecordCount > 0 Then
            SQL1 = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = " & 2 & " "
            If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
            Rs.Open(SQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If Rs.RecordCount > 0 AndAlso Not IsDBNull(Rs.Fields(0).Value) Then
                Result = Rs.Fields(0).Value
            End If
            Rs.Close()
        End If
        Voucher_Optional_Field_Name2 = Result
    End Function

    ''' <summary>
    ''' Caption for slot 3. Each caption call makes two database round trips, so printing all twelve
    ''' captions for one voucher runs the same tran1 lookup twelve times.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Rs As Recordset = New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        Dim SQL, Result, SQL1 As String
        Result = " "
        SQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If KP_DBFY_Rs.RecordCount > 0 Then
            SQL1 = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = " & 3 & " "
            If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
            Rs.Open(SQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If Rs.RecordCount > 0 AndAlso Not IsDBNull(Rs.Fields(0).Value) Then
                Result = Rs.Fields(0).Value
            End If
            Rs.Close()
        End If
        Voucher_Optional_Field_Name3 = Result
    End Function

    ''' <summary>
    ''' Caption for slot 4, with the same two-query path and single-space default.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Rs As Recordset = New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        Dim SQL, Result, SQL1 As String
        Result = " "
        SQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Here the second statement filters on srno = 4 together with the series code taken
            ' from the first query's current row.
            SQL1 = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = " & 4 & " "
            If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
            Rs.Open(SQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If Rs.RecordCount > 0 AndAlso Not IsDBNull(Rs.Fields(0).Value) Then
                Result = Rs.Fields(0).Value
            End If
            Rs.Close()
        End If
        Voucher_Optional_Field_Name4 = Result
    End Function

    ''' <summary>
    ''' Caption for slot 5. As in every caption function, a caption stored as an empty non-null
    ''' string comes back as the empty string rather than the single space.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Rs As Recordset = New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        Dim SQL, Result, SQL1 As String
        Result = " "
        SQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If KP_DBFY_Rs.RecordCount > 0 Then
            SQL1 = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = " & 5 & " "
            If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
            Rs.Open(SQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If Rs.RecordCount > 0 AndAlso Not IsDBNull(Rs.Fields(0).Value) Then
                Result = Rs.Fields(0).Value
            End If
            Rs.Close()
        End If
        Voucher_Optional_Field_Name5 = Result
    End Function

    ''' <summary>
    ''' Caption for slot 6. It follows slot 1 step for step; only the srno literal changes.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name6(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Rs As Recordset = New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        Dim SQL, Result, SQL1 As String
        Result = " "
        SQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If KP_DBFY_Rs.RecordCount > 0 Then
            SQL1 = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = " & 6 & " "
            If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
            Rs.Open(SQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If Rs.RecordCount > 0 AndAlso Not IsDBNull(Rs.Fields(0).Value) Then
                Result = Rs.Fields(0).Value
            End If
            Rs.Close()
        End If
        Voucher_Optional_Field_Name6 = Result
    End Function

    ''' <summary>
    ''' Caption for slot 7. If the caller's later code still reads KP_DBFY_Rs, it will see the tran1
    ''' seriescode row this function opened.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name7(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Rs As Recordset = New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        Dim SQL, Result, SQL1 As String
        Result = " "
        SQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If KP_DBFY_Rs.RecordCount > 0 Then
            SQL1 = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = " & 7 & " "
            If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
            Rs.Open(SQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If Rs.RecordCount > 0 AndAlso Not IsDBNull(Rs.Fields(0).Value) Then
                Result = Rs.Fields(0).Value
            End If
            Rs.Close()
        End If
        Voucher_Optional_Field_Name7 = Result
    End Function

    ''' <summary>
    ''' Caption for slot 8, resolved through tran1 then masteroptional on the same shared
    ''' connection.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name8(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Rs As Recordset = New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        Dim SQL, Result, SQL1 As String
        Result = " "
        SQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If KP_DBFY_Rs.RecordCount > 0 Then
            SQL1 = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = " & 8 & " "
            If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
            Rs.Open(SQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If Rs.RecordCount > 0 AndAlso Not IsDBNull(Rs.Fields(0).Value) Then
                Result = Rs.Fields(0).Value
            End If
            Rs.Close()
        End If
        Voucher_Optional_Field_Name8 = Result
    End Function

    ''' <summary>
    ''' Caption for slot 9. A voucher whose series has no masteroptional row for slot 9 gets the
    ''' single-space default.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name9(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Rs As Recordset = New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        Dim SQL, Result, SQL1 As String
        Result = " "
        SQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If KP_DBFY_Rs.RecordCount > 0 Then
            SQL1 = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = " & 9 & " "
            If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
            Rs.Open(SQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If Rs.RecordCount > 0 AndAlso Not IsDBNull(Rs.Fields(0).Value) Then
                Result = Rs.Fields(0).Value
            End If
            Rs.Close()
        End If
        Voucher_Optional_Field_Name9 = Result
    End Function

    ''' <summary>
    ''' Caption for slot 10. The integer literal is concatenated as text, so the statement contains
    ''' srno = 10.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name10(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Rs As Recordset = New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        Dim SQL, Result, SQL1 As String
        Result = " "
        SQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If KP_DBFY_Rs.RecordCount > 0 Then
            SQL1 = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = " & 10 & " "
            If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
            Rs.Open(SQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If Rs.RecordCount > 0 AndAlso Not IsDBNull(Rs.Fields(0).Value) Then
                Result = Rs.Fields(0).Value
            End If
            Rs.Close()
        End If
        Voucher_Optional_Field_Name10 = Result
    End Function

    ''' <summary>
    ''' Caption for slot 11, with the same lookup order: the seriescode must be fetched before the
    ''' caption query can be built.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name11(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Rs As Recordset = New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        Dim SQL, Result, SQL1 As String
        Result = " "
        SQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If KP_DBFY_Rs.RecordCount > 0 Then
            SQL1 = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = " & 11 & " "
            If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
            Rs.Open(SQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If Rs.RecordCount > 0 AndAlso Not IsDBNull(Rs.Fields(0).Value) Then
                Result = Rs.Fields(0).Value
            End If
            Rs.Close()
        End If
        Voucher_Optional_Field_Name11 = Result
    End Function

    ''' <summary>
    ''' Caption for slot 12, the highest slot with a caption function in this class. It uses the
    ''' same shared recordset and connection as the rest.
    ''' </summary>
    Public Function Voucher_Optional_Field_Name12(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Rs As Recordset = New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        Dim SQL, Result, SQL1 As String
        Result = " "
        SQL = "SELECT seriescode FROM tran1 WHERE VCHCODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If KP_DBFY_Rs.RecordCount > 0 Then
            SQL1 = "SELECT caption FROM masteroptional WHERE Mastercode = " & KP_DBFY_Rs.Fields(0).Value & " and  srno = " & 12 & " "
            If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
            Rs.Open(SQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If Rs.RecordCount > 0 AndAlso Not IsDBNull(Rs.Fields(0).Value) Then
                Result = Rs.Fields(0).Value
            End If
            Rs.Close()
        End If
        ' The return value is either the caption text or the single-space default. It is the empty
        ' string only when the stored caption itself is empty.
        Voucher_Optional_Field_Name12 = Result
    End Function
End Class
