' Works out a stock cost for one item in one bin from the MasterbinItem rows dated up to a given
' date, read through the shared KP_DBFY_Conn connection. A default costing type comes from
' Configuration2 and may be replaced per item from master1. That type picks one of five valuation
' paths. The chosen path leaves its figure in Amt, which is passed through
' NumToWords.KPCurrencyFormat before it is returned. All SQL is built by concatenating the numeric
' arguments, with dates formatted by KP_DateQry.
Imports GALRAZO.MasterStuctures
Imports GALRAZO.NumToWords

Partial Public Class MasterService

    ''' <summary>
    ''' MCCode and Bin narrow every MasterbinItem query to mastercode1 and mastercode2. vchcode
    ''' matters only under costing type 3, where 0 means no voucher cutoff. Under types 1, 2 and 5
    ''' the result is qty times a rate, while under types 0 and 3 it is a per-unit rate. Any other
    ''' costing type returns the formatted zero.
    ''' </summary>
    Public Function ItemBinCosting(ByVal ItemCode As Long, ByVal MCCode As Long, ByVal Dated As Date, ByVal qty As Double, ByVal Bin As Long, Optional ByVal vchcode As Double = 0) As Double
        Dim Amt As Double
        Dim AvgRate As Double
        Dim rst9 As ADODB.Recordset
        Dim Cst As Double = 0
        Dim sSql As String
        Dim rstCosting As ADODB.Recordset
        Dim CostingType As Integer = 0

        ' The Configuration2 row with masterCode 6 and MasterType 6 holds the default costing type
        ' in v1. With no such row the type stays 0.
        sSql = "Select v1 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        rstCosting = New ADODB.Recordset
        rstCosting.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rstCosting.State = 1 Then rstCosting.Close()
        rstCosting.Open(sSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rstCosting.RecordCount > 0 Then
            CostingType = rstCosting.Fields("v1").Value
        End If

        sSql = "Select b23,v56 FROM master1 where code = " & ItemCode & ""
        If rstCosting.State = 1 Then rstCosting.Close()
        rstCosting.Open(sSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rstCosting.RecordCount > 0 Then
            ' A b23 of -1 on the item row switches the item to its own costing type held in v56.
            ' Any other value keeps the configured type.
            If rstCosting.Fields("b23").Value = -1 Then
                CostingType = rstCosting.Fields("v56").Value
            End If
        End If
        If rstCosting.State = 1 Then rstCosting.Close()

        Dim v1 As Double = 0
        Dim v2 As Double = 0
        Dim v3 As Double = 0
        Dim v6 As Double = 0
        Dim v1Old As Double = 0
        Dim cqty As Double
        Dim vch As Double = 0
        Dim sSql1 As String = ""

        ' Sums the quantity of vchtype 9 and 3 rows for this item and bin up to the date. Only
        ' type 0 reads it, adding its negation to qty so that the walk skips that many units of
        ' the earliest receipts.
        sSql1 = " select sum(v1) as mq from MasterbinItem where mastercode=" & ItemCode & " and vchtype in (9,3) and dated <= " & KP_DateQry(Dated, 0) & ""
        sSql1 = sSql1 & " and mastercode1=" & MCCode & " and mastercode2=" & Bin & " "

        rst9 = New ADODB.Recordset
        rst9.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rst9.State = 1 Then rst9.Close()
        rst9.Open(sSql1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        Dim vtBalQty As Double = 0
        ' A SUM over no rows returns a single NULL row, so the DBNull check leaves the balance at
        ' 0.
        If rst9.RecordCount > 0 Then
            If IsDBNull(rst9.Fields("mq").Value) = False Then vtBalQty = rst9.Fields("mq").Value
        End If

        ' Type 1 prices at the rate of the latest vchtype 2 row for this item and bin on or before
        ' the date.
        If CostingType = 1 Then
            sSql1 = " select top 1 v1,v2,v3,v6 from MasterbinItem where mastercode=" & ItemCode & " and vchtype=2 and dated <= " & KP_DateQry(Dated, 0) & ""
            sSql1 = sSql1 & " and mastercode1=" & MCCode & " and mastercode2=" & Bin & ""
            sSql1 = sSql1 & " order by dated desc "

            If rst9.State = 1 Then rst9.Close()
            rst9.Open(sSql1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If rst9.RecordCount > 0 Then
                Do Until rst9.EOF
                    ' The rate is v6 per unit of v1. For example, v6 50 over v1 5 gives 10, so a
                    ' qty of 3 costs 30.
                    If IsDBNull(rst9.Fields("v1").Value) = False Then v1 = rst9.Fields("v6").Value / rst9.Fields("v1").Value
                    If IsDBNull(rst9.Fields("v2").Value) = False Then v2 = rst9.Fields("v6").Value / rst9.Fields("v2").Value
                    If IsDBNull(rst9.Fields("v3").Value) = False Then v3 = rst9.Fields("v6").Value / rst9.Fields("v3").Value
                    rst9.MoveNext()
                Loop
            End If
            If v1 <> 0 Then
                Amt = qty * v1
            Else
                Amt = AvgRate
            End If
        ElseIf CostingType = 5 Then
            ' Type 5 multiplies qty by the fixed rate in v31 of the item's master1 row. With no
            ' row, Amt stays 0.
            sSql1 = "select v31 from master1 where code=" & ItemCode & " "
            If rst9.State = 1 Then rst9.Close()
            rst9.Open(sSql1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If rst9.RecordCount > 0 Then
                Do Until rst9.EOF
                    Amt = rst9.Fields("v31").Value * qty
                    rst9.MoveNext()
                Loop
            End If

        ElseIf CostingType = 2 Then
            ' Type 2 takes its rate from the latest vchtype 9 row instead.
            sSql1 = " select top 1 v1,v2,v3,v6 from MasterbinItem where mastercode=" & ItemCode & " and vchtype=9 and dated <= " & KP_DateQry(Dated, 0) & ""
            sSql1 = sSql1 & " and mastercode1=" & MCCode & " and mastercode2=" & Bin & ""
            sSql1 = sSql1 & " order by dated desc "

            If rst9.State = 1 Then rst9.Close()
            rst9.Open(sSql1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If rst9.RecordCount > 0 Then
                Do Until rst9.EOF
                    ' Quantity on these rows is negated before dividing, so v6 20 with v1 -4 gives
                    ' a rate of 5.
                    If IsDBNull(rst9.Fields("v1").Value) = False Then v1 = rst9.Fields("v6").Value / (rst9.Fields("v1").Value * -1)
                    If IsDBNull(rst9.Fields("v2").Value) = False Then v2 = rst9.Fields("v6").Value / (rst9.Fields("v2").Value * -1)
                    If IsDBNull(rst9.Fields("v3").Value) = False Then v3 = rst9.Fields("v6").Value / (rst9.Fields("v3").Value * -1)

                    rst9.MoveNext()
                Loop
            End If
            If v1 <> 0 Then
                Amt = qty * v1
            Else
                Amt = AvgRate
            End If
        ElseIf CostingType = 0 Then
            ' Type 0 walks vchtype 2 and 0 rows in ascending voucher order, so the earliest
            ' receipts are used first.
            sSql1 = " select v1,v2,v3,v6,vchcode from MasterbinItem where mastercode=" & ItemCode & " and vchtype in (2,0) and dated <= " & KP_DateQry(Dated, 0) & ""
            sSql1 = sSql1 & " and mastercode1=" & MCCode & " and mastercode2=" & Bin & ""
            sSql1 = sSql1 & " order by vchcode asc "

            If rst9.State = 1 Then rst9.Close()
            rst9.Open(sSql1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            Dim v1B As Double = 0
            Dim v1rst As Double = 0
            Dim v6A As Double = 0
            Dim v6p As Double = 0
            Dim v1p As Double = 0
            ' qtoA is the quantity still to cover and qtoB the part of the current row to price.
            ' Both start at qty plus the units already taken out.
            Dim qtoB As Double = qty + vtBalQty * -1
            Dim qtoA As Double = qty + vtBalQty * -1
            If rst9.RecordCount > 0 Then
                Do Until rst9.EOF

                    ' If no row has been taken yet and the current row covers the whole span, its
                    ' own rate is taken and the loop stops. For example, v1 10 and v6 120 against
                    ' 8 give 12.
                    If v1p = 0 And rst9.Fields("v1").Value - qtoB >= 0 Then
                        v6p = rst9.Fields("v6").Value / rst9.Fields("v1").Value
                        v1p = 0
                        Exit Do
                    ElseIf (rst9.Fields("v1").Value - qtoA <= 0) And (qtoA <> 0) Then
                        If v1p = 0 Then
                            ' On the first row, qtoB becomes the units left after the balance. For
                            ' example, qty 5, vtBalQty -3 and a row of 4 at v6 40 start qtoA at 8,
                            ' then leave qtoA 4 still to cover and price qtoB 1 at 10.
                            qtoA = (qtoB - rst9.Fields("v1").Value)
                            qtoB = rst9.Fields("v1").Value - vtBalQty * -1
                            v1p = 1
                        Else
                            qtoA = qtoA - rst9.Fields("v1").Value
                            qtoB = rst9.Fields("v1").Value
                        End If
                        v6A = rst9.Fields("v6").Value / rst9.Fields("v1").Value * qtoB
                        v6p = v6p + v6A
                        v1rst = v1rst + rst9.Fields("v1").Value
                        v1p = 1
                    ElseIf (rst9.Fields("v1").Value - qtoA >= 0) And (qtoA <> 0) Then
                        v1rst = v1rst + rst9.Fields("v1").Value
                        qtoA = rst9.Fields("v6").Value / rst9.Fields("v1").Value * qtoA
                        v6p = v6p + qtoA
                        qtoA = 0
                        v1p = 1
                    End If

                    rst9.MoveNext()
                Loop
            End If
            ' A v1p of 0 means either no rows or the single-row exit, where v6p already holds a
            ' rate. Otherwise the collected value is divided by qty, or by the units read when
            ' they fall short; in the example, 58 over 5 gives 11.6.
            If v1p = 0 Then
                Amt = v6p
            ElseIf v1p = 1 Then
                If v1rst < qty Then
                    Amt = v6p / v1rst
                Else
                    Amt = v6p / qty
                End If
            End If

        ElseIf CostingType = 3 Then

            ' Type 3 keeps a running average over receipts and issues, leaving out vouchers whose
            ' series code is in the listed set. The ordering by date, voucher type and voucher
            ' code fixes the sequence in which the average is updated.
            sSql1 = " select v1,v2,v3,v6,vchcode,vchtype,dated from MasterbinItem where mastercode=" & ItemCode & " and vchtype in (" & 2 & " , " & 10 & " ," & 9 & " ," & 3 & " , " & 5 & " ," & 8 & " ," & 6 & " ," & 11 & "  ," & 4 & ",0   ) and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  and dated <= " & KP_DateQry(Dated, 0) & ""
            sSql1 = sSql1 & " and mastercode1=" & MCCode & " and mastercode2=" & Bin & ""
            sSql1 = sSql1 & " order by dated,vchtype,vchcode "

            If rst9.State = 1 Then rst9.Close()
            rst9.Open(sSql1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            Dim v6T As Double = 0
            Dim v1T As Double = 0
            Dim v1R As Double = 0
            If rst9.RecordCount > 0 Then
                Do Until rst9.EOF
                    ' v1T and v6T hold the running quantity and value.
                    If rst9.Fields("v1").Value < 0 Then

                        ' Negative rows of vchtype 9, 10, 11 and 5 are valued at the running
                        ' average, while other negative rows add their own quantity and value.
                        If (rst9.Fields("vchtype").Value = 9 Or rst9.Fields("vchtype").Value = 10 Or rst9.Fields("vchtype").Value = 11 Or rst9.Fields("vchtype").Value = 5) Then

                            ' When a voucher is given, average-priced rows with a higher voucher
                            ' code are left out altogether. With vchcode 0, every such row counts.
                            If ((vchcode >= rst9.Fields("vchcode").Value) And (vchcode <> 0)) Then

                                ' The new value is the old average times the new quantity. For
                                ' example, 10 units worth 100 less 4 leaves 6 units worth 60.
                                v1R = v1T + rst9.Fields("v1").Value
                                If v1T = 0 Then
                                    v6T = v6T * v1R
                                Else
                                    v6T = (v6T / v1T) * v1R
                                End If
                                v1T = v1T + rst9.Fields("v1").Value

                            ElseIf (vchcode = 0) Then

                                v1R = v1T + rst9.Fields("v1").Value
                                If v1T = 0 Then
                                    v6T = v6T * v1R
                                Else
                                    v6T = (v6T / v1T) * v1R
                                End If
                                v1T = v1T + rst9.Fields("v1").Value

                            End If
                        Else
                            ' Rows not valued at the average add their quantity and value as they
                            ' stand. After the example, 4 more units at 60 bring the total to 10
                            ' units worth 120.
                            v1T = v1T + rst9.Fields("v1").Value
                            v6T = v6T + rst9.Fields("v6").Value
                        End If


                    Else
                        ' Positive rows of vchtype 9, 10 and 11 are also valued at the average.
                        ' vchtype 5 here counts as a plain receipt.
                        If (rst9.Fields("vchtype").Value = 9 Or rst9.Fields("vchtype").Value = 10 Or rst9.Fields("vchtype").Value = 11) Then

                            If ((vchcode >= rst9.Fields("vchcode").Value) And (vchcode <> 0)) Then

                                v1R = v1T + rst9.Fields("v1").Value
                                If v1T = 0 Then
                                    v6T = v6T * v1R
                                Else
                                    v6T = (v6T / v1T) * v1R
                                End If
                                v1T = v1T + rst9.Fields("v1").Value

                            ElseIf (vchcode = 0) Then

                                v1R = v1T + rst9.Fields("v1").Value
                                If v1T = 0 Then
                                    v6T = v6T * v1R
                                Else
                                    v6T = (v6T / v1T) * v1R
                                End If
                                v1T = v1T + rst9.Fields("v1").Value

                            End If
                        Else
                            v1T = v1T + rst9.Fields("v1").Value
                            v6T = v6T + rst9.Fields("v6").Value
                        End If
                    End If

                    rst9.MoveNext()
                Loop
                ' The result is the average rate, with the sign dropped; in the example, 120 over
                ' 10 gives 12. With no rows, Amt stays 0.
                If v1T <> 0 Then Amt = v6T / v1T
                If Amt < 0 Then Amt = Amt * -1
            End If
        End If


        ' rst9 is closed here whichever path ran; rstCosting was already closed after the item
        ' lookup.
        If rst9.State = 1 Then rst9.Close()

        If Amt <> 0 Then
            ItemBinCosting = NumToWords.KPCurrencyFormat(Amt, 2)
        Else
            ItemBinCosting = NumToWords.KPCurrencyFormat(0, 2)
        End If
    End Function

End Class
