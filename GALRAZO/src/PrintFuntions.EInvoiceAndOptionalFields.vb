' Supplies single text values for printing a voucher, each read from one column of VCHTRANSPORT or
' VCHOTHERINFO for the voucher code passed in. Each database-backed method follows the same steps:
' it starts the result as an empty string, builds a SELECT keyed on the voucher code, closes
' KP_DBFY_Rs if it is open, reopens it on KP_DBFY_Conn, and copies the first field of the current
' row when a row exists and the field is not null. All of these methods reuse KP_DBFY_Rs and leave
' it open on their own query, so each call replaces what that recordset held. A caller must finish
' reading KP_DBFY_Rs before calling any of them. The two date columns come back as dd-MM-yyyy
' text, and the VCHOTHERINFO columns OP1 to OP16 are passed through MasterOptFldCode2Name before
' being returned.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns column T6 of the voucher's VCHTRANSPORT row as text, or an empty string when there
    ''' is no row or the value is null.
    ''' </summary>
    Public Function Dispatch_Location(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        ' Setting the function-name variable first makes "" the result on every path that skips
        ' the assignment below.
        Dispatch_Location = ""
        Dim Tmpsql As String
        ' The voucher code is a Long, so it is written into the SQL text as a bare number with no
        ' quotes.
        Tmpsql = "SELECT T6 FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        ' State 1 is the ADO open state; opening an already open recordset raises an error, so any
        ' earlier query must be closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        ' A keyset cursor lets RecordCount report the real number of rows, which the check below
        ' relies on.
        KP_DBFY_Rs.Open(Tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' After Open the cursor is on the first row, so if several transport rows share the
        ' voucher code, only that first row's value is used.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The null check keeps DBNull from reaching the String assignment, where it would
            ' throw instead of giving "".
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Dispatch_Location = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        ' KP_DBFY_Rs stays open on this query after the method returns; the next lookup closes it.
        Return Dispatch_Location

    End Function

    ''' <summary>
    ''' Same lookup as Dispatch_Location but reads column T7 of the voucher's VCHTRANSPORT row.
    ''' </summary>
    Public Function Dispatch_PinCode(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dispatch_PinCode = ""
        Dim Tmpsql As String
        Tmpsql = "SELECT T7 FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(Tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Assigning the field to the String result converts a numeric value to its text
                ' form.
                Dispatch_PinCode = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return Dispatch_PinCode
    End Function

    ''' <summary>
    ''' Resolves the voucher's DispatchState through a second table and returns that entry's v2
    ''' column, or "".
    ''' </summary>
    Public Function Dispatch_State_Code(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dispatch_State_Code = ""
        ' The inner SELECT gets DispatchState from VCHTRANSPORT, and the outer one finds the
        ' master1 row of type 56 with that code. If the voucher has no transport row or
        ' DispatchState is null, the comparison matches nothing, so no row comes back and the
        ' result stays "".
        Dim Tmpsql As String = "select v2 from master1 where mastertype=56 and code=(SELECT DispatchState FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(Tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' Only the outer query's single column is read, so the DispatchState value itself is never
        ' returned.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Dispatch_State_Code = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return Dispatch_State_Code


    End Function
    ''' <summary>
    ''' Returns the EWayBillNo column for the voucher as plain text, or "" when absent or null.
    ''' </summary>
    Public Function E_Way_Bill_No(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        E_Way_Bill_No = ""
        Dim Tmpsql As String
        ' Lowercase table and column names here name the same VCHTRANSPORT table the other methods
        ' query.
        Tmpsql = "select EWayBillNo from vchtransport where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(Tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim tmptext As String
        tmptext = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The value is returned as stored, with no date or number formatting.
                E_Way_Bill_No = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return E_Way_Bill_No

    End Function

    ''' <summary>
    ''' Returns EWayBillDate as day-month-year text, or "" when there is no row or the value is
    ''' null.
    ''' </summary>
    Public Function E_Way_Bill_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        E_Way_Bill_Date = ""
        Dim Tmpsql As String
        ' Only the date column is selected, so the formatting below sees that single value.
        Tmpsql = "SELECT EWayBillDate FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(Tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The pattern pads day and month to two digits and writes the year with four,
                ' joined by hyphens. For example, day 5 of month 3 starts the text with "05-03-".
                E_Way_Bill_Date = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If
        Return E_Way_Bill_Date
    End Function

    ''' <summary>
    ''' Returns the EInvAckNo column of the voucher's transport row, or "".
    ''' </summary>
    Public Function E_Invoice_Ack_No(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        E_Invoice_Ack_No = ""
        Dim Tmpsql As String
        ' The acknowledgement number shares the VCHTRANSPORT row used by the dispatch and e-way
        ' bill lookups, keyed only on VCHCODE.
        Tmpsql = "SELECT EInvAckNo FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(Tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                E_Invoice_Ack_No = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return E_Invoice_Ack_No
    End Function

    ''' <summary>
    ''' Returns EInvAckDate formatted the same way as E_Way_Bill_Date, so both dates print in one
    ''' layout.
    ''' </summary>
    Public Function E_Invoice_Ack_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        E_Invoice_Ack_Date = ""
        Dim Tmpsql As String
        Tmpsql = "SELECT EInvAckDate FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(Tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Single-digit day and month are zero-padded, so the result is always ten
                ' characters for a four-digit year.
                E_Invoice_Ack_Date = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If
        Return E_Invoice_Ack_Date
    End Function

    ''' <summary>
    ''' Returns the EInvIRN column text unchanged, or "" when there is no row or the value is null.
    ''' </summary>
    Public Function E_Invoice_IRN(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        E_Invoice_IRN = ""
        Dim Tmpsql As String
        ' As with the other VCHTRANSPORT lookups, the query is keyed on the voucher code alone.
        Tmpsql = "SELECT EInvIRN FROM VCHTRANSPORT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(Tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                E_Invoice_IRN = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return E_Invoice_IRN
    End Function

    ''' <summary>
    ''' Reads column OP1 of the voucher's VCHOTHERINFO row. The result is whatever
    ''' MasterOptFldCode2Name returns for that stored value, or "" when there is no row or the value
    ''' is null.
    ''' </summary>
    Public Function Voucher_Optional_Field1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field1 = ""
        Dim TmpSql As String
        ' In each Voucher_Optional_FieldN method, the number in the column OPn matches the number
        ' N in the method name, from 1 to 16.
        TmpSql = "SELECT OP1 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Only non-null values reach MasterOptFldCode2Name, so that helper is never handed
                ' DBNull from this method.
                Voucher_Optional_Field1 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Voucher_Optional_Field1
    End Function

    ''' <summary>
    ''' Same steps as Voucher_Optional_Field1, applied to column OP2.
    ''' </summary>
    Public Function Voucher_Optional_Field2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field2 = ""
        Dim TmpSql As String
        ' Only the column name differs between these optional-field queries.
        TmpSql = "SELECT OP2 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Optional_Field2 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Voucher_Optional_Field2
    End Function

    ''' <summary>
    ''' Same steps as Voucher_Optional_Field1, applied to column OP3.
    ''' </summary>
    Public Function Voucher_Optional_Field3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field3 = ""
        Dim TmpSql As String
        TmpSql = "SELECT OP3 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The stored OP3 value is not returned directly; only the helper's result is.
                Voucher_Optional_Field3 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Voucher_Optional_Field3
    End Function

    ''' <summary>
    ''' Same steps as Voucher_Optional_Field1, applied to column OP4.
    ''' </summary>
    Public Function Voucher_Optional_Field4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field4 = ""
        Dim TmpSql As String
        TmpSql = "SELECT OP4 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Optional_Field4 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Voucher_Optional_Field4
    End Function

    ''' <summary>
    ''' Same steps as Voucher_Optional_Field1, applied to column OP5.
    ''' </summary>
    Public Function Voucher_Optional_Field5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field5 = ""
        Dim TmpSql As String
        TmpSql = "SELECT OP5 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Optional_Field5 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Voucher_Optional_Field5
    End Function

    ''' <summary>
    ''' Same steps as Voucher_Optional_Field1, applied to column OP6.
    ''' </summary>
    Public Function Voucher_Optional_Field6(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field6 = ""
        Dim TmpSql As String
        TmpSql = "SELECT OP6 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Optional_Field6 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Voucher_Optional_Field6
    End Function

    ''' <summary>
    ''' Same steps as Voucher_Optional_Field1, applied to column OP7.
    ''' </summary>
    Public Function Voucher_Optional_Field7(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field7 = ""
        Dim TmpSql As String
        TmpSql = "SELECT OP7 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Optional_Field7 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Voucher_Optional_Field7
    End Function

    ''' <summary>
    ''' Same steps as Voucher_Optional_Field1, applied to column OP8.
    ''' </summary>
    Public Function Voucher_Optional_Field8(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field8 = ""
        Dim TmpSql As String
        TmpSql = "SELECT OP8 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Optional_Field8 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Voucher_Optional_Field8
    End Function

    ''' <summary>
    ''' Same steps as Voucher_Optional_Field1, applied to column OP9.
    ''' </summary>
    Public Function Voucher_Optional_Field9(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field9 = ""
        Dim TmpSql As String
        TmpSql = "SELECT OP9 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Optional_Field9 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Voucher_Optional_Field9
    End Function

    ''' <summary>
    ''' Same steps as Voucher_Optional_Field1, applied to column OP10.
    ''' </summary>
    Public Function Voucher_Optional_Field10(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field10 = ""
        Dim TmpSql As String
        ' Each call runs its own query, so printing ten fields means ten round trips to the
        ' database on the one shared recordset.
        TmpSql = "SELECT OP10 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Optional_Field10 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Voucher_Optional_Field10
    End Function

    ''' <summary>
    ''' Same steps as Voucher_Optional_Field1, applied to column OP11.
    ''' </summary>
    Public Function Voucher_Optional_Field11(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field11 = ""
        Dim TmpSql As String
        TmpSql = "SELECT OP11 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Optional_Field11 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Voucher_Optional_Field11
    End Function

    ''' <summary>
    ''' Same steps as Voucher_Optional_Field1, applied to column OP12.
    ''' </summary>
    Public Function Voucher_Optional_Field12(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field12 = ""
        Dim TmpSql As String
        TmpSql = "SELECT OP12 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Optional_Field12 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Voucher_Optional_Field12
    End Function

    ''' <summary>
    ''' Same steps as Voucher_Optional_Field1, applied to column OP13.
    ''' </summary>
    Public Function Voucher_Optional_Field13(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field13 = ""
        Dim TmpSql As String
        TmpSql = "SELECT OP13 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Optional_Field13 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Voucher_Optional_Field13
    End Function

    ''' <summary>
    ''' Same steps as Voucher_Optional_Field1, applied to column OP14.
    ''' </summary>
    Public Function Voucher_Optional_Field14(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field14 = ""
        Dim TmpSql As String
        TmpSql = "SELECT OP14 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Optional_Field14 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return Voucher_Optional_Field14
    End Function

    Public Function Vch_Notes1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Vch_Notes1 = "Pending************"
    End Function

    Public Function Vch_Notes2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Vch_Notes2 = "Pending************"
    End Function

    Public Function Vch_Notes3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Vch_Notes3 = "Pending************"
    End Function

    Public Function Vch_Notes4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Vch_Notes4 = "Pending************"
    End Function

    Public Function Vch_Notes5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Vch_Notes5 = "Pending************"
    End Function

    Public Function Vch_Notes6(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Vch_Notes6 = "Pending************"
    End Function

    Public Function Vch_Notes7(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Vch_Notes7 = "Pending************"
    End Function

    Public Function Vch_Notes8(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Vch_Notes8 = "Pending************"
    End Function

    Public Function Vch_Notes9(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Vch_Notes9 = "Pending************"
    End Function

    Public Function Vch_Notes10(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Vch_Notes10 = "Pending************"
    End Function

    ''' <summary>
    ''' Same steps as Voucher_Optional_Field1, applied to column OP15. It sits after the Vch_Notes
    ''' methods, but the steps are unchanged.
    ''' </summary>
    Public Function Voucher_Optional_Field15(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field15 = ""
        Dim TmpSql As String
        TmpSql = "SELECT OP15 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Optional_Field15 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        ' Like every lookup here, this leaves KP_DBFY_Rs open on the OP15 query when it returns.
        Return Voucher_Optional_Field15
    End Function

    ''' <summary>
    ''' Same steps as Voucher_Optional_Field1, applied to column OP16, the highest-numbered optional
    ''' column read in this class.
    ''' </summary>
    Public Function Voucher_Optional_Field16(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Voucher_Optional_Field16 = ""
        Dim TmpSql As String
        TmpSql = "SELECT OP16 FROM VCHOTHERINFO WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Optional_Field16 = MasterOptFldCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        ' If Open throws, the exception reaches the caller and no string is returned.
        Return Voucher_Optional_Field16
    End Function

End Class
