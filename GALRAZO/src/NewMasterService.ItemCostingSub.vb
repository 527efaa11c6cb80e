' Works out a per-unit cost for an item at one location as of a date, looks up an item's tax
' category code, and collects the codes of account groups below a given group, all by reading ADO
' recordsets. ItemCosting_Sub first settles a costing method: the value in Configuration2,
' replaced by master1.v56 when the item's b23 flag is -1. It then branches on that method. Methods
' 1, 2, 3 and 5 return the caller's Price when qty is nonzero and otherwise derive a rate from
' master or transaction data; method 0 scans opening and transaction rows. Every branch leaves its
' rate in tempRate, which is passed to NumToWords.KPCurrencyFormat with 2 to give the result.
' getAccGrpCode walks master1 parent links level by level and returns a comma-separated code list.
Imports System.Data.SqlClient
Imports ADODB

Partial Public Class NewMasterService

    ''' <summary>
    ''' Returns 0 formatted through KPCurrencyFormat whenever the chosen method finds no rate or is
    ''' not 0, 1, 2, 3 or 5. Price is read only when qty is nonzero under methods 1, 2, 3 and 5.
    ''' </summary>
    Private Function ItemCosting_Sub(ByVal ItemCode As Long, ByVal MCCode As Long, ByVal Dated As Date, ByVal qty As Double, Optional ByVal vchcode As Double = 0, Optional ByVal Price As Double = 0) As Double

        ItemCosting_Sub = 0
        Dim rsSV As ADODB.Recordset, sSQL As String, sSQLAll As String, CostingMthd As Integer = 0, rsMain As ADODB.Recordset
        '************************ Main ****************************
        sSQL = "Select v1 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        ' One recordset serves every query below. Each later query closes it if State is 1 (open)
        ' before reopening it. The client-side cursor is what makes the RecordCount tests
        ' meaningful.
        rsMain = New Recordset
        rsMain.CursorLocation = CursorLocationEnum.adUseClient
        If rsMain.State = 1 Then rsMain.Close()
        rsMain.Open(sSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' With no Configuration2 row, CostingMthd stays 0 unless the item override below applies,
        ' and the method 0 scan runs.
        If rsMain.RecordCount > 0 Then
            CostingMthd = rsMain.Fields("v1").Value
        End If

        sSQL = "Select b23,v56 FROM master1 where code = " & ItemCode & ""

        If rsMain.State = 1 Then rsMain.Close()
        rsMain.Open(sSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If rsMain.RecordCount > 0 Then
            ' Only an item whose b23 is -1 takes its own method from v56; any other b23 keeps the
            ' configuration value.
            If rsMain.Fields("b23").Value = -1 Then
                CostingMthd = rsMain.Fields("v56").Value
            End If
        End If

        Dim tempRate As Double = 0

        Dim TotalStock As Double = 0, itemRate As Double = 0, sVchTypeStr As String
        ' Shared by the stock sums for methods 1, 2 and 5 and by the method 3 replay. Types 9 and
        ' 2 are excluded here and brought back in the second half of each union with their own
        ' filter.
        sVchTypeStr = "and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)"

        rsSV = New ADODB.Recordset : sSQL = ""
        ' TotalStock is built only for methods 1, 5 and 2, as opening quantity plus the
        ' transaction quantities below. For example, an opening of 10 plus V147 rows summing to 5
        ' gives 15.
        If CostingMthd = 1 Or CostingMthd = 5 Or CostingMthd = 2 Then
            sSQL = "select sum(v3) as MainOpnStock,sum(v4) as MainOpnAmt from masteropnitem where mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " "
            If rsMain.State = 1 Then rsMain.Close()
            rsMain.Open(sSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If rsMain.RecordCount > 0 Then
                If Not IsDBNull(rsMain.Fields("MainOpnStock").Value) Then
                    TotalStock = rsMain.Fields("MainOpnStock").Value
                End If
            End If
            sSQLAll = ""
            sSQLAll = sSQLAll & "select sum(V147) as T_Main from ( "
            ' First half: trantype 1 rows for this item and location dated on or before Dated,
            ' without the listed voucher types and without vouchers whose tran1 series is in the
            ' listed set.
            sSQLAll = sSQLAll & "select V147 from tran2 where trantype=1 and mastercode1=" & ItemCode & "  and dated <= " & KP_DateQry(Dated, 0) & " " & sVchTypeStr & " and mastercode2=" & MCCode & " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  "

            sSQLAll = sSQLAll & " union all "

            ' Second half: types 9 and 2 are added back only when adjrectype is neither 25 nor 8.
            ' Union all keeps rows that happen to be equal.
            sSQLAll = sSQLAll & "select V147 from tran2 where trantype=1 and mastercode1=" & ItemCode & " and dated <= " & KP_DateQry(Dated, 0) & " and mastercode2=" & MCCode & " and vchtype in (9,2) and adjrectype not in (25,8) "


            sSQLAll = sSQLAll & " ) as v "
            If rsMain.State = 1 Then rsMain.Close()
            rsMain.Open(sSQLAll, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If rsMain.RecordCount > 0 Then
                If Not IsDBNull(rsMain.Fields("T_Main").Value) Then
                    TotalStock += rsMain.Fields("T_Main").Value
                End If
            End If
        Else
            TotalStock = 0
        End If
        sSQL = ""
        ' For method 1 with qty 0, each source that yields a value overrides the one before:
        ' master1.V24, then the opening average MAmt/MQty, then the latest type-2 transaction's
        ' v151/v147. For example, V24 40, an opening of 10 units worth 450 and a latest row of 200
        ' for 4 give 40, then 45, then 50.
        If CostingMthd = 1 Then
            If qty = 0 Then

                sSQL = "select V24 from Master1 where Code=" & ItemCode & ""
                If rsMain.State = 1 Then rsMain.Close()
                rsMain.Open(sSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                If rsMain.RecordCount > 0 Then
                    While Not rsMain.EOF
                        If Not IsDBNull(rsMain.Fields("V24").Value) Then
                            itemRate = rsMain.Fields("V24").Value
                        End If
                        rsMain.MoveNext()
                    End While
                End If
                sSQL = "select sum(v3) as MQty,Sum(v4) as MAmt from masteropnitem where mastercode1=" & ItemCode & "   and mastercode2=" & MCCode & " "
                If rsMain.State = 1 Then rsMain.Close()
                rsMain.Open(sSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                If rsMain.RecordCount > 0 Then
                    While Not rsMain.EOF
                        ' The opening average is skipped when the quantity sum is null or zero, so
                        ' V24 stands.
                        If Not IsDBNull(rsMain.Fields("MQty").Value) AndAlso CDbl(rsMain.Fields("MQty").Value) <> 0 Then
                            itemRate = CDbl(rsMain.Fields("MAmt").Value) / CDbl(rsMain.Fields("MQty").Value)
                        End If
                        rsMain.MoveNext()
                    End While
                End If
                ' Top 1 with dated descending takes only the most recent type-2 row on or before
                ' Dated for this location.
                sSQL = "select top 1 v147 ,v151 from tran2 where mastercode1=" & ItemCode & " and vchtype=2 and dated <= " & KP_DateQry(Dated, 0) & " "
                sSQL = sSQL & " and mastercode2=" & MCCode & " "
                sSQL = sSQL & " order by dated desc "
                If rsMain.State = 1 Then rsMain.Close()
                rsMain.Open(sSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                If rsMain.RecordCount > 0 Then
                    While Not rsMain.EOF
                        If Not IsDBNull(rsMain.Fields("v147").Value) Then
                            itemRate = CDbl(rsMain.Fields("v151").Value) / CDbl(rsMain.Fields("v147").Value)
                        End If
                        rsMain.MoveNext()
                    End While
                End If
                ' If every source gave 0, tempRate stays 0 and the function returns the formatted
                ' zero.
                If Not itemRate = 0 Then
                    tempRate = itemRate
                End If
            Else
                tempRate = Price
            End If
        ElseIf CostingMthd = 5 Then
            If qty = 0 Then

                ' Method 5 takes master1.v31 as the rate directly, with no transaction lookup.
                sSQL = "select v31 from master1 where code=" & ItemCode & " "
                If rsMain.State = 1 Then rsMain.Close()
                rsMain.Open(sSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                If rsMain.RecordCount > 0 Then
                    While Not rsMain.EOF
                        If Not IsDBNull(rsMain.Fields("v31").Value) Then
                            tempRate = rsMain.Fields("v31").Value
                        End If
                        rsMain.MoveNext()
                    End While
                End If
            Else
                tempRate = Price
            End If
        ElseIf CostingMthd = 2 Then
            ' Method 2 mirrors method 1. It starts from master1.v21 and is overridden by the
            ' latest type-9 row, without an opening-average step.
            If qty = 0 Then
                sSQL = "select v21 from Master1 where Code=" & ItemCode & ""
                If rsMain.State = 1 Then rsMain.Close()
                rsMain.Open(sSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                If rsMain.RecordCount > 0 Then
                    While Not rsMain.EOF
                        If Not IsDBNull(rsMain.Fields("v21").Value) Then
                            itemRate = rsMain.Fields("v21").Value
                        End If
                        rsMain.MoveNext()
                    End While
                End If
                sSQL = "select top 1 v145,v146,v147,v151 from tran2 where mastercode1=" & ItemCode & " and vchtype=9 and dated <= " & KP_DateQry(Dated, 0) & "  "
                sSQL = sSQL & " and mastercode2=" & MCCode & " "
                sSQL = sSQL & " order by dated desc "
                If rsMain.State = 1 Then rsMain.Close()
                rsMain.Open(sSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                If rsMain.RecordCount > 0 Then
                    While Not rsMain.EOF
                        If Not IsDBNull(rsMain.Fields("v147").Value) Then
                            ' Negating v147 turns a quantity stored as negative into a positive
                            ' rate: v151 300 with v147 -6 gives 300 / 6 = 50.
                            itemRate = CDbl(rsMain.Fields("v151").Value) / CDbl(rsMain.Fields("v147").Value * -1)
                        End If
                        rsMain.MoveNext()
                    End While
                End If
                If Not itemRate = 0 Then
                    tempRate = itemRate
                End If
            Else
                tempRate = Price
            End If
        ElseIf CostingMthd = 0 Then
            ' Opening rows carry vchcode 0, so in ascending vchcode order they come before
            ' transaction rows. Transactions are limited to types 3, 2, 5, 8, 6 and 4 on or before
            ' Dated, without vouchers that tran1 marks as type 9 or 2 with adjrectype 25 or 8.
            sSQL = " select * from ( select v3,v4,0 as vchcode from masteropnitem where mastercode1=" & ItemCode & ""
            sSQL = sSQL & " and mastercode2=" & MCCode & " "
            sSQL = sSQL & "   union all"
            sSQL = sSQL & " select  v147,v151,vchcode from tran2 where mastercode1=" & ItemCode & " and vchtype in (3,2,5 ,8,6,4) and dated <= " & KP_DateQry(Dated, 0) & ""
            sSQL = sSQL & " and mastercode2=" & MCCode & " and  vchcode not in (select vchcode from tran1 where adjrectype in (25,8) and  vchtype in (9,2)) "
            sSQL = sSQL & "   ) as v order by vchcode asc"
            If rsMain.State = 1 Then rsMain.Close()
            rsMain.Open(sSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            Dim tmpRate As Double, tmptotalQty As Double, tmpTotal As Double, tmpstkqty As Double, tmpSubTotal As Double, tmpFlag As Double
            tmpTotal = 0 : tmpstkqty = 0 : tmpSubTotal = 0 : tmpRate = 0 : tmpFlag = 0 : tmptotalQty = 0 : tmpstkqty = 0
            If rsMain.RecordCount > 0 Then
                While Not rsMain.EOF
                    ' tmptotalQty and tmpstkqty start at 0. So the first row in vchcode order
                    ' whose quantity is above zero sets the rate and ends the loop. For example,
                    ' an opening row of 10 units worth 500 gives 50. If no row qualifies, the rate
                    ' stays 0.
                    If CDbl(rsMain.Fields("v3").Value) - tmptotalQty > 0 Then
                        ' The qualifying row's value divided by its quantity becomes the rate. The
                        ' flag stays 0, and the jump to Final skips the remaining rows.
                        tmpRate = CDbl(rsMain.Fields("v4").Value) / CDbl(rsMain.Fields("v3").Value)
                        tmpFlag = 0
                        GoTo Final
                    ElseIf CDbl(rsMain.Fields("v3").Value) - tmpstkqty <= 0 And Not tmpstkqty = 0 Then
                        If tmpFlag = 0 Then
                            tmpstkqty = tmptotalQty - CDbl(rsMain.Fields("v3").Value)
                            tmptotalQty = CDbl(rsMain.Fields("v3").Value) - tempRate
                            tmpFlag = 1

                        Else
                            tmpstkqty = tmpstkqty - CDbl(rsMain.Fields("v3").Value)
                            tmptotalQty = CDbl(rsMain.Fields("v3").Value)
                        End If

                        tmpSubTotal = (CDbl(rsMain.Fields("v4").Value) / CDbl(rsMain.Fields("v3").Value)) * tmptotalQty
                        tmpRate = tmpRate + tmpSubTotal
                        TotalStock += rsMain.Fields("v3").Value
                        tmpFlag = 1
                    ElseIf CDbl(rsMain.Fields("v3").Value) - tmpstkqty >= 0 And Not tmpstkqty = 0 Then
                        TotalStock += rsMain.Fields("v3").Value
                        tmpstkqty = (CDbl(rsMain.Fields("v4").Value) / CDbl(rsMain.Fields("v3").Value)) * tmpstkqty
                        tmpRate += tmpstkqty
                        tmpstkqty = 0
                        tmpFlag = 1
                    End If
                    rsMain.MoveNext()
                End While
            End If
' Reached by the jump or when the rows run out. Under either flag value and either sign of
' TotalStock, tmpRate is what becomes tempRate.
Final:
            If tmpFlag = 0 Then
                tempRate = tmpRate
            ElseIf tmpFlag = 1 Then
                If TotalStock < 0 Then
                    tempRate = tmpRate
                Else
                    tempRate = tmpRate
                End If
            End If

        Else

            ' Method 3 with qty 0 replays a running average through each voucher in date order.
            ' totalqty is the running quantity, Opnvalue the running value, and amount the
            ' quantity as it stood before the current voucher.
            If CostingMthd = 3 Then
                If qty = 0 Then
                    sSQL = ""
                    sSQL = sSQL & "select sum(v3) as MainOpnStock,sum(v4) as OpnValue from masteropnitem where mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " "
                    If rsMain.State = 1 Then rsMain.Close()
                    rsMain.Open(sSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    Dim Opnvalue As Double, trantotalamt As Double, trantotalqty As Double, rate As Double, totalqty As Double, amount As Double
                    trantotalqty = 0 : rate = 0 : totalqty = 0 : amount = 0 : Opnvalue = 0 : trantotalamt = 0
                    If rsMain.RecordCount > 0 Then
                        If Not IsDBNull(rsMain.Fields("MainOpnStock").Value) Then
                            ' totalqty and amount both start from the opening quantity, and
                            ' Opnvalue from the opening value.
                            totalqty = rsMain.Fields("MainOpnStock").Value
                        End If

                        If Not IsDBNull(rsMain.Fields("MainOpnStock").Value) Then
                            amount = rsMain.Fields("MainOpnStock").Value
                        End If

                        If Not IsDBNull(rsMain.Fields("OpnValue").Value) Then
                            Opnvalue = rsMain.Fields("OpnValue").Value
                        End If
                    End If
                    sSQLAll = "select dated,vchcode,vchno,vchtype"
                    sSQLAll = sSQLAll & ",sum(V147) as T_Main,sum(V151) as T_Total from ("
                    sSQLAll = sSQLAll & " select dated,vchcode,vchno,vchtype"
                    sSQLAll = sSQLAll & ",V147,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & "  and dated <= " & KP_DateQry(Dated, 0) & " " & sVchTypeStr & " and mastercode2=" & MCCode & " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  "

                    sSQLAll = sSQLAll & " union all "

                    sSQLAll = sSQLAll & " select dated,vchcode,vchno,vchtype"
                    sSQLAll = sSQLAll & ",V147,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & " and dated <= " & KP_DateQry(Dated, 0) & " and mastercode2=" & MCCode & " and vchtype in (9,2) and adjrectype not in (25,8) "

                    ' Grouping by voucher sums its quantity and value, so each loop pass handles
                    ' one voucher. Ordering by dated, vchcode and vchno fixes the replay sequence.
                    sSQLAll = sSQLAll & " ) as v group by dated,vchcode,vchno,vchtype order by dated,vchcode,vchno"

                    If rsMain.State = 1 Then rsMain.Close()
                    rsMain.Open(sSQLAll, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    While Not rsMain.EOF
                        trantotalamt = 0
                        If Not IsDBNull(rsMain.Fields("T_Main").Value) Then
                            trantotalqty = rsMain.Fields("T_Main").Value
                        End If
                        If Not IsDBNull(rsMain.Fields("T_Total").Value) Then
                            trantotalamt = rsMain.Fields("T_Total").Value
                        End If
                        ' The voucher's quantity is applied to the running total before the
                        ' branches below, which compare against amount, the total before this
                        ' voucher.
                        totalqty = totalqty + trantotalqty
                        ' An incoming voucher normally adds its value: opening 10 units worth 500
                        ' plus 5 units worth 300 gives a value of 800 for 15 units.
                        If trantotalqty > 0 Then
                            ' When both the prior quantity and the value are negative, the value
                            ' is rebuilt from a per-unit figure times the new quantity. Types 9
                            ' and 3 use the current value as that basis, other types use the
                            ' voucher's value.
                            If amount < 0 And Opnvalue < 0 Then
                                If rsMain.Fields("vchtype").Value = 9 Or rsMain.Fields("vchtype").Value = 3 Then

                                    Opnvalue = Opnvalue
                                Else
                                    Opnvalue = trantotalamt
                                End If
                                Opnvalue = (Opnvalue / trantotalqty) * totalqty
                            Else
                                ' Incoming types 9 and 3 do not add their own value. They rescale
                                ' the value at the prior per-unit cost, or at the last computed
                                ' rate when the prior quantity is 0.
                                If rsMain.Fields("vchtype").Value = 9 Or rsMain.Fields("vchtype").Value = 3 Then
                                    Opnvalue = Opnvalue
                                    If Not amount = 0 Then Opnvalue = (Opnvalue / amount) * totalqty Else Opnvalue = rate * totalqty
                                Else
                                    Opnvalue = Opnvalue + trantotalamt
                                End If
                            End If
                            amount = totalqty
                        Else
                            ' An outgoing or zero voucher keeps the per-unit cost and revalues the
                            ' new quantity. From 800 for 15 units, an issue of 3 gives rate 53.33
                            ' and value 640 for 12 units.
                            If amount < 0 And Opnvalue < 0 Then
                                Opnvalue = Opnvalue
                            Else
                                If Not amount = 0 Then
                                    rate = Opnvalue / amount
                                End If
                                amount = totalqty
                                Opnvalue = rate * totalqty
                            End If
                        End If
                        ' A negative quantity never keeps a positive value; the value's sign is
                        ' flipped to match.
                        If totalqty < 0 And Opnvalue > 0 Then
                            Opnvalue = Opnvalue * -1
                        End If
                        rsMain.MoveNext()
                    End While

                    ' The result is the value per unit, 640 / 12 = 53.33 in the example. When the
                    ' quantity ends at 0, the value itself is returned.
                    If Not totalqty = 0 Then
                        tempRate = Opnvalue / totalqty
                    Else
                        tempRate = Opnvalue
                    End If
                Else
                    tempRate = Price
                End If
            End If
        End If
        ' Both branches go through KPCurrencyFormat with 2, so a zero rate is returned through the
        ' same formatting as any other.
        If Not tempRate = 0 Then
            ItemCosting_Sub = NumToWords.KPCurrencyFormat(tempRate, 2)
        Else
            ItemCosting_Sub = NumToWords.KPCurrencyFormat(0, 2)
        End If

    End Function

    ''' <summary>
    ''' Returns master1.v40 for the item, or 0 when the item has no master1 row.
    ''' </summary>
    Public Function ItemTaxCate_CodeForModifyVch(ByVal ItemCode As Long) As Long

        ItemTaxCate_CodeForModifyVch = 0
        Dim rsMaster1 As ADODB.Recordset, sSQL As String
        sSQL = "Select v40 FROM Master1 where code = " & ItemCode & ""
        rsMaster1 = New ADODB.Recordset
        rsMaster1.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rsMaster1.State = 1 Then rsMaster1.Close()
        rsMaster1.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsMaster1.RecordCount > 0 Then
            ItemTaxCate_CodeForModifyVch = rsMaster1.Fields("v40").Value
        End If
        rsMaster1.Close()
    End Function

    ' par Int To AccountName that convert here to look alike SQL
    Public Shared Function getAccGrpCode(ByVal tempGrpName As Long) As String
        ' The result starts as the given code followed by " ,". Each pass replaces the frontier
        ' with the account groups (mastertype 1) whose parentgrp is in it. For each such child it
        ' appends the child's own children, then the child itself. A code can therefore appear
        ' more than once, and the list ends with ", ".
        Dim CRst As ADODB.Recordset, ChildResultAccountGroupCode As String, tempChildResultAccountGroupCode As String

        ChildResultAccountGroupCode = tempGrpName
        tempChildResultAccountGroupCode = tempGrpName & " ,"

        ' Twenty-one passes bound the descent. When a pass finds no children, the frontier is left
        ' unchanged, so the remaining passes rerun the same query and append nothing.
        For iIterator_i As Integer = 0 To 20
            CRst = New ADODB.Recordset
            Dim sQry As String
            sQry = "select code from master1 where  mastertype=1 and parentgrp in(" & ChildResultAccountGroupCode & " )"

            ' Children of the whole frontier come back in one query, because the frontier is a
            ' comma list used inside IN.
            CRst = C_EQ.RunSqlQueryReturn(sQry, 1)
            If CRst.RecordCount <> 0 Then
                ChildResultAccountGroupCode = ""
                While CRst.EOF <> True
                    ' Each child is added to this list, so the next pass descends from every
                    ' child read.
                    ChildResultAccountGroupCode = ChildResultAccountGroupCode & If(ChildResultAccountGroupCode = "", "", ",") & CRst.Fields("Code").Value
                    Dim CRst1 As New ADODB.Recordset, sQry1 As String
                    ' A second query per child reads one level further down. For example, with
                    ' group 5 holding 7 and 8, and 7 holding 9, the first pass yields "5 ,9, 7, 8,
                    ' ".
                    sQry1 = "select code from master1 where  mastertype=1 and parentgrp in(" & CRst.Fields("Code").Value & " )"
                    CRst1 = C_EQ.RunSqlQueryReturn(sQry1, 1)
                    While CRst1.EOF <> True
                        tempChildResultAccountGroupCode = tempChildResultAccountGroupCode & CRst1.Fields("Code").Value & ", "
                        CRst1.MoveNext()
                    End While
                    If CRst1.State = 1 Then CRst1.Close()
                    ' The child goes in after its own children, and it becomes part of the
                    ' frontier for the next pass.
                    tempChildResultAccountGroupCode = tempChildResultAccountGroupCode & CRst.Fields("Code").Value & ", "
                    CRst.MoveNext()
                End While

            End If
            If CRst.State = 1 Then CRst.Close()
        Next
        getAccGrpCode = tempChildResultAccountGroupCode
    End Function


End Class
