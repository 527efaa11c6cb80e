' Looks up tax, price, HSN code, tax category and batch values for one line of a voucher so they
' can be printed. Each function takes a voucher code and line serial number and runs one SQL query
' through the shared KP_DBFY_Rs recordset on KP_DBFY_Conn. It reads the first field of the first
' row returned, or divides the first field by the second. GST figures come from gstsummary, and
' GSTSummaryOtherVch is queried only when gstsummary returns no row; the other values come from
' TRAN2, MASTER1 and BatchDetails. Every function starts its result as an empty string, which
' stays when no row matches or the field is null.
Imports ADODB
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the line's sgstamt formatted to two decimals with its sign dropped, so -45.5 and
    ''' 45.5 both give KPCurrencyFormat(45.5, 2). If gstsummary has a row whose sgstamt is null, the
    ''' result stays empty and GSTSummaryOtherVch is not queried.
    ''' </summary>
    Public Function SGST_UTGST_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim vDescription As String
        Dim vQuery As String
        Dim vAmt As String

        vQuery = "SELECT sgstamt FROM gstsummary WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        ' The recordset is shared by every function here, so it is closed before reuse; opening an
        ' ADO recordset that is already open (State 1) raises an error.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(vQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' Empty string is the result for a missing row or null field.
        SGST_UTGST_Amount = ""
        vAmt = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                vAmt = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' Negative stored amounts are printed as positive, so the printed figure never
                ' carries a minus sign.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    vAmt = KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value * -1), 2)
                End If
            End If
        Else
            ' Fallback table, reached only when the gstsummary query returned no rows.
            vQuery = "SELECT sgstamt FROM GSTSummaryOtherVch WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(vQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    vAmt = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        vAmt = KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value * -1), 2)
                    End If
                End If
            End If
        End If
        ' The result is assigned once here, after whichever table supplied the value.
        SGST_UTGST_Amount = vAmt

    End Function

    ''' <summary>
    ''' Returns the summed IGST, CGST and SGST rates as plain text, for example 0 + 9 + 9 giving 18.
    ''' Under SQL null arithmetic, a null in any of the three columns makes the sum null, so the
    ''' result stays empty.
    ''' </summary>
    Public Function GST_Perc(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim vDescription As String
        Dim vQuery As String
        Dim vAmt As String

        vQuery = "SELECT igstper+cgstper+sgstper FROM gstsummary WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(vQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        GST_Perc = ""
        vAmt = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The rate is assigned straight to the String result, without KPCurrencyFormat, so
                ' it is not padded to two decimals.
                GST_Perc = KP_DBFY_Rs.Fields(0).Value
                ' As with amounts, a negative rate is printed as positive.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    GST_Perc = KP_DBFY_Rs.Fields(0).Value * -1
                End If
            End If
        Else
            ' Queried only when gstsummary has no row for this line.
            vQuery = "SELECT igstper+cgstper+sgstper FROM GSTSummaryOtherVch WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(vQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    GST_Perc = KP_DBFY_Rs.Fields(0).Value
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        GST_Perc = KP_DBFY_Rs.Fields(0).Value * -1
                    End If
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the line's total GST, igstamt + cgstamt + sgstamt, formatted to two decimals with
    ''' the sign dropped. For example 0 + 45 + 45 gives KPCurrencyFormat(90, 2). A null in any
    ''' column makes the sum null and the result empty.
    ''' </summary>
    Public Function GST_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim vDescription As String
        Dim vQuery As String
        Dim vAmt As String

        vQuery = "SELECT igstamt+cgstamt+sgstamt FROM gstsummary WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(vQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        GST_Amount = ""
        vAmt = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                GST_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    GST_Amount = KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value * -1), 2)
                End If
            End If
        Else
            ' Fallback to GSTSummaryOtherVch, used only when gstsummary returns no rows.
            vQuery = "SELECT igstamt+cgstamt+sgstamt FROM GSTSummaryOtherVch WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(vQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    GST_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        GST_Amount = KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value * -1), 2)
                    End If
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns TRAN2 column V45 for the line, restricted to TRANTYPE 1 and formatted to two
    ''' decimals without its sign. Unlike the GST functions, it has no fallback table, so a missing
    ''' TRAN2 row gives an empty string.
    ''' </summary>
    Public Function Amount_Before_GST_Tax(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim vDescription As String
        Dim vQuery As String
        Dim vAmt As String

        vQuery = "SELECT V45  FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(vQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Amount_Before_GST_Tax = ""
        vAmt = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The sign is tested before formatting, so a negative value is flipped and then
                ' formatted, e.g. -1200 prints as 1200.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Amount_Before_GST_Tax = KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value * -1), 2)
                Else
                    Amount_Before_GST_Tax = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns TRAN2 V61 divided by v1 for the line, formatted to two decimals without its sign.
    ''' For example V61 = 500 and v1 = 4 give 125. Only V61 is checked for null.
    ''' </summary>
    Public Function Price_Before_GST_Tax_Main_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim vDescription As String
        Dim vQuery As String
        Dim vPrice, vQty As String
        Dim vAmt As Double

        vQuery = "SELECT V61,v1  FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(vQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Price_Before_GST_Tax_Main_Unit = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Starting at zero means a zero divisor prints a zero price instead of raising a
                ' division error.
                vAmt = 0
                If KP_DBFY_Rs.Fields(1).Value <> 0 Then
                    ' With v1 = 0 this line is skipped and vAmt stays 0.
                    vAmt = (KP_DBFY_Rs.Fields(0).Value / KP_DBFY_Rs.Fields(1).Value)
                End If
                ' The division's sign is dropped, so -500 / 4 prints 125.
                If vAmt < 0 Then
                    Price_Before_GST_Tax_Main_Unit = KPCurrencyFormat((vAmt * -1), 2)
                Else
                    Price_Before_GST_Tax_Main_Unit = KPCurrencyFormat(vAmt, 2)
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Same calculation as the main-unit price, but it divides V61 by v5, e.g. V61 = 500 and v5 =
    ''' 20 give 25. A zero v5 prints a zero price.
    ''' </summary>
    Public Function Price_Before_GST_Tax_Alt_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim vDescription As String
        Dim vQuery As String
        Dim vPrice, vQty As String
        Dim vAmt As Double

        vQuery = "SELECT V61,v5  FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(vQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Price_Before_GST_Tax_Alt_Unit = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                vAmt = 0
                ' The divisor is checked before dividing, so vAmt keeps its zero when v5 is 0.
                If KP_DBFY_Rs.Fields(1).Value <> 0 Then
                    vAmt = (KP_DBFY_Rs.Fields(0).Value / KP_DBFY_Rs.Fields(1).Value)
                End If
                If vAmt < 0 Then
                    Price_Before_GST_Tax_Alt_Unit = KPCurrencyFormat((vAmt * -1), 2)
                Else
                    Price_Before_GST_Tax_Alt_Unit = KPCurrencyFormat(vAmt, 2)
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Same calculation again, dividing V61 by v8, e.g. V61 = 500 and v8 = 100 give 5. A zero v8
    ''' prints a zero price.
    ''' </summary>
    Public Function Price_Before_GST_Tax_Sub_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim vDescription As String
        Dim vQuery As String
        Dim vPrice, vQty As String
        Dim vAmt As Double

        vQuery = "SELECT V61,v8  FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(vQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Price_Before_GST_Tax_Sub_Unit = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                vAmt = 0
                ' The divisor is checked before dividing, so vAmt keeps its zero when v8 is 0.
                If KP_DBFY_Rs.Fields(1).Value <> 0 Then
                    vAmt = (KP_DBFY_Rs.Fields(0).Value / KP_DBFY_Rs.Fields(1).Value)
                End If
                If vAmt < 0 Then
                    Price_Before_GST_Tax_Sub_Unit = KPCurrencyFormat((vAmt * -1), 2)
                Else
                    Price_Before_GST_Tax_Sub_Unit = KPCurrencyFormat(vAmt, 2)
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Two nested lookups are used. The line's MASTERCODE1 selects a MASTER1 row, and that row's
    ''' V40 selects another MASTER1 row whose NAME is returned unformatted.
    ''' </summary>
    Public Function Item_Tax_Catogery(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim vDescription As String
        Dim vQuery As String
        Dim vAmt As String

        vQuery = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V40 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ))"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(vQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Item_Tax_Catogery = ""
        vAmt = ""

        ' The subqueries use IN, so several codes can match; only the first returned row is read.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Tax_Catogery = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns column T5 of the MASTER1 row whose CODE is the line's MASTERCODE1 in TRAN2,
    ''' restricted to TRANTYPE 1.
    ''' </summary>
    Public Function Item_HSN(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim vDescription As String
        Dim vQuery As String
        Dim vItem_HSN_Code As String

        vQuery = "SELECT T5 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(vQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Item_HSN = ""
        vItem_HSN_Code = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The text is assigned as stored, with no formatting or trimming.
                Item_HSN = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns the line's total GST divided by its main quantity, formatted to two decimals without
    ''' its sign. Unlike the other GST functions, it also needs itmmainqty, so both columns are
    ''' read.
    ''' </summary>
    Public Function GST_Per_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim vDescription As String
        Dim vQuery As String
        Dim vAmt As String

        Dim vTax As Double
        ' Tax per unit is the line's total tax over itmmainqty; a zero quantity prints a zero
        ' value. For example, 180 / 10 gives 18.
        vQuery = "SELECT (igstamt+cgstamt+sgstamt), itmmainqty FROM gstsummary WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(vQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        GST_Per_Unit = ""
        vAmt = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Both the tax sum and the quantity must be non-null before dividing; if either is
            ' null, the result stays empty.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then
                vTax = 0
                If KP_DBFY_Rs.Fields(1).Value <> 0 Then
                    vTax = (KP_DBFY_Rs.Fields(0).Value / KP_DBFY_Rs.Fields(1).Value)
                End If
                ' The sign is dropped after dividing, so -180 / 10 prints 18.
                If vTax < 0 Then
                    GST_Per_Unit = KPCurrencyFormat((vTax * -1), 2)
                Else
                    GST_Per_Unit = KPCurrencyFormat(vTax, 2)
                End If
            End If
        Else
            ' Same calculation from GSTSummaryOtherVch, reached only when gstsummary returned no
            ' row.
            vQuery = "SELECT (igstamt+cgstamt+sgstamt), itmmainqty FROM GSTSummaryOtherVch WHERE SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(vQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If KP_DBFY_Rs.RecordCount > 0 Then
                ' The same null checks apply to the fallback row before its division.
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then
                    vTax = 0
                    If KP_DBFY_Rs.Fields(1).Value <> 0 Then
                        vTax = (KP_DBFY_Rs.Fields(0).Value / KP_DBFY_Rs.Fields(1).Value)
                    End If
                    If vTax < 0 Then
                        GST_Per_Unit = KPCurrencyFormat((vTax * -1), 2)
                    Else
                        GST_Per_Unit = KPCurrencyFormat(vTax, 2)
                    End If
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the batch number stored against this voucher and line in BatchDetails, matched on
    ''' ItemSrno. The query is fixed to Srno = 1, so a line with several batch rows prints only the
    ''' batch whose Srno is 1.
    ''' </summary>
    Public Function Batch_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim vDescription As String
        Dim vQuery As String
        Dim vBatch As String

        vQuery = "select BatchNo from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(vQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Batch_Number = ""
        vBatch = ""

        ' No matching batch row, or a null BatchNo, leaves the empty string.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Number = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
End Class
