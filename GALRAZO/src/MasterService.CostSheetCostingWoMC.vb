' Computes a per-unit cost rate for one item as of a given date, under a chosen stock valuation
' method. It reads opening stock and voucher rows through the shared KP_DBFY_Rs recordset on
' KP_DBFY_Conn. The method code selects one branch: master rates overridden by opening or latest
' voucher figures (1 and 2), a stored master rate (5), the rate of the first positive-quantity row
' (0), or a running weighted average over receipts and issues (3). Every query reuses that one
' recordset, so each step closes it before reopening and reads its fields before the next query
' replaces them. The result goes through KPCurrencyFormat with two decimals before it is returned.
Imports ADODB
Partial Public Class MasterService

    ''' <summary>
    ''' Returns a rate per unit, not a stock value. A StkValueMethod with no branch below, such as
    ''' 4, falls through with the initial zero and returns the formatted zero.
    ''' </summary>
    Function CostSheetCostingWoMCWise(ByVal ItemCode As Long, ByVal Dated As Date, ByVal StkValueMethod As Integer) As Double
        '1	First In First out
        '2	Last in First Out
        '3	Average Price
        '4	MINMAXAVG
        '5	Specific
        Dim CValue, CQty, LastQty, AvgRate As Double
        CostSheetCostingWoMCWise = 0
        Dim OpnStockQty, Rate As Double
        Dim Qty, Value As Double
        Dim SQlText As String
        Dim ClosingStock As Double
        OpnStockQty = 0 : Rate = 0
        Dim InclVchtype As String
        ' Shared exclusion filter for the trantype 1 quantity queries. Voucher types 9 and 2 are
        ' dropped here and then added back by a second union arm, but only when adjrectype is not
        ' 25 or 8.
        InclVchtype = "and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)"

        Dim D_Stock_Rs As ADODB.Recordset
        D_Stock_Rs = New ADODB.Recordset
        ' Working variables for the method 0 branch only. Col1 ends as the returned figure, and
        ' Col8 records whether a later adjustment branch ran (1) or the loop stopped at the first
        ' qualifying row (0).
        Dim Col1, Col2, Col6, Col7, Col8 As Double

        SQlText = ""
        ' Opening quantity is built only for methods 1, 5 and 2. It is the opening-item quantity
        ' plus the net trantype 1 movement up to the date.
        If StkValueMethod = 1 Or StkValueMethod = 5 Or StkValueMethod = 2 Then
            SQlText = "select sum(v1) as MainOpnStock,sum(v4) as MainOpnAmt from masteropnitem where mastercode1=" & ItemCode & ""
            ' The recordset is shared, so it must be closed before reopening, because ADODB raises
            ' an error when Open is called on an open recordset.
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQlText, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            ' An aggregate query returns one row even when nothing matches, with NULL sums, so the
            ' IsDBNull guard keeps the quantity at zero in that case.
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields("MainOpnStock").Value) Then OpnStockQty = KP_DBFY_Rs.Fields("MainOpnStock").Value
            End If
            SQlText = "" : SQlText = SQlText & "select sum(V145) as T_Main from ( "
            ' The first union arm takes all trantype 1 rows outside the excluded voucher types and
            ' series. The second arm re-admits types 9 and 2 unless their adjrectype is 25 or 8.
            ' UNION ALL keeps duplicate quantities, so identical rows are both summed.
            SQlText = SQlText & "select v145 from tran2 where trantype=1 and mastercode1=" & ItemCode & "  and dated <= " & KP_DateQry(Dated, 0) & " " & InclVchtype & " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  "
            SQlText = SQlText & " union all "
            SQlText = SQlText & "select v145 from tran2 where trantype=1 and mastercode1=" & ItemCode & " and dated <= " & KP_DateQry(Dated, 0) & " and vchtype in (9,2) and adjrectype not in (25,8) "
            SQlText = SQlText & " ) as v "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQlText, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields("T_Main").Value) Then OpnStockQty = OpnStockQty + KP_DBFY_Rs.Fields("T_Main").Value
            End If
        Else
            ' Methods 0 and 3 start from zero here. Method 0 adds to this total only inside its
            ' adjustment branches.
            OpnStockQty = 0
        End If
        SQlText = ""
        If StkValueMethod = 1 Then ' 1 1	First In First out
            'MASTEROPNITEM type opn stock rate = value/Qty
            SQlText = "select V22 from Master1 where Code=" & ItemCode & ""
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQlText, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If KP_DBFY_Rs.RecordCount > 0 Then
                While Not KP_DBFY_Rs.EOF
                    ' The master V22 value is only the fallback rate. The two queries below
                    ' replace it when they find data.
                    If Not IsDBNull(KP_DBFY_Rs.Fields("V22").Value) Then Rate = KP_DBFY_Rs.Fields("V22").Value
                    KP_DBFY_Rs.MoveNext()
                End While
            End If
            SQlText = "select sum(v1) as MQty,Sum(v4) as MAmt from masteropnitem where mastercode1=" & ItemCode & "  "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQlText, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If KP_DBFY_Rs.RecordCount > 0 Then
                While Not KP_DBFY_Rs.EOF
                    ' The opening amount divided by the opening quantity replaces the master rate
                    ' only when the summed quantity is present and non-zero. For example, 100
                    ' units worth 4500 give a rate of 45.
                    If Not IsDBNull(KP_DBFY_Rs.Fields("MQty").Value) AndAlso Not KP_DBFY_Rs.Fields("MQty").Value = 0 Then Rate = KP_DBFY_Rs.Fields("MAmt").Value / KP_DBFY_Rs.Fields("MQty").Value
                    KP_DBFY_Rs.MoveNext()
                End While
            End If
            ' Picks the most recent vchtype 2 row dated on or before the date. Its value over its
            ' quantity wins over both earlier rates; for example, v151 600 over v145 20 gives 30.
            SQlText = "select top 1 v145 ,v151 from tran2 where mastercode1=" & ItemCode & " and vchtype=2 and dated <= " & KP_DateQry(Dated, 0) & " "
            SQlText = SQlText & " order by dated desc "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQlText, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If KP_DBFY_Rs.RecordCount > 0 Then
                While Not KP_DBFY_Rs.EOF
                    If Not IsDBNull(KP_DBFY_Rs.Fields("v145").Value) Then Rate = KP_DBFY_Rs.Fields("v151").Value / KP_DBFY_Rs.Fields("v145").Value
                    KP_DBFY_Rs.MoveNext()
                End While
            End If
            ' A zero rate leaves the return value at zero, which the final step formats as 0.
            If Not Rate = 0 Then
                CostSheetCostingWoMCWise = Rate
            End If
        ElseIf StkValueMethod = 5 Then 'StkValueMethod = '	5	Specific 
            '1	Master, Material Centre Wise,Specific alone
            SQlText = "select v31 from master1 where code=" & ItemCode & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQlText, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If KP_DBFY_Rs.RecordCount > 0 Then
                While Not KP_DBFY_Rs.EOF
                    ' The master's v31 value is returned as the rate directly; if several rows
                    ' come back, the last one read wins.
                    CostSheetCostingWoMCWise = KP_DBFY_Rs.Fields("v31").Value
                    KP_DBFY_Rs.MoveNext()
                End While
            End If
        ElseIf StkValueMethod = 2 Then ' 'StkValueMethod = '	2	Last in First Out 
            'masteropnitem type opn stock
            SQlText = "select v19 from Master1 where Code=" & ItemCode & ""
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQlText, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If KP_DBFY_Rs.RecordCount > 0 Then
                While Not KP_DBFY_Rs.EOF
                    ' The master V19 value is the fallback rate for this method.
                    If Not IsDBNull(KP_DBFY_Rs.Fields("V19").Value) Then Rate = KP_DBFY_Rs.Fields("V19").Value
                    KP_DBFY_Rs.MoveNext()
                End While
            End If
            SQlText = "select top 1 v145,v146,v147,v151 from tran2 where mastercode1=" & ItemCode & " and vchtype=9 and dated <= " & KP_DateQry(Dated, 0) & "  "
            SQlText = SQlText & " order by dated desc "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQlText, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If KP_DBFY_Rs.RecordCount > 0 Then
                While Not KP_DBFY_Rs.EOF
                    ' The quantity on the latest vchtype 9 row is negated before dividing. For
                    ' example, v145 of -10 with v151 of 250 yields a rate of 25.
                    If Not IsDBNull(KP_DBFY_Rs.Fields("v145").Value) Then Rate = KP_DBFY_Rs.Fields("v151").Value / (KP_DBFY_Rs.Fields("v145").Value * (-1))
                    KP_DBFY_Rs.MoveNext()
                End While
            End If
            If Not Rate = 0 Then
                CostSheetCostingWoMCWise = Rate
            End If
        ElseIf StkValueMethod = 0 Then
            '0	Masteropnstock type Opn stock and Adjust Its value as Avrg price from Each receipt transaction.
            SQlText = " select * from ( select v1,v4,0 as vchcode from masteropnitem where mastercode1=" & ItemCode & ""
            SQlText = SQlText & "   union all"
            SQlText = SQlText & " select  v145,v151,vchcode from tran2 where mastercode1=" & ItemCode & " and vchtype in (3,2,5 ,"
            SQlText = SQlText & "8,6,4) and dated <= " & KP_DateQry(Dated, 0) & ""
            ' Leaves out any voucher that tran1 marks as vchtype 9 or 2 with adjrectype 25 or 8.
            SQlText = SQlText & " and  vchcode not in (select vchcode from tran1 where adjrectype in (25,8) and  vchtype in (9,2)) "
            SQlText = SQlText & "   ) as v order by vchcode asc"

            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()

            KP_DBFY_Rs.Open(SQlText, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            ClosingStock = 0 : Col7 = 0 : Col6 = 0 : Col1 = 0
            Col2 = 0 : Col8 = 0 : Col6 = 0
            If KP_DBFY_Rs.RecordCount > 0 Then
                While Not KP_DBFY_Rs.EOF
                    ' Col2 and Col6 start at zero, so the first row with a positive quantity sets
                    ' Col1 to its value per unit and leaves the loop at once. For example, an
                    ' opening row of 100 units worth 5000 returns 50. Rows with zero or negative
                    ' quantity are passed over.
                    If (KP_DBFY_Rs.Fields("v1").Value - Col2) >= 0 AndAlso Not KP_DBFY_Rs.Fields("v1").Value = 0 Then
                        Col1 = (KP_DBFY_Rs.Fields("v4").Value / KP_DBFY_Rs.Fields("v1").Value)
                        Col8 = 0
                        GoTo JUMPOUT

                    End If
                    ' Adjustment branch, which runs only while Col6 is non-zero. It takes the
                    ' row's value per unit times Col2 and adds it to Col1.
                    If (KP_DBFY_Rs.Fields("v1").Value - Col6) <= 0 And Not Col6 = 0 Then
                        If Col8 = 0 Then
                            Col6 = Col2 - KP_DBFY_Rs.Fields("v1").Value
                            ' CostSheetCostingWoMCWise is still zero at this point, so Col2 equals
                            ' the row quantity.
                            Col2 = KP_DBFY_Rs.Fields("v1").Value - CostSheetCostingWoMCWise '31/12/2009
                            Col8 = 1
                        Else
                            Col6 = Col6 - KP_DBFY_Rs.Fields("v1").Value
                            Col2 = KP_DBFY_Rs.Fields("v1").Value
                        End If
                        Col7 = (KP_DBFY_Rs.Fields("v4").Value / KP_DBFY_Rs.Fields("v1").Value) * Col2
                        Col1 = Col1 + Col7
                        OpnStockQty = OpnStockQty + KP_DBFY_Rs.Fields("v1").Value
                        Col8 = 1
                    ElseIf (KP_DBFY_Rs.Fields("v1").Value - Col6) >= 0 And Not Col6 = 0 Then
                        ''dont multiply with -1 here while sum(Purchase
                        OpnStockQty = OpnStockQty + KP_DBFY_Rs.Fields("v1").Value
                        Col6 = (KP_DBFY_Rs.Fields("v4").Value / KP_DBFY_Rs.Fields("v1").Value) * Col6
                        Col1 = Col1 + Col6
                        Col6 = 0
                        Col8 = 1
                    End If
                    KP_DBFY_Rs.MoveNext()
                End While
            End If
JUMPOUT:

            ' Either value of Col8, and either sign of OpnStockQty, returns Col1. If no row
            ' qualified, Col1 is still zero.
            If Col8 = 0 Then
                CostSheetCostingWoMCWise = Col1
            ElseIf Col8 = 1 Then
                If OpnStockQty < 0 Then
                    CostSheetCostingWoMCWise = Col1
                Else
                    CostSheetCostingWoMCWise = Col1
                End If
            End If
        ElseIf StkValueMethod = 3 Then '3	Average Price
            SQlText = ""
            ' Seeds the running quantity (CQty), the quantity at the last receipt or issue
            ' (LastQty) and the running value (CValue) from the opening stock.
            SQlText = SQlText & "select sum(v1) as MainOpnStock,sum(v4) as OpnValue from masteropnitem where mastercode1=" & ItemCode & "  "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQlText, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            Qty = 0 : AvgRate = 0 : CQty = 0
            LastQty = 0 : CValue = 0 : Value = 0
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields("MainOpnStock").Value) Then CQty = KP_DBFY_Rs.Fields("MainOpnStock").Value
                If Not IsDBNull(KP_DBFY_Rs.Fields("MainOpnStock").Value) Then LastQty = KP_DBFY_Rs.Fields("MainOpnStock").Value
                If Not IsDBNull(KP_DBFY_Rs.Fields("OpnValue").Value) Then CValue = KP_DBFY_Rs.Fields("OpnValue").Value
            End If
            SQlText = "select dated,vchcode,vchno,vchtype"
            SQlText = SQlText & ",sum(V145) as T_Main,sum(V151) as T_Total from ("
            SQlText = SQlText & " select dated,vchcode,vchno,vchtype"
            SQlText = SQlText & ",v145,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & "  and dated <= " & KP_DateQry(Dated, 0) & " " & InclVchtype & "  and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  "
            SQlText = SQlText & " union all "
            SQlText = SQlText & " select dated,vchcode,vchno,vchtype"
            SQlText = SQlText & ",v145,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & " and dated <= " & KP_DateQry(Dated, 0) & "  and vchtype in (9,2) and adjrectype not in (25,8) "
            ' Rows are grouped per voucher and processed in date, number and code order, so the
            ' average moves forward voucher by voucher.
            SQlText = SQlText & " ) as v group by dated,vchcode,vchno,vchtype order by dated,vchno,vchcode"
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQlText, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            While Not KP_DBFY_Rs.EOF
                Value = 0
                If Not IsDBNull(KP_DBFY_Rs.Fields("T_Main").Value) Then Qty = KP_DBFY_Rs.Fields("T_Main").Value
                If Not IsDBNull(KP_DBFY_Rs.Fields("T_Total").Value) Then Value = KP_DBFY_Rs.Fields("T_Total").Value
                ' Every voucher's quantity changes the running stock before the receipt and issue
                ' rules below revalue CValue.
                CQty = CQty + Qty
                If Qty > 0 Then
                    ' When stock and value had both gone negative, a receipt restarts the value.
                    ' Types 9 and 3 keep the old value and other types take the voucher value,
                    ' which is then scaled by CQty over the receipt quantity.
                    If LastQty < 0 And CValue < 0 Then
                        If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 3 Then
                            CValue = CValue
                        Else
                            CValue = Value
                        End If
                        CValue = CValue / Qty * CQty
                    Else
                        ' Types 9 and 3 come back at the current average: the value is rescaled to
                        ' the new quantity using the last average, or AvgRate when LastQty is
                        ' zero. Other receipts add their own value.
                        If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 3 Then
                            CValue = CValue
                            If Not LastQty = 0 Then CValue = CValue / LastQty * CQty Else CValue = AvgRate * CQty
                        Else
                            CValue = CValue + Value
                        End If
                    End If
                    LastQty = CQty
                Else
                    If LastQty < 0 And CValue < 0 Then
                        CValue = CValue
                    Else
                        ' An issue ignores its own value and re-prices the remaining stock at the
                        ' running average. For example, 20 units worth 240 give an average of 12;
                        ' after issuing 5, CValue becomes 180 for 15 units.
                        If Not LastQty = 0 Then AvgRate = CValue / LastQty
                        LastQty = CQty
                        CValue = AvgRate * CQty
                    End If
                End If
                ' Makes the value take the sign of negative stock, so the final division still
                ' yields a positive rate.
                If CQty < 0 And CValue > 0 Then CValue = CValue * -1
                KP_DBFY_Rs.MoveNext()
            End While
            ' The rate is value over quantity, for example 180/15 = 12. When the stock nets to
            ' zero, the remaining value is returned as it stands.
            If Not CQty = 0 Then
                CostSheetCostingWoMCWise = CValue / CQty
            Else
                CostSheetCostingWoMCWise = CValue
            End If
        End If
        ' Every branch ends here, so both non-zero and zero results leave as two-decimal currency
        ' values.
        If Not CostSheetCostingWoMCWise = 0 Then
            CostSheetCostingWoMCWise = KPCurrencyFormat(CostSheetCostingWoMCWise, 2)
        Else
            CostSheetCostingWoMCWise = KPCurrencyFormat(0, 2)
        End If
    End Function
End Class
