' Each function fetches one value for a printed voucher and returns it as a string, using the
' voucher code and, for line-level values, the serial number. Every query shares the single
' recordset GlobalConntion.KP_DBFY_Rs on KP_DBFY_Conn. Each function closes that recordset if it
' is open, reopens it with its own SQL and reads the first field of the first row. Calls therefore
' cannot overlap: a result must be read before the next function reuses the recordset. Amounts
' pass through KPCurrencyFormat with two decimals, and the sign of tran2.v3 decides whether a line
' is shown as Cr. (positive) or Dr. (negative, negated for display).
Imports ADODB
Imports System.Data.SqlClient

Partial Public Class PrintFuntions

    ''' <summary>
    ''' Uses the voucher's VCHTYPE from TRAN1 to find the MASTER1 row whose v1 matches, and returns
    ''' that row's printname. The "=" comparison expects the subquery to yield a single VCHTYPE, so
    ''' VCHCODE should match at most one TRAN1 row.
    ''' </summary>
    Function Voucher_Type(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String
        ' A single space is the fallback when there is no matching row or the column is NULL, so
        ' callers never receive an empty string from this lookup.
        Voucher_Type = " "

        strVcured = "select printname from master1 where v1 = (SELECT VCHTYPE FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & ")"
        ' State 1 is adStateOpen. Opening a recordset that is already open raises an ADO error, so
        ' whatever query used the shared recordset last must be closed first.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        ' A keyset cursor makes RecordCount report the real row count. With a forward-only cursor
        ' it would be -1, the > 0 test would fail, and the default would always be returned.
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' Only the first row is read; any further matches are ignored.
                Voucher_Type = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If


    End Function


    ''' <summary>
    ''' Follows the same TRAN1-to-MASTER1 path as Voucher_Type but returns the alias column, again
    ''' defaulting to a single space.
    ''' </summary>
    Function Voucher_Type_Short_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String
        Voucher_Type_Short_Name = " "

        strVcured = "select alias from master1 where v1 = (SELECT VCHTYPE FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Type_Short_Name = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If


    End Function


    ''' <summary>
    ''' Runs the same printname query as Voucher_Type, so both return identical text for a given
    ''' voucher.
    ''' </summary>
    Function Voucher_Type_Long_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String
        Voucher_Type_Long_Name = " "

        strVcured = "select printname from master1 where v1 = (SELECT VCHTYPE FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Type_Long_Name = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If


    End Function


    ''' <summary>
    ''' Finds the MASTER1 row whose CODE is the voucher's SERIESCODE. IN accepts several series
    ''' codes without error, but only the first NAME returned is used.
    ''' </summary>
    Function Voucher_Series(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String
        Voucher_Series = " "

        strVcured = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT SERIESCODE FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & ")"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Voucher_Series = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Reads column v8 of the tran2 line (trantype 0) identified by serial number and voucher code.
    ''' A value of 0 or more gives "Cr." and a negative value gives "Dr.". For example, v8 = 0 gives
    ''' "Cr." and v8 = -5 gives "Dr.".
    ''' </summary>
    Function Account_Type_Dr_Cr(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String

        Account_Type_Dr_Cr = " "

        ' The serial number picks a single line within the voucher, so the result describes that
        ' line and not the voucher as a whole.
        strVcured = "select v8 from tran2 where trantype=0 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value >= 0 Then
                    Account_Type_Dr_Cr = "Cr."
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Account_Type_Dr_Cr = "Dr."
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' The v3 &gt; 0 filter is in the SQL, so a debit line or a zero line returns no row and the
    ''' result stays a single space. A line with v3 = 1500 is passed to KPCurrencyFormat as 1500
    ''' with two decimals.
    ''' </summary>
    Function Amount_Cr(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String

        Amount_Cr = " "

        strVcured = "select v3 from tran2 where trantype=0 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & " and v3 > 0 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Amount_Cr = KPCurrencyFormat((GlobalConntion.KP_DBFY_Rs.Fields(0).Value), 2)
            End If
        End If

    End Function
    ''' <summary>
    ''' Selects the line only when v3 is negative and multiplies by -1 so it prints as a positive
    ''' figure: v3 = -250 is formatted as 250. A line with v3 = 0 appears in neither Amount_Cr nor
    ''' Amount_Dr.
    ''' </summary>
    Function Amount_Dr(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String

        Amount_Dr = " "

        strVcured = "select v3 from tran2 where trantype=0 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & " and v3 < 0"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Amount_Dr = KPCurrencyFormat(((GlobalConntion.KP_DBFY_Rs.Fields(0).Value) * -1), 2)
            End If
        End If

    End Function
    ''' <summary>
    ''' Same positive-v3 lookup as Amount_Cr, with " Cr." appended after the formatted amount.
    ''' </summary>
    Function Amount_With_Cr(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String

        Amount_With_Cr = " "

        strVcured = "select v3 from tran2 where trantype=0 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & " and v3 > 0 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Amount_With_Cr = KPCurrencyFormat((GlobalConntion.KP_DBFY_Rs.Fields(0).Value), 2) + " Cr."
            End If
        End If

    End Function
    ''' <summary>
    ''' Same negative-v3 lookup as Amount_Dr. The value is negated before formatting and " Dr." is
    ''' appended, so v3 = -80 becomes the formatted 80 followed by " Dr.".
    ''' </summary>
    Function Amount_With_Dr(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String

        Amount_With_Dr = " "

        strVcured = "select v3 from tran2 where trantype=0 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & " and v3 < 0"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Amount_With_Dr = KPCurrencyFormat((GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1), 2) + " Dr."
            End If
        End If

    End Function

    ''' <summary>
    ''' Sums v3 over every trantype 0 line of the voucher that has a positive v3, whatever the
    ''' serial number. When no line qualifies, SUM still returns one row holding NULL, so
    ''' RecordCount is 1 and the IsDBNull test keeps the single-space default.
    ''' </summary>
    Function Amount_Grand_Total_Cr(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String

        Amount_Grand_Total_Cr = " "

        strVcured = "select sum(v3) from tran2 where trantype=0 and vchcode=" & TMPVCHCODE & " and v3 > 0 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Amount_Grand_Total_Cr = KPCurrencyFormat((GlobalConntion.KP_DBFY_Rs.Fields(0).Value), 2)
            End If
        End If

    End Function
    ''' <summary>
    ''' Sums the negative v3 lines and negates the total: lines of -100 and -50 give -150, which is
    ''' formatted as 150. With no debit lines the NULL sum leaves the single-space default.
    ''' </summary>
    Function Amount_Grand_Total_Dr(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String

        Amount_Grand_Total_Dr = " "

        strVcured = "select sum(v3) from tran2 where trantype=0 and vchcode=" & TMPVCHCODE & " and v3 < 0"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Amount_Grand_Total_Dr = KPCurrencyFormat(((GlobalConntion.KP_DBFY_Rs.Fields(0).Value) * -1), 2)
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns column t1 of the voucher's TRAN1 row as text, or a single space if the row or value
    ''' is missing.
    ''' </summary>
    Function GST_Nature(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String

        GST_Nature = " "

        strVcured = "select t1 from tran1 where vchcode=" & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                GST_Nature = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Formats the amount column of the voucher's TRAN1 row with two decimals. The value is shown
    ''' with whatever sign it has in the table.
    ''' </summary>
    Function Total_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String

        Total_Amount = " "

        strVcured = "select amount from tran1 where vchcode=" & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Total_Amount = KPCurrencyFormat((GlobalConntion.KP_DBFY_Rs.Fields(0).Value), 2)
            End If
        End If

    End Function
    ''' <summary>
    ''' Builds a comma-separated list of MASTER1 codes whose parentgrp is one of three fixed values,
    ''' for use inside an IN clause. If no code matches, the result is just "0", which still forms a
    ''' valid IN list.
    ''' </summary>
    Function AccNameFromGrp() As String
        Dim strVcured As String
        Dim TMPCODE As String
        TMPCODE = ","
        AccNameFromGrp = "0"
        strVcured = "select code from  master1 where parentgrp in (111,112,128) "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' Walks the shared recordset to EOF and leaves it open there; the next function's State
        ' check closes it.
        While GlobalConntion.KP_DBFY_Rs.EOF = False
            ' The list starts as "0" and each code gets a leading comma. For example, codes 5 and 9
            ' give "0,5,9", ready for a SQL IN (...) clause.
            AccNameFromGrp = AccNameFromGrp & TMPCODE & "" & GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            TMPCODE = ","
            GlobalConntion.KP_DBFY_Rs.MoveNext()
        End While

    End Function
    ''' <summary>
    ''' Adds up v3 over all tran2 lines of the voucher whose mastercode1 is in AccNameFromGrp's
    ''' list, with no trantype or sign filter, so debits and credits cancel out. For example, lines
    ''' of 500 and -200 give 300.
    ''' </summary>
    Function Total_Cash_Bank_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String

        Total_Cash_Bank_Amount = " "

        ' AccNameFromGrp runs while this string is being built, before the recordset is closed and
        ' reopened below. It finishes with the shared recordset before this function reuses it, so
        ' the order is required.
        strVcured = "select sum(v3) from tran2 where vchcode=" & TMPVCHCODE & " and mastercode1 in(" & AccNameFromGrp() & ") "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Total_Cash_Bank_Amount = KPCurrencyFormat((GlobalConntion.KP_DBFY_Rs.Fields(0).Value), 2)
            End If
        End If

    End Function
    Function User_Image(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        User_Image = "Pending**********"
    End Function
    ''' <summary>
    ''' Returns the value held in GlobalConntion.CurrentUser when the voucher is printed, not a
    ''' value stored with the voucher.
    ''' </summary>
    Function User_Name_Current(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        User_Name_Current = GlobalConntion.CurrentUser
    End Function
    ''' <summary>
    ''' Picks a msg1 from dailymassage whose date-to-ValidUpDate range contains the voucher's dated
    ''' value, first looking for a row tied to the voucher's series. If none exists, it repeats the
    ''' search without the series condition.
    ''' </summary>
    Function Daily_Message1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String

        Daily_Message1 = " "

        ' Both bounds are inclusive: a voucher dated on the same day as date or ValidUpDate
        ' matches.
        strVcured = "select top 1 msg1 from dailymassage where (select dated from tran1 where vchcode = " & TMPVCHCODE & ") >= date "
        strVcured = strVcured & " and (select dated from tran1 where vchcode = " & TMPVCHCODE & ") <= ValidUpDate "
        strVcured = strVcured & " and vchseries=(select seriescode from tran1 where vchcode = " & TMPVCHCODE & ") "

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' The fallback runs only when the series query returns no row. If a series row exists but
        ' its msg1 is NULL, the result stays a single space and the search without the series
        ' condition is not tried.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Daily_Message1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        Else
            ' Same date-range query without the vchseries condition, so a message for any series
            ' can be used.
            strVcured = ""
            strVcured = "select top 1 msg1 from dailymassage where (select dated from tran1 where vchcode = " & TMPVCHCODE & ") >= date "
            strVcured = strVcured & " and (select dated from tran1 where vchcode = " & TMPVCHCODE & ") <= ValidUpDate "
            If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
            GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                    Daily_Message1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Same two-step search as Daily_Message1, series-specific first and then any series, but it
    ''' returns the msg2 column.
    ''' </summary>
    Function Daily_Message2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String

        Daily_Message2 = " "

        strVcured = "select top 1 msg2 from dailymassage where (select dated from tran1 where vchcode = " & TMPVCHCODE & ") >= date "
        strVcured = strVcured & " and (select dated from tran1 where vchcode = " & TMPVCHCODE & ") <= ValidUpDate "
        strVcured = strVcured & " and vchseries=(select seriescode from tran1 where vchcode = " & TMPVCHCODE & ") "

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' As in Daily_Message1, a matching series row with a NULL msg2 yields a single space and
        ' does not trigger the fallback.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Daily_Message2 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        Else
            strVcured = ""
            strVcured = "select top 1 msg2 from dailymassage where (select dated from tran1 where vchcode = " & TMPVCHCODE & ") >= date "
            strVcured = strVcured & " and (select dated from tran1 where vchcode = " & TMPVCHCODE & ") <= ValidUpDate "
            If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
            GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                    Daily_Message2 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
                End If
            End If
        End If

    End Function

    Function Payment_Receipt_Mode(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Payment_Receipt_Mode = "Pending**********"
    End Function
    Function Account_Alt_Curr_Symbol(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Alt_Curr_Symbol = "Pending**********"
    End Function

    ''' <summary>
    ''' Returns column T1 of the tran2 line chosen by serial number and voucher code (trantype 0),
    ''' or a single space when the line or value is missing.
    ''' </summary>
    Function Payment_Receipt_Mode_Narration(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String

        Payment_Receipt_Mode_Narration = " "

        strVcured = "select T1 from tran2 where trantype=0 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Payment_Receipt_Mode_Narration = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function

    Function PDC_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        PDC_Date = "Pending**********"

    End Function
    ''' <summary>
    ''' Reads the USERNAME stored on the voucher's TRAN1 row. The brackets let the column name be
    ''' used as an identifier whatever the server makes of it.
    ''' </summary>
    Function User_Name_Vch_Created(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String

        User_Name_Vch_Created = " "

        strVcured = "SELECT [USERNAME] FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                User_Name_Vch_Created = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function

    ''' <summary>
    ''' Runs the same USERNAME query as User_Name_Vch_Created, so both return the name stored with
    ''' the voucher, unlike User_Name_Current.
    ''' </summary>
    Function User_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strVcured As String

        User_Name = " "

        strVcured = "SELECT [USERNAME] FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(strVcured, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                User_Name = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function

End Class
