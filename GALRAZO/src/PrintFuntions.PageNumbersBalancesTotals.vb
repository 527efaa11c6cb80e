' Supplies the values printed in a voucher's fields: page numbers, running and grand totals of
' line columns, GST amounts, and account or stock balances. Most methods build a SQL string from
' their numeric arguments, open it on the shared recordset GlobalConntion.KP_DBFY_Rs over
' KP_DBFY_Conn, and read the first column of the single aggregate row. Because every such call
' closes whatever that recordset held, a caller must finish reading its own rows before calling
' any of these methods. Sub totals keep TRAN2 rows whose SRNO is at most the given serial, grand
' totals take every TRANTYPE=1 row of the voucher, and the page fields read only the global page
' counters.
Imports GALRAZO.GlobalConntion
Imports GALRAZO.NumToWords

Partial Public Class PrintFuntions

    ''' <summary>
    ''' Adds five separate column sums over all TRANTYPE=1 rows of the voucher into one discount
    ''' figure, returned as formatted text, or "" when nothing qualifies.
    ''' </summary>
    Public Function Discount_Amt_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Discount_Amt_Grand_Total = ""
        Dim SQLstr As String = "SELECT sum(V119),sum(V120),sum(V121),sum(V122),sum(V123)  FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "
        ' State 1 is ADO's open state. The shared recordset has to be closed before Open can reuse
        ' it, and closing it here discards any rows another caller was still reading.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLstr, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
        Discount_Amt_Grand_Total = ""
        ' Only the first sum decides whether there is a result: if it is NULL the answer stays "",
        ' even when the other sums have values. Later NULL sums count as 0, so sums of 10, NULL,
        ' 5, 0 and 2.5 give KPCurrencyFormat(17.5, 2).
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Discount_Amt_Grand_Total = KPCurrencyFormat(CDbl(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) + CDbl(IIf(IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(1).Value), 0, GlobalConntion.KP_DBFY_Rs.Fields(1).Value)) + CDbl(IIf(IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(2).Value), 0, GlobalConntion.KP_DBFY_Rs.Fields(2).Value)) + CDbl(IIf(IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(3).Value), 0, GlobalConntion.KP_DBFY_Rs.Fields(3).Value)) + CDbl(IIf(IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(4).Value), 0, GlobalConntion.KP_DBFY_Rs.Fields(4).Value)), 2)
    End Function

    ''' <summary>
    ''' Follows the same pattern as Discount_Amt_Grand_Total over five other columns of the
    ''' voucher's TRANTYPE=1 rows.
    ''' </summary>
    Public Function Multiple_Markup_Amt_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Multiple_Markup_Amt_Grand_Total = ""
        Dim SQLstr As String = "SELECT  sum(V124),sum(V125),sum(V126),sum(V127),sum(V128)  FROM TRAN2 WHERE TRANTYPE=1 AND  VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLstr, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
        Multiple_Markup_Amt_Grand_Total = ""
        ' Only the first sum is checked for NULL. Fields 1 to 4 go straight into CDbl, so a NULL
        ' in any of them raises an InvalidCastException instead of counting as zero.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Multiple_Markup_Amt_Grand_Total = KPCurrencyFormat(CDbl(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) + CDbl(GlobalConntion.KP_DBFY_Rs.Fields(1).Value) + CDbl(GlobalConntion.KP_DBFY_Rs.Fields(2).Value) + CDbl(GlobalConntion.KP_DBFY_Rs.Fields(3).Value) + CDbl(GlobalConntion.KP_DBFY_Rs.Fields(4).Value), 2)
    End Function

    ''' <summary>
    ''' Grand total: the query has no SRNO filter, so every TRANTYPE=1 row of the voucher counts,
    ''' whatever serial is passed.
    ''' </summary>
    Public Function Markup_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Markup_Grand_Total = ""
        Dim SQLstr As String = "SELECT SUM(V44)  FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLstr, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
        Markup_Grand_Total = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Markup_Grand_Total = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
    End Function

    ''' <summary>
    ''' Running total up to and including the given line serial.
    ''' </summary>
    Public Function Markup_Sub_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Markup_Sub_Total = ""
        ' For rows with SRNO 1, 2 and 3 holding V44 values 4, 6 and 10, TMPSRNO = 2 sums to 10,
        ' while Markup_Grand_Total gives 20.
        Dim SQLstr As String = "SELECT SUM(V44)  FROM TRAN2 WHERE TRANTYPE=1 AND SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLstr, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
        Markup_Sub_Total = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then Markup_Sub_Total = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
    End Function

    Public Function MRP_Sub_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        MRP_Sub_Total = "PENDING *********"
    End Function

    Public Function GST_TAX_Before_Cess_Sub_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        GST_TAX_Before_Cess_Sub_Total = "PENDING *********"
    End Function

    Public Function Item_Cost_Amount_Sub_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_Cost_Amount_Sub_Total = "PENDING *********"
    End Function

    Public Function Add_Cess_On_GST_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Add_Cess_On_GST_Amount = "PENDING *********"

    End Function

    Public Function Add_Cess_On_GST_Perc(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Add_Cess_On_GST_Perc = "PENDING *********"
    End Function

    ''' <summary>
    ''' Returns the account's opening figure plus all its TRAN2 amounts dated up to RepDate, plus
    ''' CurrentAmt. The function is typed Double, so the formatted result is converted back to a
    ''' number.
    ''' </summary>
    Public Function GetAccountBalance(ByVal MasterCode As Long, ByVal RepDate As Date, Optional CurrentAmt As Double = 0) As Double
        GetAccountBalance = CurrentAmt
        ' UNION ALL stacks the master1 v12 value and the summed tran2 v3 into one column, and the
        ' outer SUM adds them while skipping a NULL side. For example, v12 = 100 and sum(v3) = -30
        ' give 70 before CurrentAmt is added. The date literal comes from KP_DateQry.
        Dim SQLStr1 As String = " select sum(AccBal) as AccBalance from (select v12  as AccBal from master1 where code= " & MasterCode _
            & " union all Select sum(v3) as AccBal from tran2 where [Mastercode1]  = " & MasterCode & " and  [dated] <= " & KP_DateQry(RepDate, 0) & " ) as v"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLStr1, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenKeyset, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                ' CurrentAmt is added to the database figure here. If both sides are NULL, the
                ' outer sum is NULL and CurrentAmt is returned unchanged, for example 5 with no
                ' rows found.
                If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("AccBalance").Value) = False Then GetAccountBalance = KPCurrencyFormat((GlobalConntion.KP_DBFY_Rs.Fields("AccBalance").Value + GetAccountBalance), 2)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same balance as GetAccountBalance, except that rows of the voucher Vchcode are left out,
    ''' which gives the balance as it stood without that voucher.
    ''' </summary>
    Public Function GetAccountPrevBalance(ByVal MasterCode As Long, ByVal RepDate As Date, ByVal Vchcode As Long, Optional CurrentAmt As Double = 0) As Double
        GetAccountPrevBalance = CurrentAmt
        ' The added [vchcode] <> Vchcode filter drops the given voucher's own amounts. If that
        ' voucher posts -30 of a -50 total and v12 = 100, the previous balance is 50, not 70.
        Dim SQLStr1 As String = " select sum(AccBal) as AccBalance from (select v12  as AccBal from master1 where code= " & MasterCode _
            & " union all Select sum(v3) as AccBal from tran2 where [Mastercode1]  = " & MasterCode & " and  [dated] <= " & KP_DateQry(RepDate, 0) & " and [vchcode] <> " & Vchcode & " ) as v"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLStr1, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenKeyset, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("AccBalance").Value) = False Then GetAccountPrevBalance = KPCurrencyFormat((GlobalConntion.KP_DBFY_Rs.Fields("AccBalance").Value + GetAccountPrevBalance), 2)
            End If
        End If
    End Function

    Public Function getDate(ByRef KPDate As String) As String
        getDate = ""
        ' When KP_Model is "Acc_Model", the text is wrapped in # delimiters, which is the
        ' Access/Jet date-literal form. Otherwise it is wrapped in single quotes. Either way a
        ' space is added on each side so it can be spliced directly into SQL.
        If KP_Model = "Acc_Model" Then getDate = " #" & KPDate & "# " Else getDate = " '" & KPDate & "' "
    End Function

    ''' <summary>
    ''' No return type is declared, so the function returns Object. Its value is the item's stock
    ''' quantity for the MCMasterCode pair up to RepDate: opening stock plus dated TRAN2 movements.
    ''' </summary>
    Public Function GetStkBalance(ByVal ItemMasterCode As Long, ByVal MCMasterCode As Long, ByVal RepDate As Date, Optional CurrentAmt As Double = 0, Optional CurrentVchcode As Double = 0)

        ' CurrentAmt is only the fallback when the sum is NULL. Unlike the account balances, it is
        ' not added to the database figure.
        GetStkBalance = CurrentAmt

        ' The TRAN2 part keeps only rows with vchcode other than 0 that are dated on or before
        ' RepDate. The masteropnitem part returns each opening row unsummed and without a date
        ' filter, and the outer SUM adds everything together. For example, openings 20 and 5 plus
        ' movements summing to -8 give 17.
        Dim SQLQuery As String = " select sum(opnstock) as opnstockTotal from ( select sum(v1) as opnstock from tran2 as t " &
            " where t.mastercode1=" & ItemMasterCode & " and t.mastercode2 = " & MCMasterCode & " and t.vchcode <> 0 and t.dated <=  " & KP_DateQry(RepDate, 0) & "" &
            "" &
            " union all" &
            " select (v1) as opnstock " &
            "   from masteropnitem where   mastercode1=" & ItemMasterCode & "  and mastercode2 = " & MCMasterCode & "  ) as v"



        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLQuery, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenKeyset, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            Dim CrVal As Double = 0

            ' A NULL total, meaning neither table has matching rows, leaves CurrentAmt as the
            ' result. Otherwise the total is formatted and stored in the Object return.
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("opnstockTotal").Value) = False Then GetStkBalance = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("opnstockTotal").Value, 2)
        End If

    End Function

    ''' <summary>
    ''' Page fields do no database work. They only do arithmetic on GlobalConntion.PrintPageNo and
    ''' return it as text, so with PrintPageNo = 3 this gives "4".
    ''' </summary>
    Public Function Next_Page_No(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Next_Page_No = GlobalConntion.PrintPageNo + 1
    End Function

    Public Function Page_No(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Page_No = GlobalConntion.PrintPageNo
    End Function


    ''' <summary>
    ''' On page 1 this yields "0", because no lower bound is applied.
    ''' </summary>
    Public Function Previous_Page_No(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Previous_Page_No = GlobalConntion.PrintPageNo - 1
    End Function

    ''' <summary>
    ''' Returns the PrintTotalPages counter as text. Its value depends on when the caller sets it.
    ''' </summary>
    Public Function Total_Page_Nos(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Total_Page_Nos = GlobalConntion.PrintTotalPages
    End Function

    Public Function Amount_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Amount_Total = ""
        Dim SQLstr As String = "SELECT sum(V3)  FROM TRAN2 WHERE TRANTYPE=1 AND SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLstr, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
        Amount_Total = ""
        ' The running sum of V3 is printed without its sign: a sum of -250 and a sum of 250 both
        ' format as 250.00-style text through KPCurrencyFormat with 2. A NULL sum or no rows gives
        ' "".
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Amount_Total = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2) Else Amount_Total = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
    End Function

    ''' <summary>
    ''' Uses the same V3 running-sum query and sign removal as Amount_Total, so both fields print
    ''' the same figure for a given line.
    ''' </summary>
    Public Function Amount_Before_Tax_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Amount_Before_Tax_Total = ""
        Dim SQLstr As String = "SELECT sum(V3)  FROM TRAN2 WHERE TRANTYPE=1 AND SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLstr, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
        Amount_Before_Tax_Total = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Amount_Before_Tax_Total = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2) Else Amount_Before_Tax_Total = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
    End Function

    ''' <summary>
    ''' Running IGST total up to the given serial. It reads gstsummary first and moves to
    ''' GSTSummaryOtherVch only if the first lookup yields nothing usable.
    ''' </summary>
    Public Function IGST_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        IGST_Total = ""
        Dim SQLstr As String = "SELECT sum(igstamt) FROM gstsummary WHERE SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLstr, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
        IGST_Total = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 AndAlso IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                IGST_Total = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        Else
            ' GSTSummaryOtherVch is read when the first query reports zero rows or a NULL sum
            ' from gstsummary.
            SQLstr = "SELECT sum(igstamt) FROM GSTSummaryOtherVch WHERE SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
            ' Reopening replaces the gstsummary result on the shared recordset. If the fallback
            ' also has no non-NULL sum, the result stays "".
            If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
            GlobalConntion.KP_DBFY_Rs.Open(SQLstr, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
            If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                    IGST_Total = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                End If
            End If
        End If


    End Function
    ''' <summary>
    ''' Uses the same two-table lookup as IGST_Total, summing cgstamt. A non-NULL sum from
    ''' gstsummary, including 0, stops the search, so GSTSummaryOtherVch is never consulted in that
    ''' case.
    ''' </summary>
    Public Function CGST_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        CGST_Total = ""
        Dim SQLstr As String = "SELECT sum(cgstamt) FROM gstsummary WHERE SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLstr, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
        CGST_Total = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 AndAlso IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                CGST_Total = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        Else
            SQLstr = "SELECT sum(cgstamt) FROM GSTSummaryOtherVch WHERE SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
            If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
            GlobalConntion.KP_DBFY_Rs.Open(SQLstr, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
            If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                    CGST_Total = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Uses the same two-table lookup as IGST_Total and CGST_Total, summing sgstamt.
    ''' </summary>
    Public Function SGST_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        SGST_Total = ""
        Dim SQLstr As String = "SELECT sum(sgstamt) FROM gstsummary WHERE SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLstr, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
        SGST_Total = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 AndAlso IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                SGST_Total = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        Else
            SQLstr = "SELECT sum(sgstamt) FROM GSTSummaryOtherVch WHERE SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
            If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
            GlobalConntion.KP_DBFY_Rs.Open(SQLstr, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
            If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                    SGST_Total = KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Running total of V21 up to the given serial. It keeps its sign and is formatted with
    ''' KPPriceFormat instead of KPCurrencyFormat, so its decimal places follow that formatter.
    ''' </summary>
    Public Function List_Price_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        List_Price_Total = ""
        Dim SQLstr As String = "SELECT sum(V21) FROM TRAN2 WHERE TRANTYPE=1 AND SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLstr, ActiveConnection:=GlobalConntion.KP_DBFY_Conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockOptimistic)
        List_Price_Total = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then List_Price_Total = KPPriceFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
    End Function

End Class
