' Works out a cost figure for one item batch at one MCCode up to a given date, using the
' batchdetails stock rows. ItemBatchCosting first picks a method code. It reads that code from
' Configuration2, or from the item's own v56 when the item's b23 is -1, and then runs the matching
' branch against batchdetails or master1. Every query goes through GlobalConntion.KP_DBFY_Conn
' with a client-side ADODB cursor, and each Recordset is closed before it is reopened. The result
' passes through NumToWords.KPCurrencyFormat with two places and comes back as a Double; any code
' other than 0, 1, 2, 3 or 5 returns that formatting of 0.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Math
Partial Public Class MasterService


    '------------------------Modules of Return Check Item Batch Costing Ent 06 12 2016-------------------
    Function ItemBatchCosting(ByVal ItemCode As Long, ByVal MCCode As Long, ByVal Dated As Date, ByVal qty As Double, ByVal BatchNo As String, Optional ByVal vchcode As Double = 0) As Double
        '2= LIFO 1=FIFO 0= MAX 3 = WAVG 5= MRP Based 
        'vchcode is specially used for Return Entry voucher
        Dim flag As Integer = 0
        ' CLSO first reads the method code; flag keeps its default of 0 when Configuration2 has no
        ' matching row.
        Dim CLSO As Recordset
        Dim Query1 As String
        Query1 = "Select v1 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        CLSO = New Recordset
        CLSO.CursorLocation = CursorLocationEnum.adUseClient
        If CLSO.State = 1 Then CLSO.Close()
        CLSO.Open(Query1, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If CLSO.RecordCount > 0 Then
            flag = CLSO.Fields("v1").Value
        End If
        ' An item whose b23 is -1 overrides the configured code with its own v56; any other b23,
        ' or no master1 row, keeps the configured code.
        Query1 = "Select b23,v56 FROM master1 where code = " & ItemCode & ""
        If CLSO.State = 1 Then CLSO.Close()
        CLSO.Open(Query1, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If CLSO.RecordCount > 0 Then
            If CLSO.Fields("b23").Value = -1 Then
                flag = CLSO.Fields("v56").Value
            End If
        End If
        Dim AltRate As Double = 0, SubRate As Double = 0, MainRate As Double = 0, MainRate1 As Double = 0, AltRate1 As Double = 0, SubRate1 As Double = 0
        Dim FinalRate As Double = 0
        Dim cond As String = ""
        Dim MainQty As Double = 0
        Dim Retvalue As Double = 0
        Dim CLS1 As Recordset
        ' nQty is the summed MainQty of vchtype 9 and 3 rows for this item, MCCode and batch up to
        ' Dated. Only the flag 0 branch reads it, and a null sum from no rows leaves it at 0.
        cond = " select sum(MainQty) as mq from batchdetails where mastercode2=" & ItemCode & " and vchtype in (9,3) and dated <= " & KP_DateQry(Dated, 0) & ""
        ' Doubling apostrophes keeps a batch number containing ' inside the quoted SQL literal;
        ' every branch below does the same.
        cond = cond & " and mastercode1=" & MCCode & " and batchno='" & Replace(BatchNo, "'", "''") & "' "
        CLS1 = New Recordset
        CLS1.CursorLocation = CursorLocationEnum.adUseClient
        If CLS1.State = 1 Then CLS1.Close()
        CLS1.Open(cond, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        Dim nQty As Double = 0
        If CLS1.RecordCount > 0 Then
            If Not IsDBNull(CLS1.Fields("mq").Value) Then
                nQty = CLS1.Fields("mq").Value
            End If
        End If
        If flag = 1 Then
            'FIFO
            cond = " select top 1 MainQty,AltQty,SubQty,v3 from batchdetails where mastercode2=" & ItemCode & " and vchtype=2 and dated <= " & KP_DateQry(Dated, 0) & ""
            cond = cond & " and mastercode1=" & MCCode & " and batchno='" & Replace(BatchNo, "'", "''") & "'"
            cond = cond & " order by dated desc "
            If CLS1.State = 1 Then CLS1.Close()
            CLS1.Open(cond, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If CLS1.RecordCount > 0 Then
                Do While Not CLS1.EOF

                    If Not IsDBNull(CLS1.Fields("MainQty").Value) Then
                        ' The per-unit rate is the row's v3 divided by its MainQty. For example,
                        ' v3 600 over MainQty 12 gives 50, and a qty of 3 then returns 150.
                        MainRate1 = CDbl(CLS1.Fields("v3").Value) / CDbl(CLS1.Fields("MainQty").Value)
                    End If
                    If Not IsDBNull(CLS1.Fields("AltQty").Value) Then
                        AltRate1 = CDbl(CLS1.Fields("v3").Value) / CDbl(CLS1.Fields("AltQty").Value)
                    End If
                    If Not IsDBNull(CLS1.Fields("SubQty").Value) Then
                        SubRate1 = CDbl(CLS1.Fields("v3").Value) / CDbl(CLS1.Fields("SubQty").Value)
                    End If
                    CLS1.MoveNext()
                Loop
            End If
            ' With no row, or with a null MainQty, MainRate1 stays 0 and the result falls back to
            ' MainRate, which nothing in this function sets, so it is 0.
            If MainRate1 <> 0 Then
                Retvalue = qty * MainRate1
            Else
                Retvalue = MainRate
            End If
        ElseIf flag = 5 Then
            'MRP Based 
            cond = "select v31 from master1 where code=" & ItemCode & " "
            If CLS1.State = 1 Then CLS1.Close()
            CLS1.Open(cond, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If CLS1.RecordCount > 0 Then
                Do While Not CLS1.EOF
                    ' The result is the item's v31 times qty. If several rows came back the last
                    ' one would win, and no row leaves the result at 0.
                    Retvalue = CLS1.Fields("v31").Value * qty
                    CLS1.MoveNext()
                Loop
            End If
        ElseIf flag = 2 Then
            'LIFO
            cond = " select top 1 MainQty,AltQty,SubQty,v3 from batchdetails where mastercode2=" & ItemCode & " and vchtype=9 and dated <= " & KP_DateQry(Dated, 0) & ""
            cond = cond & " and mastercode1=" & MCCode & " and batchno='" & Replace(BatchNo, "'", "''") & "'"
            cond = cond & " order by dated desc "
            If CLS1.State = 1 Then CLS1.Close()
            CLS1.Open(cond, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If CLS1.RecordCount > 0 Then
                Do While Not CLS1.EOF

                    If Not IsDBNull(CLS1.Fields("MainQty").Value) Then
                        ' This works like the flag 1 branch but on the newest vchtype 9 row, with
                        ' the quantity's sign flipped. A stored MainQty of -10 with v3 500 gives a
                        ' rate of 50, so a qty of 4 returns 200.
                        MainRate1 = CDbl(CLS1.Fields("v3").Value) / CDbl(CLS1.Fields("MainQty").Value * -1)
                    End If
                    If Not IsDBNull(CLS1.Fields("AltQty").Value) Then
                        AltRate1 = CDbl(CLS1.Fields("v3").Value) / CDbl(CLS1.Fields("AltQty").Value * -1)
                    End If
                    If Not IsDBNull(CLS1.Fields("SubQty").Value) Then
                        SubRate1 = CDbl(CLS1.Fields("v3").Value) / CDbl(CLS1.Fields("SubQty").Value * -1)
                    End If
                    CLS1.MoveNext()
                Loop
            End If
            If MainRate1 <> 0 Then
                Retvalue = qty * MainRate1
            Else
                Retvalue = MainRate
            End If
        ElseIf flag = 0 Then
            ' Rows of vchtype 2 and 0 are taken in vchcode order and used one after another to
            ' cover the quantity qty minus nQty.
            cond = " select MainQty,AltQty,SubQty,v3,vchcode from batchdetails where mastercode2=" & ItemCode & " and vchtype in (2,0) and dated <= " & KP_DateQry(Dated, 0) & ""
            cond = cond & " and mastercode1=" & MCCode & " and batchno='" & Replace(BatchNo, "'", "''") & "'"
            cond = cond & " order by vchcode asc "
            If CLS1.State = 1 Then CLS1.Close()
            CLS1.Open(cond, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            Dim CurCalcQty As Double = 0
            Dim RoundTripCnt As Double = 0
            Dim TotalCalcQty As Double = 0
            Dim FnlRate As Double = 0
            Dim ClsTotalCalcQty As Double = 0
            Dim ClsCurCalcQty As Double = 0
            ' ClsFnlCalcQty starts as the quantity to cover and ClsTotalCalcQty tracks what is
            ' still uncovered. ClsCurCalcQty records whether any row was used only in part.
            Dim ClsFnlCalcQty As Double = qty + (nQty * -1)
            ClsTotalCalcQty = qty + (nQty * -1)
            If CLS1.RecordCount > 0 Then
                Do While Not CLS1.EOF
                    ' This test runs first on every row. A row whose MainQty covers ClsFnlCalcQty
                    ' sets FnlRate to that row's own per-unit rate, discarding anything
                    ' accumulated before, and ends the loop. For example, qty 5 and nQty -3 need 8
                    ' units, so a first row of 10 units at v3 200 returns 20.
                    If CDbl(CLS1.Fields("MainQty").Value) - ClsFnlCalcQty >= 0 Then
                        FnlRate = CDbl(CLS1.Fields("v3").Value) / CDbl(CLS1.Fields("MainQty").Value)
                        ClsCurCalcQty = 0
                        Exit Do
                    ElseIf CDbl(CLS1.Fields("MainQty").Value) - ClsTotalCalcQty <= 0 And ClsTotalCalcQty <> 0 Then
                        If ClsCurCalcQty = 0 Then
                            ClsTotalCalcQty = ClsFnlCalcQty - CDbl(CLS1.Fields("MainQty").Value)
                            ClsFnlCalcQty = CDbl(CLS1.Fields("MainQty").Value) - (nQty * -1)
                            ClsCurCalcQty = 1
                        Else
                            ClsTotalCalcQty = ClsTotalCalcQty - CDbl(CLS1.Fields("MainQty").Value)
                            ClsFnlCalcQty = CLS1.Fields("MainQty").Value
                        End If
                        ' The rate times the units used is added into FnlRate, which from here on
                        ' holds a total value rather than a rate.
                        FinalRate = CDbl(CLS1.Fields("v3").Value) / CDbl(CLS1.Fields("MainQty").Value) * ClsFnlCalcQty
                        FnlRate = FnlRate + FinalRate
                        TotalCalcQty = TotalCalcQty + CLS1.Fields("MainQty").Value
                        ClsCurCalcQty = 1
                    ElseIf CDbl(CLS1.Fields("MainQty").Value) - ClsTotalCalcQty >= 0 And ClsTotalCalcQty <> 0 Then
                        TotalCalcQty = TotalCalcQty + CLS1.Fields("MainQty").Value
                        ClsTotalCalcQty = CDbl(CLS1.Fields("v3").Value) / CDbl(CLS1.Fields("MainQty").Value) * ClsTotalCalcQty
                        FnlRate = FnlRate + ClsTotalCalcQty
                        ClsTotalCalcQty = 0
                        ClsCurCalcQty = 1
                    End If

                    CLS1.MoveNext()
                Loop
            End If
            ' Take qty 10, nQty 0, and rows of 6 units at v3 60 then 5 units at v3 100. Row one
            ' adds 60 and leaves 4 uncovered, and row two adds 100/5*4 = 80. TotalCalcQty becomes
            ' 11, which is not below 10, so the result is 140/10 = 14. When only the first branch
            ' fired, its rate is returned as it is.
            If ClsCurCalcQty = 0 Then
                Retvalue = FnlRate
            ElseIf ClsCurCalcQty = 1 Then
                If TotalCalcQty < qty Then
                    Retvalue = FnlRate / TotalCalcQty
                Else
                    Retvalue = FnlRate / qty
                End If
            End If
        ElseIf flag = 3 Then
            ' This takes the listed Cls_iVchType types and vchtype 0 up to Dated, leaving out
            ' vouchers whose tran1 series code is in the given set. Ordering by date, voucher type
            ' and voucher code builds the running average in sequence.
            cond = " select MainQty,AltQty,SubQty,v3,vchcode,vchtype,dated from batchdetails where mastercode2=" & ItemCode & " and vchtype in (" & Cls_iVchType.GoodsReceipt & " , " & Cls_iVchType.Purchases & " ," & _
                Cls_iVchType.ReturnEntry & " ," & Cls_iVchType.SalesReturn & " , " & Cls_iVchType.BOM & " ," & _
                Cls_iVchType.JobWorkChallan & " ," & Cls_iVchType.PatternEntry & " ," & Cls_iVchType.PurchaseInvoice & "  ," & _
                Cls_iVchType.StockTransfer & " ,0  ) and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  and dated <= " & KP_DateQry(Dated, 0) & ""
            cond = cond & " and mastercode1=" & MCCode & " and batchno='" & Replace(BatchNo, "'", "''") & "'"
            cond = cond & " order by dated,vchtype,vchcode "
            If CLS1.State = 1 Then CLS1.Close()
            CLS1.Open(cond, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' ClsTotalCrntQty is the running quantity and ClsCrntCalcQty the running value, and
            ' their ratio is the average.
            Dim ClsCrntCalcQty As Double = 0
            Dim ClsTotalCrntQty As Double = 0
            Dim ClsFnlRate As Double = 0
            Dim BomQty As Double = 0
            If CLS1.RecordCount > 0 Then
                Do While Not CLS1.EOF
                    If CLS1.Fields("MainQty").Value < 0 Then
                        ' Negative ReturnEntry, Purchases, PurchaseInvoice and BOM rows change the
                        ' quantity but keep the average, because the value is scaled by the new
                        ' quantity over the old one.
                        If (CLS1.Fields("vchtype").Value = Cls_iVchType.ReturnEntry Or CLS1.Fields("vchtype").Value = Cls_iVchType.Purchases Or CLS1.Fields("vchtype").Value = Cls_iVchType.PurchaseInvoice Or CLS1.Fields("vchtype").Value = Cls_iVchType.BOM) Then
                            ' When a vchcode is passed, only rows whose vchcode is not above it
                            ' are applied, and later rows of these types are skipped entirely. A
                            ' vchcode of 0 applies them all.
                            If vchcode >= CLS1.Fields("vchcode").Value And vchcode <> 0 Then
                                BomQty = ClsTotalCrntQty + CLS1.Fields("MainQty").Value
                                ' With no running quantity yet, the value is multiplied by the new
                                ' quantity instead of being scaled.
                                If ClsTotalCrntQty = 0 Then
                                    ClsCrntCalcQty = ClsCrntCalcQty * (BomQty)
                                Else
                                    ClsCrntCalcQty = ClsCrntCalcQty / ClsTotalCrntQty * BomQty
                                End If
                                ClsTotalCrntQty = ClsTotalCrntQty + CLS1.Fields("MainQty").Value
                            ElseIf vchcode = 0 Then
                                BomQty = ClsTotalCrntQty + CLS1.Fields("MainQty").Value
                                If ClsTotalCrntQty = 0 Then
                                    ClsCrntCalcQty = ClsCrntCalcQty * (BomQty)
                                Else
                                    ClsCrntCalcQty = ClsCrntCalcQty / ClsTotalCrntQty * BomQty
                                End If
                                ClsTotalCrntQty = ClsTotalCrntQty + CLS1.Fields("MainQty").Value
                            End If
                        Else
                            ' Any other negative row adds its quantity and its v3 value straight
                            ' into the running totals.
                            ClsTotalCrntQty = ClsTotalCrntQty + CLS1.Fields("MainQty").Value
                            ClsCrntCalcQty = ClsCrntCalcQty + CLS1.Fields("v3").Value
                        End If
                    Else
                        ' Positive rows follow the same scaling rule, but BOM is not in this list,
                        ' so a positive BOM row adds its v3 like a receipt.
                        If CLS1.Fields("vchtype").Value = Cls_iVchType.ReturnEntry Or CLS1.Fields("vchtype").Value = Cls_iVchType.Purchases Or CLS1.Fields("vchtype").Value = Cls_iVchType.PurchaseInvoice Then
                            If vchcode >= CLS1.Fields("vchcode").Value And vchcode <> 0 Then

                                BomQty = ClsTotalCrntQty + CLS1.Fields("MainQty").Value
                                If ClsTotalCrntQty = 0 Then
                                    ClsCrntCalcQty = ClsCrntCalcQty * (BomQty)
                                Else
                                    ClsCrntCalcQty = ClsCrntCalcQty / ClsTotalCrntQty * BomQty
                                End If
                                ClsTotalCrntQty = ClsTotalCrntQty + CLS1.Fields("MainQty").Value
                            ElseIf vchcode = 0 Then
                                BomQty = ClsTotalCrntQty + CLS1.Fields("MainQty").Value
                                If ClsTotalCrntQty = 0 Then
                                    ClsCrntCalcQty = ClsCrntCalcQty * (BomQty)
                                Else
                                    ClsCrntCalcQty = ClsCrntCalcQty / ClsTotalCrntQty * BomQty
                                End If
                                ClsTotalCrntQty = ClsTotalCrntQty + CLS1.Fields("MainQty").Value
                            End If

                        Else
                            ' Positive rows of every other type, such as receipts and transfers,
                            ' add both quantity and value.
                            ClsTotalCrntQty = ClsTotalCrntQty + CLS1.Fields("MainQty").Value
                            ClsCrntCalcQty = ClsCrntCalcQty + CLS1.Fields("v3").Value
                        End If
                    End If

                    CLS1.MoveNext()
                Loop
                ' For example, a GoodsReceipt of 10 units at v3 100 followed by a Purchases row of
                ' -4 with vchcode 0 leaves quantity 6 and value 100/10*6 = 60, an average of 10. A
                ' zero running quantity leaves the result at 0.
                If ClsTotalCrntQty <> 0 Then
                    Retvalue = (ClsCrntCalcQty / ClsTotalCrntQty)
                End If

                ' The sign is dropped, so a negative value-over-quantity ratio is returned as a
                ' positive average.
                If Retvalue < 0 Then
                    Retvalue = Retvalue * -1
                End If
            End If
        End If
        ' Both branches pass through KPCurrencyFormat with 2, so a zero result comes back in the
        ' same formatted-and-converted form as any other value.
        If Retvalue <> 0 Then
            ItemBatchCosting = CDbl(NumToWords.KPCurrencyFormat(Retvalue, 2))
        Else
            ItemBatchCosting = CDbl(NumToWords.KPCurrencyFormat(0, 2))
        End If
    End Function

    '----------------------End of Modules of Return Check Item Batch Costing Ent 06 12 2016---------------
End Class
