' Supplies the values printed on vouchers and cheques: running and whole-voucher totals of
' amounts, GST and quantities, currency text from the company record, the party linked to the
' voucher's first row, and the cheque amount in digits and words. Nearly every function builds a
' SQL string from the voucher code and row number and opens it into the shared recordset
' KP_DBFY_Rs. It then reads the single result row and hands the number to the NumToWords or
' KP*QtyFormat helpers. Because that recordset is shared, each call closes and replaces whatever
' it held, so a caller must finish reading it before calling any function here. Most functions
' return an empty string when no row matches or the value is NULL.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Running total of V56 over the voucher's TRANTYPE=1 rows whose SRNO is at or below TMPSRNO,
    ''' so the printed value grows row by row. For example, rows with SRNO 1, 2 and 3 holding 100,
    ''' 50 and 25 give 150 when TMPSRNO is 2, formatted by KPCurrencyFormat with 2 as its second
    ''' argument.
    ''' </summary>
    Public Function MRP_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""

        TMPSTR1 = "SELECT sum(V56) FROM TRAN2" & " WHERE TRANTYPE=1" & " AND SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "


        ' State 1 means the recordset is open, and ADO will not open a recordset that is already
        ' open. This close must therefore come before every Open on the shared KP_DBFY_Rs, and the
        ' same step is repeated in each function below.
        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        MRP_Total = ""
        ' SUM with no GROUP BY yields one row even when nothing matches, and that row holds NULL.
        ' The IsDBNull check is what turns a voucher with no matching rows into an empty string
        ' instead of a formatted zero.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR2 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If

        MRP_Total = TMPSTR2


    End Function
    ''' <summary>
    ''' Same sum as MRP_Total but with no SRNO limit, so it covers every TRANTYPE=1 row of the
    ''' voucher and gives the same result whichever row asks. At the voucher's highest SRNO the two
    ''' functions print the same figure.
    ''' </summary>
    Public Function MRP_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""

        TMPSTR1 = "SELECT sum(V56) FROM TRAN2" & " WHERE TRANTYPE=1" & " AND VCHCODE= " & TMPVCHCODE & " "


        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        MRP_Grand_Total = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR2 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If

        MRP_Grand_Total = TMPSTR2


    End Function
    ''' <summary>
    ''' Running GST total: IGST, CGST and SGST amounts from gstsummary for rows up to and including
    ''' TMPSRNO. If that table yields no usable total, the same sum is taken from
    ''' GSTSummaryOtherVch, so each voucher's GST is expected in one table or the other.
    ''' </summary>
    Public Function GST_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""

        ' The three sums are added in SQL, where NULL plus a number gives NULL. If the matched
        ' rows hold only NULL in one tax column, for example 9 + 9 + NULL, the whole total is NULL
        ' and the other-voucher table is read instead.
        TMPSTR1 = "SELECT sum(igstamt)+sum(cgstamt)+sum(sgstamt) FROM gstsummary" & " WHERE SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "


        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        GST_Total = ""
        ' The NULL test is part of the branch condition so that a NULL total takes the Else path
        ' to the second table. The inner IsDBNull test can never be false here.
        If KP_DBFY_Rs.RecordCount > 0 AndAlso IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR2 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        Else

            ' This second table is read only when the first query gives no row or a NULL total.
            ' It uses the same running-total rule of SRNO up to and including TMPSRNO.
            TMPSTR1 = "SELECT sum(igstamt)+sum(cgstamt)+sum(sgstamt) FROM GSTSummaryOtherVch" & " WHERE SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "


            If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            If KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    TMPSTR2 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                End If
            End If

        End If


        GST_Total = TMPSTR2


    End Function
    ''' <summary>
    ''' Whole-voucher GST from gstsummary, falling back to GSTSummaryOtherVch when the first sum is
    ''' missing or NULL. In both branches a negative total is printed without its sign.
    ''' </summary>
    Public Function GST_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""

        TMPSTR1 = "SELECT sum(igstamt)+sum(cgstamt)+sum(sgstamt) FROM gstsummary WHERE  VCHCODE= " & TMPVCHCODE & " "


        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        GST_Grand_Total = ""
        If KP_DBFY_Rs.RecordCount > 0 AndAlso IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then


                TMPSTR2 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' The value is formatted once as read and formatted again, negated, if it is below
                ' zero. A total of -180 therefore prints as the format of 180, the same text as a
                ' positive 180.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    TMPSTR2 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If



            End If
        Else

            ' The fallback keeps the whole-voucher scope of the first query, with no SRNO
            ' condition, and applies the same sign rule.
            TMPSTR1 = "SELECT sum(igstamt)+sum(cgstamt)+sum(sgstamt) FROM GSTSummaryOtherVch" & " WHERE VCHCODE= " & TMPVCHCODE & " "


            If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


            If KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then


                    TMPSTR2 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        TMPSTR2 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                    End If

                End If
            End If

        End If

        GST_Grand_Total = TMPSTR2


    End Function
    Public Function Surcharge_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Surcharge_Total = "PENDING *********"

    End Function
    ''' <summary>
    ''' Returns the Currstring value of the first COMPANYINFO row. The query is opened through
    ''' KP_DB_Conn rather than the voucher connection, but it still uses the shared KP_DBFY_Rs, so
    ''' it also discards that recordset's earlier contents. The result does not depend on the
    ''' voucher.
    ''' </summary>
    Public Function Tran_Cur_String(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""

        TMPSTR1 = "SELECT Currstring FROM COMPANYINFO"

        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR1, KP_DB_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, 0)


        Tran_Cur_String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Tran_Cur_String = TMPSTR2


    End Function
    ''' <summary>
    ''' Same lookup as Tran_Cur_String, reading the CurrSymbol column instead.
    ''' </summary>
    Public Function Tran_Cur_Symbol(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""

        TMPSTR1 = "SELECT CurrSymbol FROM COMPANYINFO"

        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR1, KP_DB_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, 0)


        Tran_Cur_Symbol = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Tran_Cur_Symbol = TMPSTR2


    End Function
    ''' <summary>
    ''' Running totals of two quantity columns, V1 and v66, over TRANTYPE=1 rows up to TMPSRNO. Each
    ''' sum passes through KPMainQtyFormat and is stored as a Double, which Option Strict Off
    ''' converts implicitly. A NULL sum counts as 0, so when nothing matches the result is the
    ''' formatted zero rather than an empty string.
    ''' </summary>
    Public Function Quantity_Main_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""
        Dim TMPDBL As Double, TMPDBL2 As Double

        TMPSTR1 = "SELECT sum(V1),sum(v66) " & " FROM TRAN2" & " WHERE TRANTYPE=1" & " AND SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "


        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        Quantity_Main_Total = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            TMPDBL = 0 : TMPDBL2 = 0
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPDBL = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
            If IsDBNull(KP_DBFY_Rs.Fields(1).Value) = False Then
                TMPDBL2 = KPMainQtyFormat(KP_DBFY_Rs.Fields(1).Value)
            End If

            ' Both totals are made non-negative before printing. Sums of -12 and 3 print as "12 +
            ' 3".
            If TMPDBL < 0 Then
                TMPDBL = TMPDBL * -1
            End If
            If TMPDBL2 < 0 Then
                TMPDBL2 = TMPDBL2 * -1
            End If

            ' The second quantity appears only when it is not zero. Sums of 5 and NULL, or 5 and
            ' 0, print just the formatted 5, while 5 and 2 print "5 + 2".
            If TMPDBL2 = 0 Then
                TMPSTR2 = KPMainQtyFormat(TMPDBL)
            Else
                TMPSTR2 = KPMainQtyFormat(TMPDBL) & " + " & KPMainQtyFormat(TMPDBL2)
            End If

        End If

        Quantity_Main_Total = TMPSTR2


    End Function
    ''' <summary>
    ''' Same logic as Quantity_Main_Total, applied to columns V5 and v69 and formatted with
    ''' KPAltQtyFormat.
    ''' </summary>
    Public Function Quantity_Alt_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""
        Dim TMPDBL As Double, TMPDBL2 As Double

        TMPSTR1 = "SELECT sum(V5),sum(v69)" & " FROM TRAN2" & " WHERE TRANTYPE=1" & " AND SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "


        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        Quantity_Alt_Total = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            TMPDBL = 0 : TMPDBL2 = 0
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPDBL = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
            If IsDBNull(KP_DBFY_Rs.Fields(1).Value) = False Then
                TMPDBL2 = KPAltQtyFormat(KP_DBFY_Rs.Fields(1).Value)
            End If

            If TMPDBL < 0 Then
                TMPDBL = TMPDBL * -1
            End If
            If TMPDBL2 < 0 Then
                TMPDBL2 = TMPDBL2 * -1
            End If

            If TMPDBL2 = 0 Then
                TMPSTR2 = KPAltQtyFormat(TMPDBL)
            Else
                TMPSTR2 = KPAltQtyFormat(TMPDBL) & " + " & KPAltQtyFormat(TMPDBL2)
            End If

        End If

        Quantity_Alt_Total = TMPSTR2


    End Function
    ''' <summary>
    ''' Same logic as Quantity_Main_Total, applied to columns V8 and v72 and formatted with
    ''' KPSubQtyFormat.
    ''' </summary>
    Public Function Quantity_Sub_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""
        Dim TMPDBL As Double, TMPDBL2 As Double

        TMPSTR1 = "SELECT sum(V8),sum(v72)" & " FROM TRAN2" & " WHERE TRANTYPE=1" & " AND SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "


        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()

        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        Quantity_Sub_Total = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            TMPDBL = 0 : TMPDBL2 = 0
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPDBL = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
            If IsDBNull(KP_DBFY_Rs.Fields(1).Value) = False Then
                TMPDBL2 = KPSubQtyFormat(KP_DBFY_Rs.Fields(1).Value)
            End If

            If TMPDBL < 0 Then
                TMPDBL = TMPDBL * -1
            End If
            If TMPDBL2 < 0 Then
                TMPDBL2 = TMPDBL2 * -1
            End If

            If TMPDBL2 = 0 Then
                TMPSTR2 = KPSubQtyFormat(TMPDBL)
            Else
                TMPSTR2 = KPSubQtyFormat(TMPDBL) & " + " & KPSubQtyFormat(TMPDBL2)
            End If

        End If

        Quantity_Sub_Total = TMPSTR2


    End Function
    ''' <summary>
    ''' The voucher's party is the master1 record whose code equals mastercode1 on the voucher's
    ''' SRNO 1 row, whatever row is being printed. If that row is missing, the subquery gives NULL,
    ''' no master1 row matches and the result is an empty string.
    ''' </summary>
    Public Function Party_Name_Payment_Voucher(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""

        TMPSTR1 = "select name from master1 where code=(select mastercode1 from tran2 where srno=1 and vchcode= " & TMPVCHCODE & ") "

        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        Party_Name_Payment_Voucher = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Party_Name_Payment_Voucher = TMPSTR2


    End Function
    ''' <summary>
    ''' Uses the same first-row party lookup as Party_Name_Payment_Voucher but returns the t35
    ''' column of that master1 record.
    ''' </summary>
    Public Function Party_As_Per_Cheque_Printing_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""

        TMPSTR1 = "select t35 from master1 where code=(select mastercode1 from tran2 where srno=1 and vchcode= " & TMPVCHCODE & ")"

        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        Party_As_Per_Cheque_Printing_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Party_As_Per_Cheque_Printing_Name = TMPSTR2

    End Function
    ''' <summary>
    ''' Uses the same first-row party lookup and returns the printname column.
    ''' </summary>
    Public Function Party_PrintName_Payment_Voucher(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""

        TMPSTR1 = "select printname from master1 where code=(select mastercode1 from tran2 where srno=1 and vchcode= " & TMPVCHCODE & ") "

        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        Party_PrintName_Payment_Voucher = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Party_PrintName_Payment_Voucher = TMPSTR2


    End Function
    ''' <summary>
    ''' Uses the same first-row party lookup and returns the alias column.
    ''' </summary>
    Public Function Party_Alias_Payment_Voucher(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""

        TMPSTR1 = "select alias from master1 where code=(select mastercode1 from tran2 where srno=1 and vchcode= " & TMPVCHCODE & ")"

        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        Party_Alias_Payment_Voucher = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Party_Alias_Payment_Voucher = TMPSTR2


    End Function
    ''' <summary>
    ''' First printed line of the cheque amount in words. It takes the V3 sum for rows with exactly
    ''' this SRNO, with no TRANTYPE filter, converts it with AmtInWord and keeps characters 1 to
    ''' TempChar. TempChar is not changed here despite being ByRef.
    ''' </summary>
    Public Function Cheque_Amount_in_Words_Line1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByRef TempChar As Long = 300) As String

        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""

        TMPSTR1 = "SELECT sum(V3) FROM TRAN2" & " WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "


        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        Cheque_Amount_in_Words_Line1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The cut falls at a character count, not at a word break. With TempChar 40, a
                ' 70-character phrase loses characters 41 to 70 here, and Line2 picks them up.
                TMPSTR2 = Mid$(NumToWords.AmtInWord(KP_DBFY_Rs.Fields(0).Value), 1, TempChar)
            End If
        End If

        Cheque_Amount_in_Words_Line1 = TMPSTR2


    End Function
    ''' <summary>
    ''' Second printed line of the amount in words, starting right after the first TempChar
    ''' characters. Pass it the same TempChar value as Line1, or text will be repeated or dropped
    ''' between the two lines.
    ''' </summary>
    Public Function Cheque_Amount_in_Words_Line2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByRef TempChar As Long = 300) As String

        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""

        TMPSTR1 = "SELECT sum(V3) FROM TRAN2" & " WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "


        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        Cheque_Amount_in_Words_Line2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Mid$ returns an empty string when the start is past the end of the text. With
                ' the default of 300, a phrase shorter than 301 characters leaves this line blank.
                ' At most 300 characters follow the split.
                TMPSTR2 = Mid$(NumToWords.AmtInWord(KP_DBFY_Rs.Fields(0).Value), TempChar + 1, 300)
            End If
        End If

        Cheque_Amount_in_Words_Line2 = TMPSTR2


    End Function
    ''' <summary>
    ''' Full amount in words, uncut, for the same exact-SRNO V3 sum that Line1 and Line2 split.
    ''' </summary>
    Public Function Cheque_Amount_in_Words(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""

        TMPSTR1 = "SELECT sum(V3) FROM TRAN2" & " WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "


        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        Cheque_Amount_in_Words = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR2 = NumToWords.AmtInWord(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If

        Cheque_Amount_in_Words = TMPSTR2


    End Function
    ''' <summary>
    ''' Prints the same V3 figure as the words functions, formatted as a currency number with
    ''' KPCurrencyFormat, so the digits and words on a cheque come from one value.
    ''' </summary>
    Public Function Cheque_Amount_in_Digit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim TMPSTR2, TMPSTR1 As String


        TMPSTR2 = ""

        TMPSTR1 = "SELECT sum(V3) FROM TRAN2" & " WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "


        If (KP_DBFY_Rs.State = 1) Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        Cheque_Amount_in_Digit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR2 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If

        Cheque_Amount_in_Digit = TMPSTR2


    End Function
    ''' <summary>
    ''' Both arguments are ignored, and the field always prints this fixed text.
    ''' </summary>
    Public Function Account_Payee_Symbol(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Account_Payee_Symbol = "Account Payee"
    End Function

End Class
