' Works out the cost of a quantity of one serial-numbered item at a cost centre up to a given
' date, reading rows from the itemserialnumer table over the shared KP_DBFY_Conn connection. It
' first settles on a costing method: a system-wide setting, which the item's own record can
' override. It then runs the SQL branch for that method. One Recordset is reused for every query
' and is closed before each reopen. Methods 1, 2 and 5 return qty times a unit cost. Methods 0 and
' 3 return an average unit cost. Whatever the branch produces is passed through KPCurrencyFormat
' before it is returned.
Imports ADODB
Imports ADODB.CursorLocationEnum
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum
Imports ADODB.ObjectStateEnum

Partial Public Class MasterService


    ''' <summary>
    ''' vchcode only matters to method 3, where a nonzero value limits the re-costing rows to those
    ''' whose vchcode is not greater than it. Any costing method other than 0, 1, 2, 3 or 5 leaves
    ''' the result at its default 0.
    ''' </summary>
    Public Function ItemSerialNoCosting(ByVal ItemCode As Long, ByVal MCCode As Long, ByVal Dated As Date, ByVal qty As Double, ByVal serialNo As String, Optional ByVal vchcode As Double = 0) As Double
        Dim expectedValue As Double = 0
        Dim sql As String
        Dim costingMethod As Integer = 0

        ' This is the system-wide costing method. If Configuration2 has no matching row,
        ' costingMethod stays 0, which selects the quantity-layer branch further down.
        sql = "Select v1 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        Dim RSSrno As New Recordset
        With RSSrno
            ' A client-side cursor is used so that RecordCount holds the real row count, which
            ' every RecordCount > 0 test in this method relies on.
            .CursorLocation = adUseClient
            If .State = adStateOpen Then .Close()
            .Open(sql, GlobalConntion.KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
            If .RecordCount > 0 Then costingMethod = !v1
            sql = "Select b23,v56 FROM master1 where code = " & ItemCode & ""
            If .State = adStateOpen Then .Close()
            .Open(sql, GlobalConntion.KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
            If .RecordCount > 0 Then
                ' When the item's b23 flag equals -1, its own v56 replaces the configured method.
                ' Otherwise the configured value stands.
                If !b23 = -1 Then
                    costingMethod = !v56
                End If
            End If
            If .State = adStateOpen Then .Close()
        End With
        Dim fiFoMQtycost As Double = 0
        Dim fiFoAQtyCost As Double = 0
        Dim fiFoSQtyCost As Double = 0

        Dim invokedSrno As Double = 0
        Dim invokedMQtyCost As Double = 0
        Dim invokedAQtyCost As Double = 0
        Dim invokedSQtyCost As Double = 0

        Dim summ1 As String = ""
        ' Sums MainQty over vchtype 9 and 3 rows for this serial number and cost centre up to
        ' Dated. Method 0 uses this sum (invokeQty) to skip quantity that has already been taken
        ' out.
        summ1 = " select sum(MainQty) as mq from itemserialnumer where itemcode=" & ItemCode & " and vchtype in (9,3) and dated <= " & KP_DateQry(Dated, 0) & ""
        ' Single quotes in serialNo are doubled so the value stays inside the SQL string literal.
        summ1 = summ1 & " and mccode=" & MCCode & " and serialNo='" & Replace(serialNo, "'", "''") & "' "
        Dim RSSrnoSum As New Recordset
        With RSSrnoSum
            .CursorLocation = adUseClient
            If .State = adStateOpen Then .Close()
            .Open(summ1, GlobalConntion.KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
            Dim invokeQty As Double = 0
            If .RecordCount > 0 Then
                ' A SUM over no rows returns NULL, so invokeQty stays 0 in that case.
                If Not IsDBNull(!mq) Then
                    invokeQty = !mq
                End If
            End If
            ' Method 1 prices the quantity from the most recent vchtype 2 row on or before Dated.
            ' The row's unit cost is v1 / MainQty, multiplied by qty. For example, v1 = 500 and
            ' MainQty = 10 give 50, so qty = 3 returns 150.
            If costingMethod = 1 Then
                sql = " select top 1 MainQty,AltQty,SubQty,v1 from itemserialnumer where itemcode=" & ItemCode & " and vchtype=2 and dated <= " & KP_DateQry(Dated, 0) & ""
                sql = sql & " and mccode=" & MCCode & " and serialNo='" & Replace(serialNo, "'", "''") & "'"
                sql = sql & " order by dated desc "
                If .State = adStateOpen Then .Close()
                .Open(sql, GlobalConntion.KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
                If .RecordCount > 0 Then
                    Do While Not .EOF
                        If Not IsDBNull(!MainQty) Then
                            fiFoMQtycost = !v1 / !MainQty
                        End If
                        If Not IsDBNull(!AltQty) Then
                            fiFoAQtyCost = !v1 / !AltQty
                        End If
                        If Not IsDBNull(!SubQty) Then
                            fiFoSQtyCost = !v1 / !SubQty
                        End If
                        .MoveNext()
                    Loop
                End If
                ' For a Double, Nothing is 0. So when no row was found, or MainQty was NULL, the
                ' result falls back to expectedValue, which is 0.
                If fiFoMQtycost <> Nothing Then
                    ItemSerialNoCosting = qty * fiFoMQtycost
                Else
                    ItemSerialNoCosting = expectedValue
                End If
            ElseIf costingMethod = 5 Then
                ' Method 5 multiplies qty by the item's v31 field. If several rows match, the last
                ' one read sets the result.
                sql = "select v31 from master1 where code=" & ItemCode & " "
                If .State = adStateOpen Then .Close()
                .Open(sql, GlobalConntion.KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
                If .RecordCount > 0 Then
                    Do While Not .EOF
                        ItemSerialNoCosting = !v31 * qty
                        .MoveNext()
                    Loop
                End If
            ElseIf costingMethod = 2 Then
                ' Method 2 uses the most recent vchtype 9 row. Its MainQty is negated before
                ' dividing, so a row stored with a negative quantity still yields a positive unit
                ' cost.
                sql = " select top 1 MainQty,AltQty,SubQty,v1 from itemserialnumer where itemcode=" & ItemCode & " and vchtype=9 and dated <= " & KP_DateQry(Dated, 0) & ""
                sql = sql & " and mccode=" & MCCode & " and serialNo='" & Replace(serialNo, "'", "''") & "'"
                sql = sql & " order by dated desc "
                If .State = adStateOpen Then .Close()
                .Open(sql, GlobalConntion.KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
                If .RecordCount > 0 Then
                    Do While Not .EOF
                        If Not IsDBNull(!MainQty) Then
                            fiFoMQtycost = !v1 / (!MainQty * -1)
                        End If
                        If Not IsDBNull(!AltQty) Then
                            fiFoAQtyCost = !v1 / (!AltQty * -1)
                        End If
                        If Not IsDBNull(!SubQty) Then
                            fiFoSQtyCost = !v1 / (!SubQty * -1)
                        End If
                        .MoveNext()
                    Loop
                End If
                If fiFoMQtycost <> Nothing Then
                    ItemSerialNoCosting = qty * fiFoMQtycost
                Else
                    ItemSerialNoCosting = expectedValue
                End If
            Else

                If costingMethod = 0 Then


                    ' Method 0 walks the vchtype 2 and 0 rows in vchcode order, treating each row
                    ' as a quantity layer. It skips the quantity already taken out and costs the
                    ' next qty units from the layers that follow.
                    sql = " select MainQty,AltQty,SubQty,v1,vchcode from itemserialnumer where itemcode=" & ItemCode & " and vchtype in (2,0) and dated <= " & KP_DateQry(Dated, 0) & ""
                    sql = sql & " and mccode=" & MCCode & " and serialNo='" & Replace(serialNo, "'", "''") & "'"
                    sql = sql & " order by vchcode asc "
                    If .State = adStateOpen Then .Close()
                    .Open(sql, GlobalConntion.KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
                    Dim runinQty As Double = 0
                    Dim LoopBalance As Double = 0
                    Dim sqtycost As Double = 0
                    Dim srnoInvolTmp As Double = 0
                    Dim I As Double = 0
                    ' invokeQty is subtracted, so with invokeQty = -2 and qty = 5, the target
                    ' becomes 7.
                    Dim qtyTemp As Double = qty + invokeQty * -1    'qty add
                    LoopBalance = qty + invokeQty * -1    'qty add
                    If .RecordCount > 0 Then
                        Do While Not .EOF
                            If I = 0 And !MainQty - qtyTemp >= 0 Then
                                srnoInvolTmp = !v1 / !MainQty
                                I = 0
                                Exit Do
                            ElseIf !MainQty - LoopBalance <= 0 And LoopBalance <> 0 Then
                                If I = 0 Then
                                    LoopBalance = qtyTemp - !MainQty
                                    ' On the first consumed row, only MainQty + invokeQty units
                                    ' count toward the cost. With MainQty = 4, v1 = 40 and
                                    ' invokeQty = -2, that gives 2 units at 10, so 20 is added and
                                    ' the balance becomes 7 - 4 = 3.
                                    qtyTemp = !MainQty - invokeQty * -1    'balance d tak add
                                    I = 1
                                Else
                                    LoopBalance = LoopBalance - !MainQty
                                    qtyTemp = !MainQty
                                End If
                                sqtycost = !v1 / !MainQty * qtyTemp
                                srnoInvolTmp += sqtycost
                                invokedMQtyCost += !MainQty
                                I = 1
                            ElseIf !MainQty - LoopBalance >= 0 And LoopBalance <> 0 Then
                                invokedMQtyCost += !MainQty
                                LoopBalance = !v1 / !MainQty * LoopBalance
                                srnoInvolTmp += LoopBalance
                                LoopBalance = 0
                                I = 1
                            End If
                            .MoveNext()
                        Loop
                    End If
                    ' I = 0 means either no rows matched, giving 0, or the first row covered the
                    ' target, giving that row's unit cost.
                    If I = 0 Then
                        ItemSerialNoCosting = srnoInvolTmp
                    ElseIf I = 1 Then
                        ' The accumulated cost is divided by whichever is smaller, the layer
                        ' quantity touched or qty. In the example, 10 ≥ 5, so 56 / 5 = 11.2.
                        If invokedMQtyCost < qty Then
                            ItemSerialNoCosting = srnoInvolTmp / invokedMQtyCost
                        Else
                            ItemSerialNoCosting = srnoInvolTmp / qty
                        End If
                    End If
                ElseIf costingMethod = 3 Then

                    ' Method 3 keeps a running quantity and running value across many voucher
                    ' types in date, type and voucher order. It leaves out vouchers whose tran1
                    ' series is in the listed set.
                    sql = " select MainQty,AltQty,SubQty,v1,vchcode,vchtype,dated from itemserialnumer where itemcode=" & ItemCode & " and vchtype in (" & 2 & " , " & 10 & " ," & 9 & " ," & 3 & " , " & 5 & " ," & 8 & " ," & 6 & " ," & 11 & "  ," & 4 & ",0   ) and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  and dated <= " & KP_DateQry(Dated, 0) & ""
                    sql = sql & " and mccode=" & MCCode & " and serialNo='" & Replace(serialNo, "'", "''") & "'"
                    sql = sql & " order by dated,vchtype,vchcode "
                    If .State = adStateOpen Then .Close()
                    .Open(sql, GlobalConntion.KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
                    Dim srnoInvolTmp As Double = 0
                    Dim srnoTempQty As Double = 0
                    Dim srnoTempMainQty As Double = 0
                    If .RecordCount > 0 Then
                        Do While Not .EOF

                            ' For vchtype 9, 10, 11 or 5 rows with a negative quantity, and
                            ' vchtype 9, 10 or 11 rows with a positive one, the value is rescaled
                            ' to the new quantity at the current average instead of adding v1. For
                            ' example, 10 units worth 100 followed by -4 leaves 6 units worth 60.
                            If !MainQty < 0 Then
                                If !vchtype = 9 Or !vchtype = 10 Or !vchtype = 11 Or !vchtype = 5 Then
                                    ' With a nonzero vchcode, such rows are applied only when the
                                    ' parameter is not below the row's vchcode. Later ones are
                                    ' skipped completely. With vchcode = 0, all of them are
                                    ' applied.
                                    If vchcode >= !vchcode And vchcode <> 0 Then
                                        srnoTempMainQty = srnoTempQty + !MainQty
                                        ' When the running quantity is 0 there is no average to
                                        ' scale by, so the value is multiplied by the new quantity
                                        ' instead.
                                        If srnoTempQty = 0 Then
                                            srnoInvolTmp = srnoInvolTmp * srnoTempMainQty
                                        Else
                                            srnoInvolTmp = srnoInvolTmp / srnoTempQty * srnoTempMainQty
                                        End If
                                        srnoTempQty += !MainQty
                                    ElseIf vchcode = 0 Then
                                        srnoTempMainQty = srnoTempQty + !MainQty
                                        If srnoTempQty = 0 Then
                                            srnoInvolTmp = srnoInvolTmp * srnoTempMainQty
                                        Else
                                            srnoInvolTmp = srnoInvolTmp / srnoTempQty * srnoTempMainQty
                                        End If
                                        srnoTempQty += !MainQty
                                    End If
                                Else
                                    ' All other rows add their quantity and value directly to the
                                    ' running totals.
                                    srnoTempQty += !MainQty
                                    srnoInvolTmp += !v1
                                End If
                            Else
                                If !vchtype = 9 Or !vchtype = 10 Or !vchtype = 11 Then
                                    If vchcode >= !vchcode And vchcode <> 0 Then
                                        srnoTempMainQty = srnoTempQty + !MainQty
                                        If srnoTempQty = 0 Then
                                            srnoInvolTmp = srnoInvolTmp * srnoTempMainQty
                                        Else
                                            srnoInvolTmp = srnoInvolTmp / srnoTempQty * srnoTempMainQty
                                        End If
                                        srnoTempQty += !MainQty
                                    ElseIf vchcode = 0 Then
                                        srnoTempMainQty = srnoTempQty + !MainQty
                                        If srnoTempQty = 0 Then
                                            srnoInvolTmp = srnoInvolTmp * srnoTempMainQty
                                        Else
                                            srnoInvolTmp = srnoInvolTmp / srnoTempQty * srnoTempMainQty
                                        End If
                                        srnoTempQty += !MainQty
                                    End If
                                Else
                                    srnoTempQty += !MainQty
                                    srnoInvolTmp += !v1
                                End If
                            End If
                            .MoveNext()
                        Loop
                        ' The running value divided by the running quantity gives the average unit
                        ' cost. A zero quantity leaves the result at 0, and a negative average is
                        ' flipped to positive.
                        If srnoTempQty <> 0 Then ItemSerialNoCosting = srnoInvolTmp / srnoTempQty
                        If ItemSerialNoCosting < 0 Then
                            ItemSerialNoCosting = ItemSerialNoCosting * -1
                        End If
                    End If
                End If
            End If
            If .State = adStateOpen Then .Close()
        End With
        ' Both paths go through KPCurrencyFormat with the same second argument of 2, so a zero
        ' result is returned in the same format as a nonzero one.
        If ItemSerialNoCosting <> 0 Then
            ItemSerialNoCosting = KPCurrencyFormat(ItemSerialNoCosting, 2)
        Else
            ItemSerialNoCosting = KPCurrencyFormat(0, 2)
        End If
    End Function
End Class
