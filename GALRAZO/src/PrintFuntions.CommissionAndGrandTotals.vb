' Builds printable text for voucher print fields from the TRAN1 header row and the TRAN2 item
' lines of the voucher identified by TMPVCHCODE. Each function that queries opens its SQL on the
' shared KP_DBFY_Rs recordset over KP_DBFY_Conn, closing it first if it is still open. Each such
' call therefore discards whatever the previous call left in that recordset, so a caller must read
' one result before asking for the next. Salesman commission fields and the voucher amount are
' read directly from TRAN1, while quantity totals are summed over TRAN2 lines with TRANTYPE 1. A
' missing row or a NULL value yields an empty string rather than an error.
Imports ADODB
Imports System.Data.OleDb
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Maps the numeric code in TRAN1.v15 for the voucher to a label: 0 gives "Precentage", 1 gives
    ''' "Lumpsum Amt" and 2 gives "Per Main Qty". Any other code, a NULL field or no matching row
    ''' leaves the empty string. The lookup is by voucher code alone.
    ''' </summary>
    Public Function Salesman2_Commission_Mode(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TRANCTION As String
        Salesman2_Commission_Mode = ""

        TRANCTION = "SELECT v15 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ""

        ' State 1 means the recordset is open, and ADO raises an error when Open is called on an
        ' open recordset, so the shared recordset is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Salesman2_Commission_Mode = ""
        ' The field is read only when RecordCount reports rows; otherwise the empty string set
        ' above is returned.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then


                ' These are three separate Ifs rather than ElseIf, but at most one can match
                ' because the same field is compared against distinct codes. For example, v15 = 1
                ' returns "Lumpsum Amt".
                If KP_DBFY_Rs.Fields(0).Value = 0 Then Salesman2_Commission_Mode = "Precentage"
                If KP_DBFY_Rs.Fields(0).Value = 1 Then Salesman2_Commission_Mode = "Lumpsum Amt"
                If KP_DBFY_Rs.Fields(0).Value = 2 Then Salesman2_Commission_Mode = "Per Main Qty"


            End If
        End If

       
    End Function
    ''' <summary>
    ''' Same code-to-label mapping as Salesman2_Commission_Mode, but read from TRAN1.v20. It also
    ''' shares that function's empty-string cases.
    ''' </summary>
    Public Function Salesman3_Commission_Mode(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TRANCTION As String
        Salesman3_Commission_Mode = ""

        TRANCTION = "SELECT v20 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Salesman3_Commission_Mode = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then


                If KP_DBFY_Rs.Fields(0).Value = 0 Then Salesman3_Commission_Mode = "Precentage"
                If KP_DBFY_Rs.Fields(0).Value = 1 Then Salesman3_Commission_Mode = "Lumpsum Amt"
                If KP_DBFY_Rs.Fields(0).Value = 2 Then Salesman3_Commission_Mode = "Per Main Qty"


            End If
        End If

     
    End Function
    ''' <summary>
    ''' Returns TRAN1.v9 for the voucher, converted implicitly to String with no formatting. It
    ''' returns empty when no row is found or the field is NULL.
    ''' </summary>
    Public Function Salesman1_Commission_Value(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TRANCTION As String
        Salesman1_Commission_Value = ""

        TRANCTION = "SELECT v9 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Salesman1_Commission_Value = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Salesman1_Commission_Value = KP_DBFY_Rs.Fields(0).Value


        End If


    End Function
    ''' <summary>
    ''' Same as Salesman1_Commission_Value, but read from TRAN1.v16.
    ''' </summary>
    Public Function Salesman2_Commission_Value(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TRANCTION As String
        Salesman2_Commission_Value = ""

        TRANCTION = "SELECT v16 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Salesman2_Commission_Value = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Salesman2_Commission_Value = KP_DBFY_Rs.Fields(0).Value


        End If


    End Function
    ''' <summary>
    ''' Same as Salesman1_Commission_Value, but read from TRAN1.v21.
    ''' </summary>
    Public Function Salesman3_Commission_Value(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TRANCTION As String
        Salesman3_Commission_Value = ""

        TRANCTION = "SELECT v21 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Salesman3_Commission_Value = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Salesman3_Commission_Value = KP_DBFY_Rs.Fields(0).Value


        End If


    End Function


    ''' <summary>
    ''' Returns TRAN1.v10 for the voucher as text formatted by KPCurrencyFormat with 2 as its second
    ''' argument, or empty when there is no row or the field is NULL.
    ''' </summary>
    Public Function Salesman1_Commission_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TRANCTION As String
        Salesman1_Commission_Amount = ""

        TRANCTION = "SELECT v10 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Salesman1_Commission_Amount = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Salesman1_Commission_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)


        End If


    End Function
    ''' <summary>
    ''' Same as Salesman1_Commission_Amount, but read from TRAN1.v17.
    ''' </summary>
    Public Function Salesman2_Commission_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TRANCTION As String
        Salesman2_Commission_Amount = ""

        TRANCTION = "SELECT v17 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Salesman2_Commission_Amount = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Salesman2_Commission_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)


        End If


    End Function
    ''' <summary>
    ''' Same as Salesman1_Commission_Amount, but read from TRAN1.v22.
    ''' </summary>
    Public Function Salesman3_Commission_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TRANCTION As String
        Salesman3_Commission_Amount = ""

        TRANCTION = "SELECT v22 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Salesman3_Commission_Amount = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Salesman3_Commission_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)


        End If


    End Function

    Public Function Salesman_Commission_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Salesman_Commission_Amount = "PENDING******"
    End Function

    Public Function Salesman_Commission_Perc(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Salesman_Commission_Perc = "PENDING******"
    End Function
    Public Function Commission_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Commission_Amount = "PENDING******"
    End Function

    Public Function Commission_Basis(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Commission_Basis = "PENDING******"
    End Function

    Public Function Commission_Percentage(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Commission_Percentage = "PENDING******"
    End Function

    ''' <summary>
    ''' Totals the main-unit quantity V1 and a second column, v66, over the voucher's TRANTYPE 1
    ''' lines on one side of srno 1000. It prints them as one figure, or as "first + second" when
    ''' the second total is nonzero.
    ''' </summary>
    Public Function Quantity_Grand_Total_Main_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TRANCTION As String
        Quantity_Grand_Total_Main_Unit = ""
        ' TMPSRNO picks the block of lines to total. A value of 5 sums lines with srno below 1000,
        ' and 1005 sums lines with srno above 1000, so each block gets its own total.
        If TMPSRNO < 1000 Then
            ' GROUP BY VCHCODE makes the query return no row, rather than one row of NULL sums,
            ' when the voucher has no matching lines; the result then stays empty.
            TRANCTION = "SELECT SUM(V1),sum(v66) FROM TRAN2 WHERE TRANTYPE=1 AND  VCHCODE=" & TMPVCHCODE & "  and srno<1000 GROUP BY VCHCODE "
        Else
            TRANCTION = "SELECT SUM(V1),sum(v66) FROM TRAN2 WHERE TRANTYPE=1 AND  VCHCODE=" & TMPVCHCODE & "  and srno>1000 GROUP BY VCHCODE "
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Quantity_Grand_Total_Main_Unit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Dim TMPRES As Double
            Dim tmpRES1 As Double
            TMPRES = 0.0
            tmpRES1 = 0.0
            ' The formatted quantity is stored back into a Double, so the sign and zero tests
            ' below work on the formatted value. A NULL sum leaves the 0.0 set above.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPRES = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)

            If Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then tmpRES1 = KPMainQtyFormat(KP_DBFY_Rs.Fields(1).Value)
            ' Negative sums are negated, so quantities stored as negative numbers still print as
            ' positive totals.
            If TMPRES < 0 Then TMPRES = TMPRES * -1
            If tmpRES1 < 0 Then tmpRES1 = tmpRES1 * -1
            ' Example: sums of -12 and 0 print only the formatted 12, while sums of -12 and 3
            ' print the formatted 12 and 3 joined by " + ".
            If tmpRES1 = 0 Then
                Quantity_Grand_Total_Main_Unit = (KPMainQtyFormat(TMPRES))
            Else

                Quantity_Grand_Total_Main_Unit = (KPMainQtyFormat(TMPRES)) & " + " & (KPMainQtyFormat(tmpRES1))
                

            End If
           

        End If

    End Function


    ''' <summary>
    ''' Uses the same srno block selection as Quantity_Grand_Total_Main_Unit but sums only V1. It
    ''' returns that sum without its sign, formatted by KPMainQtyFormat.
    ''' </summary>
    Public Function Quantity_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TRANCTION As String
        Quantity_Grand_Total = ""
        If TMPSRNO < 1000 Then
            TRANCTION = "SELECT SUM(V1) FROM TRAN2 WHERE TRANTYPE=1 AND  VCHCODE=" & TMPVCHCODE & "  and srno<1000 GROUP BY VCHCODE "
        Else
            TRANCTION = "SELECT SUM(V1) FROM TRAN2 WHERE TRANTYPE=1 AND  VCHCODE=" & TMPVCHCODE & "  and srno>1000 GROUP BY VCHCODE "
        End If
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Quantity_Grand_Total = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The sign is flipped before formatting, so a sum of -7.5 is passed to
                ' KPMainQtyFormat as 7.5.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Quantity_Grand_Total = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
                Else
                    Quantity_Grand_Total = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                End If

            End If
        End If

    End Function
    ''' <summary>
    ''' Sums V1 across every TRANTYPE 1 line of the voucher with no srno filter, so lines on both
    ''' sides of 1000 are counted together. TMPSRNO does not affect the query. The sum is returned
    ''' without its sign, formatted by KPMainQtyFormat.
    ''' </summary>
    Public Function Quantity_Sub_Total_Main_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim TRANCTION As String
        Quantity_Sub_Total_Main_Unit = ""
        ' As with the grand totals, GROUP BY VCHCODE returns no row when the voucher has no
        ' TRANTYPE 1 lines, which leaves the result empty.
        TRANCTION = "SELECT SUM(V1) FROM TRAN2 WHERE TRANTYPE=1 AND  VCHCODE=" & TMPVCHCODE & " GROUP BY VCHCODE "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Quantity_Sub_Total_Main_Unit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Quantity_Sub_Total_Main_Unit = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
                Else
                    Quantity_Sub_Total_Main_Unit = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                End If
            End If
        End If


    End Function
    ''' <summary>
    ''' Sums V5 over all TRANTYPE 1 lines with no srno filter. The result is formatted with
    ''' KPAltQtyFormat.
    ''' </summary>
    Public Function Quantity_Sub_Total_Alt_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TRANCTION As String
        Quantity_Sub_Total_Alt_Unit = ""
        TRANCTION = "SELECT SUM(V5) FROM TRAN2 WHERE TRANTYPE=1 AND  VCHCODE=" & TMPVCHCODE & " GROUP BY VCHCODE "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Quantity_Sub_Total_Alt_Unit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' A negative total is negated before formatting, so the printed alt-unit total
                ' carries no minus sign.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Quantity_Sub_Total_Alt_Unit = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
                Else
                    Quantity_Sub_Total_Alt_Unit = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                End If
            End If
        End If


    End Function
    ''' <summary>
    ''' Sums V8 over all TRANTYPE 1 lines with no srno filter. The result is formatted with
    ''' KPSubQtyFormat.
    ''' </summary>
    Public Function Quantity_Sub_Total_Sub_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TRANCTION As String
        Quantity_Sub_Total_Sub_Unit = ""
        TRANCTION = "SELECT SUM(V8) FROM TRAN2 WHERE TRANTYPE=1 AND  VCHCODE=" & TMPVCHCODE & " GROUP BY VCHCODE "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Quantity_Sub_Total_Sub_Unit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Uses the same sign handling as the alt-unit subtotal, so a sum of -4 is passed
                ' to KPSubQtyFormat as 4.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Quantity_Sub_Total_Sub_Unit = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
                Else
                    Quantity_Sub_Total_Sub_Unit = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                End If
            End If

        End If


    End Function
    ''' <summary>
    ''' Alt-unit counterpart of Quantity_Grand_Total_Main_Unit. It sums V5 and v69 over the srno
    ''' block chosen by TMPSRNO and formats both with KPAltQtyFormat.
    ''' </summary>
    Public Function Quantity_Grand_Total_Alt_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TRANCTION As String
        Quantity_Grand_Total_Alt_Unit = ""
        If TMPSRNO < 1000 Then
            TRANCTION = "SELECT SUM(V5),sum(v69) FROM TRAN2 WHERE TRANTYPE=1 AND  VCHCODE=" & TMPVCHCODE & "  and srno<1000 GROUP BY VCHCODE "
        Else
            TRANCTION = "SELECT SUM(V5),sum(v69) FROM TRAN2 WHERE TRANTYPE=1 AND  VCHCODE=" & TMPVCHCODE & "  and srno>1000 GROUP BY VCHCODE "
        End If
       

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Quantity_Grand_Total_Alt_Unit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Dim tmpres As Double
            Dim tmpRES1 As Double
            tmpres = 0.0
            tmpRES1 = 0.0
            ' Each sum is formatted, then converted back to Double for the sign and zero checks,
            ' and formatted again when the output string is built.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then tmpres = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)

            If Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then tmpRES1 = KPAltQtyFormat(KP_DBFY_Rs.Fields(1).Value)
            If tmpres < 0 Then tmpres = tmpres * -1
            If tmpRES1 < 0 Then tmpRES1 = tmpRES1 * -1
            ' A second total of zero, checked after formatting and the sign flip, means only the
            ' first total is printed. For example, 6 and 0 give the formatted 6 alone, while 6 and
            ' 2 give "6 + 2" in formatted form.
            If tmpRES1 = 0 Then
                Quantity_Grand_Total_Alt_Unit = (KPAltQtyFormat(tmpres))
            Else

                Quantity_Grand_Total_Alt_Unit = (KPAltQtyFormat(tmpres)) & " + " & (KPAltQtyFormat(tmpRES1))
            End If
           

        End If


    End Function

    ''' <summary>
    ''' Sub-unit counterpart of Quantity_Grand_Total_Main_Unit. It sums V8 and v72 over the srno
    ''' block chosen by TMPSRNO and formats both with KPSubQtyFormat.
    ''' </summary>
    Public Function Quantity_Grand_Total_Sub_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim TRANCTION As String
        Quantity_Grand_Total_Sub_Unit = ""
        If TMPSRNO < 1000 Then
            TRANCTION = "SELECT SUM(V8),sum(v72) FROM TRAN2 WHERE TRANTYPE=1 AND  VCHCODE=" & TMPVCHCODE & "  and srno<1000 GROUP BY VCHCODE "
        Else
            TRANCTION = "SELECT SUM(V8),sum(v72) FROM TRAN2 WHERE TRANTYPE=1 AND  VCHCODE=" & TMPVCHCODE & "  and srno>1000 GROUP BY VCHCODE "
        End If
       

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Quantity_Grand_Total_Sub_Unit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Dim TMPRES As Double
            Dim tmpRES1 As Double
            TMPRES = 0.0
            tmpRES1 = 0.0
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TMPRES = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            If Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then tmpRES1 = KPSubQtyFormat(KP_DBFY_Rs.Fields(1).Value)
            If TMPRES < 0 Then TMPRES = TMPRES * -1
            If tmpRES1 < 0 Then tmpRES1 = tmpRES1 * -1
            ' As in the other grand totals, " + " and the second figure are added only when the
            ' second sum, after formatting and the sign flip, is nonzero.
            If tmpRES1 = 0 Then
                Quantity_Grand_Total_Sub_Unit = (KPSubQtyFormat(TMPRES))
            Else

                Quantity_Grand_Total_Sub_Unit = (KPSubQtyFormat(TMPRES)) & " + " & (KPSubQtyFormat(tmpRES1))


            End If
        

        End If


    End Function

    ''' <summary>
    ''' Reads the amount column from the voucher's TRAN1 row and formats it with KPCurrencyFormat,
    ''' passing 2. No TRAN2 lines are summed, so the result is whatever total is stored on the
    ''' header row.
    ''' </summary>
    Public Function Amount_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TRANCTION As String
        Amount_Grand_Total = ""
        TRANCTION = "SELECT amount FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Amount_Grand_Total = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Amount_Grand_Total = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)

        End If
    End Function


    ''' <summary>
    ''' Reads the same TRAN1 amount as Amount_Grand_Total but renders it as words through AmtInWord,
    ''' with no currency formatting applied first.
    ''' </summary>
    Public Function Amount_Grand_Total_In_Words(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TRANCTION As String
        Amount_Grand_Total_In_Words = ""

        TRANCTION = "SELECT amount FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Amount_Grand_Total_In_Words = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Amount_Grand_Total_In_Words = AmtInWord(KP_DBFY_Rs.Fields(0).Value)
        End If


    End Function
    ''' <summary>
    ''' Returns the first TempChar characters of the AmtInWord text for the voucher amount, using
    ''' Mid from position 1. With the default of 300, a 120-character text comes back whole, while
    ''' TempChar = 40 keeps characters 1 through 40. TempChar is declared ByRef but is only read
    ''' here.
    ''' </summary>
    Public Function Amount_Grand_Total_In_Words_Line1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByRef TempChar As Long = 300) As String
        Dim TRANCTION As String
        Amount_Grand_Total_In_Words_Line1 = ""

        TRANCTION = "SELECT amount FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TRANCTION, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Amount_Grand_Total_In_Words_Line1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Mid returns the whole string when the requested length exceeds it, so no length
            ' check is needed before cutting.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Amount_Grand_Total_In_Words_Line1 = Mid(AmtInWord(KP_DBFY_Rs.Fields(0).Value), 1, TempChar)
        End If


    End Function


End Class
