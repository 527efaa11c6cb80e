' Builds the printable per-row quantity, stock and amount strings for voucher lines stored in
' tran2 rows with trantype 1, each row found by its voucher code and serial number. Every function
' runs its query through the shared KP_DBFY_Rs recordset on KP_DBFY_Conn, closing it first if it
' is open. So one call's result must be read before the next call reuses that recordset.
' Quantities go through KPMainQtyFormat, KPAltQtyFormat or KPSubQtyFormat and amounts through
' KPCurrencyFormat with 2 decimals. Each function returns an empty string, or a single space for
' stock, when no row or value is found.
Imports ADODB
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Reports the stock of the row's item, identified by mastercode1 and mastercode2, as of the
    ''' row's date. It first reads that row, then sums v1 over every other voucher's tran2 rows for
    ''' the same item dated on or before it, plus the item's v1 in masteropnitem. The inner sum and
    ''' the opening row are joined with union all and added again by the outer sum.
    ''' </summary>
    Public Function Item_Current_Stock(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        ' A single space, not empty, is returned when the row is missing or the total is null.
        Item_Current_Stock = " "
        Dim RsTemp As ADODB.Recordset = New ADODB.Recordset
        Dim RsTemp1 As String, RsTemp2 As String
        RsTemp1 = "select mastercode1,mastercode2 ,dated,vchcode from tran2 where trantype=1 and vchcode=" & TMPVCHCODE & " and srno=" & TMPSRNO & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(RsTemp1, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' t.vchcode <> the current voucher leaves this voucher's own rows out of the total.
            ' The date is passed through KP_DateQry with 0 so it can be placed in the SQL text.
            RsTemp2 = " select sum(opnstock) as opnstockTotal from ( select sum(v1) as opnstock from tran2 as t  where t.mastercode1=" & KP_DBFY_Rs.Fields(0).Value & " and t.mastercode2 = " & KP_DBFY_Rs.Fields(1).Value & " and t.vchcode <> " & KP_DBFY_Rs.Fields(3).Value & " and t.dated <=  " & KP_DateQry(KP_DBFY_Rs.Fields(2).Value, 0) & ""
            RsTemp2 = RsTemp2 & " union all"
            RsTemp2 = RsTemp2 & " select (v1) as opnstock    from masteropnitem where   mastercode1=" & KP_DBFY_Rs.Fields(0).Value & "  and mastercode2 =  " & KP_DBFY_Rs.Fields(1).Value & "  ) as v"


            If RsTemp.State = 1 Then RsTemp.Close()
            RsTemp.Open(RsTemp2, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' An aggregate query yields one row even when nothing matches. The null check below
            ' catches the case where neither part contributes.
            If RsTemp.RecordCount > 0 Then
                If Not IsDBNull(RsTemp.Fields(0).Value) Then
                    Item_Current_Stock = KPMainQtyFormat(CDbl(RsTemp.Fields(0).Value))
                End If
            End If
            If RsTemp.State = 1 Then RsTemp.Close()
        End If
    End Function

    ''' <summary>
    ''' Joins V1 and v66 into one text. Both are read in the main unit, and v66 is shown after a
    ''' plus sign only when it is not zero.
    ''' </summary>
    Public Function Quantity_Main_Unit(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64, Optional ByVal TMPDESCNO As Int64 = 0) As String
        Quantity_Main_Unit = ""
        Dim RsTemp1 As String, RsTemp2 As ADODB.Recordset, Temp1 As Double, Temp2 As Double
        RsTemp1 = "SELECT V1,v66,vchtype FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(RsTemp1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Quantity_Main_Unit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Temp1 = 0 : Temp2 = 0
            ' The formatted string is converted back to Double, so later sign and zero tests work
            ' on the rounded value.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Temp1 = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            If Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then Temp2 = KPMainQtyFormat(KP_DBFY_Rs.Fields(1).Value)
            ' For vchtype 9 both values are negated. A stored -5 shows as 5, while a stored 2
            ' shows as -2. Every other voucher type shows absolute values.
            If KP_DBFY_Rs.Fields(2).Value = 9 Then
                Temp1 = Temp1 * -1
                Temp2 = Temp2 * -1
            Else
                If Temp1 < 0 Then Temp1 = Temp1 * -1
                If Temp2 < 0 Then Temp2 = Temp2 * -1
            End If
            ' Example: V1 = 10 and v66 = 0 gives just "10". V1 = 10 and v66 = 2 gives "10 + 2",
            ' each part formatted.
            If Temp2 = 0 Then
                Quantity_Main_Unit = KPMainQtyFormat(Temp1)
            Else
                Quantity_Main_Unit = KPMainQtyFormat(Temp1) & " + " & KPMainQtyFormat(Temp2)
            End If
        End If
    End Function

    ''' <summary>
    ''' Works like Quantity_Main_Unit, but on V5 and v69 in the alternate unit. There is no
    ''' voucher-type branch, so both parts are always shown as absolute values.
    ''' </summary>
    Public Function Quantity_Alt_Unit(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64, Optional ByVal TMPDESCNO As Int64 = 0) As String
        Quantity_Alt_Unit = ""
        Dim RsTemp1 As String, RsTemp2 As ADODB.Recordset, Temp1 As Double, Temp2 As Double
        RsTemp1 = "SELECT V5,v69 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(RsTemp1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Quantity_Alt_Unit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Temp1 = 0 : Temp2 = 0
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Temp1 = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            If Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then Temp2 = KPAltQtyFormat(KP_DBFY_Rs.Fields(1).Value)

            If Temp1 < 0 Then Temp1 = Temp1 * -1
            If Temp2 < 0 Then Temp2 = Temp2 * -1
            If Temp2 = 0 Then
                Quantity_Alt_Unit = KPAltQtyFormat(Temp1)
            Else
                Quantity_Alt_Unit = KPAltQtyFormat(Temp1) & " + " & KPAltQtyFormat(Temp2)
            End If
        End If

    End Function

    ''' <summary>
    ''' Works like Quantity_Alt_Unit, but on V8 and v72 in the sub unit. Both parts are shown as
    ''' absolute values, and the second part appears only when it is non-zero.
    ''' </summary>
    Public Function Quantity_Sub_Unit(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64, Optional ByVal TMPDESCNO As Int64 = 0) As String
        Quantity_Sub_Unit = ""
        Dim RsTemp1 As String, RsTemp2 As ADODB.Recordset, Temp1 As Double, Temp2 As Double
        RsTemp1 = "SELECT V8,v72 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(RsTemp1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Quantity_Sub_Unit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Temp1 = 0 : Temp2 = 0
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Temp1 = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            If Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then Temp2 = KPSubQtyFormat(KP_DBFY_Rs.Fields(1).Value)

            If Temp1 < 0 Then Temp1 = Temp1 * -1
            If Temp2 < 0 Then Temp2 = Temp2 * -1
            If Temp2 = 0 Then
                Quantity_Sub_Unit = KPSubQtyFormat(Temp1)
            Else
                Quantity_Sub_Unit = KPSubQtyFormat(Temp1) & " + " & KPSubQtyFormat(Temp2)
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the same fixed text for any voucher and row without running a query. The same holds
    ''' for the two functions that follow.
    ''' </summary>
    Public Function Quantity_Billed_Main_Unit(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        Quantity_Billed_Main_Unit = "PENDING ****************"
    End Function

    Public Function Quantity_Billed_Alt_Unit(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        Quantity_Billed_Alt_Unit = "PENDING ****************"
    End Function

    Public Function Quantity_Billed_Sub_Unit(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        Quantity_Billed_Sub_Unit = "PENDING ****************"
    End Function

    ''' <summary>
    ''' Formats v66 of the row in the main unit. A null value leaves the result empty.
    ''' </summary>
    Public Function Quantity_Free_Main_Unit(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        Quantity_Free_Main_Unit = ""
        Dim StrDtl As String = "SELECT v66  FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrDtl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Quantity_Free_Main_Unit = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                ' Both branches format the same value, so a negative quantity keeps its minus sign
                ' in the output.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then Quantity_Free_Main_Unit = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function

    ''' <summary>
    ''' Formats v69 of the row in the alternate unit, with the stored sign kept and null giving an
    ''' empty result.
    ''' </summary>
    Public Function Quantity_Free_Alt_Unit(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        Quantity_Free_Alt_Unit = ""
        Dim StrDtl As String = "SELECT v69 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrDtl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Quantity_Free_Alt_Unit = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then Quantity_Free_Alt_Unit = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function

    ''' <summary>
    ''' Formats v72 of the row in the sub unit, with the stored sign kept and null giving an empty
    ''' result.
    ''' </summary>
    Public Function Quantity_Free_Sub_Unit(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        Quantity_Free_Sub_Unit = ""
        Dim StrDtl As String = "SELECT v72 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrDtl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Quantity_Free_Sub_Unit = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then Quantity_Free_Sub_Unit = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Gives a running total of v66 over all rows of the voucher up to and including this serial
    ''' number. Example: with rows 1 to 3 holding 2, 0 and 1, serial 2 gives 2 and serial 3 gives 3.
    ''' </summary>
    Public Function Quantity_Free_Sub_Total_Main_Unit(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        Quantity_Free_Sub_Total_Main_Unit = ""
        Dim StrDtl As String = "SELECT sum(v66)  FROM TRAN2 WHERE TRANTYPE=1 AND SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrDtl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' SUM always returns one row. When no rows match or every v66 is null, its value is null
        ' and the result stays empty.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Quantity_Free_Sub_Total_Main_Unit = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then Quantity_Free_Sub_Total_Main_Unit = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Running total of v69 in the alternate unit over serial numbers up to TMPSRNO. The sign is
    ''' kept, and a null sum gives an empty result.
    ''' </summary>
    Public Function Quantity_Free_Sub_Total_Alt_Unit(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        Quantity_Free_Sub_Total_Alt_Unit = ""
        Dim StrDtl As String = "SELECT sum(v69) FROM TRAN2 WHERE TRANTYPE=1 AND SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrDtl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Quantity_Free_Sub_Total_Alt_Unit = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then Quantity_Free_Sub_Total_Alt_Unit = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Running total of v72 in the sub unit over serial numbers up to TMPSRNO. The sign is kept,
    ''' and a null sum gives an empty result.
    ''' </summary>
    Public Function Quantity_Free_Sub_Total_Sub_Unit(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        Quantity_Free_Sub_Total_Sub_Unit = ""
        Dim StrDtl As String = "SELECT sum(v72) FROM TRAN2 WHERE TRANTYPE=1 AND SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrDtl, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Quantity_Free_Sub_Total_Sub_Unit = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then Quantity_Free_Sub_Total_Sub_Unit = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns fixed text regardless of voucher or row, with no database access.
    ''' </summary>
    Public Function Amount_Grand_Total_Base_Currency(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        Amount_Grand_Total_Base_Currency = "PENDING ****************"
    End Function

    ''' <summary>
    ''' Formats the row's V11 with 2 decimals as an absolute value. For example, -250.5 and 250.5
    ''' both print as the same positive amount.
    ''' </summary>
    Public Function Amount(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64, Optional ByVal TMPDESCNO As Int64 = 0) As String
        Amount = ""
        Dim RsTemp1 As String, RsTemp2 As String
        RsTemp2 = "SELECT V11,vchtype  FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(RsTemp2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RsTemp1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Amount = KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value * -1), 2)
                Else
                    Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                End If
            End If
        End If
    End Function
    Public Function Amount_Before_Discount(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64, Optional ByVal TMPDESCNO As Int64 = 0) As String
        Amount_Before_Discount = ""
        Dim RsTemp1 As String, RsTemp2 As String
        ' The product of V2 and v145 is computed in SQL. If either column is null, the product is
        ' null and the result stays empty.
        RsTemp2 = "SELECT V2 * v145 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(RsTemp2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RsTemp1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Amount_Before_Discount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' Negative products are flipped, so the row always prints as a positive amount.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then Amount_Before_Discount = KPCurrencyFormat((KP_DBFY_Rs.Fields(0).Value * -1), 2)
            End If
        End If
    End Function
    ''' <summary>
    ''' Adds V2 * v145 over every trantype 1 row of the voucher, ignoring the serial number. Rows
    ''' with a null product are skipped.
    ''' </summary>
    Public Function Grand_Total_Amount_Before_Discount(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64, Optional ByVal TMPDESCNO As Int64 = 0) As String
        Grand_Total_Amount_Before_Discount = ""
        Dim RsTemp1 As String, RsTemp2 As String
        RsTemp2 = "SELECT V2 * v145 FROM TRAN2 WHERE TRANTYPE=1   AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(RsTemp2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RsTemp1 = ""
        Dim Tmp1 As Double = 0
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The loop walks the shared recordset to EOF and adds each non-null product to Tmp1.
            While Not KP_DBFY_Rs.EOF
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    Tmp1 += KP_DBFY_Rs.Fields(0).Value
                End If
                KP_DBFY_Rs.MoveNext()
            End While
        End If
        ' The sign is removed only from the final total, not from each row. For example, rows of
        ' 100 and -30 give 70, not 130. A voucher with no rows formats 0.
        Grand_Total_Amount_Before_Discount = KPCurrencyFormat(Tmp1, 2)
        If Tmp1 < 0 Then Grand_Total_Amount_Before_Discount = KPCurrencyFormat(Tmp1 * -1, 2)
    End Function

End Class
