' Recomputes the stock cost of each item line of one voucher and pushes that cost down to the
' line's detail rows. A voucher-level amount is spread over the tran2 item lines in proportion to
' their v11 amount inside one SQL query. That amount is the passed-in discount value, less any
' additional expenses summed from Tran1. The query's form depends on the tax type, the voucher
' type and the database model. Each line's result is then corrected by the discount and markup
' slots whose structure rows have AffectCostGoods = 0, plus an optional notional amount, and
' stored in tran2.V151. The same cost is then split across the line's rows in the parameter, item
' reference, batch, serial and price-wise tables, each by its own quantity totals.
Partial Public Class InventryVchRegenrate
    ''' <summary>
    ''' Vchcode selects the voucher, STypes.TaxType picks the costing formula and VchSer decides
    ''' whether notional amounts count. tmpCostingBinNetDisValue is ByRef and may be negated in
    ''' place, so a caller passing a variable sees the new sign afterwards. VchType defaults to 0,
    ''' which takes the general branch.
    ''' </summary>
    Private Sub CalculateItemCosting(ByRef Vchcode As Long, ByRef STypes As MasterConfig.udtMasterSalePurchaseType, ByRef VchSer As ConfigurationInfo.udtVoucherSeriesConfig, Optional ByVal FormID As String = "", Optional ByRef tmpCostingBinNetDisValue As Double = 0, Optional ByRef VchType As Long = 0)
        Dim Rs As New ADODB.Recordset
        Dim Rs1 As New ADODB.Recordset
        Dim Rs2 As New ADODB.Recordset
        Dim Rs3 As New ADODB.Recordset
        ' Client-side cursors let each recordset be opened, read to EOF and closed independently
        ' while the outer line recordset stays open.
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Rs1.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Rs2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' Holds the summed additional expenses until the line queries are built; from the line
        ' loop on it is reused as the current line's cost.
        Dim ItemCostValue As Double = 0
        ' Only with cost-factor allocation on do the expense columns raise item cost; otherwise
        ' the spread amount is the discount alone.
        If ConfInventoryVij.AllocateCostFactors Then
            ' Every Tran1 row of the voucher adds its five expense columns to one combined figure.
            Rs1 = C_EQ.RunSqlQueryExecute("select (v26+v27+v28+v29+v30) as addExp from Tran1 where " & _
            "  vchcode = " & Vchcode & " ", 1, 0, "")
            Do While Rs1.EOF = False
                ItemCostValue = ItemCostValue + CDbl(Rs1.Fields("addExp").Value)
                Rs1.MoveNext()
            Loop
        End If
        ' For voucher types 9, 10, 12 and 26 the spread amount is negated, reversing the direction
        ' in which the discount moves cost; other types keep the sign as passed.
        If VchType = 9 Or VchType = 10 Or VchType = 12 Or VchType = 26 Then
            tmpCostingBinNetDisValue = tmpCostingBinNetDisValue * -1
        Else
            tmpCostingBinNetDisValue = tmpCostingBinNetDisValue * 1
        End If
        ' With TaxType 2 the cost starts from AmtBeforeTax (v45) instead of NetAmt and is rounded
        ' to 3 places rather than 2, while the prorating share still uses NetAmt.
        If STypes.TaxType = 2 Then
            ' The Acc_Model path writes the zero guard with iif, the other path with CASE WHEN;
            ' both turn a zero v11 total into 1, so the division never meets zero.
            If KP_Model = "Acc_Model" Then
                ' tmpCostingBinNetDisValue - ItemCostValue is worked out in VB before
                ' concatenation, because - binds tighter than &, and enters the SQL as one number.
                ' Example: a discount of 100 and expenses of 40 give 60; a line with NetAmt 500
                ' and AmtBeforeTax 480, in a voucher whose v11 total is 1000, costs 480 - 60 * 500
                ' / 1000 = 450.
                Rs = C_EQ.RunSqlQueryExecute("select  Round(AmtBeforeTax -  ( " & tmpCostingBinNetDisValue - ItemCostValue & " * netamt )/n2,3) as itemCosting,* from (select v11 as NetAmt,v43 as NetPriceAllUnit,SrNo,v45 as AmtBeforeTax,v82 as ItemDisStrature,v83 as ItemMarkStrature, v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as DisAmt4,v37 as DisAmt5 " & _
                 " ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt, (SELECT iif(sum(v11)<>0,sum(v11),1)  from  tran2 as t2  where  TranType = 1 and vchcode = " & Vchcode & ") as n2 " & _
                 " FROM  tran2 where  TranType = 1 and vchcode = " & Vchcode & "    ) as v", 1, 0, "")
            Else
                Rs = C_EQ.RunSqlQueryExecute("select  Round(AmtBeforeTax -  ( " & tmpCostingBinNetDisValue - ItemCostValue & " * netamt )/n2,3) as itemCosting,* from (select v11 as NetAmt,v43 as NetPriceAllUnit,SrNo,v45 as AmtBeforeTax,v82 as ItemDisStrature,v83 as ItemMarkStrature, v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as DisAmt4,v37 as DisAmt5 " & _
                " ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt, (SELECT case when sum(v11) <> 0 then sum(v11) else 1 end from  tran2 as t2  where  TranType = 1 and vchcode = " & Vchcode & ") as n2 " & _
                " FROM  tran2 where  TranType = 1 and vchcode = " & Vchcode & "    ) as v", 1, 0, "")
            End If
        ElseIf VchType = 5 Then
            If KP_Model = "Acc_Model" Then
                ' For type 5 the denominator counts only lines with srno below 1000, yet every
                ' line is costed. Example: an amount of 60, NetAmt 500 and n2 1000 give 500 - 30 =
                ' 470. A line at srno 1000 or above still takes a share measured against that
                ' smaller total.
                Rs = C_EQ.RunSqlQueryExecute("select  Round(netamt - (netamt * " & tmpCostingBinNetDisValue - ItemCostValue & ")/n2,2) as itemCosting,* from ( SELECT v11 as NetAmt,v82 as ItemDisStrature,v83 as ItemMarkStrature ,v43 as NetPriceAllUnit,v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as" & _
                " DisAmt4,v37 as DisAmt5 ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt " & _
                " ,(SELECT iif(sum(v11)<>0,sum(v11),1)  from tran2 as t2  where srno < 1000 and TranType = 1 and vchcode = " & Vchcode & ") as n2,SrNo from " & _
                "tran2 where   TranType = 1 and vchcode = " & Vchcode & " ) as v", 1, 0, "")
            Else
                Rs = C_EQ.RunSqlQueryExecute("select  Round(netamt - (netamt * " & tmpCostingBinNetDisValue - ItemCostValue & ")/n2,2) as itemCosting,* from ( SELECT v11 as NetAmt,v82 as ItemDisStrature,v83 as ItemMarkStrature ,v43 as NetPriceAllUnit,v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as" & _
                " DisAmt4,v37 as DisAmt5 ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt " & _
                " ,(SELECT case when sum(v11) <> 0 then sum(v11) else 1 end from tran2 as t2  where srno < 1000 and TranType = 1 and vchcode = " & Vchcode & ") as n2,SrNo from " & _
                "tran2 where   TranType = 1 and vchcode = " & Vchcode & " ) as v", 1, 0, "")
            End If
        ElseIf VchType = 8 Or VchType = 6 Then
            ' For types 8 and 6 both the denominator and the costed lines are limited to srno
            ' below 1000, so higher-numbered lines never enter the loop below.
            If KP_Model = "Acc_Model" Then
                Rs = C_EQ.RunSqlQueryExecute("select  Round(netamt - (netamt * " & tmpCostingBinNetDisValue - ItemCostValue & ")/n2,2) as itemCosting,* from ( SELECT v11 as NetAmt,v82 as ItemDisStrature,v83 as ItemMarkStrature ,v43 as NetPriceAllUnit,v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as" & _
                " DisAmt4,v37 as DisAmt5 ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt " & _
                " ,(SELECT iif(sum(v11)<>0,sum(v11),1)  from tran2 as t2  where srno < 1000 and TranType = 1 and vchcode = " & Vchcode & ") as n2,SrNo from " & _
                "tran2 where  srno < 1000 and TranType = 1 and vchcode = " & Vchcode & " ) as v", 1, 0, "")
            Else
                Rs = C_EQ.RunSqlQueryExecute("select  Round(netamt - (netamt * " & tmpCostingBinNetDisValue - ItemCostValue & ")/n2,2) as itemCosting,* from ( SELECT v11 as NetAmt,v82 as ItemDisStrature,v83 as ItemMarkStrature ,v43 as NetPriceAllUnit,v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as" & _
                " DisAmt4,v37 as DisAmt5 ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt " & _
                " ,(SELECT case when sum(v11) <> 0 then sum(v11) else 1 end from tran2 as t2  where srno < 1000 and TranType = 1 and vchcode = " & Vchcode & ") as n2,SrNo from " & _
                "tran2 where srno < 1000 and  TranType = 1 and vchcode = " & Vchcode & " ) as v", 1, 0, "")
            End If
            ' Type 8 lines above srno 1000 with a positive mastercode2 take their v11 amount
            ' unchanged as cost, since the loop never reaches them. The statement also runs for
            ' type 6, but its vchtype filter matches only 8.
            C_EQ.RunSqlQueryExecute("update tran2 set v151 = v11 where vchtype = 8 and mastercode2 > 0 and srno > 1000 and vchcode = " & Vchcode & "", 1, 0, "")
        Else
            If KP_Model = "Acc_Model" Then
                ' All other voucher types cost every line and divide by the total of all lines.
                Rs = C_EQ.RunSqlQueryExecute("select  Round(netamt - (netamt * " & tmpCostingBinNetDisValue - ItemCostValue & ")/n2,2) as itemCosting,* from ( SELECT v11 as NetAmt,v82 as ItemDisStrature,v83 as ItemMarkStrature ,v43 as NetPriceAllUnit,v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as" & _
                " DisAmt4,v37 as DisAmt5 ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt " & _
                " ,(SELECT iif(sum(v11)<>0,sum(v11),1)  from tran2 as t2  where  TranType = 1 and vchcode = " & Vchcode & ") as n2,SrNo from " & _
                "tran2 where TranType = 1 and vchcode = " & Vchcode & " ) as v", 1, 0, "")
            Else
                Rs = C_EQ.RunSqlQueryExecute("select  Round(netamt - (netamt * " & tmpCostingBinNetDisValue - ItemCostValue & ")/n2,2) as itemCosting,* from ( SELECT v11 as NetAmt,v82 as ItemDisStrature,v83 as ItemMarkStrature ,v43 as NetPriceAllUnit,v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as" & _
                " DisAmt4,v37 as DisAmt5 ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt " & _
                " ,(SELECT case when sum(v11) <> 0 then sum(v11) else 1 end from tran2 as t2  where  TranType = 1 and vchcode = " & Vchcode & ") as n2,SrNo from " & _
                "tran2 where TranType = 1 and vchcode = " & Vchcode & " ) as v", 1, 0, "")
            End If
        End If
        ' Lines are handled one at a time; every write below is keyed by the current line's SrNo,
        ' and all four detail splits finish before the next line.
        Do While Rs.EOF = False
            ' A null itemCosting from the query gives a cost of 0 for this line.
            If Not IsDBNull(Rs.Fields("itemCosting").Value) Then
                ItemCostValue = CDbl(Rs.Fields("itemCosting").Value)
            Else
                ItemCostValue = 0
            End If
            If Rs1.State = 1 Then Rs1.Close()
            ' Discount slots 1 to 5 whose structure rows carry AffectCostGoods = 0 are added back,
            ' taking that discount out of the cost. Example: a cost of 450 with DisAmt2 of 15 so
            ' flagged becomes 465. An Srno outside 1 to 5 changes nothing.
            Rs1 = C_EQ.RunSqlQueryExecute("select  Srno  FROM  DisStructure where  MasterCode = " & Rs.Fields("ItemDisStrature").Value & " and AffectCostGoods = 0  order by SrNo", 1, 0, "")
            Do While Rs1.EOF = False
                If Rs1.Fields("Srno").Value = 1 Then ItemCostValue = ItemCostValue + CDbl(Rs.Fields("DisAmt1").Value)
                If Rs1.Fields("Srno").Value = 2 Then ItemCostValue = ItemCostValue + CDbl(Rs.Fields("DisAmt2").Value)
                If Rs1.Fields("Srno").Value = 3 Then ItemCostValue = ItemCostValue + CDbl(Rs.Fields("DisAmt3").Value)
                If Rs1.Fields("Srno").Value = 4 Then ItemCostValue = ItemCostValue + CDbl(Rs.Fields("DisAmt4").Value)
                If Rs1.Fields("Srno").Value = 5 Then ItemCostValue = ItemCostValue + CDbl(Rs.Fields("DisAmt5").Value)
                Rs1.MoveNext()
            Loop
            If Rs1.State = 1 Then Rs1.Close()
            ' Markup slots flagged the same way are taken off, mirroring the discount step.
            Rs1 = C_EQ.RunSqlQueryExecute("select  Srno  FROM  DisStructure where  MasterCode = " & Rs.Fields("ItemMarkStrature").Value & "  and AffectCostGoods = 0 order by SrNo", 1, 0, "")
            Do While Rs1.EOF = False
                If Rs1.Fields("Srno").Value = 1 Then ItemCostValue = ItemCostValue - CDbl(Rs.Fields("Markamt1").Value)
                If Rs1.Fields("Srno").Value = 2 Then ItemCostValue = ItemCostValue - CDbl(Rs.Fields("Markamt2").Value)
                If Rs1.Fields("Srno").Value = 3 Then ItemCostValue = ItemCostValue - CDbl(Rs.Fields("Markamt3").Value)
                If Rs1.Fields("Srno").Value = 4 Then ItemCostValue = ItemCostValue - CDbl(Rs.Fields("Markamt4").Value)
                If Rs1.Fields("Srno").Value = 5 Then ItemCostValue = ItemCostValue - CDbl(Rs.Fields("Markamt5").Value)
                Rs1.MoveNext()
            Loop
            ' Notional amounts count toward cost only when the voucher series enables it, and a
            ' null notional amount is skipped.
            If VchSer.udtConfigNotationalDetails.EffectOfCostInVch = True Then
                If Not IsDBNull(Rs.Fields("NotionalAmt").Value) Then
                    ItemCostValue = ItemCostValue + CDbl(Rs.Fields("NotionalAmt").Value)
                End If
            End If
            ' The finished line cost goes to V151 of the matching tran2 row; the detail splits
            ' below all read the same ItemCostValue.
            Dim Saved As String = "update tran2 set V151  = " & KP_DoubleValue(ItemCostValue, 0) & "   where SrNo = " & Rs.Fields("SrNo").Value & " and  TranType = 1 and vchcode = " & Vchcode & " "
            C_EQ.RunSqlQueryExecute(Saved, 1, 0, "")
            ' Lets the window process pending messages between the many database round trips of a
            ' long voucher.
            Application.DoEvents()
            Dim tmpVchAddChargesAdjAmtAdjustTotalCH As Double = 0
            tmpVchAddChargesAdjAmtAdjustTotalCH = 0
            Application.DoEvents()
            Dim tmpItemwiseTotalQty As Double = 0
            Dim tmpItemwiseBinetWeightTotalQty As Double = 0
            ' Line totals from the parameter rows: the v3 total drives the normal split and the
            ' MainQty total the fallback.
            Saved = "select sum(v3), sum(MainQty) from ItemParameterDetails where  vchcode = " & Vchcode & "  and ItemSrno = " & Rs.Fields("SrNo").Value
            If Rs3.State = 1 Then Rs3.Close()
            Rs3 = C_EQ.RunSqlQueryExecute(Saved, 1, 0, "")
            If Not IsDBNull(Rs3.Fields(0).Value) Then tmpItemwiseTotalQty = CDbl(Rs3.Fields(0).Value)
            If Not IsDBNull(Rs3.Fields(1).Value) Then tmpItemwiseBinetWeightTotalQty = CDbl(Rs3.Fields(1).Value)
            ' This query covers the whole voucher, so it returns the same result on every pass of
            ' the loop.
            Saved = "select sum(v1),sum(MainQty) as sMainQty from ItemParameterDetails where  vchcode = " & Vchcode & " "
            If Rs3.State = 1 Then Rs3.Close()
            Rs3 = C_EQ.RunSqlQueryExecute(Saved, 1, 0, "")
            ' The spread runs only when the voucher has rows in this table with a non-null v1
            ' total, and only for lines whose NetAmt is not 0 and whose own totals are not both 0.
            If Not IsDBNull(Rs3.Fields(0).Value) Then
                tmpVchAddChargesAdjAmtAdjustTotalCH = CDbl(Rs3.Fields(0).Value)
                If Rs.Fields("NetAmt").Value <> 0 And (tmpItemwiseTotalQty <> 0 Or tmpItemwiseBinetWeightTotalQty <> 0) Then
                    If tmpItemwiseTotalQty > 0 Then
                        ' Each row gets cost over the line's v3 total, times its own MainQty * v4.
                        ' Example: a cost of 300 and a v3 total of 30 give a rate of 10, so a row
                        ' with MainQty 2 and v4 3 gets 60. The rate is worked out in VB and enters
                        ' the SQL as a literal.
                        Saved = "update ItemParameterDetails set v5  = " & KP_DoubleValue(ItemCostValue / tmpItemwiseTotalQty, 0) & " * (MainQty * v4)  where ItemSrno = " & Rs.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    ElseIf tmpItemwiseTotalQty < 0 Then
                        ' A negative v3 total makes the rate negative, and the trailing *-1
                        ' cancels that sign. Example: 300 over -30 gives -10, so a row with
                        ' MainQty 2 and v4 3 gets -10 * 6 * -1 = 60.
                        Saved = "update ItemParameterDetails set v5  = " & KP_DoubleValue(ItemCostValue / tmpItemwiseTotalQty, 0) & " * (MainQty * v4) *-1 where ItemSrno = " & Rs.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    Else
                        ' With a v3 total of 0, the split falls back to MainQty alone, divided by
                        ' the MainQty total of this line.
                        Saved = "update ItemParameterDetails set v5  = " & KP_DoubleValue(ItemCostValue / tmpItemwiseBinetWeightTotalQty, 0) & " * (MainQty )  where ItemSrno = " & Rs.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    End If
                    ' Runs whichever update was chosen; when the gate fails the rows keep their
                    ' earlier v5.
                    C_EQ.RunSqlQueryExecute(Saved, 1, 0, "")
                End If
                Application.DoEvents()
            End If
            ' This table goes through RunTmpSqlQueryExecute rather than RunSqlQueryExecute, and
            ' unlike the other splits it has no v1 gate and no NetAmt check.
            Saved = "select sum(MainQty) as sMainQty from VchItemRef where   vchcode = " & Vchcode & "  and ItemSrno = " & Rs.Fields("SrNo").Value + 1
            If Rs3.State = 1 Then Rs3.Close()
            Rs3 = C_EQ.RunTmpSqlQueryExecute(Saved, 1)
            If Not IsDBNull(Rs3.Fields(0).Value) Then
                ' VchItemRef numbers items one above tran2 SrNo, hence SrNo + 1. Only rows whose
                ' Amount is still 0 are filled, and the share uses the line's MainQty total.
                ' Example: a cost of 300, a line total of 30 and a row MainQty of 4 give 40.
                Saved = "update VchItemRef set Amount  = " & KP_DoubleValue(ItemCostValue / Rs3.Fields("sMainQty").Value, 0) & " * (MainQty )  where ItemSrno = " & Rs.Fields("SrNo").Value + 1 & " and  vchcode = " & Vchcode & "  and Amount = 0 "
                C_EQ.RunTmpSqlQueryExecute(Saved, 1)
                Application.DoEvents()
            End If
            ' The totals are reset so that a null sum in the next table leaves 0 instead of
            ' carrying over the parameter table's figures.
            tmpVchAddChargesAdjAmtAdjustTotalCH = 0
            Application.DoEvents()
            tmpItemwiseTotalQty = 0
            tmpItemwiseBinetWeightTotalQty = 0
            ' The batch split follows the same rules as the parameter split, including the
            ' line-wise fallback when the v3 total is 0.
            Saved = "select sum(v3), sum(MainQty) from BatchDetails where   vchcode = " & Vchcode & "  and ItemSrno = " & Rs.Fields("SrNo").Value
            If Rs3.State = 1 Then Rs3.Close()
            Rs3 = C_EQ.RunSqlQueryExecute(Saved, 1, 0, "")
            ' Nulls keep the freshly reset 0, so a line without batch rows takes the zero-total
            ' path and is skipped.
            If Not IsDBNull(Rs3.Fields(0).Value) Then tmpItemwiseTotalQty = CDbl(Rs3.Fields(0).Value)
            If Not IsDBNull(Rs3.Fields(1).Value) Then tmpItemwiseBinetWeightTotalQty = CDbl(Rs3.Fields(1).Value)
            Saved = "select sum(v1),sum(MainQty) as sMainQty from BatchDetails where  vchcode = " & Vchcode & ""
            If Rs3.State = 1 Then Rs3.Close()
            Rs3 = C_EQ.RunSqlQueryExecute(Saved, 1, 0, "")
            If Not IsDBNull(Rs3.Fields(0).Value) Then
                tmpVchAddChargesAdjAmtAdjustTotalCH = CDbl(Rs3.Fields(0).Value)
                ' As with the parameter rows, the split needs a non-zero NetAmt and at least one
                ' non-zero total for the line.
                If Rs.Fields("NetAmt").Value <> 0 And (tmpItemwiseTotalQty <> 0 Or tmpItemwiseBinetWeightTotalQty <> 0) Then
                    If tmpItemwiseTotalQty > 0 Then
                        ' Batch rows are matched to the tran2 line by ItemSrno, in both the totals
                        ' and the update.
                        Saved = "update BatchDetails set v5  = " & KP_DoubleValue(ItemCostValue / tmpItemwiseTotalQty, 0) & " * (MainQty * v4)  where ItemSrno = " & Rs.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    ElseIf tmpItemwiseTotalQty < 0 Then
                        Saved = "update BatchDetails set v5  = " & KP_DoubleValue(ItemCostValue / tmpItemwiseTotalQty, 0) & " * (MainQty * v4) *-1  where ItemSrno = " & Rs.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    Else
                        Saved = "update BatchDetails set v5  = " & KP_DoubleValue(ItemCostValue / tmpItemwiseBinetWeightTotalQty, 0) & " * (MainQty )  where ItemSrno = " & Rs.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    End If
                    C_EQ.RunSqlQueryExecute(Saved, 1, 0, "")
                End If
                Application.DoEvents()
            End If
            tmpVchAddChargesAdjAmtAdjustTotalCH = 0
            Application.DoEvents()
            tmpItemwiseTotalQty = 0
            tmpItemwiseBinetWeightTotalQty = 0
            ' Serial rows link to the line through VchItemSN rather than ItemSrno, in the totals
            ' and in every update.
            Saved = "select sum(v3), sum(MainQty) from ItemSerialNumer where  vchcode = " & Vchcode & "  and VchItemSN = " & Rs.Fields("SrNo").Value
            If Rs3.State = 1 Then Rs3.Close()
            Rs3 = C_EQ.RunSqlQueryExecute(Saved, 1, 0, "")
            If Not IsDBNull(Rs3.Fields(0).Value) Then tmpItemwiseTotalQty = CDbl(Rs3.Fields(0).Value)
            If Not IsDBNull(Rs3.Fields(1).Value) Then tmpItemwiseBinetWeightTotalQty = CDbl(Rs3.Fields(1).Value)
            Saved = "select sum(v1),sum(MainQty) as sMainQty from ItemSerialNumer where  vchcode = " & Vchcode & ""
            If Rs3.State = 1 Then Rs3.Close()
            Rs3 = C_EQ.RunSqlQueryExecute(Saved, 1, 0, "")
            If Not IsDBNull(Rs3.Fields(0).Value) Then
                tmpVchAddChargesAdjAmtAdjustTotalCH = CDbl(Rs3.Fields(0).Value)
                If Rs.Fields("NetAmt").Value <> 0 And (tmpItemwiseTotalQty <> 0 Or tmpItemwiseBinetWeightTotalQty <> 0) Then
                    If tmpItemwiseTotalQty > 0 Then
                        ' Same rate rule as the parameter split: cost over the v3 total, times the
                        ' row's MainQty * v4.
                        Saved = "update ItemSerialNumer set v5  = " & KP_DoubleValue(ItemCostValue / tmpItemwiseTotalQty, 0) & " * (MainQty * v4)  where VchItemSN = " & Rs.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    ElseIf tmpItemwiseTotalQty < 0 Then
                        Saved = "update ItemSerialNumer set v5  = " & KP_DoubleValue(ItemCostValue / tmpItemwiseTotalQty, 0) & " * (MainQty * v4) *-1  where VchItemSN = " & Rs.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    Else
                        ' As in the parameter and batch splits, a zero v3 total here divides by
                        ' this line's own MainQty total. The price-wise split below does the same.
                        Saved = "update ItemSerialNumer set v5  = " & KP_DoubleValue(ItemCostValue / tmpItemwiseBinetWeightTotalQty, 0) & " * (MainQty )  where VchItemSN = " & Rs.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    End If
                    C_EQ.RunSqlQueryExecute(Saved, 1, 0, "")
                End If
                Application.DoEvents()
            End If
            tmpVchAddChargesAdjAmtAdjustTotalCH = 0
            Application.DoEvents()
            tmpItemwiseTotalQty = 0
            tmpItemwiseBinetWeightTotalQty = 0
            ' The price-wise rows take the same split again, keyed by ItemSrno like the parameter
            ' and batch rows.
            Saved = "select sum(v3), sum(MainQty) from ItemMRPWiseDetails where  vchcode = " & Vchcode & "  and ItemSrno = " & Rs.Fields("SrNo").Value
            If Rs3.State = 1 Then Rs3.Close()
            Rs3 = C_EQ.RunSqlQueryExecute(Saved, 1, 0, "")
            If Not IsDBNull(Rs3.Fields(0).Value) Then tmpItemwiseTotalQty = CDbl(Rs3.Fields(0).Value)
            If Not IsDBNull(Rs3.Fields(1).Value) Then tmpItemwiseBinetWeightTotalQty = CDbl(Rs3.Fields(1).Value)
            Saved = "select sum(v1),sum(MainQty) as sMainQty from ItemMRPWiseDetails where  vchcode = " & Vchcode & ""
            If Rs3.State = 1 Then Rs3.Close()
            Rs3 = C_EQ.RunSqlQueryExecute(Saved, 1, 0, "")
            If Not IsDBNull(Rs3.Fields(0).Value) Then
                tmpVchAddChargesAdjAmtAdjustTotalCH = CDbl(Rs3.Fields(0).Value)
                If Rs.Fields("NetAmt").Value <> 0 And (tmpItemwiseTotalQty <> 0 Or tmpItemwiseBinetWeightTotalQty <> 0) Then
                    If tmpItemwiseTotalQty > 0 Then
                        ' Example: a cost of 450 and a v3 total of 45 give 10 per unit, so a row
                        ' with MainQty 3 and v4 1 gets 30.
                        Saved = "update ItemMRPWiseDetails set v5  = " & KP_DoubleValue(ItemCostValue / tmpItemwiseTotalQty, 0) & " * (MainQty * v4)  where ItemSrno = " & Rs.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    ElseIf tmpItemwiseTotalQty < 0 Then
                        Saved = "update ItemMRPWiseDetails set v5  = " & KP_DoubleValue(ItemCostValue / tmpItemwiseTotalQty, 0) & " * (MainQty * v4) *-1  where ItemSrno = " & Rs.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    Else
                        Saved = "update ItemMRPWiseDetails set v5  = " & KP_DoubleValue(ItemCostValue / tmpItemwiseBinetWeightTotalQty, 0) & " * (MainQty )  where ItemSrno = " & Rs.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    End If
                    C_EQ.RunSqlQueryExecute(Saved, 1, 0, "")
                End If
                Application.DoEvents()
            End If
            ' Moving to the next line only after all detail tables are written keeps each table's
            ' rows in step with the V151 just stored.
            Rs.MoveNext()
        Loop
        ' The recordsets still open are closed once every line has been costed.
        If Rs1.State = 1 Then Rs1.Close()
        If Rs3.State = 1 Then Rs3.Close()
        If Rs.State = 1 Then Rs.Close()
    End Sub
End Class
