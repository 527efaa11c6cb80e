' Turns item-parameter rows of one voucher line into markup lines for printing, with one method
' per column and two that sum quantities. Every method follows the same path: it builds a SELECT
' for the given vchcode and itemsrno, reopens the shared KP_DBFY_Rs recordset on KP_DBFY_Conn,
' walks the rows and appends one "{SET_LEFT,*}{TEXT,...}" line ending in vbNewLine for each row.
' The recordset is shared, so calling any of these closes whatever KP_DBFY_Rs held before. A
' caller must not be looping over KP_DBFY_Rs when it calls one.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns one markup line per detail row of the item, or an empty string when the query
    ''' returns no rows.
    ''' </summary>
    Public Function Param_Markup_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        ' vchcode srno
        Dim strPrint As String = ""
        ' TMPVCHCODE and TMPSRNO are Longs, so they go straight into the WHERE clause as numeric
        ' literals without quotes.
        Dim str As String = "select Markup from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "
        ' State 1 is ADO's open state, and Open fails on a recordset that is already open, so any
        ' earlier use of the shared recordset is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TempLotNo As String = ""
        ' The loop only runs when RecordCount reports more than zero rows; otherwise the method
        ' returns the empty string unchanged.
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    ' Non-null values are formatted to two decimals and use the 16,R setting in
                    ' the TEXT token, which differs from the null case below.
                    strPrint = strPrint & "{SET_LEFT,*}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & ",16,R}" & vbNewLine
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2) & ",16,R}" & vbNewLine
                End If
                ' A null column still produces a line, so the output keeps one line per row. That
                ' line holds a formatted zero but uses the 40,L setting instead of 16,R.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & NumToWords.KPCurrencyFormat(0, 2) & ",40,L}" & vbNewLine
                ' Without MoveNext, EOF would never become true and the loop would not end.
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return strPrint
    End Function
    ''' <summary>
    ''' Follows the same steps as Param_Markup_Continue on the Discount column, with the same
    ''' two-decimal format and null handling.
    ''' </summary>
    Public Function Param_Discount_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        ' vchcode srno
        Dim strPrint As String = ""
        Dim str As String = "select Discount from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TempLotNo As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    strPrint = strPrint & "{SET_LEFT,*}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & ",16,R}" & vbNewLine
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2) & ",16,R}" & vbNewLine
                End If
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & NumToWords.KPCurrencyFormat(0, 2) & ",40,L}" & vbNewLine
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return strPrint
    End Function
    ''' <summary>
    ''' Prints the LotNo column as text, one line per detail row, with no number formatting.
    ''' </summary>
    Public Function Param_LotNo_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        ' vchcode srno
        Dim strPrint As String = ""
        Dim str As String = "select LotNo from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TempLotNo As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                ' The field value is concatenated as it is into the TEXT token, so its string form
                ' appears unchanged between the commas.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & KP_DBFY_Rs.Fields(0).Value & ",40,L}" & vbNewLine
                ' A null lot number gives a TEXT token holding a single space. This keeps the line
                ' count equal to the row count, so the output can line up with other per-row
                ' columns.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then strPrint = strPrint & "{SET_LEFT,*}{TEXT, ,40,L}" & vbNewLine
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return strPrint
    End Function
    ''' <summary>
    ''' Same as Param_LotNo_Continue, reading the TrackingID column.
    ''' </summary>
    Public Function Param_TrackingID_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        ' vchcode srno
        Dim strPrint As String = ""
        Dim str As String = "select TrackingID from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TempLotNo As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & KP_DBFY_Rs.Fields(0).Value & ",40,L}" & vbNewLine
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then strPrint = strPrint & "{SET_LEFT,*}{TEXT, ,40,L}" & vbNewLine
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return strPrint
    End Function
    ''' <summary>
    ''' Same text pattern, reading the Narration column. A null narration prints as one blank line
    ''' rather than being skipped.
    ''' </summary>
    Public Function Param_Narration_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        ' vchcode srno
        Dim strPrint As String = ""
        Dim str As String = "select Narration from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TempLotNo As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & KP_DBFY_Rs.Fields(0).Value & ",40,L}" & vbNewLine
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then strPrint = strPrint & "{SET_LEFT,*}{TEXT, ,40,L}" & vbNewLine
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return strPrint
    End Function
    ''' <summary>
    ''' Reads the Dated column and prints each non-null value as a date.
    ''' </summary>
    Public Function Param_In_Date_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        ' vchcode srno
        Dim strPrint As String = ""
        Dim str As String = "select Dated from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TempLotNo As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                ' Format with "dd-MM-yyyy" gives a two-digit day, two-digit month and four-digit
                ' year joined by hyphens. Null dates fall to the blank-token line below.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy") & ",40,L}" & vbNewLine
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then strPrint = strPrint & "{SET_LEFT,*}{TEXT, ,40,L}" & vbNewLine
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return strPrint
    End Function
    ''' <summary>
    ''' Same text pattern as the lot number, reading the BatchNo column.
    ''' </summary>
    Public Function Param_BatchNo_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        ' vchcode srno
        Dim strPrint As String = ""
        Dim str As String = "select BatchNo from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TempLotNo As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & KP_DBFY_Rs.Fields(0).Value & ",40,L}" & vbNewLine
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then strPrint = strPrint & "{SET_LEFT,*}{TEXT, ,40,L}" & vbNewLine
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return strPrint
    End Function
    ''' <summary>
    ''' Same date handling as Param_In_Date_Continue, reading the ExpDated column.
    ''' </summary>
    Public Function Param_Expiry_Date_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        ' vchcode srno
        Dim strPrint As String = ""
        Dim str As String = "select ExpDated from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TempLotNo As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                ' Uses the same day-month-year pattern as the other date methods, so all dates
                ' printed from this class share one layout.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy") & ",40,L}" & vbNewLine
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then strPrint = strPrint & "{SET_LEFT,*}{TEXT, ,40,L}" & vbNewLine
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return strPrint
    End Function
    ''' <summary>
    ''' Same date handling again, reading the MfgDated column.
    ''' </summary>
    Public Function Param_Mfg_Date_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        ' vchcode srno
        Dim strPrint As String = ""
        Dim str As String = "select MfgDated from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TempLotNo As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy") & ",40,L}" & vbNewLine
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then strPrint = strPrint & "{SET_LEFT,*}{TEXT, ,40,L}" & vbNewLine
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return strPrint
    End Function
    ''' <summary>
    ''' Prints supplier names rather than codes by looking up master1 through the Supplier codes
    ''' stored on the detail rows.
    ''' </summary>
    Public Function Param_Supplier_Continue(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        ' vchcode srno
        Dim strPrint As String = ""
        ' With IN, each master1 row whose code matches appears once, however many detail rows
        ' share that supplier. Because of that, the line count can be lower than the number of
        ' detail rows. The query has no ORDER BY, so the database chooses the order of the names.
        Dim str As String = "select name from master1 where code in (select Supplier from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "   )"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TempLotNo As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & KP_DBFY_Rs.Fields(0).Value & ",40,L}" & vbNewLine
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then strPrint = strPrint & "{SET_LEFT,*}{TEXT, ,40,L}" & vbNewLine
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return strPrint
    End Function
    ''' <summary>
    ''' Unlike the per-row functions, this one returns a single total line for the item. A negative
    ''' total prints without its sign.
    ''' </summary>
    Public Function Param_Qty_Main_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Unlike the per-row methods, this one has no optional ParaSrno parameter.
        Dim strPrint As String = ""
        ' An aggregate without GROUP BY always returns exactly one row, so at most one line is
        ' produced. For example, MainQty values of 2 and 5 sum to 7, which prints as one line.
        Dim str As String = "select sum(MainQty) from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TempLotNo As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    ' A sum of exactly zero goes through this branch, so it prints with the 16,R
                    ' setting, not the 40,L setting used for null.
                    If KP_DBFY_Rs.Fields(0).Value >= 0 Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value) & ",16,R}" & vbNewLine
                    ' A negative total prints with the sign dropped, so -3 yields one line for 3.
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1) & ",16,R}" & vbNewLine
                End If
                ' If no detail rows match, SUM returns null rather than 0. In that case the line
                ' shows KPMainQtyFormat(0) with the 40,L setting.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & KPMainQtyFormat(0) & ",40,L}" & vbNewLine
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return strPrint
    End Function
    ''' <summary>
    ''' Alternate-unit version of Param_Qty_Main_Total: it sums AltQty and formats the result with
    ''' KPAltQtyFormat.
    ''' </summary>
    Public Function Param_Qty_Alt_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strPrint As String = ""
        ' Like the main total, this returns a single aggregate row, whether or not any detail rows
        ' matched.
        Dim str As String = "select sum(AltQty) from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TempLotNo As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    ' Non-negative sums, zero included, print with the 16,R setting through
                    ' KPAltQtyFormat.
                    If KP_DBFY_Rs.Fields(0).Value >= 0 Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value) & ",16,R}" & vbNewLine
                    ' As with the main quantity, a negative sum prints once, unsigned.
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1) & ",16,R}" & vbNewLine
                End If
                ' No matching rows give a null sum, which prints KPAltQtyFormat(0) with the 40,L
                ' setting instead.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = True Then strPrint = strPrint & "{SET_LEFT,*}{TEXT," & KPAltQtyFormat(0) & ",40,L}" & vbNewLine
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        ' The returned string holds at most one line, because the query yields a single row.
        Return strPrint
    End Function

End Class
