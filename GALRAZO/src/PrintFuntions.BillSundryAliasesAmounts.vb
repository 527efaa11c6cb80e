Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB
Partial Public Class PrintFuntions


    ''' <summary>
    ''' Looks up the ALIAS of the MASTER1 record that the first charge line of a voucher points to.
    ''' The ten numbered Alias functions differ only in the SRNO literal in the query, which runs
    ''' from 1 to 10.
    ''' </summary>
    Public Function Bill_Sundry1_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' No On Error handler is set, so a failing Open or a bad query raises to the caller
        ' instead of returning this "".
        Bill_Sundry1_Alias = ""

        ' For voucher 1205 the finished text ends "SRNO=1  AND VCHCODE=1205) ". A negative code
        ' such as -3 still gives valid SQL, VCHCODE=-3.
        Dim SQLSTRING As String
        ' The IN subquery keeps only charge rows (TRANTYPE=2) of this voucher at SRNO 1 and maps
        ' their MASTERCODE1 to MASTER1.CODE.
        SQLSTRING = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=1  AND VCHCODE=" & TMPVCHCODE & ") "
        ' KP_DBFY_Rs is shared by every function in this class, and ADO raises an error when Open
        ' is called on a recordset that is already open. It is left open on return and closed by
        ' the next call, so a caller cannot keep one result while calling another of these
        ' functions.
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        ' The recordset runs over KP_DBFY_Conn, so that connection has to be open before any
        ' function here is called.
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' The result is reset after Open, so the only outcomes are "" or the first row's ALIAS.
        Bill_Sundry1_Alias = ""
        ' No matching row leaves the result as "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A NULL ALIAS also gives "", so callers only ever see a string.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Only the first row is read. If several MASTER1 rows match, the rest are ignored.
                Bill_Sundry1_Alias = KP_DBFY_Rs.Fields(0).Value
            Else
                ' This keeps a NULL ALIAS apart from the no-row case in code only. Both give the
                ' caller "".
                Bill_Sundry1_Alias = ""
            End If

        End If

    End Function

    ''' <summary>
    ''' Same lookup as Bill_Sundry1_Alias, for the second charge line. If several TRAN2 rows sit at
    ''' SRNO=2, the IN list holds several codes, and a MASTERCODE1 that repeats counts once.
    ''' </summary>
    Public Function Bill_Sundry2_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry2_Alias = ""

        Dim SQLSTRING As String
        ' For voucher 88 the subquery reads "SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND
        ' SRNO=2  AND VCHCODE=88".
        SQLSTRING = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=2  AND VCHCODE=" & TMPVCHCODE & ") "
        ' Closes the shared recordset before reuse, as in Bill_Sundry1_Alias.
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        ' Opening replaces what an earlier call left in KP_DBFY_Rs. Any code that reads the
        ' recordset after this call sees the alias result.
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry2_Alias = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' With Option Strict Off, the Object value is converted to String at run time, so
                ' a numeric ALIAS comes back in its string form.
                Bill_Sundry2_Alias = KP_DBFY_Rs.Fields(0).Value
            Else
                Bill_Sundry2_Alias = ""
            End If

        End If

    End Function

    ''' <summary>
    ''' Alias for the third charge line. The filter and the first-row rule are the same as in
    ''' Bill_Sundry1_Alias.
    ''' </summary>
    Public Function Bill_Sundry3_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry3_Alias = ""

        Dim SQLSTRING As String
        ' The voucher code is joined into the text as a plain Long. For 4501 the clause reads
        ' "SRNO=3  AND VCHCODE=4501".
        SQLSTRING = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=3  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry3_Alias = ""
        ' No matching MASTER1 row, or no TRAN2 row at SRNO=3, returns "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Bill_Sundry3_Alias = KP_DBFY_Rs.Fields(0).Value
            Else
                Bill_Sundry3_Alias = ""
            End If

        End If

    End Function

    ''' <summary>
    ''' Alias for the fourth charge line, read the same way as the other numbered Alias functions.
    ''' </summary>
    Public Function Bill_Sundry4_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry4_Alias = ""

        Dim SQLSTRING As String
        ' A MASTERCODE1 with no matching MASTER1.CODE gives an empty recordset, and so "".
        SQLSTRING = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=4  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry4_Alias = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A NULL ALIAS on a matched row returns "" as well, so the caller can't tell it from a
            ' missing line.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Bill_Sundry4_Alias = KP_DBFY_Rs.Fields(0).Value
            Else
                Bill_Sundry4_Alias = ""
            End If

        End If

    End Function

    ''' <summary>
    ''' Alias for the fifth charge line. The returned String doesn't depend on the recordset, which
    ''' the next call closes.
    ''' </summary>
    Public Function Bill_Sundry5_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry5_Alias = ""

        Dim SQLSTRING As String
        ' Only TRANTYPE=2 rows are looked at, so a voucher's rows with other TRANTYPE values never
        ' give an alias here.
        SQLSTRING = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=5  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry5_Alias = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Bill_Sundry5_Alias = KP_DBFY_Rs.Fields(0).Value
            Else
                Bill_Sundry5_Alias = ""
            End If

        End If

    End Function

    ''' <summary>
    ''' Alias for the sixth charge line, with the same empty-result rules as the lines before it.
    ''' </summary>
    Public Function Bill_Sundry6_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry6_Alias = ""

        Dim SQLSTRING As String
        ' For voucher 10 the text ends "SRNO=6  AND VCHCODE=10) ".
        SQLSTRING = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=6  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry6_Alias = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Bill_Sundry6_Alias = KP_DBFY_Rs.Fields(0).Value
            Else
                Bill_Sundry6_Alias = ""
            End If

        End If

    End Function

    ''' <summary>
    ''' Alias for the seventh charge line.
    ''' </summary>
    Public Function Bill_Sundry7_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry7_Alias = ""

        Dim SQLSTRING As String
        SQLSTRING = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=7  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        ' The cursor and lock options are the same as in the other functions. This one only reads
        ' the value.
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry7_Alias = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Bill_Sundry7_Alias = KP_DBFY_Rs.Fields(0).Value
            Else
                Bill_Sundry7_Alias = ""
            End If

        End If

    End Function

    ''' <summary>
    ''' Alias for the eighth charge line. Calling it right after Bill_Sundry8_Amount is fine,
    ''' because each function takes its value before it returns.
    ''' </summary>
    Public Function Bill_Sundry8_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry8_Alias = ""

        Dim SQLSTRING As String
        SQLSTRING = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=8  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry8_Alias = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Bill_Sundry8_Alias = KP_DBFY_Rs.Fields(0).Value
            Else
                Bill_Sundry8_Alias = ""
            End If

        End If

    End Function

    Public Function Bill_Sundry9_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry9_Alias = ""

        Dim SQLSTRING As String
        ' The subquery compares SRNO with the literal 9 as a number.
        SQLSTRING = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=9  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry9_Alias = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Bill_Sundry9_Alias = KP_DBFY_Rs.Fields(0).Value
            Else
                Bill_Sundry9_Alias = ""
            End If

        End If

    End Function

    ''' <summary>
    ''' Alias for the tenth charge line, the highest SRNO with a named function here.
    ''' </summary>
    Public Function Bill_Sundry10_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry10_Alias = ""

        Dim SQLSTRING As String
        ' "SRNO=10" is an exact match, so it never picks up SRNO 1 or 100.
        SQLSTRING = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=10  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry10_Alias = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Bill_Sundry10_Alias = KP_DBFY_Rs.Fields(0).Value
            Else
                Bill_Sundry10_Alias = ""
            End If

        End If

    End Function

    ''' <summary>
    ''' Returns the v3 amount of charge line TMPSRNO of voucher TMPVCHCODE as a formatted,
    ''' non-negative string. Unlike the numbered functions, this one takes the line number from its
    ''' argument. Returns "" when there is no row or v3 is NULL.
    ''' </summary>
    Public Function BS_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        ' For TMPSRNO 4 and TMPVCHCODE 77 the query reads "SELECT v3 FROM TRAN2 WHERE TRANTYPE=2
        ' AND SRNO=4  AND VCHCODE=77".
        Dim SQLSTRING As String
        ' Both numbers are concatenated into the SQL text, so they must be valid Long values
        ' formatted without separators.
        SQLSTRING = "SELECT v3 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=" & TMPSRNO & "  AND VCHCODE=" & TMPVCHCODE & ""
        ' Closes the shared recordset before reuse. This call replaces whatever an earlier call
        ' left in it.
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        ' Opening over the shared recordset means the caller must read any earlier result from
        ' KP_DBFY_Rs before calling this.
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' The default "" is set only after Open returns. If Open fails, the error goes to the
        ' caller.
        BS_Amount = ""
        ' Only the first matching row is read. If two charge rows share one SRNO, the second
        ' amount is neither shown nor added.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A NULL v3 returns "", while a stored 0 is not NULL and goes on to be formatted.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The sign is dropped for display, so a charge stored as negative prints like a
                ' positive one. Zero takes the Else branch, and 0 * -1 stays 0.
                If KP_DBFY_Rs.Fields(0).Value > 0 Then
                    ' With Option Strict Off, the "> 0" test and this call work on the Object
                    ' value at run time. For example, 150.5 is passed unchanged with 2 decimals.
                    BS_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                Else
                    ' For example, a v3 of -150.5 is passed as 150.5 with 2 decimals.
                    BS_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If

            End If

        End If

    End Function

    ''' <summary>
    ''' Runs the same query text and the same sign handling as BS_Amount(TMPVCHCODE, 1), so both
    ''' return the same string.
    ''' </summary>
    Public Function Bill_Sundry1_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry1_Amount = ""

        Dim SQLSTRING As String
        ' For voucher 1205 the text becomes "SELECT v3 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=1  AND
        ' VCHCODE=1205".
        SQLSTRING = "SELECT v3 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=1  AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry1_Amount = ""
        ' With no row or a NULL v3 the result stays "", not a formatted zero.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A zero v3 isn't NULL, so it takes the Else branch and comes out formatted, while no
            ' row or NULL gives "".
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Positive values are formatted as they are. Zero and negative values are negated
                ' first, so KPCurrencyFormat never gets a negative number.
                If KP_DBFY_Rs.Fields(0).Value > 0 Then
                    Bill_Sundry1_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                Else
                    ' For example, -25 is passed as 25 with 2 decimals.
                    Bill_Sundry1_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If

            End If

        End If

    End Function

    Public Function Bill_Sundry2_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry2_Amount = ""

        Dim SQLSTRING As String
        SQLSTRING = "SELECT v3 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=2  AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry2_Amount = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value > 0 Then
                    Bill_Sundry2_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                Else
                    Bill_Sundry2_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If

            End If

        End If

    End Function

    Public Function Bill_Sundry3_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry3_Amount = ""

        Dim SQLSTRING As String
        SQLSTRING = "SELECT v3 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=3  AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' With no row at SRNO=3, the result stays "" and KPCurrencyFormat is never called.
        Bill_Sundry3_Amount = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value > 0 Then
                    Bill_Sundry3_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                Else
                    Bill_Sundry3_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If

            End If

        End If

    End Function

    Public Function Bill_Sundry4_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry4_Amount = ""

        Dim SQLSTRING As String
        ' The clause reads "SRNO=4  AND VCHCODE=" plus the voucher code, for example VCHCODE=77.
        SQLSTRING = "SELECT v3 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=4  AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry4_Amount = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value > 0 Then
                    Bill_Sundry4_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                Else
                    Bill_Sundry4_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If

            End If

        End If

    End Function

    Public Function Bill_Sundry5_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry5_Amount = ""

        Dim SQLSTRING As String
        SQLSTRING = "SELECT v3 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=5  AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry5_Amount = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' For example, 12.345 is positive and goes to KPCurrencyFormat as it is, with 2
                ' passed as the decimals argument.
                If KP_DBFY_Rs.Fields(0).Value > 0 Then
                    Bill_Sundry5_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                Else
                    Bill_Sundry5_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If

            End If

        End If

    End Function

    Public Function Bill_Sundry6_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry6_Amount = ""

        Dim SQLSTRING As String
        SQLSTRING = "SELECT v3 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=6  AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry6_Amount = ""
        ' If several rows match, only the first v3 in the recordset is used.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value > 0 Then
                    Bill_Sundry6_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                Else
                    Bill_Sundry6_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If

            End If

        End If

    End Function

    Public Function Bill_Sundry7_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry7_Amount = ""

        Dim SQLSTRING As String
        SQLSTRING = "SELECT v3 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=7  AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        ' This replaces whatever the previous Alias or Amount call left in KP_DBFY_Rs.
        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry7_Amount = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value > 0 Then
                    Bill_Sundry7_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                Else
                    Bill_Sundry7_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If

            End If

        End If

    End Function

    Public Function Bill_Sundry8_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry8_Amount = ""

        Dim SQLSTRING As String
        SQLSTRING = "SELECT v3 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=8  AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(SQLSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bill_Sundry8_Amount = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value > 0 Then
                    Bill_Sundry8_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                Else
                    ' For example, a v3 of -0.5 reaches KPCurrencyFormat as 0.5.
                    Bill_Sundry8_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If

            End If

        End If

    End Function


End Class
