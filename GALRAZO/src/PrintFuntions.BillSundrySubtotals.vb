' Supplies formatted text for printed bill sundry fields of one voucher, all drawn from table
' TRAN2. The percentage functions read column V7 from the single TRANTYPE=2 row with a fixed SRNO.
' The subtotal functions add the V11 total of the TRANTYPE=1 rows to the negated V2 total of
' sundry rows below a cutoff SRNO, then subtract those rows' V1 total. Every function reuses the
' shared recordset GlobalConntion.KP_DBFY_Rs on KP_DBFY_Conn and closes it first if it is open, so
' calling one while other code still reads that recordset discards that code's rows. Every result
' goes through NumToWords.KPCurrencyFormat with 2 as its second argument.
Imports ADODB
Imports GALRAZO.KP_Connection
Imports GALRAZO.Crystal_del
Imports GALRAZO.GlobalConntion
Imports GALRAZO.My.Resources.Resources


Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns V7 of this voucher's sundry row with SRNO 5 as formatted text, or an empty string
    ''' when there is no such row or V7 is null; TMPSRNO does not enter the query, and TMPVCHCODE is
    ''' a Long, so only digits reach the SQL text.
    ''' </summary>
    Public Function Bill_Sundry5_Percentage(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Result As String
        Dim TMPMISQRY = "SELECT V7 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=5 AND VCHCODE=" & TMPVCHCODE & ""

        ' A state of 1 is ADO's adStateOpen; calling Open on a recordset that is already open
        ' raises an error, so whatever the previous caller left open is closed first.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPMISQRY, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' The empty string is the answer for a voucher with no SRNO 5 sundry row, so a print field
        ' bound to it shows nothing rather than a zero.
        Result = ""
        ' Only the first row is read; if several TRANTYPE=2 rows share SRNO 5 for this voucher,
        ' which one comes first depends on the database.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Result = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Same lookup as Bill_Sundry5_Percentage with SRNO 6; a missing row or null V7 gives an empty
    ''' string, while a stored zero is still formatted and printed.
    ''' </summary>
    Public Function Bill_Sundry6_Percentage(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Result As String
        Dim TMPMISQRY = "SELECT V7 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=6 AND VCHCODE=" & TMPVCHCODE & ""

        ' Closing before Open is required here as in every function in this class, because all of
        ' them share one recordset object.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPMISQRY, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Result = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Result = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Same lookup with SRNO 7; the result comes only from V7, with no check of its sign.
    ''' </summary>
    Public Function Bill_Sundry7_Percentage(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Result As String
        Dim TMPMISQRY = "SELECT V7 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=7 AND VCHCODE=" & TMPVCHCODE & ""

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPMISQRY, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Result = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Result = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Same lookup with SRNO 8; the empty-string default again covers both the missing row and the
    ''' null column.
    ''' </summary>
    Public Function Bill_Sundry8_Percentage(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Result As String
        Dim TMPMISQRY = "SELECT V7 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=8 AND VCHCODE=" & TMPVCHCODE & ""

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPMISQRY, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Result = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Result = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Same lookup with SRNO 9, but unlike the other percentage functions it also returns an empty
    ''' string when V7 is zero or negative.
    ''' </summary>
    Public Function Bill_Sundry9_Percentage(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Result As String
        Dim TMPMISQRY = "SELECT V7 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=9 AND VCHCODE=" & TMPVCHCODE & ""

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPMISQRY, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Result = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' This extra test means a stored V7 of 0 prints as blank, whereas a V7 of 12.5
                ' passes and is formatted; the comparison is made on the raw field value before
                ' any formatting.
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value > 0 Then
                    Result = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                End If
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Same lookup as the SRNO 5 version with SRNO 10; zero values are formatted, not suppressed.
    ''' </summary>
    Public Function Bill_Sundry10_Percentage(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Result As String
        Dim TMPMISQRY = "SELECT V7 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=10 AND VCHCODE=" & TMPVCHCODE & ""

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPMISQRY, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Result = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Result = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Running subtotal before the sundry at position TMPSRNO, returned as formatted text. Example:
    ''' item rows with V11 summing to 1000, a sundry at SRNO 1 with V2 = -180 and V1 = 0, and one at
    ''' SRNO 2 with V2 = 0 and V1 = 100; with TMPSRNO = 3 both count, giving 1000 + 180 - 100 =
    ''' 1080.
    ''' </summary>
    Public Function BS_SubTotal(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Result As String
        ' The outer SELECT groups TRAN2 by VCHCODE only to yield one row for the voucher; the
        ' three correlated subqueries do the summing. A voucher with no TRAN2 rows yields no row
        ' at all.
        Dim TMPMISQRY = "select (select sum(t1.v11) from tran2 as t1 where t1.vchcode=tran2.vchcode and t1.trantype=1),"
        ' V2 is multiplied by -1 inside the sum, so adding this column later is the same as
        ' subtracting the raw V2 total; the cutoff is strictly less than TMPSRNO, so the sundry at
        ' TMPSRNO itself is excluded.
        TMPMISQRY += "(select sum(t2.v2 * - 1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno< " & TMPSRNO & "),"
        TMPMISQRY += "(select sum(t2.v1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno< " & TMPSRNO & ")" _
            & "  from tran2 where vchcode=" & TMPVCHCODE & " group by vchcode"

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPMISQRY, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' All three parts start at zero, so an empty result set formats as zero rather than an
        ' empty string, unlike the percentage functions.
        Result = "" : Dim billamt As Double = 0.0 : Dim billAmt1 As Double = 0.0 : Dim billAmt2 As Double = 0.0
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' SUM over no matching rows gives NULL, for example a voucher with no sundry rows
            ' below the cutoff; each null column is treated as 0 so the arithmetic below never
            ' meets DBNull.
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then : billamt = GlobalConntion.KP_DBFY_Rs.Fields(0).Value : Else : billamt = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(1).Value) Then : billAmt1 = GlobalConntion.KP_DBFY_Rs.Fields(1).Value : Else : billAmt1 = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(2).Value) Then : billAmt2 = GlobalConntion.KP_DBFY_Rs.Fields(2).Value : Else : billAmt2 = 0.0 : End If
        End If
        ' Order matters only in sign: item total plus the negated V2 total, minus the V1 total.
        ' With 500, 0 and 20 this formats 480.
        Result = NumToWords.KPCurrencyFormat(billamt + billAmt1 - billAmt2, 2)
        Return Result
    End Function
    ''' <summary>
    ''' Variant of BS_SubTotal with the cutoff fixed at SRNO below 1 instead of TMPSRNO, which has
    ''' no effect here; sundry rows count only if their SRNO is 0 or negative.
    ''' </summary>
    Public Function Bill_Sundry1_Subtotal(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Result As String
        Dim TMPMISQRY = "select (select sum(t1.v11) from tran2 as t1 where t1.vchcode=tran2.vchcode and t1.trantype=1),"
        TMPMISQRY += "(select sum(t2.v2 * - 1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<1),"
        TMPMISQRY += "(select sum(t2.v1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<1)" _
            & "  from tran2 where vchcode=" & TMPVCHCODE & " group by vchcode"

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPMISQRY, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' As in BS_SubTotal, each part defaults to zero, so an unknown voucher code still returns
        ' the formatted value of zero.
        Result = "" : Dim billamt As Double = 0.0 : Dim billAmt1 As Double = 0.0 : Dim billAmt2 As Double = 0.0
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then : billamt = GlobalConntion.KP_DBFY_Rs.Fields(0).Value : Else : billamt = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(1).Value) Then : billAmt1 = GlobalConntion.KP_DBFY_Rs.Fields(1).Value : Else : billAmt1 = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(2).Value) Then : billAmt2 = GlobalConntion.KP_DBFY_Rs.Fields(2).Value : Else : billAmt2 = 0.0 : End If
        End If
        ' Typically only the item total remains: with V11 summing to 750 and no sundry row below
        ' SRNO 1, both sundry sums are null, become 0, and the result is 750 formatted.
        Result = NumToWords.KPCurrencyFormat(billamt + billAmt1 - billAmt2, 2)
        Return Result
    End Function
    ''' <summary>
    ''' Fixed cutoff SRNO below 2; with sundries numbered from 1, only the first one adjusts the
    ''' item total.
    ''' </summary>
    Public Function Bill_Sundry2_Subtotal(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Result As String
        Dim TMPMISQRY = "select (select sum(t1.v11) from tran2 as t1 where t1.vchcode=tran2.vchcode and t1.trantype=1),"
        ' The hard-coded 2 here and in the next subquery must stay equal, or the V2 and V1 totals
        ' would cover different sundry rows.
        TMPMISQRY += "(select sum(t2.v2 * - 1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<2),"
        TMPMISQRY += "(select sum(t2.v1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<2)" _
            & "  from tran2 where vchcode=" & TMPVCHCODE & " group by vchcode"

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPMISQRY, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Result = "" : Dim billamt As Double = 0.0 : Dim billAmt1 As Double = 0.0 : Dim billAmt2 As Double = 0.0
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then : billamt = GlobalConntion.KP_DBFY_Rs.Fields(0).Value : Else : billamt = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(1).Value) Then : billAmt1 = GlobalConntion.KP_DBFY_Rs.Fields(1).Value : Else : billAmt1 = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(2).Value) Then : billAmt2 = GlobalConntion.KP_DBFY_Rs.Fields(2).Value : Else : billAmt2 = 0.0 : End If
        End If
        Result = NumToWords.KPCurrencyFormat(billamt + billAmt1 - billAmt2, 2)
        Return Result
    End Function
    ''' <summary>
    ''' Fixed cutoff SRNO below 3, so sundry rows 1 and 2 count, if numbered that way; the
    ''' arithmetic after the query is identical to BS_SubTotal.
    ''' </summary>
    Public Function Bill_Sundry3_Subtotal(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Result As String
        Dim TMPMISQRY = "select (select sum(t1.v11) from tran2 as t1 where t1.vchcode=tran2.vchcode and t1.trantype=1),"
        ' Changing the cutoff means editing both subqueries; calling BS_SubTotal with TMPSRNO = 3
        ' builds the same query.
        TMPMISQRY += "(select sum(t2.v2 * - 1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<3),"
        TMPMISQRY += "(select sum(t2.v1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<3)" _
            & "  from tran2 where vchcode=" & TMPVCHCODE & " group by vchcode"

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPMISQRY, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Result = "" : Dim billamt As Double = 0.0 : Dim billAmt1 As Double = 0.0 : Dim billAmt2 As Double = 0.0
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then : billamt = GlobalConntion.KP_DBFY_Rs.Fields(0).Value : Else : billamt = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(1).Value) Then : billAmt1 = GlobalConntion.KP_DBFY_Rs.Fields(1).Value : Else : billAmt1 = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(2).Value) Then : billAmt2 = GlobalConntion.KP_DBFY_Rs.Fields(2).Value : Else : billAmt2 = 0.0 : End If
        End If
        Result = NumToWords.KPCurrencyFormat(billamt + billAmt1 - billAmt2, 2)
        Return Result
    End Function
    ''' <summary>
    ''' Fixed cutoff SRNO below 4; for example V11 total 2000, sundry V2 values -100, -50, 0 and V1
    ''' values 0, 0, 30 give 2000 + 150 - 30 = 2120.
    ''' </summary>
    Public Function Bill_Sundry4_Subtotal(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Result As String
        Dim TMPMISQRY = "select (select sum(t1.v11) from tran2 as t1 where t1.vchcode=tran2.vchcode and t1.trantype=1),"
        TMPMISQRY += "(select sum(t2.v2 * - 1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<4),"
        TMPMISQRY += "(select sum(t2.v1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<4)" _
            & "  from tran2 where vchcode=" & TMPVCHCODE & " group by vchcode"

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPMISQRY, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' Fresh zeroed locals per call; nothing carries over between calls except the shared
        ' recordset, which is reopened for each one.
        Result = "" : Dim billamt As Double = 0.0 : Dim billAmt1 As Double = 0.0 : Dim billAmt2 As Double = 0.0
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then : billamt = GlobalConntion.KP_DBFY_Rs.Fields(0).Value : Else : billamt = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(1).Value) Then : billAmt1 = GlobalConntion.KP_DBFY_Rs.Fields(1).Value : Else : billAmt1 = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(2).Value) Then : billAmt2 = GlobalConntion.KP_DBFY_Rs.Fields(2).Value : Else : billAmt2 = 0.0 : End If
        End If
        Result = NumToWords.KPCurrencyFormat(billamt + billAmt1 - billAmt2, 2)
        Return Result
    End Function
    ''' <summary>
    ''' Fixed cutoff SRNO below 5, so sundry rows up to SRNO 4 adjust the item total.
    ''' </summary>
    Public Function Bill_Sundry5_Subtotal(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Result As String
        Dim TMPMISQRY = "select (select sum(t1.v11) from tran2 as t1 where t1.vchcode=tran2.vchcode and t1.trantype=1),"
        TMPMISQRY += "(select sum(t2.v2 * - 1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<5),"
        TMPMISQRY += "(select sum(t2.v1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<5)" _
            & "  from tran2 where vchcode=" & TMPVCHCODE & " group by vchcode"

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPMISQRY, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' A row that exists but has only null sums still yields the item total alone, because each
        ' null column falls back to 0.
        Result = "" : Dim billamt As Double = 0.0 : Dim billAmt1 As Double = 0.0 : Dim billAmt2 As Double = 0.0
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then : billamt = GlobalConntion.KP_DBFY_Rs.Fields(0).Value : Else : billamt = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(1).Value) Then : billAmt1 = GlobalConntion.KP_DBFY_Rs.Fields(1).Value : Else : billAmt1 = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(2).Value) Then : billAmt2 = GlobalConntion.KP_DBFY_Rs.Fields(2).Value : Else : billAmt2 = 0.0 : End If
        End If
        Result = NumToWords.KPCurrencyFormat(billamt + billAmt1 - billAmt2, 2)
        Return Result
    End Function
    ''' <summary>
    ''' Fixed cutoff SRNO below 6; results depend only on TMPVCHCODE.
    ''' </summary>
    Public Function Bill_Sundry6_Subtotal(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Result As String
        Dim TMPMISQRY = "select (select sum(t1.v11) from tran2 as t1 where t1.vchcode=tran2.vchcode and t1.trantype=1),"
        TMPMISQRY += "(select sum(t2.v2 * - 1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<6),"
        TMPMISQRY += "(select sum(t2.v1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<6)" _
            & "  from tran2 where vchcode=" & TMPVCHCODE & " group by vchcode"

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPMISQRY, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' With no matching voucher rows the RecordCount test fails, all three parts stay 0, and
        ' the formatted zero is returned.
        Result = "" : Dim billamt As Double = 0.0 : Dim billAmt1 As Double = 0.0 : Dim billAmt2 As Double = 0.0
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then : billamt = GlobalConntion.KP_DBFY_Rs.Fields(0).Value : Else : billamt = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(1).Value) Then : billAmt1 = GlobalConntion.KP_DBFY_Rs.Fields(1).Value : Else : billAmt1 = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(2).Value) Then : billAmt2 = GlobalConntion.KP_DBFY_Rs.Fields(2).Value : Else : billAmt2 = 0.0 : End If
        End If
        Result = NumToWords.KPCurrencyFormat(billamt + billAmt1 - billAmt2, 2)
        Return Result
    End Function
    ''' <summary>
    ''' Fixed cutoff SRNO below 7, the highest cutoff among the numbered subtotal functions; sundry
    ''' rows with SRNO 7 or above never count here.
    ''' </summary>
    Public Function Bill_Sundry7_Subtotal(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Result As String
        Dim TMPMISQRY = "select (select sum(t1.v11) from tran2 as t1 where t1.vchcode=tran2.vchcode and t1.trantype=1),"
        ' Both sundry subqueries use the same strict bound, so the row at SRNO 7 is excluded from
        ' the V2 and V1 totals alike.
        TMPMISQRY += "(select sum(t2.v2 * - 1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<7),"
        TMPMISQRY += "(select sum(t2.v1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<7)" _
            & "  from tran2 where vchcode=" & TMPVCHCODE & " group by vchcode"

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPMISQRY, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Result = "" : Dim billamt As Double = 0.0 : Dim billAmt1 As Double = 0.0 : Dim billAmt2 As Double = 0.0
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then : billamt = GlobalConntion.KP_DBFY_Rs.Fields(0).Value : Else : billamt = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(1).Value) Then : billAmt1 = GlobalConntion.KP_DBFY_Rs.Fields(1).Value : Else : billAmt1 = 0.0 : End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(2).Value) Then : billAmt2 = GlobalConntion.KP_DBFY_Rs.Fields(2).Value : Else : billAmt2 = 0.0 : End If
        End If
        ' Same formula as every subtotal function; the returned text is whatever KPCurrencyFormat
        ' produces for the combined Double.
        Result = NumToWords.KPCurrencyFormat(billamt + billAmt1 - billAmt2, 2)
        Return Result
    End Function

End Class
