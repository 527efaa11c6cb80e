' Values one item's stock in money as of a given date, using one of several costing rules selected
' by a mode number. The mode comes from a Configuration2 row, and an item whose master1.b23 is -1
' uses its own v56 instead. Modes 1, 2 and 5 multiply a quantity total (opening stock plus
' filtered tran2 movements up to Dated) by a per-unit rate taken from different places. Mode 0
' builds receipt layers oldest first and prices the current stock across them, and mode 3 walks
' grouped vouchers keeping a running quantity and amount. One recordset, rsOpBal, serves every
' query: it is closed before each Open and closed again in the Finally block.
Imports ADODB

Partial Public Class MasterService
    ''' <summary>
    ''' Returns the formatted value for ItemCode as of Dated. The result is 0 when the mode matches
    ''' no branch (anything other than 0, 1, 2, 3 or 5) or when a branch computes nothing.
    ''' </summary>
    Public Function ItemCostingValueWithoutMC(ByVal ItemCode As Long, ByVal Dated As Date) As Double
        ItemCostingValueWithoutMC = 0
        Dim tmpRs As ADODB.Recordset
        Dim tmpQry As String, MSG As String
        Dim rsOpBal As Recordset
        ' Stays 0 when no configuration row exists, so the mode 0 branch runs by default.
        Dim CostFiFo As Integer = 0

        tmpQry = "Select v1 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        rsOpBal = New ADODB.Recordset
        Try
        rsOpBal.CursorLocation = CursorLocationEnum.adUseClient
        If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
        ' A client-side cursor is set above so that RecordCount is populated, and each RecordCount
        ' > 0 test below depends on that.
        rsOpBal.Open(tmpQry, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If rsOpBal.RecordCount > 0 Then
            CostFiFo = rsOpBal.Fields("v1").Value
        End If

        ' Per-item override: the global mode read above is replaced only when this item's b23
        ' field equals -1.
        tmpQry = "Select b23,v56 FROM master1 where code = " & ItemCode & ""
        If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
        rsOpBal.Open(tmpQry, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If rsOpBal.RecordCount > 0 Then
            If rsOpBal.Fields("b23").Value = -1 Then
                CostFiFo = rsOpBal.Fields("v56").Value
            End If
        End If

        Dim mainQtyOpn As Double = 0
        Dim MainQtyCurr As Double = 0
        Dim MainCnvFact As Double = 0
        ' Excludes the listed voucher types, including 9 and 2. Each query that uses it re-adds
        ' types 9 and 2 in a second union branch, but only when adjrectype is not 25 or 8.
        Dim filter1 As String = "and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)"

        Dim rs As ADODB.Recordset
        rs = New ADODB.Recordset
        tmpQry = ""
        'Item Standard Costing
        If CostFiFo = 1 Or CostFiFo = 5 Or CostFiFo = 2 Then

            ' Opening quantity only; the summed amount v4 is not read in this branch.
            tmpQry = "select sum(v1) as MainOpnStock,sum(v4) as MainOpnAmt from masteropnitem where mastercode1=" & ItemCode & " "
            If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
            rsOpBal.Open(tmpQry, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsOpBal.RecordCount > 0 Then
                If IsDBNull(rsOpBal.Fields("MainOpnStock").Value) = False Then
                    mainQtyOpn = rsOpBal.Fields("MainOpnStock").Value
                End If
            End If


            tmpQry = ""
            ' Adds every qualifying tran2 quantity dated on or before Dated to the opening
            ' quantity. Only the first branch drops vouchers whose tran1 series is in the listed
            ' set; the type 9/2 branch has no series filter.
            tmpQry += "select sum(V145) as T_Main from ( "

            tmpQry += "select v145 from tran2 where trantype=1 and mastercode1=" & ItemCode & "  and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " " & filter1 & " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  "
            tmpQry += " union all "
            tmpQry += "select v145 from tran2 where trantype=1 and mastercode1=" & ItemCode & " and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " and vchtype in (9,2) and adjrectype not in (25,8) "

            tmpQry += " ) as v "

            If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
            rsOpBal.Open(tmpQry, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If rsOpBal.RecordCount > 0 Then
                If IsDBNull(rsOpBal.Fields("T_Main").Value) = False Then
                    ' For example, an opening quantity of 100 and movements summing to -30 give
                    ' mainQtyOpn = 70, which the rate branches below multiply.
                    mainQtyOpn += rsOpBal.Fields("T_Main").Value
                End If
            End If

        Else
            ' Modes 0 and 3 compute their own quantities and amounts, so this total is not used
            ' for them.
            mainQtyOpn = 0
        End If
        tmpQry = ""
        'Newly Made Item Trandtions Stock Item
        If CostFiFo = 1 Then
            'Last Grn Item
            tmpQry = "select V22 from Master1 where Code=" & ItemCode & ""
            ' Mode 1 picks its rate by precedence, and each later non-null source overwrites the
            ' earlier one: master V22, then the opening average, then the latest type 2 movement.
            If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
            rsOpBal.Open(tmpQry, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsOpBal.RecordCount > 0 Then
                Do While rsOpBal.EOF = False
                    If IsDBNull(rsOpBal.Fields("V22").Value) = False Then
                        MainCnvFact = rsOpBal.Fields("V22").Value
                    End If
                    rsOpBal.MoveNext()
                Loop
            End If

            tmpQry = "select sum(v1) as MQty,Sum(v4) as MAmt from masteropnitem where mastercode1=" & ItemCode & "   "
            If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
            rsOpBal.Open(tmpQry, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsOpBal.RecordCount > 0 Then
                Do While rsOpBal.EOF = False
                    If IsDBNull(rsOpBal.Fields("MQty").Value) = False AndAlso CDbl(rsOpBal.Fields("MQty").Value) <> 0 Then
                        ' Opening average rate, taken only when the opening quantity is nonzero.
                        ' For example, MAmt 500 and MQty 50 give 10.
                        MainCnvFact = CDbl(rsOpBal.Fields("MAmt").Value) / CDbl(rsOpBal.Fields("MQty").Value)
                    End If
                    rsOpBal.MoveNext()
                Loop
            End If

            ' Only the single most recent type 2 row up to Dated is read. Its amount divided by
            ' its quantity wins over both earlier rates.
            tmpQry = "select top 1 v145,v151 from tran2 where mastercode1=" & ItemCode & " and vchtype=2 and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " "
            tmpQry += " order by dated desc "

            If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
            rsOpBal.Open(tmpQry, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsOpBal.RecordCount > 0 Then
                Do While rsOpBal.EOF = False
                    If IsDBNull(rsOpBal.Fields("v145").Value) = False Then
                        MainCnvFact = CDbl(rsOpBal.Fields("v151").Value) / CDbl(rsOpBal.Fields("v145").Value)
                    End If
                    rsOpBal.MoveNext()
                Loop
            End If
            ' Example: V22 12, opening rate 10, and a latest row with v151 330 and v145 30 give a
            ' rate of 11. With 70 units the value is 770. A zero rate leaves the value 0.
            If MainCnvFact <> 0 Then
                MainQtyCurr = mainQtyOpn * MainCnvFact
            End If

        ElseIf CostFiFo = 5 Then
            'Latest PurchaseValue 
            tmpQry = "select v31 from master1 where code=" & ItemCode & " "
            If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
            rsOpBal.Open(tmpQry, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsOpBal.RecordCount > 0 Then
                Do While rsOpBal.EOF = False
                    ' Mode 5 uses master v31 directly as the rate with no null check. There is at
                    ' most one master row per code, so the loop runs once.
                    MainQtyCurr = mainQtyOpn * CDbl(rsOpBal.Fields("v31").Value)
                    rsOpBal.MoveNext()
                Loop
            End If
        ElseIf CostFiFo = 2 Then
            tmpQry = "select V19 from Master1 where Code=" & ItemCode & ""
            If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
            rsOpBal.Open(tmpQry, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsOpBal.RecordCount > 0 Then
                Do While rsOpBal.EOF = False
                    If IsDBNull(rsOpBal.Fields("V19").Value) = False Then
                        ' Mode 2 starts from master V19 and is overridden below by the latest type
                        ' 9 movement.
                        MainCnvFact = rsOpBal.Fields("V19").Value
                    End If
                    rsOpBal.MoveNext()
                Loop
            End If

            tmpQry = "select top 1 v145,v146,v147,v151 from tran2 where mastercode1=" & ItemCode & " and vchtype=9 and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & "  "
            tmpQry += " order by dated desc "

            If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
            rsOpBal.Open(tmpQry, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsOpBal.RecordCount > 0 Then
                Do While rsOpBal.EOF = False
                    If IsDBNull(rsOpBal.Fields("v145").Value) = False Then
                        ' The quantity is negated before dividing, so a row with v145 -4 and v151
                        ' 48 yields a rate of 12.
                        MainCnvFact = CDbl(rsOpBal.Fields("v151").Value) / CDbl(rsOpBal.Fields("v145").Value * -1)
                    End If
                    rsOpBal.MoveNext()
                Loop
            End If
            ' Same rule as mode 1: the value stays 0 unless a nonzero rate was found.
            If MainCnvFact <> 0 Then
                MainQtyCurr = mainQtyOpn * MainCnvFact
            End If
        ElseIf CostFiFo = 0 Then
            'FIFO
            Dim tPrice As Double = 0
            Dim exQty As Double = 0
            Dim prevQty As Double = 0
            Dim curPrice As Double = 0
            Dim ExQty1 As Double = 0
            Dim ExAmt As Double = 0
            Dim CurrQty As Double = 0
            Dim PrevAmt As Double = 0
            Dim CurrAmt As Double = 0
            Dim BalQty As Double = 0
            Dim BalAmt As Double = 0
            Dim ExAmt1 As Double = 0

            ' Layer arrays hold the quantity, unit price and amount of each receipt still in
            ' stock, in receipt order. They start with indexes 0 to 1000 and grow by 1000 whenever
            ' k reaches the upper bound.
            Dim ARQty(1000) As Double
            Dim ARPrice(1000) As Double
            Dim ARAmt(1000) As Double
            Dim tmpStk As Double = 0
            Dim tmpStk1 As Double = 0
            Dim k As Integer

            ' tmpStk is the net stock on hand: opening quantity plus all qualifying movements.
            ' This query applies the series exclusion directly on tran2.seriescode rather than
            ' through tran1.
            tmpQry = " select sum(v1) as ItmStk from ( "
            tmpQry += " select v1 from masteropnitem where mastercode1=" & ItemCode & "   "
            tmpQry += " union all"
            tmpQry += " select v145  from tran2 where trantype=1 and   mastercode1=" & ItemCode & " and dated <=  " & MasterStuctures.KP_DateQry(Dated, 0) & "     and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            tmpQry += " and vchtype in (9,2) and adjrectype not in (25,8)"
            tmpQry += " union all"
            tmpQry += " select v145  from tran2 where trantype=1 and   mastercode1=" & ItemCode & " and dated <=  " & MasterStuctures.KP_DateQry(Dated, 0) & "     and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            tmpQry += " and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)"
            tmpQry += " ) as v    "

            If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
            rsOpBal.Open(tmpQry, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If rsOpBal.RecordCount > 0 Then
                Do While rsOpBal.EOF = False
                    If IsDBNull(rsOpBal.Fields("ItmStk").Value) = False Then
                        tmpStk = rsOpBal.Fields("ItmStk").Value
                    End If
                    rsOpBal.MoveNext()
                Loop
            End If

            ' BalQty starts as the sum of all negative movements, a value of zero or below. It is
            ' the outflow quantity that the oldest receipts must absorb first.
            tmpQry = " select sum(v145) as negstk from (  "
            tmpQry += " select v145 from tran2 where trantype=1 and   mastercode1=" & ItemCode & "   and dated <=  " & MasterStuctures.KP_DateQry(Dated, 0) & "  and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            tmpQry += " and vchtype in (9,2) and adjrectype not in (25,8)  and v145<0"
            tmpQry += " union all"
            tmpQry += " select v145 from tran2 where trantype=1 and   mastercode1=" & ItemCode & "   and dated <=  " & MasterStuctures.KP_DateQry(Dated, 0) & "  and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            tmpQry += " and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)  and v145<0"
            tmpQry += " ) as v  "
            If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
            rsOpBal.Open(tmpQry, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            BalQty = 0
            If rsOpBal.RecordCount > 0 Then
                Do While rsOpBal.EOF = False
                    If IsDBNull(rsOpBal.Fields("negstk").Value) = False Then
                        BalQty = rsOpBal.Fields("negstk").Value
                    End If
                    rsOpBal.MoveNext()
                Loop
            End If

            ' Receipt rows only, all with a positive quantity, so the price division below never
            ' divides by zero. Opening rows carry constant placeholder values for the sort
            ' columns, and the ORDER BY lays receipts out oldest first.
            tmpQry = " select * from ( "
            tmpQry += " select v1,v4,0 as vchtype,'' as dated,0 as vchcode from masteropnitem where mastercode1=" & ItemCode & "   and v1>0 "
            tmpQry += " union all"
            tmpQry += " select v145,v151,vchtype,dated,vchcode from tran2 where trantype=1 and mastercode1=" & ItemCode & "   and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " and v145>0 and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            tmpQry += " and vchtype in (9,2) and adjrectype not in (25,8)"
            tmpQry += " union all"
            tmpQry += " select v145,v151,vchtype,dated,vchcode from tran2 where trantype=1 and mastercode1=" & ItemCode & "   and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " and v145>0 and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            tmpQry += " and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)"
            tmpQry += " ) as v order by dated,vchcode,vchtype asc"

            If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
            rsOpBal.Open(tmpQry, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            ' Clears indexes 0 to 999; index 1000 already holds the default 0 for a new Double
            ' array.
            k = 0
            For k = 0 To 999
                ARQty(k) = 0
                ARPrice(k) = 0
                ARAmt(k) = 0
            Next

            k = 0
            If rsOpBal.RecordCount > 0 Then
                Do While rsOpBal.EOF = False
                    ' With negative net stock no layers are stored, so ExAmt below stays 0.
                    If tmpStk >= 0 Then
                        CurrQty = 0
                        CurrAmt = 0
                        curPrice = 0

                        ' Each receipt first absorbs the outstanding outflow. Example: BalQty -30,
                        ' then receipts of 20 at 5 and 50 at 6. The first gives CurrQty -10, so no
                        ' layer is stored and BalQty becomes -10. The second gives CurrQty 40 and
                        ' stores the layer (40, 6, 240).
                        CurrQty = CDbl(rsOpBal.Fields("v1").Value) + BalQty
                        CurrAmt = rsOpBal.Fields("v4").Value
                        ' The unit price comes from the full receipt, and the amount is then
                        ' rescaled to only the quantity left after absorbing outflow.
                        curPrice = CurrAmt / CDbl(rsOpBal.Fields("v1").Value)
                        CurrAmt = curPrice * CurrQty

                        ' A receipt that absorbs the outflow only partly carries the remaining
                        ' negative quantity forward to the next receipt.
                        If CDbl(rsOpBal.Fields("v1").Value) + BalQty > 0 Then
                            BalQty = BalQty
                        Else
                            BalQty = CDbl(rsOpBal.Fields("v1").Value) + BalQty
                        End If

                        ' Only receipts with quantity left become layers, and the pending outflow
                        ' is cleared once one does.
                        If CurrQty > 0 Then
                            BalQty = 0
                            ' Grows all three arrays together so their indexes stay aligned.
                            If k >= ARQty.GetUpperBound(0) Then
                                ReDim Preserve ARQty(k + 1000)
                                ReDim Preserve ARPrice(k + 1000)
                                ReDim Preserve ARAmt(k + 1000)
                            End If
                            ARQty(k) = CurrQty
                            ARPrice(k) = curPrice
                            ARAmt(k) = CurrAmt
                            k = k + 1
                        End If
                    Else
                        curPrice = 0
                        curPrice = CDbl(rsOpBal.Fields("v4").Value) / CDbl(rsOpBal.Fields("v1").Value)
                    End If
                    rsOpBal.MoveNext()
                Loop
            End If


            ' Prices tmpStk units across the layers from the oldest. A layer smaller than the
            ' remaining need is taken whole, and the need becomes negative. Example: stock 60 with
            ' layers (40, 6) and (50, 7): 240 from the first, then 20 × 7 = 140 from the second,
            ' for 380.
            If tmpStk > 0 Then
                exQty = tmpStk
                ExAmt = 0
                ExAmt1 = 0
                CurrAmt = 0
                PrevAmt = 0
                For k = 0 To ARQty.GetUpperBound(0) - 1
                    ' A zero quantity marks the first unused slot, so the loop ends in the branch
                    ' below that prices any remaining need at the last full layer's price.
                    If ARQty(k) <> 0 AndAlso ARQty(k) - Math.Abs(exQty) < 0 Then
                        exQty = ARQty(k) - Math.Abs(exQty)
                        ExAmt = ExAmt + ARAmt(k)
                        PrevAmt = ARPrice(k)
                    Else
                        If ARQty(k) <> 0 Then
                            If exQty < 0 Then
                                CurrAmt = exQty * -1 * ARPrice(k)
                            Else
                                CurrAmt = exQty * ARPrice(k)
                            End If
                            ExAmt = ExAmt + CurrAmt
                            Exit For
                        Else
                            If exQty < 0 Then
                                ' Runs when the layers are used up before the stock is covered.
                                ' The remainder is priced at PrevAmt, or at 0 if no layer was
                                ' taken whole.
                                CurrAmt = exQty * -1 * PrevAmt
                            Else
                                CurrAmt = exQty * PrevAmt
                            End If
                            ExAmt = ExAmt + CurrAmt
                            Exit For
                        End If
                    End If
                Next
            End If
            ' ExAmt remains 0 whenever the net stock is zero or negative.
            MainQtyCurr = ExAmt
        ElseIf CostFiFo = 3 Then
            tmpQry = ""
            ' Opening quantity and value seed the running figures for mode 3.
            tmpQry += "select sum(v1) as MainOpnStock,sum(v4) as OpnValue from masteropnitem where mastercode1=" & ItemCode & " "
            If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
            rsOpBal.Open(tmpQry, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            Dim MainQty As Double = 0
            Dim CurrRate As Double = 0
            Dim CumTotQty As Double = 0
            Dim CumTotAmt As Double = 0
            Dim CurrAmt As Double = 0
            Dim currtotAmt As Double = 0

            If rsOpBal.RecordCount > 0 Then
                If IsDBNull(rsOpBal.Fields("MainOpnStock").Value) = False Then
                    ' CumTotQty is the running quantity. CumTotAmt also starts as a quantity and
                    ' is reset to the running quantity after each voucher, so it holds the
                    ' previous step's quantity and serves as the divisor for the current rate.
                    CumTotQty = rsOpBal.Fields("MainOpnStock").Value
                End If
                If IsDBNull(rsOpBal.Fields("MainOpnStock").Value) = False Then
                    CumTotAmt = rsOpBal.Fields("MainOpnStock").Value
                End If
                If IsDBNull(rsOpBal.Fields("OpnValue").Value) = False Then
                    CurrAmt = rsOpBal.Fields("OpnValue").Value
                End If
            End If

            ' Same movement filters as the mode 1/2/5 total, but summed per voucher line and
            ' processed in date, vchcode and vchno order.
            tmpQry = "select dated,vchcode,vchno,vchtype,srno"
            tmpQry += ",sum(V145) as T_Main,sum(V151) as T_Total from ("
            tmpQry += " select dated,vchcode,vchno,vchtype,srno"
            tmpQry += ",v145,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & "  and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " " & filter1 & " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  "
            tmpQry += " union all "
            tmpQry += " select dated,vchcode,vchno,vchtype,srno"
            tmpQry += ",v145,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & " and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & "  and vchtype in (9,2) and adjrectype not in (25,8) "
            tmpQry += " ) as v group by dated,vchcode,vchno,vchtype,srno order by dated,vchcode,vchno"

            If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
            rsOpBal.Open(tmpQry, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' No RecordCount check is needed here: with no rows EOF is true at once and the
            ' opening value becomes the result.
            Do While rsOpBal.EOF = False
                currtotAmt = 0
                If IsDBNull(rsOpBal.Fields("T_Main").Value) = False Then
                    MainQty = rsOpBal.Fields("T_Main").Value
                End If
                If IsDBNull(rsOpBal.Fields("T_Total").Value) = False Then
                    currtotAmt = rsOpBal.Fields("T_Total").Value
                End If
                CumTotQty = CumTotQty + MainQty
                ' An inflow of other voucher types adds its own amount. Example: previous quantity
                ' 10 and amount 100, then 5 units costing 60 give quantity 15 and amount 160.
                If MainQty > 0 Then
                    ' When both the previous quantity and the amount are negative, the amount is
                    ' rescaled as a rate per voucher quantity times the new running quantity.
                    If CumTotAmt < 0 And CurrAmt < 0 Then
                        If rsOpBal.Fields("vchtype").Value = 9 Or rsOpBal.Fields("vchtype").Value = 3 Then
                            CurrAmt = CurrAmt
                        Else
                            CurrAmt = currtotAmt
                        End If
                        CurrAmt = CurrAmt / MainQty * CumTotQty
                    Else
                        ' Voucher types 9 and 3 add no amount of their own; the existing amount is
                        ' re-spread at the previous rate over the new quantity.
                        If rsOpBal.Fields("vchtype").Value = 9 Or rsOpBal.Fields("vchtype").Value = 3 Then
                            CurrAmt = CurrAmt
                            If CumTotAmt <> 0 Then
                                CurrAmt = CurrAmt / CumTotAmt * CumTotQty
                            Else
                                ' Used when the previous quantity is zero. CurrRate holds the last
                                ' rate set by an outflow, or 0 if none has occurred yet.
                                CurrAmt = CurrRate * CumTotQty
                            End If
                        Else
                            CurrAmt = CurrAmt + currtotAmt
                        End If
                    End If
                    CumTotAmt = CumTotQty
                Else
                    ' An outflow keeps the average rate and applies it to the reduced quantity.
                    ' Continuing the example, issuing 3 gives a rate of 160/15 ≈ 10.667 and an
                    ' amount of 128 for 12 units.
                    If CumTotAmt < 0 And CurrAmt < 0 Then
                        CurrAmt = CurrAmt
                    Else
                        If CumTotAmt <> 0 Then
                            CurrRate = CurrAmt / CumTotAmt
                        End If
                        CumTotAmt = CumTotQty
                        CurrAmt = CurrRate * CumTotQty
                    End If
                End If
                ' A negative running quantity always leaves a non-positive amount.
                If CumTotQty < 0 And CurrAmt > 0 Then CurrAmt = CurrAmt * -1
                rsOpBal.MoveNext()
            Loop
            MainQtyCurr = CurrAmt
        End If

        If MainQtyCurr <> 0 Then
            ' Both branches assign the value that NumToWords.KPCurrencyFormat returns for two
            ' places to the Double result.
            ItemCostingValueWithoutMC = NumToWords.KPCurrencyFormat(MainQtyCurr, 2)
        Else
            ItemCostingValueWithoutMC = NumToWords.KPCurrencyFormat(0, 2)
        End If
        ' Leaving through the Try block still runs the Finally block.
        Exit Function
        Finally
            ' Runs on every exit. Without a Catch, any query or conversion error still closes the
            ' recordset and then propagates to the caller.
            If rsOpBal.State = ADODB.ObjectStateEnum.adStateOpen = True Then rsOpBal.Close()
        End Try
    End Function

End Class
