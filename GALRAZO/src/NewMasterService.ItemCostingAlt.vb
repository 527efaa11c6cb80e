' Works out a per-unit cost for one item, identified by ItemCode and MCCode, as of a given date,
' from opening balances in masteropnitem, item fields in master1 and voucher lines in tran2 and
' tran1, all read over the shared KP_DBFY_Conn connection. A global method number is read from
' Configuration2 first and is replaced by the item's own v56 when its b23 flag is -1; that number
' then selects one branch. Methods 1, 2 and 5 take a stored rate or the last transaction's rate,
' method 0 takes the first positive-quantity row's rate, and method 3 replays grouped vouchers in
' date order as a running weighted average. When qty is non-zero, methods 1, 2, 3 and 5 skip the
' lookups and use the caller's Price. Every branch leaves its rate in STk, which is returned
' through KPCurrencyFormat with two places.
Imports ADODB
Imports ADODB.CursorLocationEnum
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum
Imports System
Imports KPFunctions
Imports VB = Microsoft.VisualBasic

Imports System.Windows.Forms.DialogResult

Partial Public Class NewMasterService



    ''' <summary>
    ''' The result is 0 when the chosen branch produces no non-zero rate, and also for any method
    ''' number other than 0, 1, 2, 3 or 5, since no branch then sets STk. Price defaults to 0 when
    ''' omitted, so a caller passing a non-zero qty without a Price gets 0.
    ''' </summary>
    Private Function ItemCosting_Alt(ByVal ItemCode As Long, ByVal MCCode As Long, ByVal Dated As Date, ByVal qty As Double, Optional ByVal vchcode As Double = Nothing, Optional ByVal Price As Double = Nothing) As Double
        ItemCosting_Alt = Nothing
        Dim Master_rs As New ADODB.Recordset
        Dim selectQry1 As String
        ' Integer Nothing is 0, so when Configuration2 has no matching row and the item has no
        ' override, the method 0 branch runs.
        Dim savingmethod As Integer = Nothing
        Dim savingmethodQr As String = "Select v1 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        ' A client-side cursor makes RecordCount hold the real row count, which every RecordCount
        ' > 0 test below depends on.
        Master_rs.CursorLocation = adUseClient
        ' One recordset is reused for every query, and each Open is preceded by this close-if-open
        ' check because ADO raises an error when Open is called on a recordset that is already
        ' open.
        If Master_rs.State = 1 Then Master_rs.Close()
        Master_rs.Open(savingmethodQr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        If Master_rs.RecordCount > 0 Then
            savingmethod = Master_rs.Fields("v1").Value
        End If
        savingmethodQr = "Select b23,v56 FROM master1 where code = " & ItemCode & ""

        If Master_rs.State = 1 Then Master_rs.Close()
        Master_rs.Open(savingmethodQr, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
        If Master_rs.RecordCount > 0 Then
            ' Only a b23 of -1 lets the item's v56 replace the configured method; any other value
            ' keeps the global one.
            If Master_rs.Fields("b23").Value = -1 Then
                savingmethod = Master_rs.Fields("v56").Value
            End If
        End If
        Dim STk, Sum_stock As Double
        Dim PurchaseOrder_Cng_Permit As Double
        Sum_stock = 0
        STk = 0
        PurchaseOrder_Cng_Permit = 0
        ' Voucher types 9 and 2 are excluded here but come back through the second union arm with
        ' its adjrectype filter, so each line of those types is counted at most once.
        Dim filterstring_Item_SI As String = "and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)"
        Dim rs1 As New Recordset
        selectQry1 = ""
        ' Sum_stock starts as the opening quantity and then gains the net tran2 quantity up to
        ' Dated; for other methods it is reset to 0.
        If savingmethod = 1 Or savingmethod = 5 Or savingmethod = 2 Then
            selectQry1 = "select sum(v2) as MainOpnStock,sum(v4) as MainOpnAmt from masteropnitem where " & _
                     "mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " "
            If Master_rs.State = 1 Then Master_rs.Close()
            Master_rs.Open(selectQry1, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
            If Master_rs.RecordCount > 0 Then
                If Not IsDBNull(Master_rs.Fields("MainOpnStock").Value) Then
                    Sum_stock = Master_rs.Fields("MainOpnStock").Value
                End If
            End If
            selectQry1 = ""
            selectQry1 = selectQry1 + "select sum(V146) as T_Main from ( "
            selectQry1 = selectQry1 & "select V146 from tran2 where trantype=1 and mastercode1=" & ItemCode & " " & _
             " and dated <= " & KP_DateQry(Dated, 0) & " " & filterstring_Item_SI & " and mastercode2=" & MCCode & _
             " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  "


            ' UNION ALL keeps rows with equal V146 values; a plain UNION would collapse them and
            ' understate the sum.
            selectQry1 = selectQry1 + " union all "
            selectQry1 = selectQry1 & "select V146 from tran2 where trantype=1 and mastercode1=" & ItemCode & _
               " and dated <= " & KP_DateQry(Dated, 0) & " and mastercode2=" & MCCode & " and vchtype in (9,2)" & _
               " and adjrectype not in (25,8) "

            selectQry1 = selectQry1 + " ) as v "
            If Master_rs.State = 1 Then Master_rs.Close()
            Master_rs.Open(selectQry1, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
            If Master_rs.RecordCount > 0 Then
                If Not IsDBNull(Master_rs.Fields("T_Main").Value) Then
                    Sum_stock += Master_rs.Fields("T_Main").Value
                End If
            End If
        Else
            Sum_stock = 0
        End If
        selectQry1 = ""
        If savingmethod = 1 Then
            ' Three sources are read in turn, each overwriting the last when it has a value:
            ' master1 V23, then the opening average MAmt/MQty, then the latest vchtype 2 line.
            ' Example: V23 = 20, an opening of 10 units worth 250 gives 25, and a later line with
            ' v151 = 330 and v146 = 12 gives 27.5, which wins.
            If qty = 0 Then
                selectQry1 = "select V23 from Master1 where Code=" & ItemCode & ""
                If Master_rs.State = 1 Then Master_rs.Close()
                Master_rs.Open(selectQry1, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
                If Master_rs.RecordCount > 0 Then
                    While Master_rs.EOF = False
                        If Not IsDBNull(Master_rs.Fields("V23").Value) Then
                            PurchaseOrder_Cng_Permit = Master_rs.Fields("V23").Value
                        End If
                        Master_rs.MoveNext()
                    End While
                End If
                selectQry1 = "select sum(v2) as MQty,Sum(v4) as MAmt from masteropnitem where " & _
                       "mastercode1=" & ItemCode & "  " & _
                " and mastercode2=" & MCCode & " "
                If Master_rs.State = 1 Then Master_rs.Close()
                Master_rs.Open(selectQry1, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
                If Master_rs.RecordCount > 0 Then
                    While Master_rs.EOF = False
                        ' A null or zero opening quantity leaves the V23 value in place instead of
                        ' dividing by zero.
                        If Not IsDBNull(Master_rs.Fields("MQty").Value) AndAlso CDbl(Master_rs.Fields("MQty").Value) <> 0 Then
                            PurchaseOrder_Cng_Permit = CDbl(Master_rs.Fields("MAmt").Value) / CDbl(Master_rs.Fields("MQty").Value)
                        End If
                        Master_rs.MoveNext()
                    End While
                End If
                ' TOP 1 with ORDER BY dated DESC picks the most recent vchtype 2 line on or before
                ' Dated.
                selectQry1 = "select top 1 v146 ,v151 from tran2 where mastercode1=" & ItemCode & " and vchtype=2 and dated <= " & KP_DateQry(Dated, 0) & " "
                selectQry1 = selectQry1 & " and mastercode2=" & MCCode & " "
                selectQry1 = selectQry1 & " order by dated desc "
                If Master_rs.State = 1 Then Master_rs.Close()
                Master_rs.Open(selectQry1, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
                If Master_rs.RecordCount > 0 Then
                    While Master_rs.EOF = False
                        If Not IsDBNull(Master_rs.Fields("v146").Value) Then
                            PurchaseOrder_Cng_Permit = CDbl(Master_rs.Fields("v151").Value) / CDbl(Master_rs.Fields("v146").Value)
                        End If
                        Master_rs.MoveNext()
                    End While
                End If
                ' If every source gave 0, STk stays 0 and the function returns 0.
                If Not PurchaseOrder_Cng_Permit = 0 Then
                    STk = PurchaseOrder_Cng_Permit
                End If
            Else
                ' A non-zero qty means the caller already knows the rate, so Price is used without
                ' any lookup.
                STk = Price
            End If

        ElseIf savingmethod = 5 Then
            ' Method 5 takes master1 v31 as the cost, with no transaction lookup.
            If qty = 0 Then
                selectQry1 = "select v31 from master1 where code=" & ItemCode & " "
                If Master_rs.State = 1 Then Master_rs.Close()
                Master_rs.Open(selectQry1, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
                If Master_rs.RecordCount > 0 Then
                    While Master_rs.EOF = False
                        If Not IsDBNull(Master_rs.Fields("v31").Value) Then
                            STk = Master_rs.Fields("v31").Value
                        End If
                        Master_rs.MoveNext()
                    End While
                End If
            Else
                STk = Price
            End If
        ElseIf savingmethod = 2 Then

            ' Method 2 starts from master1 V20 and lets the latest vchtype 9 line on or before
            ' Dated override it.
            If qty = 0 Then
                selectQry1 = "select V20 from Master1 where Code=" & ItemCode & ""
                If Master_rs.State = 1 Then Master_rs.Close()
                Master_rs.Open(selectQry1, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
                If Master_rs.RecordCount > 0 Then
                    While Master_rs.EOF = False
                        If Not IsDBNull(Master_rs.Fields("V20").Value) Then
                            PurchaseOrder_Cng_Permit = Master_rs.Fields("V20").Value
                        End If
                        Master_rs.MoveNext()
                    End While
                End If

                selectQry1 = "select top 1 v145,v146,v147,v151 from tran2 where mastercode1=" & ItemCode & " and " &
                "vchtype=9 and dated <= " & KP_DateQry(Dated, 0) & "  "
                selectQry1 = selectQry1 & " and mastercode2=" & MCCode & " "
                selectQry1 = selectQry1 & " order by dated desc "
                If Master_rs.State = 1 Then Master_rs.Close()
                Master_rs.Open(selectQry1, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
                If Master_rs.RecordCount > 0 Then
                    While Master_rs.EOF = False
                        If Not IsDBNull(Master_rs.Fields("v146").Value) Then
                            ' The quantity is negated before dividing. Example: v146 = -4 and v151
                            ' = 100 give 100 / 4 = 25.
                            PurchaseOrder_Cng_Permit = CDbl(Master_rs.Fields("v151").Value) / CDbl(Master_rs.Fields("v146").Value * -1)
                        End If
                        Master_rs.MoveNext()
                    End While
                End If
                If Not PurchaseOrder_Cng_Permit = 0 Then
                    STk = PurchaseOrder_Cng_Permit
                End If
            Else
                STk = Price
            End If


        ElseIf savingmethod = 0 Then
            ' Opening rows are tagged with vchcode 0, so the ascending vchcode order puts them
            ' ahead of any transaction row with a higher vchcode.
            selectQry1 = " select * from ( select v2,v4,0 as vchcode from masteropnitem where mastercode1=" & ItemCode & "" & _
                         " and mastercode2=" & MCCode & " " & _
                         "   union all"
            selectQry1 = selectQry1 & " select  v146,v151,vchcode from tran2 where mastercode1=" & ItemCode & " and vchtype in (" & 3 & "," & 2 & "," & 5 & " ,"
            selectQry1 = selectQry1 & 8 & "," & 6 & "," & 4 & ") and dated <= " & KP_DateQry(Dated, 0) & ""
            ' Vouchers whose tran1 header has adjrectype 25 or 8 together with vchtype 9 or 2 are
            ' left out of the transaction rows.
            selectQry1 = selectQry1 & " and mastercode2=" & MCCode & " and  vchcode not in (select vchcode from tran1 where adjrectype in (25,8) and  vchtype in (" & 9 & "," & 2 & ")) "
            selectQry1 = selectQry1 & "   ) as v order by vchcode asc"
            If Master_rs.State = 1 Then Master_rs.Close()
            Master_rs.Open(selectQry1, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
            Dim Total_val1, Total_val2 As Double
            Dim rate1 As Double
            Dim Qty1 As Double
            Dim Qty2 As Double
            Dim qty4 As Double
            Total_val1 = 0
            Qty1 = 0
            Total_val2 = 0
            rate1 = 0
            qty4 = 0
            Qty2 = 0
            Qty1 = 0
            If Master_rs.RecordCount > 0 Then
                ' The loop ends at the first row whose quantity is not below Qty2. Qty2 starts
                ' at 0, so that is the first row with v2 above zero, and its v4/v2
                ' becomes the cost. Example: an opening row of 10 units valued 250 gives 25.
                While Master_rs.EOF = False
                    If CDbl(Master_rs.Fields("v2").Value) - Qty2 > 0 Then

                        rate1 = CDbl(Master_rs.Fields("v4").Value) / CDbl(Master_rs.Fields("v2").Value)
                        qty4 = 0
                        GoTo skip2
                    ElseIf CDbl(Master_rs.Fields("v2").Value) - Qty1 <= 0 And Not (Qty1 = 0) Then
                        If qty4 = 0 Then
                            Qty1 = Qty2 - CDbl(Master_rs.Fields("v2").Value)

                            Qty2 = CDbl(Master_rs.Fields("v2").Value) - STk

                            qty4 = 1
                        Else

                            Qty1 = Qty1 - CDbl(Master_rs.Fields("v2").Value)
                            Qty2 = Master_rs.Fields("v2").Value
                        End If
                        Total_val2 = CDbl(Master_rs.Fields("v4").Value) / CDbl(Master_rs.Fields("v2").Value) * Qty2
                        rate1 = rate1 + Total_val2
                        Sum_stock = Sum_stock + Master_rs.Fields("v2").Value
                        qty4 = 1
                    ElseIf CDbl(Master_rs.Fields("v2").Value) - Qty1 >= 0 And Not (Qty1 = 0) Then
                        Sum_stock = Sum_stock + Master_rs.Fields("v2").Value
                        Total_val2 = CDbl(Master_rs.Fields("v4").Value) / CDbl(Master_rs.Fields("v2").Value) * Qty1
                        rate1 = rate1 + Total_val2
                        Qty1 = 0
                        qty4 = 1
                    End If
                    Master_rs.MoveNext()
                End While
            End If
skip2:
            ' When no row has a positive v2, the loop ends without setting rate1, so STk is 0 and
            ' the function returns 0.
            If qty4 = 0 Then
                STk = rate1
            ElseIf qty4 = 1 Then
                If Sum_stock < 0 Then

                    STk = rate1
                Else
                    STk = rate1
                End If
            End If
        ElseIf savingmethod = 3 Then
            ' Method 3 rebuilds a running weighted-average value, starting from the opening
            ' balance and applying each voucher in date order.
            If qty = 0 Then
                selectQry1 = ""
                selectQry1 = selectQry1 & "select sum(v2) as MainOpnStock,sum(v4) as OpnValue from masteropnitem where " & _
                         "mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " "
                If Master_rs.State = 1 Then Master_rs.Close()
                Master_rs.Open(selectQry1, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
                ' opnqty is the quantity that the current Amount covers, closingstock is the
                ' running quantity after each voucher, and rate keeps the last average computed on
                ' an outward movement.
                Dim stock_qty, rate, opnqty, closingstock, Amount, TotalValue_Amount As Double
                stock_qty = 0
                rate = 0
                opnqty = 0
                closingstock = 0
                Amount = 0
                TotalValue_Amount = 0
                If Master_rs.RecordCount > 0 Then
                    If Not IsDBNull(Master_rs.Fields("MainOpnStock").Value) Then
                        opnqty = Master_rs.Fields("MainOpnStock").Value
                    End If
                    If Not IsDBNull(Master_rs.Fields("MainOpnStock").Value) Then
                        closingstock = Master_rs.Fields("MainOpnStock").Value
                    End If
                    If Not IsDBNull(Master_rs.Fields("OpnValue").Value) Then
                        Amount = Master_rs.Fields("OpnValue").Value
                    End If

                End If
                ' Lines are grouped per voucher, so each voucher adds one net quantity (T_Main)
                ' and one net value (T_Total), ordered by date and then vchcode.
                selectQry1 = "select dated,vchcode,vchno,vchtype"
                selectQry1 = selectQry1 + ",sum(V146) as T_Main,sum(V151) as T_Total from ("
                selectQry1 = selectQry1 + " select dated,vchcode,vchno,vchtype"
                selectQry1 = selectQry1 & ",V146,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & " " & _
                         " and dated <= " & KP_DateQry(Dated, 0) & " " & filterstring_Item_SI & " and mastercode2=" & MCCode & _
                         " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  "
                selectQry1 = selectQry1 + " union all "
                selectQry1 = selectQry1 + " select dated,vchcode,vchno,vchtype"
                selectQry1 = selectQry1 & ",V146,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & _
                           " and dated <= " & KP_DateQry(Dated, 0) & " and mastercode2=" & MCCode & " and vchtype in (9,2)" & _
                           " and adjrectype not in (25,8) "

                selectQry1 = selectQry1 + " ) as v group by dated,vchcode,vchno,vchtype order by dated,vchcode,vchno"
                If Master_rs.State = 1 Then Master_rs.Close()
                Master_rs.Open(selectQry1, KP_DBFY_Conn, adOpenDynamic, adLockOptimistic)
                While Master_rs.EOF = False
                    TotalValue_Amount = 0
                    If Not IsDBNull(Master_rs.Fields("T_Main").Value) Then
                        stock_qty = Master_rs.Fields("T_Main").Value
                    End If
                    If Not IsDBNull(Master_rs.Fields("T_Total").Value) Then
                        TotalValue_Amount = Master_rs.Fields("T_Total").Value
                    End If
                    closingstock = closingstock + stock_qty
                    ' A positive net quantity is an inward movement, and it changes the stock
                    ' value.
                    If stock_qty > 0 Then

                        ' When both the carried quantity and the carried value are negative, the
                        ' stock is revalued at this voucher's own rate over the new closing
                        ' quantity.
                        If opnqty < 0 And Amount < 0 Then

                            If Master_rs.Fields("vchtype").Value = 9 Or Master_rs.Fields("vchtype").Value = 3 Then
                                Amount = Amount
                            Else
                                Amount = TotalValue_Amount
                            End If
                            ' Example: a voucher of 10 units worth 300 that takes closingstock
                            ' from -6 to 4 gives 300 / 10 * 4 = 120.
                            Amount = Amount / stock_qty * closingstock
                        Else
                            ' Vouchers of type 9 or 3 add no value of their own. The existing
                            ' value is rescaled to the new quantity at the previous average, or at
                            ' rate when opnqty is 0.
                            If Master_rs.Fields("vchtype").Value = 9 Or Master_rs.Fields("vchtype").Value = 3 Then
                                Amount = Amount
                                If Not opnqty = 0 Then Amount = Amount / opnqty * closingstock Else Amount = rate * closingstock

                            Else
                                ' Other inward vouchers add their value to the pool. Example: an
                                ' opening of 10 units worth 250 plus 10 units worth 300 gives 550
                                ' for 20 units.
                                Amount = Amount + TotalValue_Amount
                            End If

                        End If
                        ' After an inward voucher, Amount now belongs to the whole closing
                        ' quantity.
                        opnqty = closingstock
                    Else
                        ' An outward movement while quantity and value are both negative leaves
                        ' Amount and opnqty untouched.
                        If opnqty < 0 And Amount < 0 Then
                            Amount = Amount
                        Else
                            ' Outward movements are costed at the current average. Example: 550 /
                            ' 20 = 27.5, and 15 units left gives an Amount of 412.5.
                            If Not opnqty = 0 Then
                                rate = Amount / opnqty
                            End If

                            opnqty = closingstock
                            Amount = rate * closingstock

                        End If
                    End If

                    ' A negative stock with a positive value is given a negative value, so the
                    ' division below still yields a positive rate.
                    If closingstock < 0 And Amount > 0 Then
                        Amount = Amount * -1
                    End If

                    Master_rs.MoveNext()
                End While
                ' The rate is value divided by quantity, for example 412.5 / 15 = 27.5. With zero
                ' closing stock, Amount itself is returned as the rate.
                If Not closingstock = 0 Then
                    STk = Amount / closingstock
                Else
                    STk = Amount
                End If
            Else
                ' A non-zero qty skips the replay and takes the caller's Price.
                STk = Price
            End If

        End If

        ' A zero rate from any branch is returned as a formatted 0.
        If Not STk = 0 Then
            ItemCosting_Alt = KPCurrencyFormat(STk, 2)
        Else
            ItemCosting_Alt = KPCurrencyFormat(0, 2)
        End If
        ' The recordset is closed here only, after the last query has been read.
        If Master_rs.State = 1 Then Master_rs.Close()

    End Function

End Class
