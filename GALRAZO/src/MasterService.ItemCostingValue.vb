' Works out the stock value of one item for one MCCode up to and including Dated, and returns it
' rounded to two places. It reads a default valuation method code and rate precision from
' Configuration2. The item's own master1 row replaces that method when its b23 flag is -1, and the
' code then branches on the method code. Codes 1, 5 and 2 multiply an opening-plus-transactions
' quantity by a single rate taken from master1 or from the latest matching tran2 row. Code 0
' builds cost layers from incoming rows and takes them oldest first, while code 3 walks grouped
' voucher lines in date order, carrying a running quantity and value. One recordset on
' KP_DBFY_Conn is reused for every query and is closed before each reopen; any other method code
' returns zero.
Partial Public Class MasterService
    Public Function ItemCostingValue(ByVal ItemCode As Long, MCCode As Long, Dated As Date) As Double
        Dim vCostVal As Double = 0
        Dim KPRs As ADODB.Recordset
        Dim strQry As String
        ' StockValPrec is the decimal count passed to KPCurrencyFormat when rates are rounded. The
        ' Configuration2 row can replace the default of 2.
        Dim StockValPrec As Integer = 2
        Dim KPRs2 As ADODB.Recordset
        Dim StockValMeth As Integer = 0
        Dim vFnStr As String
        StockValPrec = 2

        ' The row with masterCode 6 and MasterType 6 gives the default method (v1) and the
        ' precision (v8). With no such row, method 0 and precision 2 stay.
        strQry = "Select v1,v8 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        KPRs = New ADODB.Recordset
        ' A client-side cursor makes RecordCount return the real row count, which each branch
        ' below checks before it reads fields.
        KPRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If KPRs.State = 1 Then KPRs.Close()
        KPRs.Open(strQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KPRs.RecordCount > 0 Then
            StockValMeth = KPRs.Fields("v1").Value
            StockValPrec = KPRs.Fields("v8").Value
        End If

        '----------------------getting costing method
        strQry = "Select b23,v56 FROM master1 where code = " & ItemCode & ""
        If KPRs.State = 1 Then KPRs.Close()
        KPRs.Open(strQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KPRs.RecordCount > 0 Then
            ' Only a b23 of exactly -1 lets the item's v56 replace the configuration method. Any
            ' other value, or no master1 row, keeps the default.
            If KPRs.Fields("b23").Value = -1 Then
                StockValMeth = KPRs.Fields("v56").Value
            End If
        End If

        Dim vItmPrate As Double = 0
        Dim vItmStock As Double = 0
        Dim vItmAmt As Double = 0
        ' StrFnQry leaves out a fixed list of voucher types, including 9 and 2. Those two are read
        ' back separately with their own adjrectype filter, so the two halves of each union never
        ' hold the same row.
        Dim StrFnQry As String = "and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)"
        Dim KPRs3 As New ADODB.Recordset
        Dim sQry As String = ""
        ' Methods 1, 5 and 2 value a closing quantity at one rate, so the quantity is gathered
        ' first. It is the opening quantity from masteropnitem plus the summed v145 of matching
        ' tran2 rows dated on or before Dated.
        If StockValMeth = 1 Or StockValMeth = 5 Or StockValMeth = 2 Then
            sQry = "select sum(v1) as MainOpnStock,sum(v4) as MainOpnAmt from masteropnitem where mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " "
            If KPRs.State = 1 Then KPRs.Close()
            KPRs.Open(sQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If KPRs.RecordCount > 0 Then
                ' A null sum means there are no opening rows, and the quantity stays at zero.
                If Not IsDBNull(KPRs.Fields("MainOpnStock").Value) Then vItmStock = KPRs.Fields("MainOpnStock").Value
            End If
            sQry = ""
            sQry += "select sum(V145) as T_Main from ( "
            sQry += "select v145 from tran2 where trantype=1 and mastercode1=" & ItemCode & "  and dated <= " & KP_DateQry(Dated) & " " & StrFnQry
            ' Vouchers whose tran1 series code is in the listed set are dropped only from this
            ' first half. The second half, for voucher types 9 and 2, has no series filter and
            ' instead drops adjrectype 25 and 8.
            sQry += " and mastercode2=" & MCCode & " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)) "
            sQry += " union all "
            sQry += "select v145 from tran2 where trantype=1 and mastercode1=" & ItemCode & " and dated <= " & KP_DateQry(Dated) & " and mastercode2=" & MCCode & " and vchtype in (9,2) and adjrectype not in (25,8) "
            sQry += " ) as v "
            If KPRs.State = 1 Then KPRs.Close()
            KPRs.Open(sQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If KPRs.RecordCount > 0 Then
                ' The net movement is added to the opening quantity. For example, an opening of 40
                ' with movements summing to -15 gives a closing quantity of 25.
                If Not IsDBNull(KPRs.Fields("T_Main").Value) Then vItmStock = vItmStock + KPRs.Fields("T_Main").Value
            End If
        Else
            ' Methods 0 and 3 work out their own quantities in separate variables, so this one is
            ' not used for them.
            vItmStock = 0
        End If
        sQry = ""
        ' Method 1 picks its rate by precedence: master1 V22 first, then the opening average, then
        ' the rate of the latest voucher type 2 row. Each later source overwrites the earlier one
        ' only when it yields a value.
        If StockValMeth = 1 Then
            sQry = "select V22 from Master1 where Code=" & ItemCode & ""
            If KPRs.State = 1 Then KPRs.Close()
            KPRs.Open(sQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If KPRs.RecordCount > 0 Then
                While KPRs.EOF = False
                    If Not IsDBNull(KPRs.Fields("V22").Value) Then vItmPrate = KPCurrencyFormat(KPRs.Fields("V22").Value, StockValPrec)
                    KPRs.MoveNext()
                End While
            End If
            sQry = "select sum(v1) as MQty,Sum(v4) as MAmt from masteropnitem where mastercode1=" & ItemCode & "   and mastercode2=" & MCCode & " "
            If KPRs.State = 1 Then KPRs.Close()
            KPRs.Open(sQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If KPRs.RecordCount > 0 Then
                While KPRs.EOF = False
                    ' The opening average is MAmt divided by MQty, so 500 over 20 gives 25. A zero
                    ' or null quantity keeps the V22 rate.
                    If Not IsDBNull(KPRs.Fields("MQty").Value) AndAlso Not KPRs.Fields("MQty").Value = 0 Then vItmPrate = KPCurrencyFormat(CDbl(KPRs.Fields("MAmt").Value) / CDbl(KPRs.Fields("MQty").Value), StockValPrec)
                    KPRs.MoveNext()
                End While
            End If
            ' Top 1 with order by dated desc picks the most recent voucher type 2 row on or before
            ' Dated.
            sQry = "select top 1 v145 ,v151 from tran2 where mastercode1=" & ItemCode & " and vchtype=2 and dated <= " & KP_DateQry(Dated) & " "

            sQry = sQry & " and mastercode2=" & MCCode & " "
            sQry += " order by dated desc "
            If KPRs.State = 1 Then KPRs.Close()
            KPRs.Open(sQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If KPRs.RecordCount > 0 Then
                While KPRs.EOF = False
                    ' The rate is value per unit, v151 / v145, so 1200 over 40 gives 30. A null
                    ' v145 keeps the earlier rate.
                    If Not IsDBNull(KPRs.Fields("v145").Value) Then vItmPrate = KPCurrencyFormat(CDbl(KPRs.Fields("v151").Value) / CDbl(KPRs.Fields("v145").Value), StockValPrec)
                    KPRs.MoveNext()


                End While
            End If
            ' A zero rate leaves the amount at zero.
            If (vItmPrate <> 0) Then
                vItmAmt = vItmStock * vItmPrate
            End If
        ElseIf StockValMeth = 5 Then
            ' Method 5 takes master1 v31 as the rate, rounds it to StockValPrec and multiplies it
            ' by the closing quantity.
            sQry = "select v31 from master1 where code=" & ItemCode & " "
            If KPRs.State = 1 Then KPRs.Close()
            KPRs.Open(sQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If KPRs.RecordCount > 0 Then
                While KPRs.EOF = False
                    vItmAmt = vItmStock * KPCurrencyFormat(KPRs.Fields("v31").Value, StockValPrec)
                    KPRs.MoveNext()
                End While
            End If
        ElseIf StockValMeth = 2 Then
            ' Method 2 starts from master1 V19. It replaces that with the rate of the latest
            ' voucher type 9 row when such a row exists.
            sQry = "select v19 from Master1 where Code=" & ItemCode & ""
            If KPRs.State = 1 Then KPRs.Close()
            KPRs.Open(sQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If KPRs.RecordCount > 0 Then
                While KPRs.EOF = False
                    If Not IsDBNull(KPRs.Fields("V19").Value) Then vItmPrate = KPCurrencyFormat(KPRs.Fields("V19").Value, StockValPrec)
                    KPRs.MoveNext()
                End While
            End If
            sQry = "select top 1 v145,v146,v147,v151 from tran2 where mastercode1=" & ItemCode & " and vchtype=9 and dated <= " & KP_DateQry(Dated) & "  "
            sQry = sQry & " and mastercode2=" & MCCode & " "
            sQry += " order by dated desc "
            If KPRs.State = 1 Then KPRs.Close()
            KPRs.Open(sQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If KPRs.RecordCount > 0 Then
                While KPRs.EOF = False
                    ' v145 is negated before dividing, so a row with v145 of -10 and v151 of 300
                    ' gives a rate of 30. Unlike method 1, the rate is not rounded here; rounding
                    ' happens when the amount is computed below.
                    If Not IsDBNull(KPRs.Fields("v145").Value) Then vItmPrate = CDbl(KPRs.Fields("v151").Value) / CDbl(KPRs.Fields("v145").Value * -1)
                    KPRs.MoveNext()
                End While
            End If
            If (vItmPrate <> 0) Then
                vItmAmt = vItmStock * KPCurrencyFormat(vItmPrate, StockValPrec)
            End If

        ElseIf StockValMeth = 0 Then
            ' Method 0 reads three things: the closing quantity, the sum of outgoing movements,
            ' and every incoming row in date order. The incoming rows become cost layers.
            Dim vOpnMainRemVal As Double = 0
            Dim vInVal As Double = 0
            Dim vBalVal As Double = 0
            Dim vOutRate As Double = 0
            Dim BalVal As Double = 0
            Dim BalStk As Double = 0
            Dim StkOut As Double = 0
            Dim StkIn(1000) As Double
            Dim StkRate(1000) As Double
            Dim StkVal(1000) As Double
            Dim OutPRate As Double = 0

            Dim ItmStkQty As Double = 0
            Dim ItmStkNegQty As Double = 0
            Dim ItmStkNegbal As Double = 0
            Dim OutVal As Double = 0

            ' The closing quantity filters on tran2's own seriescode, not the tran1 subquery used
            ' above, and applies that filter to both transaction halves.
            sQry = " select sum(v1) as ItmStk from ( "
            sQry += " select v1 from masteropnitem where mastercode1=" & ItemCode & " and mastercode2=" & MCCode & "  "
            sQry += " union all"
            sQry += " select v145  from tran2 where trantype=1 and   mastercode1=" & ItemCode & " and dated <=  " & KP_DateQry(Dated) & "  "
            sQry += " and mastercode2=" & MCCode & " and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            sQry += " and vchtype in (9,2) and adjrectype not in (25,8)"
            sQry += " union all"
            sQry += " select v145  from tran2 where trantype=1 and   mastercode1=" & ItemCode & " and dated <=  " & KP_DateQry(Dated) & "  "
            sQry += " and mastercode2=" & MCCode & " and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            sQry += " and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)"
            sQry += " ) as v    "
            If KPRs.State = 1 Then KPRs.Close()
            KPRs.Open(sQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If KPRs.RecordCount > 0 Then
                While KPRs.EOF = False
                    If Not IsDBNull(KPRs.Fields("ItmStk").Value) Then ItmStkQty = KPRs.Fields("ItmStk").Value
                    KPRs.MoveNext()
                End While
            End If
            ' negstk sums only rows with negative v145, so it is zero or below. It is later netted
            ' against the earliest layers.
            sQry = " select sum(v145) as negstk from (  "
            sQry += " select v145 from tran2 where trantype=1 and   mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " and dated <=  " & KP_DateQry(Dated) & " "
            sQry += " and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            sQry += " and vchtype in (9,2) and adjrectype not in (25,8)  and v145<0"
            sQry += " union all"
            sQry += " select v145 from tran2 where trantype=1 and   mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " and dated <=  " & KP_DateQry(Dated) & " "
            sQry += " and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            sQry += " and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)  and v145<0"
            sQry += " ) as v  "
            If KPRs.State = 1 Then KPRs.Close()
            KPRs.Open(sQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ItmStkNegbal = 0
            If KPRs.RecordCount > 0 Then
                While KPRs.EOF = False
                    If Not IsDBNull(KPRs.Fields("negstk").Value) Then ItmStkNegbal = KPRs.Fields("negstk").Value
                    KPRs.MoveNext()
                End While
            End If
            ' Only rows with a positive quantity enter. Each one is a candidate layer with
            ' quantity v1 and value v4, read in dated, vchcode, vchtype order.
            sQry = " select * from ( "
            sQry += " select v1,v4,0 as vchtype,'' as dated,0 as vchcode from masteropnitem where mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " and v1>0 "
            sQry += " union all"
            sQry += " select v145,v151,vchtype,dated,vchcode from tran2 where trantype=1 and mastercode1=" & ItemCode & "  and mastercode2=" & MCCode & " and dated <= " & KP_DateQry(Dated) & " and v145>0"
            sQry += " and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            sQry += " and vchtype in (9,2) and adjrectype not in (25,8)"
            sQry += " union all"
            sQry += " select v145,v151,vchtype,dated,vchcode from tran2 where trantype=1 and mastercode1=" & ItemCode & "   and mastercode2=" & MCCode & " and dated <= " & KP_DateQry(Dated) & " and v145>0"
            sQry += " and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491) "
            sQry += " and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)"
            sQry += " ) as v order by dated,vchcode,vchtype asc"
            If KPRs.State = 1 Then KPRs.Close()
            KPRs.Open(sQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            Dim b As Integer
            b = 0
            ' Clears the layer arrays before building. More slots are added when needed.
            For b = 0 To 999
                StkIn(b) = 0
                StkRate(b) = 0
                StkVal(b) = 0
            Next
            b = 0
            If KPRs.RecordCount > 0 Then
                While KPRs.EOF = False
                    ' When closing stock is not negative, the remaining negative balance is taken
                    ' off each incoming row before the row becomes a layer. This way, outflows use
                    ' up the oldest layers first.
                    If ItmStkQty >= 0 Then
                        StkOut = 0
                        OutPRate = 0
                        BalVal = 0
                        ' StkOut is what is left of the row, and BalVal is that remainder valued
                        ' at the row's own rate. For example, a 10-unit row worth 50 with a
                        ' balance of -4 leaves 6 units at 5, valued 30.
                        StkOut = CDbl(KPRs.Fields("v1").Value) + ItmStkNegbal
                        BalVal = KPRs.Fields("v4").Value
                        OutPRate = BalVal / CDbl(KPRs.Fields("v1").Value)
                        BalVal = OutPRate * StkOut
                        ' A row that absorbs the whole negative balance has it cleared just below.
                        ' Otherwise the balance shrinks by the row quantity and carries on: -15
                        ' against a 10-unit row becomes -5, and no layer is stored.
                        If CDbl(KPRs.Fields("v1").Value) + ItmStkNegbal > 0 Then
                            ItmStkNegbal = ItmStkNegbal
                        Else
                            ItmStkNegbal = CDbl(KPRs.Fields("v1").Value) + ItmStkNegbal
                        End If
                        If StkOut > 0 Then
                            ItmStkNegbal = 0
                            ' When b reaches the upper bound, the three arrays grow by one slot
                            ' together and keep the layers already stored.
                            If b >= UBound(StkIn) Then
                                ReDim Preserve StkIn(b + 1)
                                ReDim Preserve StkRate(b + 1)
                                ReDim Preserve StkVal(b + 1)
                            End If
                            StkIn(b) = StkOut
                            StkRate(b) = OutPRate
                            StkVal(b) = BalVal
                            b = b + 1
                        End If
                    Else
                        ' With a negative closing quantity no layers are stored, and the valuation
                        ' loop below is skipped, so the amount is zero.
                        OutPRate = 0
                        OutPRate = CDbl(KPRs.Fields("v4").Value) / CDbl(KPRs.Fields("v1").Value)
                    End If
                    KPRs.MoveNext()
                End While
            End If
            If ItmStkQty > 0 Then
                BalStk = ItmStkQty
                BalVal = 0
                OutPRate = 0
                OutVal = 0
                StkOut = 0
                b = 0
                ' Layers are taken oldest first. Each layer smaller than the remaining quantity is
                ' taken whole, and the rest is valued at the next layer's rate, or
                ' at the last taken rate when the next slot is empty. For example, closing 30 with
                ' layers 10@5 and 20@6 gives 50 + 20*6 = 170. With no layers at all the value is
                ' 0.
                For b = 0 To UBound(StkIn)
                    If StkIn(b) <> 0 And StkIn(b) - BalStk < 0 Then
                        BalStk = BalStk - StkIn(b)
                        BalVal = BalVal + StkVal(b)
                        StkOut = StkRate(b)
                    Else
                        If StkIn(b) <> 0 Then
                            If BalStk < 0 Then
                                OutVal = BalStk * -1 * StkRate(b)
                            Else
                                OutVal = BalStk * StkRate(b)
                            End If
                            BalVal = BalVal + OutVal
                            Exit For
                        Else
                            If BalStk < 0 Then
                                OutVal = BalStk * -1 * StkOut
                            Else
                                OutVal = BalStk * StkOut
                            End If
                            BalVal = BalVal + OutVal
                            Exit For
                        End If
                    End If
                Next
            End If

            ' For method 0 the amount is the valued balance; a negative closing quantity leaves it
            ' at 0.
            vItmAmt = BalVal
        ElseIf StockValMeth = 3 Then
            ' Method 3 carries a running quantity (OpnQty) and a running value (OpnValue) through
            ' each voucher line, starting from the opening totals.
            Dim TStkQty As Double = 0
            Dim TTotall As Double = 0
            Dim TStkQty1 As Double = 0
            Dim TTotall1 As Double = 0
            Dim AV As Double = 0
            Dim AV1 As Double = 0
            Dim ItmStkQty As Double = 0

            sQry = ""
            sQry += "select sum(v1) as MainOpnStock,sum(v4) as OpnValue from masteropnitem where mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " "
            If KPRs.State = 1 Then KPRs.Close()
            KPRs.Open(sQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            AV = 0
            Dim TempVal As Double = 0
            Dim TempRate As Double = 0
            Dim OpnQty As Double = 0
            Dim OpnValue As Double = 0
            Dim TotalVal As Double = 0
            If KPRs.RecordCount > 0 Then
                ' AV1 holds the running quantity as of the previous line and is the divisor for
                ' the running average rate.
                If Not IsDBNull(KPRs.Fields("MainOpnStock").Value) Then AV1 = KPRs.Fields("MainOpnStock").Value
                If Not IsDBNull(KPRs.Fields("MainOpnStock").Value) Then OpnQty = KPRs.Fields("MainOpnStock").Value
                If Not IsDBNull(KPRs.Fields("OpnValue").Value) Then OpnValue = KPRs.Fields("OpnValue").Value
            End If
            sQry = "select dated,vchcode,vchno,vchtype,srno"
            sQry += ",sum(V145) as T_Main,sum(V151) as T_Total from ("
            sQry += " select dated,vchcode,vchno,vchtype,srno"
            sQry += ",v145,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & "  and dated <= " & KP_DateQry(Dated) & " " & StrFnQry
            sQry += " and mastercode2=" & MCCode & " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)) "
            sQry += " union all "
            sQry += " select dated,vchcode,vchno,vchtype,srno"
            sQry += ",v145,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & " and dated <= " & KP_DateQry(Dated) & " and mastercode2=" & MCCode & " and vchtype in (9,2) and adjrectype not in (25,8) "
            ' Grouping by dated, vchcode, vchno, vchtype and srno sums quantity and value per
            ' voucher line. Lines come in date and then voucher order, so each pass of the loop is
            ' one movement.
            sQry += " ) as v group by dated,vchcode,vchno,vchtype,srno order by dated,vchcode,vchno"
            If KPRs.State = 1 Then KPRs.Close()
            KPRs.Open(sQry, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            While KPRs.EOF = False
                TotalVal = 0
                ' A null T_Main keeps the quantity from the previous line.
                If Not IsDBNull(KPRs.Fields("T_Main").Value) Then ItmStkQty = KPRs.Fields("T_Main").Value
                If Not IsDBNull(KPRs.Fields("T_Total").Value) Then TotalVal = KPRs.Fields("T_Total").Value
                OpnQty = OpnQty + ItmStkQty
                ' An incoming line either adds its value to the running value or, for voucher
                ' types 9 and 3, revalues the new quantity at the previous average. For example,
                ' 10 units worth 100 plus a type 9 line of 5 units gives 15 × 10 = 150.
                If ItmStkQty > 0 Then
                    ' When both the prior quantity and the prior value are negative, the rate
                    ' comes from the line itself. That is its own value (or the current value for
                    ' types 9 and 3) divided by its quantity, and it is then multiplied by the new
                    ' running quantity.
                    If AV1 < 0 And OpnValue < 0 Then
                        If KPRs.Fields("vchtype").Value = 9 Or KPRs.Fields("vchtype").Value = 3 Then
                            OpnValue = OpnValue
                        Else
                            OpnValue = TotalVal
                        End If
                        OpnValue = KPCurrencyFormat((OpnValue / ItmStkQty), StockValPrec) * OpnQty
                    Else
                        If KPRs.Fields("vchtype").Value = 9 Or KPRs.Fields("vchtype").Value = 3 Then
                            OpnValue = OpnValue
                            OpnValue = KPCurrencyFormat((OpnValue / AV1), StockValPrec) * OpnQty
                        Else
                            OpnValue = OpnValue + TotalVal
                        End If
                    End If
                    AV1 = OpnQty
                Else
                    ' An outgoing line leaves the value unchanged when the prior quantity and
                    ' value are both negative. Otherwise the remaining quantity is revalued at the
                    ' prior average: 15 units worth 150, less 6, gives 9 × 10 = 90. When AV1 is
                    ' zero, the rate from an earlier line is reused.
                    If AV1 < 0 And OpnValue < 0 Then
                        OpnValue = OpnValue
                    Else
                        If AV1 <> 0 Then
                            TempRate = KPCurrencyFormat((OpnValue / AV1), StockValPrec)
                        End If
                        AV1 = OpnQty

                        OpnValue = KPCurrencyFormat(TempRate, StockValPrec) * OpnQty
                    End If
                End If
                ' A division by a zero running quantity can give NaN, and this check turns it into
                ' zero before the next line.
                If KPCurrencyFormat(OpnValue, 2) = "NaN" Then
                    OpnValue = 0
                End If
                ' The value takes the sign of the quantity: a negative running quantity with a
                ' positive value makes the value negative.
                If OpnQty < 0 And OpnValue > 0 Then
                    OpnValue = OpnValue * -1
                End If
                KPRs.MoveNext()
            End While
            vItmAmt = OpnValue
        End If
        ' The final amount is rounded to two places whatever StockValPrec is, and zero goes
        ' through the same formatting.
        If vItmAmt <> 0 Then
            vCostVal = KPCurrencyFormat(vItmAmt, 2)
        Else
            vCostVal = KPCurrencyFormat(0, 2)
        End If
        Return vCostVal
    End Function
End Class
