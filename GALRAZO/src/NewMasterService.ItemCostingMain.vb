' Works out a per-unit cost for an item as of a date, for the given ItemCode and MCCode. The
' caller's voucher type and Mode first decide whether to return the supplied Price unchanged.
' Otherwise the costing method and decimal places come from Configuration2, and a flag on the
' item's master1 row can override the method. The chosen branch then reads opening rows from
' masteropnitem and movement rows from tran2 dated on or before Dated, leaving out the voucher
' named by vchcode, and turns them into a rate. Every query reuses one client-side ADODB recordset
' on GlobalConntion.KP_DBFY_Conn, closing it before each reopen.
Imports DenServices

Partial Public Class NewMasterService

    ''' <summary>
    ''' Returns the cost per unit as a Double, or 0 when no rate can be found. When qty is nonzero,
    ''' the costing branches other than method 0 simply return Price. Method 0 instead uses qty as
    ''' the stock to value.
    ''' </summary>
    Public Function ItemCosting_Main(ByVal ItemCode As Int64, ByVal MCCode As Int64, ByVal Dated As DateTime, ByVal qty As Double, Optional ByVal vchcode As Double = 0,
                              Optional ByVal Price As Double = 0, Optional ByVal vchtype As Int64 = 0, Optional ByVal Mode As String = "", Optional ByVal txtype2 As String = "") As Double
        ItemCosting_Main = 0

        ' Voucher types 5, 8, 6, 31, 40 and 0 go on to the costing below. Types 11 and 4 depend on
        ' Mode, and every other type returns Price at once. Those early exits skip the final
        ' KPCurrencyFormat pass at the end.
        If (vchtype = 5 Or vchtype = 8 Or vchtype = 6 Or vchtype = 31 Or vchtype = 40) Then
        ElseIf vchtype = 11 Or vchtype = 4 Then
            ' Each of the first three Mode values also differs from "Sales Return Challan", so
            ' this test passes for every Mode except that one. Only a sales return challan of type
            ' 11 or 4 reaches the costing.
            If (Mode = "Purchase Challan" Or Mode = "Sales Challan" Or Mode = "Purchase Return Challan" Or Mode <> "Sales Return Challan") Then
                ItemCosting_Main = Price
                Exit Function
            End If
        ElseIf vchtype = 0 Then
        Else
            ItemCosting_Main = Price
            Exit Function
        End If

        Dim my_recordset As ADODB.Recordset
        Dim Query As String

        Dim DecPnt As Integer = 2
        Dim ActOpnDt As DateTime

        ' These are the fallbacks: method 0 and two decimals are used when the Configuration2 row
        ' is missing.
        Dim CostingMethod As Integer = 0

        my_recordset = New ADODB.Recordset
        my_recordset.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Query = "Select v1,v8 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        If my_recordset.State = ADODB.ObjectStateEnum.adStateOpen Then my_recordset.Close()
        my_recordset.Open(Query, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If my_recordset.RecordCount > 0 Then
            CostingMethod = CInt(my_recordset.Fields("v1").Value)
            DecPnt = CInt(my_recordset.Fields("v8").Value)
        End If

        ' When b23 on the item's own row equals -1, the item's v56 replaces the method read from
        ' the configuration.
        Query = "Select b23,v56 FROM master1 where code = " & ItemCode & ""
        If my_recordset.State = ADODB.ObjectStateEnum.adStateOpen Then my_recordset.Close()
        my_recordset.Open(Query, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If my_recordset.RecordCount > 0 Then
            If my_recordset.Fields("b23").Value = -1 Then
                CostingMethod = CInt(my_recordset.Fields("v56").Value)
            End If
        End If

        Dim MainOpStk As Double = 0, ItmRate As Double = 0, ItmVal As Double = 0
        ' The list excludes types 9 and 2. The second half of each union adds them back under its
        ' own adjrectype filter, so no row is counted twice.
        Dim wherecond As String = "and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)"
        Dim rsGetOpening As New ADODB.Recordset()
        Dim ItmSelQry As String = ""

        ' For methods 1, 5 and 2, MainOpStk ends as the opening quantity plus the sum of v145 over
        ' the qualifying movements up to Dated.
        If (CostingMethod = 1 Or CostingMethod = 5 Or CostingMethod = 2) Then  'AVG,OL
            ItmSelQry = "select sum(v1) as MainOpnStock,sum(v4) as MainOpnAmt from masteropnitem where mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " "

            If my_recordset.State = ADODB.ObjectStateEnum.adStateOpen Then my_recordset.Close()
            my_recordset.Open(ItmSelQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If my_recordset.RecordCount > 0 Then
                If Not IsDBNull(my_recordset.Fields("MainOpnStock").Value) Then
                    MainOpStk = my_recordset.Fields("MainOpnStock").Value
                End If
            End If

            ItmSelQry = ""
            ItmSelQry += "select sum(V145) as T_Main from ( "
            ' vchcode<> leaves out the rows of the voucher being costed, so its own lines do not
            ' feed its cost.
            ItmSelQry += "select v145 from tran2 where trantype=1 and mastercode1=" & ItemCode & "  and vchcode<>" & vchcode & " and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " " & wherecond
            ' Here the series filter runs through tran1 and applies only to the first half. The
            ' type 9/2 half below has no series filter.
            ItmSelQry += " and mastercode2=" & MCCode & " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  "
            ItmSelQry += " union all "
            ItmSelQry += "select v145 from tran2 where trantype=1 and mastercode1=" & ItemCode & "  and vchcode<>" & vchcode & " and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & ""
            ItmSelQry += " and mastercode2=" & MCCode & " and vchtype in (9,2) and adjrectype not in (25,8) "
            ItmSelQry += " ) as v "
            If my_recordset.State = ADODB.ObjectStateEnum.adStateOpen Then my_recordset.Close()
            my_recordset.Open(ItmSelQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If my_recordset.RecordCount > 0 Then
                If Not IsDBNull(my_recordset.Fields("T_Main").Value) Then
                    MainOpStk = MainOpStk + my_recordset.Fields("T_Main").Value
                End If
            End If

        Else
            MainOpStk = 0
        End If

        ItmSelQry = ""
        If CostingMethod = 1 Then 'AVG
            ' Rate precedence, lowest to highest: master1.V22, then opening amount over opening
            ' quantity, then the latest type 2 movement. For example, an opening of 10 for 500
            ' gives 50, but a later type 2 row with v145 4 and v151 220 overrides it to 55.
            If qty = 0 Then
                ItmSelQry = "select V22 from Master1 where Code=" & ItemCode & ""
                If my_recordset.State = ADODB.ObjectStateEnum.adStateOpen Then my_recordset.Close()
                my_recordset.Open(ItmSelQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If my_recordset.RecordCount > 0 Then
                    While Not my_recordset.EOF
                        If Not IsDBNull(my_recordset.Fields("V22").Value) Then
                            ItmRate = my_recordset.Fields("V22").Value
                        End If
                        my_recordset.MoveNext()
                    End While
                End If

                ItmSelQry = "select sum(v1) as MQty,Sum(v4) as MAmt from masteropnitem where mastercode1=" & ItemCode & "   and mastercode2=" & MCCode & " "
                If my_recordset.State = ADODB.ObjectStateEnum.adStateOpen Then my_recordset.Close()
                my_recordset.Open(ItmSelQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If my_recordset.RecordCount > 0 Then
                    While Not my_recordset.EOF
                        ' The opening rate is used only when the opening quantity is non-null and
                        ' nonzero, so an empty opening keeps the V22 rate.
                        If Not IsDBNull(my_recordset.Fields("MQty").Value) AndAlso CDbl(my_recordset.Fields("MQty").Value) <> 0 Then
                            ItmRate = CDbl(my_recordset.Fields("MAmt").Value) / CDbl(my_recordset.Fields("MQty").Value)
                        End If
                        my_recordset.MoveNext()
                    End While
                End If

                ' TOP 1 with ORDER BY dated DESC picks the single latest type 2 row on or before
                ' Dated. Rows sharing that date come in no defined order.
                ItmSelQry = "select top 1 v145 ,v151 from tran2 where mastercode1=" & ItemCode & " and vchcode<>" & vchcode & " and vchtype=2 and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " "
                ItmSelQry = ItmSelQry & " and mastercode2=" & MCCode & " "
                ItmSelQry += " order by dated desc "
                If my_recordset.State = ADODB.ObjectStateEnum.adStateOpen Then my_recordset.Close()
                my_recordset.Open(ItmSelQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If my_recordset.RecordCount > 0 Then
                    While Not my_recordset.EOF
                        If Not IsDBNull(my_recordset.Fields("v145").Value) Then
                            ItmRate = CDbl(my_recordset.Fields("v151").Value) / CDbl(my_recordset.Fields("v145").Value)
                        End If
                        my_recordset.MoveNext()
                    End While
                End If

                ' If every source gave 0, the result stays at 0.
                If ItmRate <> 0 Then ItemCosting_Main = ItmRate
            Else
                ItemCosting_Main = Price
            End If
        ElseIf CostingMethod = 5 Then 'OL
            If qty = 0 Then
                ItmSelQry = "select v31 from master1 where code=" & ItemCode & " "
                If my_recordset.State = ADODB.ObjectStateEnum.adStateOpen Then my_recordset.Close()
                my_recordset.Open(ItmSelQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If my_recordset.RecordCount > 0 Then
                    While Not my_recordset.EOF
                        ' master1.v31 is returned as it stands, with no fallback. If no row
                        ' matches, the result stays 0.
                        ItemCosting_Main = my_recordset.Fields("v31").Value
                        my_recordset.MoveNext()
                    End While
                End If
            Else
                ItemCosting_Main = Price
            End If
        ElseIf CostingMethod = 2 Then
            If qty = 0 Then
                ItmSelQry = "select v19 from Master1 where Code=" & ItemCode & ""
                If my_recordset.State = ADODB.ObjectStateEnum.adStateOpen Then my_recordset.Close()
                my_recordset.Open(ItmSelQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If my_recordset.RecordCount > 0 Then
                    While Not my_recordset.EOF
                        If Not IsDBNull(my_recordset.Fields("V19").Value) Then
                            ItmRate = my_recordset.Fields("V19").Value
                        End If
                        my_recordset.MoveNext()
                    End While
                End If

                ' The latest type 9 row sets the rate. v145 is negated so that a negative quantity
                ' gives a positive rate: v145 -5 with v151 300 gives 60.
                ItmSelQry = "select top 1 v145,v146,v147,v151 from tran2 where mastercode1=" & ItemCode & " and vchcode<>" & vchcode & " and vchtype=9 and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & "  "
                ItmSelQry = ItmSelQry & " and mastercode2=" & MCCode & " "
                ItmSelQry += " order by dated desc "
                If my_recordset.State = ADODB.ObjectStateEnum.adStateOpen Then my_recordset.Close()
                my_recordset.Open(ItmSelQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If my_recordset.RecordCount > 0 Then
                    While Not my_recordset.EOF
                        If Not IsDBNull(my_recordset.Fields("v145").Value) Then
                            ItmRate = CDbl(my_recordset.Fields("v151").Value) / CDbl(my_recordset.Fields("v145").Value * -1)
                        End If
                        my_recordset.MoveNext()
                    End While
                End If

                If ItmRate <> 0 Then ItemCosting_Main = ItmRate
            Else
                ItemCosting_Main = Price
            End If
        ElseIf CostingMethod = 0 Then 'LIFO
            ' The qarr, Amtarr and prr arrays hold the remaining quantity, unit rate and value of
            ' each inward layer, in order starting at index 0. A zero qarr entry marks the end of
            ' the filled layers.
            Dim InwQty As Double = 0, ItmStk As Double = 0, PInwVal As Double = 0, FNewAmt As Double = 0
            Dim qarr() As Double, Amtarr() As Double, prr() As Double
            Dim iqty As Double = 0, NegQty As Double = 0, LastRate As Double = 0
            Dim i As Integer
            ReDim qarr(1000), Amtarr(1000), prr(1000)

            ' ItmStk is the stock to be valued. When qty is 0 it is the closing stock: opening
            ' plus all qualifying movements up to Dated. Otherwise it is qty itself.
            If qty = 0 Then
                ItmSelQry = " select sum(v1) as ItmStk from ( "
                ItmSelQry += " select v1 from masteropnitem where mastercode1=" & ItemCode & " and mastercode2=" & MCCode & "  "
                ItmSelQry += " union all"
                ItmSelQry += " select v145  from tran2 where trantype=1 and vchcode<>" & vchcode & " and mastercode1=" & ItemCode & " and dated <=  " & MasterStuctures.KP_DateQry(Dated, 0) & "   and mastercode2=" & MCCode & " and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
                ItmSelQry = ItmSelQry & " and vchtype in (9,2) and adjrectype not in (25,8)"
                ItmSelQry += " union all"
                ItmSelQry += " select v145  from tran2 where trantype=1 and vchcode<>" & vchcode & " and mastercode1=" & ItemCode & " and dated <=  " & MasterStuctures.KP_DateQry(Dated, 0) & "   and mastercode2=" & MCCode & " and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
                ItmSelQry += " and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)"
                ItmSelQry = ItmSelQry & " ) as v    "
                If my_recordset.State = ADODB.ObjectStateEnum.adStateOpen Then my_recordset.Close()
                my_recordset.Open(ItmSelQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If my_recordset.RecordCount > 0 Then
                    While Not my_recordset.EOF
                        If Not IsDBNull(my_recordset.Fields("ItmStk").Value) Then
                            ItmStk = my_recordset.Fields("ItmStk").Value
                        End If
                        my_recordset.MoveNext()
                    End While
                End If
            Else
                ItmStk = qty
            End If

            ' NegQty is the total of all outward (negative) movements. The layer loop below uses
            ' it to consume inward layers from the earliest.
            ItmSelQry = " select sum(v145) as negstk from (  "
            ItmSelQry += " select v145 from tran2 where trantype=1 and vchcode<>" & vchcode & " and mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " and dated <=  " & MasterStuctures.KP_DateQry(Dated, 0) & "  and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            ItmSelQry = ItmSelQry & " and vchtype in (9,2) and adjrectype not in (25,8)  and v145<0"
            ItmSelQry += " union all"
            ItmSelQry += " select v145 from tran2 where trantype=1 and vchcode<>" & vchcode & " and mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " and dated <=  " & MasterStuctures.KP_DateQry(Dated, 0) & "  and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            ItmSelQry += " and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)  and v145<0"
            ItmSelQry = ItmSelQry & " ) as v  "
            If my_recordset.State = ADODB.ObjectStateEnum.adStateOpen Then my_recordset.Close()
            my_recordset.Open(ItmSelQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            NegQty = 0
            If my_recordset.RecordCount > 0 Then
                While Not my_recordset.EOF
                    If Not IsDBNull(my_recordset.Fields("negstk").Value) Then
                        NegQty = my_recordset.Fields("negstk").Value
                    End If
                    my_recordset.MoveNext()
                End While
            End If

            ' Inward layers are the positive opening rows plus positive movements, sorted by
            ' dated, vchcode and vchtype. Opening rows carry vchtype 0, an empty dated and vchcode
            ' 0.
            ItmSelQry = " select * from ( "
            ItmSelQry = ItmSelQry & " select v1,v4,0 as vchtype,'' as dated,0 as vchcode from masteropnitem where mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " and v1>0 "
            ItmSelQry += " union all"
            ItmSelQry = ItmSelQry & " select v145,v151,vchtype,dated,vchcode from tran2 where trantype=1 and mastercode1=" & ItemCode & " and vchcode<>" & vchcode & " and mastercode2=" & MCCode & " and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " and v145>0 and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            ItmSelQry = ItmSelQry & " and vchtype in (9,2) and adjrectype not in (25,8)"
            ItmSelQry += " union all"
            ItmSelQry = ItmSelQry & " select v145,v151,vchtype,dated,vchcode from tran2 where trantype=1 and mastercode1=" & ItemCode & " and vchcode<>" & vchcode & " and mastercode2=" & MCCode & " and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " and v145>0 and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            ItmSelQry = ItmSelQry & " and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)"
            ItmSelQry = ItmSelQry & " ) as v order by dated,vchcode,vchtype asc"
            If my_recordset.State = ADODB.ObjectStateEnum.adStateOpen Then my_recordset.Close()
            my_recordset.Open(ItmSelQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            i = 0
            For i = 0 To 999
                qarr(i) = 0
                Amtarr(i) = 0
                prr(i) = 0
            Next
            i = 0

            If my_recordset.RecordCount > 0 Then
                While Not my_recordset.EOF
                    If ItmStk >= 0 Then
                        iqty = 0
                        PInwVal = 0
                        FNewAmt = 0
                        ' Outflows eat into this layer first. For example, with NegQty -15 and
                        ' layers 10@5 and 20@6, the first gives iqty -5 and is dropped, carrying
                        ' -5 forward. The second keeps 15@6, valued at 90.
                        iqty = CDbl(my_recordset.Fields("v1").Value) + NegQty

                        PInwVal = my_recordset.Fields("v4").Value
                        FNewAmt = PInwVal / CDbl(my_recordset.Fields("v1").Value)
                        PInwVal = (FNewAmt * iqty)

                        ' When the layer covers the outflow, nothing is carried over. Otherwise
                        ' the still-negative remainder moves to the next layer.
                        If (CDbl(my_recordset.Fields("v1").Value) + NegQty) > 0 Then
                            NegQty = 0
                        Else
                            NegQty = CDbl(my_recordset.Fields("v1").Value) + NegQty
                        End If

                        If iqty > 0 Then
                            NegQty = 0
                            qarr(i) = iqty
                            Amtarr(i) = FNewAmt
                            prr(i) = PInwVal
                            i = i + 1
                        End If

                    Else
                        FNewAmt = 0
                        FNewAmt = CDbl(my_recordset.Fields("v4").Value) / CDbl(my_recordset.Fields("v1").Value)
                    End If
                    my_recordset.MoveNext()
                End While
            End If

            ' Values ItmStk across the stored layers starting at index 0. Stock 20 over layers
            ' 15@6 and 10@7 gives 90 for the first layer. InwQty becomes -5, and the second layer
            ' adds 5 × 7 = 35, so the rate is 125 / 20 = 6.25.
            If ItmStk > 0 Then
                InwQty = ItmStk
                PInwVal = 0 : FNewAmt = 0 : LastRate = 0 : ItmVal = 0
                i = 0

                For i = 0 To 999
                    If (qarr(i) - InwQty) < 0 Then
                        ' InwQty turns negative and holds the shortfall, so the next layer is
                        ' priced by its absolute value.
                        InwQty = (qarr(i) - InwQty)
                        PInwVal = PInwVal + prr(i)
                        ItmVal = Amtarr(i)
                    Else
                        If qarr(i) <> 0 Then
                            If InwQty < 0 Then
                                LastRate = InwQty * -1 * Amtarr(i)
                            Else
                                LastRate = InwQty * Amtarr(i)
                            End If
                            PInwVal = PInwVal + LastRate
                            Exit For
                        Else
                            ' An empty slot means the layers ran out, so the rest is priced at
                            ' ItmVal, the rate of the last fully used layer.
                            If InwQty < 0 Then LastRate = InwQty * -1 * ItmVal Else LastRate = InwQty * ItmVal
                            PInwVal = PInwVal + LastRate
                            Exit For
                        End If
                    End If
                Next

                FNewAmt = PInwVal / ItmStk
            End If
            ' With ItmStk at 0 or below, this is the rate of the last inward row seen in the loop
            ' above.
            ItemCosting_Main = FNewAmt
        ElseIf CostingMethod = 3 Then 'FIFO
            If qty = 0 Then
                ItmSelQry = ""
                ItmSelQry += "select sum(v1) as MainOpnStock,sum(v4) as OpnValue from masteropnitem where mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " "
                If my_recordset.State = ADODB.ObjectStateEnum.adStateOpen Then my_recordset.Close()
                my_recordset.Open(ItmSelQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Dim MainOpnStock As Double = 0
                ' TMainOpnStock holds the stock as of the last revaluation and Popnval the running
                ' stock value. Both start from the opening totals.
                Dim TMainOpnStock As Double = 0, Popnval As Double = 0
                If my_recordset.RecordCount > 0 Then
                    If Not IsDBNull(my_recordset.Fields("MainOpnStock").Value) Then
                        TMainOpnStock = my_recordset.Fields("MainOpnStock").Value
                    End If
                    If Not IsDBNull(my_recordset.Fields("MainOpnStock").Value) Then
                        MainOpnStock = my_recordset.Fields("MainOpnStock").Value
                    End If
                    If Not IsDBNull(my_recordset.Fields("OpnValue").Value) Then
                        Popnval = my_recordset.Fields("OpnValue").Value
                    End If
                End If
                ItmSelQry = "select dated,vchcode,vchno,vchtype"
                ItmSelQry = ItmSelQry & ",sum(V145) as T_Main,sum(V151) as T_Total from ("
                ItmSelQry = ItmSelQry & " select dated,vchcode,vchno,vchtype"
                ItmSelQry = ItmSelQry & ",v145,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & " and vchcode<>" & vchcode & " and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " " & wherecond
                ItmSelQry = ItmSelQry & " and mastercode2=" & MCCode & " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  "
                ItmSelQry += " union all "
                ItmSelQry += " select dated,vchcode,vchno,vchtype"
                ItmSelQry = ItmSelQry & ",v145,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & " and vchcode<>" & vchcode & " and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & ""
                ItmSelQry = ItmSelQry & " and mastercode2=" & MCCode & " and vchtype in (9,2) and adjrectype not in (25,8) "
                ItmSelQry += " ) as v group by dated,vchcode,vchno,vchtype order by dated,vchcode,vchno"
                If my_recordset.State = ADODB.ObjectStateEnum.adStateOpen Then my_recordset.Close()
                my_recordset.Open(ItmSelQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                Dim MQty As Double = 0, MVal As Double = 0, TP_Qty As Double = 0
                While Not my_recordset.EOF
                    MVal = 0
                    If Not IsDBNull(my_recordset.Fields("T_Main").Value) Then
                        MQty = my_recordset.Fields("T_Main").Value
                    End If
                    If Not IsDBNull(my_recordset.Fields("T_Total").Value) Then
                        MVal = my_recordset.Fields("T_Total").Value
                    End If
                    ' MainOpnStock is the running stock after this voucher. Vouchers come grouped
                    ' and in date order, so each row moves the stock once.
                    MainOpnStock = MainOpnStock + MQty
                    If MQty > 0 Then
                        ' When both the earlier stock and its value are negative, an inward
                        ' voucher revalues the whole new stock at this voucher's rate. Types 9 and
                        ' 3 instead keep the existing value as the base for that rate.
                        If TMainOpnStock < 0 And Popnval < 0 Then
                            If my_recordset.Fields("vchtype").Value = 9 Or my_recordset.Fields("vchtype").Value = 3 Then
                                Popnval = Popnval
                            Else
                                Popnval = MVal
                            End If
                            Popnval = (NumToWords.KPCurrencyFormat(Popnval / MQty, DecPnt)) * MainOpnStock
                        Else
                            ' Type 9 and 3 inward rows revalue the new stock at the earlier
                            ' average rate, or at TP_Qty when the earlier stock was 0. Other
                            ' inward rows add their value to Popnval.
                            If my_recordset.Fields("vchtype").Value = 9 Or my_recordset.Fields("vchtype").Value = 3 Then
                                Popnval = Popnval
                                If TMainOpnStock <> 0 Then Popnval = (NumToWords.KPCurrencyFormat(Popnval / TMainOpnStock, DecPnt)) * MainOpnStock Else Popnval = (NumToWords.KPCurrencyFormat(TP_Qty, DecPnt)) * MainOpnStock
                            Else
                                Popnval = Popnval + MVal
                            End If
                        End If
                        TMainOpnStock = MainOpnStock
                    Else
                        If TMainOpnStock < 0 And Popnval < 0 Then
                            Popnval = Popnval
                        Else
                            ' An outward row takes the current average, Popnval / TMainOpnStock,
                            ' and revalues the remaining stock at that rate. For example, opening
                            ' 10 for 500, then 10 bought for 600, gives 1100 over 20. A sale of 5
                            ' then gives TP_Qty 55 and Popnval 55 × 15 = 825, leaving
                            ' KPCurrencyFormat aside.
                            If TMainOpnStock <> 0 Then
                                TP_Qty = NumToWords.KPCurrencyFormat(Popnval / TMainOpnStock, DecPnt)
                            End If
                            TMainOpnStock = MainOpnStock
                            Popnval = (NumToWords.KPCurrencyFormat(TP_Qty, DecPnt)) * MainOpnStock
                        End If
                    End If

                    ' A positive value on negative stock is negated so that Popnval / MainOpnStock
                    ' stays positive.
                    If MainOpnStock < 0 And Popnval > 0 Then
                        Popnval = Popnval * -1
                    End If

                    my_recordset.MoveNext()
                End While

                ' The result is the value per unit of the closing stock. If the stock nets to 0,
                ' the raw value is returned instead.
                If MainOpnStock <> 0 Then
                    ItemCosting_Main = NumToWords.KPCurrencyFormat(Popnval / MainOpnStock, DecPnt)
                Else
                    ItemCosting_Main = Popnval
                End If
            Else
                ItemCosting_Main = Price
            End If

        End If

        ' Every path that reaches here goes through KPCurrencyFormat with 2 decimals, whatever
        ' DecPnt is. A method number with no branch arrives as 0.
        If ItemCosting_Main <> 0 Then
            ItemCosting_Main = NumToWords.KPCurrencyFormat(ItemCosting_Main, 2)
        Else
            ItemCosting_Main = NumToWords.KPCurrencyFormat(0, 2)
        End If

    End Function

End Class
