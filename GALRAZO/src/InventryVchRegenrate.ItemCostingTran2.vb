' Recomputes the costing value of the stock lines (TranType 1 rows of tran2) in one voucher and
' pushes it down to each line's parameter, batch, serial-number and MRP detail rows. A single
' amount is first built from the voucher's TranType 2 rows whose account carries a voucher-type
' flag, less optional extra expenses from Tran1. That amount is then spread over the stock lines
' in proportion to their net amount. Each line's share is adjusted by discount and mark-up
' components that do not affect cost of goods and by an optional notional amount, then written to
' tran2.V151. Finally it is split across the detail rows by value or by quantity, so the voucher's
' rows must already be stored before the call.
Imports System.Data.OleDb

Partial Public Class InventryVchRegenrate

    ''' <summary>
    ''' Vchcode selects every row read or written. VchType picks both the master1 flag column and
    ''' the allocation query. tmpCostingBinNetDisValue is ByRef, so the caller receives the negated
    ''' amount computed below; when no flagged TranType 2 row exists, the passed-in value is the one
    ''' negated and used.
    ''' </summary>
    Public Sub CalculateItemCosting_Tran2(ByRef Vchcode As Long, ByRef STypes As MasterConfig.udtMasterSalePurchaseType, ByRef VchSer As ConfigurationInfo.udtVoucherSeriesConfig, Optional ByVal FormID As String = "", Optional ByRef tmpCostingBinNetDisValue As Double = 0, Optional ByRef VchType As Long = 0)
        Dim rst As ADODB.Recordset
        Dim rstFld As ADODB.Recordset
        Dim rstFld1 As ADODB.Recordset
        Dim ItemAmtCosting As Double
        Dim mSql, tmpMsql As String
        Dim ISRN As Double
        Dim tmpNetAmt As Double
        Dim Costing As Double
        Dim TotNetAmount As Double
        Dim Rst5 As New ADODB.Recordset
        Dim tmpAddExp As Double

        ' Each voucher type tests a different master1 flag column for -1 (b5, b1, b4, b3, b39,
        ' b40, b41, and b2 for any other type). Only this voucher's TranType 2 rows posted to such
        ' accounts add their v3 to tmpCostValue; with VchType 9 and two flagged rows of v3 40 and
        ' 60, tmpCostValue is 100.
        If VchType = 5 Then
            Rst5 = C_EQ.RunSqlQueryReturn("select sum(v3) as tmpCostValue ,(select sum(v45) from tran2 as t2 where t2.trantype = 1 and vchcode = " & Vchcode & " ) as tmpNetAmt from tran2 where vchcode = " & Vchcode & " and trantype = 2 and mastercode1 in (select code from master1 where code in (SELECT  mastercode1  from tran2 where vchcode = " & Vchcode & " and trantype = 2) and b5  = -1)", 1)
        ElseIf VchType = 9 Then
            Rst5 = C_EQ.RunSqlQueryReturn("select sum(v3) as tmpCostValue ,(select sum(v45) from tran2 as t2 where t2.trantype = 1 and vchcode = " & Vchcode & " ) as tmpNetAmt from tran2 where vchcode = " & Vchcode & " and trantype = 2 and mastercode1 in (select code from master1 where code in (SELECT  mastercode1  from tran2 where vchcode = " & Vchcode & " and trantype = 2) and b1  = -1)", 1)
        ElseIf VchType = 4 Then
            Rst5 = C_EQ.RunSqlQueryReturn("select sum(v3) as tmpCostValue ,(select sum(v45) from tran2 as t2 where t2.trantype = 1 and vchcode = " & Vchcode & " ) as tmpNetAmt from tran2 where vchcode = " & Vchcode & " and trantype = 2 and mastercode1 in (select code from master1 where code in (SELECT  mastercode1  from tran2 where vchcode = " & Vchcode & " and trantype = 2) and b4  = -1)", 1)
        ElseIf VchType = 11 Then
            Rst5 = C_EQ.RunSqlQueryReturn("select sum(v3) as tmpCostValue ,(select sum(v45) from tran2 as t2 where t2.trantype = 1 and vchcode = " & Vchcode & " ) as tmpNetAmt from tran2 where vchcode = " & Vchcode & " and trantype = 2 and mastercode1 in (select code from master1 where code in (SELECT  mastercode1  from tran2 where vchcode = " & Vchcode & " and trantype = 2) and b3  = -1)", 1)
        ElseIf VchType = 8 Then
            Rst5 = C_EQ.RunSqlQueryReturn("select sum(v3) as tmpCostValue ,(select sum(v45) from tran2 as t2 where t2.trantype = 1 and vchcode = " & Vchcode & " ) as tmpNetAmt from tran2 where vchcode = " & Vchcode & " and trantype = 2 and mastercode1 in (select code from master1 where code in (SELECT  mastercode1  from tran2 where vchcode = " & Vchcode & " and trantype = 2) and b39  = -1)", 1)
        ElseIf VchType = 6 Then
            Rst5 = C_EQ.RunSqlQueryReturn("select sum(v3) as tmpCostValue ,(select sum(v45) from tran2 as t2 where t2.trantype = 1 and vchcode = " & Vchcode & " ) as tmpNetAmt from tran2 where vchcode = " & Vchcode & " and trantype = 2 and mastercode1 in (select code from master1 where code in (SELECT  mastercode1  from tran2 where vchcode = " & Vchcode & " and trantype = 2) and b40  = -1)", 1)
        ElseIf VchType = 41 Or VchType = 40 Then
            Rst5 = C_EQ.RunSqlQueryReturn("select sum(v3) as tmpCostValue ,(select sum(v45) from tran2 as t2 where t2.trantype = 1 and vchcode = " & Vchcode & " ) as tmpNetAmt from tran2 where vchcode = " & Vchcode & " and trantype = 2 and mastercode1 in (select code from master1 where code in (SELECT  mastercode1  from tran2 where vchcode = " & Vchcode & " and trantype = 2) and b41  = -1)", 1)
        Else
            Rst5 = C_EQ.RunSqlQueryReturn("select sum(v3) as tmpCostValue ,(select sum(v45) from tran2 as t2 where t2.trantype = 1 and vchcode = " & Vchcode & " ) as tmpNetAmt from tran2 where vchcode = " & Vchcode & " and trantype = 2 and mastercode1 in (select code from master1 where code in (SELECT  mastercode1  from tran2 where vchcode = " & Vchcode & " and trantype = 2) and b2  = -1)", 1)
        End If
        ' An aggregate with no matching rows still returns one row holding NULL, so the DBNull
        ' check leaves the incoming value untouched in that case.
        If Rst5.RecordCount > 0 Then
            tmpNetAmt = 0
            If Not IsDBNull(Rst5.Fields("tmpCostValue").Value) Then
                tmpCostingBinNetDisValue = Rst5.Fields("tmpCostValue").Value
            Else
            End If
        End If

        ' Whatever the voucher type, the amount is negated here, so 100 becomes -100. Subtracting
        ' that negative value in the formulas below adds it to each line's cost.
        If VchType = 9 Or VchType = 10 Or VchType = 12 Or VchType = 26 Then
            tmpCostingBinNetDisValue = tmpCostingBinNetDisValue * -1
        Else
            tmpCostingBinNetDisValue = tmpCostingBinNetDisValue * -1
        End If

        Dim rstFld2 As New ADODB.Recordset
        Dim RstExp As ADODB.Recordset
        Dim RstFix As ADODB.Recordset
        rst = New ADODB.Recordset
        rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RstExp = New ADODB.Recordset
        RstExp.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RstFix = New ADODB.Recordset
        RstFix.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        tmpAddExp = 0
        ' When cost factors are allocated, the expense columns v26 to v30 of every Tran1 row of
        ' the voucher are totalled into tmpAddExp, which is later subtracted from the allocation
        ' amount; otherwise tmpAddExp stays 0.
        If GlobalConstant.ConfInventoryVij.AllocateCostFactors = True Then
            RstExp = C_EQ.RunSqlQueryExecute("select (v26+v27+v28+v29+v30) as addExp from Tran1 where   vchcode = " & Vchcode & " ", 1, 0, "")
            While Not RstExp.EOF
                tmpAddExp = tmpAddExp + CDbl(RstExp.Fields("addExp").Value)
                RstExp.MoveNext()
            End While
        End If


        ' In each query below, tmpCostingBinNetDisValue - tmpAddExp is evaluated before
        ' concatenation because & binds more loosely than -, so one number X is embedded in the
        ' SQL; with -100 and 20 the text holds -120. n2 is the total v11 of the stock lines,
        ' replaced by 1 when that total is 0 to avoid dividing by zero.
        If STypes.TaxType = MasterConfig.TaxTypes.CST_Tax Then
            ' "Acc_Model" writes the zero guard in the Access iif form, and the other branch uses
            ' the standard SQL CASE form; the two queries otherwise match.
            If KP_Model = "Acc_Model" Then
                ' CST vouchers start from AmtBeforeTax (v45) and round to 3 places: cost = v45 -
                ' (X * v11) / n2. With X = -120, v11 = 300, n2 = 1000 and v45 = 330, the line cost
                ' is 330 + 36 = 366.
                rst = C_EQ.RunSqlQueryExecute("select  Round(AmtBeforeTax -  ( " & tmpCostingBinNetDisValue - tmpAddExp & " * netamt )/n2,3) as itemCosting,* from (select v11 as NetAmt,v43 as NetPriceAllUnit,SrNo,v45 as AmtBeforeTax,v82 as ItemDisStrature,v83 as ItemMarkStrature, v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as DisAmt4,v37 as DisAmt5  ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt, (SELECT iif(sum(v11)<>0,sum(v11),1)  from  tran2 as t2  where  TranType = 1 and vchcode = " & Vchcode & ") as n2  FROM  tran2 where  TranType = 1 and vchcode = " & Vchcode & "    ) as v", 1, 0, "")
            Else
                rst = C_EQ.RunSqlQueryExecute("select  Round(AmtBeforeTax -  ( " & tmpCostingBinNetDisValue - tmpAddExp & " * netamt )/n2,3) as itemCosting,* from (select v11 as NetAmt,v43 as NetPriceAllUnit,SrNo,v45 as AmtBeforeTax,v82 as ItemDisStrature,v83 as ItemMarkStrature, v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as DisAmt4,v37 as DisAmt5  ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt, (SELECT case when sum(v11) <> 0 then sum(v11) else 1 end from  tran2 as t2  where  TranType = 1 and vchcode = " & Vchcode & ") as n2  FROM  tran2 where  TranType = 1 and vchcode = " & Vchcode & "    ) as v", 1, 0, "")
            End If

        ElseIf VchType = 5 Then
            ' For VchType 5, n2 totals only lines with srno below 1000 while all stock lines are
            ' costed, rounding to 2 places: cost = v11 - (v11 * X) / n2. With v11 = 300, n2 = 1000
            ' and X = -120, this gives 300 + 36 = 336.
            If KP_Model = "Acc_Model" Then
                rst = C_EQ.RunSqlQueryExecute("select  Round(netamt - (netamt * " & tmpCostingBinNetDisValue - tmpAddExp & ")/n2,2) as itemCosting,* from ( SELECT v11 as NetAmt,v82 as ItemDisStrature,v83 as ItemMarkStrature ,v43 as NetPriceAllUnit,v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as DisAmt4,v37 as DisAmt5 ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt  ,(SELECT iif(sum(v11)<>0,sum(v11),1)  from tran2 as t2  where srno < 1000 and TranType = 1 and vchcode = " & Vchcode & ") as n2,SrNo from tran2 where   TranType = 1 and vchcode = " & Vchcode & " ) as v", 1, 0, "")
            Else
                rst = C_EQ.RunSqlQueryExecute("select  Round(netamt - (netamt * " & tmpCostingBinNetDisValue - tmpAddExp & ")/n2,2) as itemCosting,* from ( SELECT v11 as NetAmt,v82 as ItemDisStrature,v83 as ItemMarkStrature ,v43 as NetPriceAllUnit,v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as DisAmt4,v37 as DisAmt5 ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt  ,(SELECT case when sum(v11) <> 0 then sum(v11) else 1 end from tran2 as t2  where srno < 1000 and TranType = 1 and vchcode = " & Vchcode & ") as n2,SrNo from tran2 where   TranType = 1 and vchcode = " & Vchcode & " ) as v", 1, 0, "")
            End If

        ElseIf VchType = 8 Or VchType = 6 Then
            ' For types 8 and 6, both the costed rows and n2 are limited to srno below 1000, so
            ' rows numbered above 1000 take no share of the allocation.
            If KP_Model = "Acc_Model" Then
                rst = C_EQ.RunSqlQueryExecute("select  Round(netamt - (netamt * " & tmpCostingBinNetDisValue - tmpAddExp & ")/n2,2) as itemCosting,* from ( SELECT v11 as NetAmt,v82 as ItemDisStrature,v83 as ItemMarkStrature ,v43 as NetPriceAllUnit,v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as DisAmt4,v37 as DisAmt5 ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt  ,(SELECT iif(sum(v11)<>0,sum(v11),1)  from tran2 as t2  where srno < 1000 and TranType = 1 and vchcode = " & Vchcode & ") as n2,SrNo from tran2 where  srno < 1000 and TranType = 1 and vchcode = " & Vchcode & " ) as v", 1, 0, "")
            Else
                rst = C_EQ.RunSqlQueryExecute("select  Round(netamt - (netamt * " & tmpCostingBinNetDisValue - tmpAddExp & ")/n2,2) as itemCosting,* from ( SELECT v11 as NetAmt,v82 as ItemDisStrature,v83 as ItemMarkStrature ,v43 as NetPriceAllUnit,v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as DisAmt4,v37 as DisAmt5 ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt  ,(SELECT case when sum(v11) <> 0 then sum(v11) else 1 end from tran2 as t2  where srno < 1000 and TranType = 1 and vchcode = " & Vchcode & ") as n2,SrNo from tran2 where srno < 1000 and  TranType = 1 and vchcode = " & Vchcode & " ) as v", 1, 0, "")
            End If
            ' Stock rows numbered above 1000 with a positive mastercode2, on rows whose own
            ' vchtype is 8, get V151 copied straight from their net amount v11 instead of an
            ' allocated cost.
            C_EQ.RunSqlQueryExecute("update tran2 set v151 = v11 where vchcode = " & Vchcode & " and vchtype = 8 and mastercode2 > 0 and srno > 1000", 1, 0, "")
        Else
            ' Any other voucher type uses the same formula as type 5, but with n2 taken over all
            ' stock lines.
            If KP_Model = "Acc_Model" Then
                rst = C_EQ.RunSqlQueryExecute("select  Round(netamt - (netamt * " & tmpCostingBinNetDisValue - tmpAddExp & ")/n2,2) as itemCosting,* from ( SELECT v11 as NetAmt,v82 as ItemDisStrature,v83 as ItemMarkStrature ,v43 as NetPriceAllUnit,v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as DisAmt4,v37 as DisAmt5 ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt  ,(SELECT iif(sum(v11)<>0,sum(v11),1)  from tran2 as t2  where  TranType = 1 and vchcode = " & Vchcode & ") as n2,SrNo from tran2 where TranType = 1 and vchcode = " & Vchcode & " ) as v", 1, 0, "")
            Else
                rst = C_EQ.RunSqlQueryExecute("select  Round(netamt - (netamt * " & tmpCostingBinNetDisValue - tmpAddExp & ")/n2,2) as itemCosting,* from ( SELECT v11 as NetAmt,v82 as ItemDisStrature,v83 as ItemMarkStrature ,v43 as NetPriceAllUnit,v33 as DisAmt1,v34 as DisAmt2 ,v35 as DisAmt3 ,v36 as DisAmt4,v37 as DisAmt5 ,v38 as Markamt1 ,v39 as Markamt2,v40 as Markamt3,v41 as Markamt4,v42 as Markamt5  , v144 as NotionalAmt  ,(SELECT case when sum(v11) <> 0 then sum(v11) else 1 end from tran2 as t2  where  TranType = 1 and vchcode = " & Vchcode & ") as n2,SrNo from tran2 where TranType = 1 and vchcode = " & Vchcode & " ) as v", 1, 0, "")
            End If
        End If

        ' One pass per costed stock line. The structure codes, the five DisAmt and Markamt
        ' columns, NotionalAmt, NetAmt and SrNo all come from the current row.
        While Not rst.EOF

            ' A NULL itemCosting starts the line at 0 rather than stopping the loop.
            ItemAmtCosting = 0
            If Not IsDBNull(rst.Fields("itemCosting").Value) Then
                ItemAmtCosting = rst.Fields("itemCosting").Value
            End If


            ' For each entry of the line's discount structure with AffectCostGoods = 0, SrNo 1 to
            ' 5 adds the matching DisAmt column (v33 to v37) to the cost, and other SrNo values
            ' are ignored. For example, entries 1 and 3 with DisAmt1 5 and DisAmt3 2 raise 336 to
            ' 343.
            rstFld = C_EQ.RunSqlQueryExecute("select  Srno  FROM  DisStructure where  MasterCode = " & rst.Fields("ItemDisStrature").Value & " and AffectCostGoods = 0  order by SrNo", 1, 0, "")

            While Not rstFld.EOF
                If rstFld.Fields("Srno").Value = 1 Then
                    ItemAmtCosting = ItemAmtCosting + CDbl(rst.Fields("DisAmt1").Value)
                End If
                If rstFld.Fields("Srno").Value = 2 Then
                    ItemAmtCosting = ItemAmtCosting + CDbl(rst.Fields("DisAmt2").Value)

                End If
                If rstFld.Fields("Srno").Value = 3 Then
                    ItemAmtCosting = ItemAmtCosting + CDbl(rst.Fields("DisAmt3").Value)
                End If
                If rstFld.Fields("Srno").Value = 4 Then
                    ItemAmtCosting = ItemAmtCosting + CDbl(rst.Fields("DisAmt4").Value)
                End If
                If rstFld.Fields("Srno").Value = 5 Then
                    ItemAmtCosting = ItemAmtCosting + CDbl(rst.Fields("DisAmt5").Value)
                End If
                rstFld.MoveNext()
            End While
            If rstFld.State = 1 Then rstFld.Close()
            ' Mark-up entries with AffectCostGoods = 0 work the other way: Markamt1 to Markamt5
            ' (v38 to v42), matched by SrNo, are subtracted. For example, entry 2 with Markamt2 3
            ' takes 343 to 340.
            rstFld1 = C_EQ.RunSqlQueryExecute("select  Srno  FROM  DisStructure where  MasterCode = " & rst.Fields("ItemMarkStrature").Value & "  and AffectCostGoods = 0 order by SrNo", 1, 0, "")
            While Not rstFld1.EOF
                If rstFld1.Fields("Srno").Value = 1 Then
                    ItemAmtCosting = ItemAmtCosting - CDbl(rst.Fields("Markamt1").Value)
                End If
                If rstFld1.Fields("Srno").Value = 2 Then
                    ItemAmtCosting = ItemAmtCosting - CDbl(rst.Fields("Markamt2").Value)

                End If
                If rstFld1.Fields("Srno").Value = 3 Then
                    ItemAmtCosting = ItemAmtCosting - CDbl(rst.Fields("Markamt3").Value)
                End If
                If rstFld1.Fields("Srno").Value = 4 Then
                    ItemAmtCosting = ItemAmtCosting - CDbl(rst.Fields("Markamt4").Value)
                End If
                If rstFld1.Fields("Srno").Value = 5 Then
                    ItemAmtCosting = ItemAmtCosting - CDbl(rst.Fields("Markamt5").Value)
                End If
                rstFld1.MoveNext()
            End While
            If rstFld1.State = 1 Then rstFld1.Close()

            ' When the voucher series lets notional amounts affect cost, v144 is added; a NULL
            ' v144 is skipped.
            If VchSer.udtConfigNotationalDetails.EffectOfCostInVch = True Then
                If Not IsDBNull(rst.Fields("NotionalAmt").Value) Then
                    ItemAmtCosting = ItemAmtCosting + CDbl(rst.Fields("NotionalAmt").Value)
                End If
            End If

            ' The finished figure is stored in V151 of this line only, matched by SrNo, TranType 1
            ' and voucher. This same ItemAmtCosting is what the detail tables below divide up.
            mSql = "update tran2 set V151  = " & KP_DoubleValue(ItemAmtCosting, 0) & "   where SrNo = " & rst.Fields("SrNo").Value & " and  TranType = 1 and vchcode = " & Vchcode & " "
            C_EQ.RunSqlQueryExecute(mSql, 1, 0, "")
            ' DoEvents processes pending window messages between the many per-line queries,
            ' keeping the application responsive during a long regeneration.
            Application.DoEvents()

            Costing = 0
            Costing = 0
            Application.DoEvents()
            ' Each detail table goes through the same steps: total v3 and MainQty for this line,
            ' check that the table holds v1 data for the voucher, then rewrite v5 of this line's
            ' rows. The totals are reset first, so a table with no rows for the line leaves both
            ' at 0.
            TotNetAmount = 0
            ISRN = 0
            mSql = "select sum(v3), sum(MainQty) from ItemParameterDetails where  vchcode = " & Vchcode & "  and ItemSrno = " & rst.Fields("SrNo").Value
            If rstFld2.State = 1 Then rstFld2.Close()
            rstFld2 = C_EQ.RunSqlQueryExecute(mSql, 1, 0, "")

            If Not IsDBNull(rstFld2.Fields(0).Value) Then TotNetAmount = rstFld2.Fields(0).Value
            If Not IsDBNull(rstFld2.Fields(1).Value) Then ISRN = rstFld2.Fields(1).Value

            ' This total spans the whole voucher, not just the line. Only whether it is NULL
            ' matters, and NULL (no rows in the table for the voucher) skips the update.
            tmpMsql = "select sum(v1) from ItemParameterDetails where  vchcode = " & Vchcode & " "
            If rstFld2.State = 1 Then rstFld2.Close()
            rstFld2 = C_EQ.RunSqlQueryExecute(tmpMsql, 1, 0, "")

            If Not IsDBNull(rstFld2.Fields(0).Value) Then
                Costing = rstFld2.Fields(0).Value
                ' The update needs a non-zero line net amount and either a positive value total or
                ' a non-zero quantity total, which keeps each division below away from zero.
                If rst.Fields("NetAmt").Value <> 0 And (TotNetAmount > 0 Or ISRN <> 0) Then
                    If TotNetAmount > 0 Then
                        ' With a positive value total, each row gets v5 = (line cost / total v3) *
                        ' MainQty * v4. For example, cost 340 over a total of 170 gives a ratio of
                        ' 2, so a row with MainQty 3 and v4 10 gets 60.
                        mSql = "update ItemParameterDetails set v5  = " & KP_DoubleValue((ItemAmtCosting / TotNetAmount), 0) & " * (MainQty * v4)  where ItemSrno = " & rst.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    Else
                        ' Otherwise the cost is spread by quantity alone. With a total MainQty of
                        ' 10 the rate is 34, so a row with MainQty 4 gets 136.
                        mSql = "update ItemParameterDetails set v5  = " & KP_DoubleValue((ItemAmtCosting / ISRN), 0) & " * (MainQty )  where ItemSrno = " & rst.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    End If
                    C_EQ.RunSqlQueryExecute(mSql, 1, 0, "")
                End If
                Application.DoEvents()
            End If


            Costing = 0
            Application.DoEvents()
            TotNetAmount = 0
            ISRN = 0
            ' The same steps are repeated for this line's batch rows, keyed by ItemSrno.
            mSql = "select sum(v3), sum(MainQty) from BatchDetails where   vchcode = " & Vchcode & "  and ItemSrno = " & rst.Fields("SrNo").Value
            If rstFld2.State = 1 Then rstFld2.Close()
            rstFld2 = C_EQ.RunSqlQueryExecute(mSql, 1, 0, "")

            If Not IsDBNull(rstFld2.Fields(0).Value) Then TotNetAmount = rstFld2.Fields(0).Value
            If Not IsDBNull(rstFld2.Fields(1).Value) Then ISRN = rstFld2.Fields(1).Value

            tmpMsql = "select sum(v1) from BatchDetails where  vchcode = " & Vchcode & ""
            If rstFld2.State = 1 Then rstFld2.Close()
            rstFld2 = C_EQ.RunSqlQueryExecute(tmpMsql, 1, 0, "")

            If Not IsDBNull(rstFld2.Fields(0).Value) Then
                Costing = rstFld2.Fields(0).Value
                If rst.Fields("NetAmt").Value <> 0 And (TotNetAmount > 0 Or ISRN <> 0) Then
                    If TotNetAmount > 0 Then
                        mSql = "update BatchDetails set v5  = " & KP_DoubleValue((ItemAmtCosting / TotNetAmount), 0) & " * (MainQty * v4)  where ItemSrno = " & rst.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    Else
                        mSql = "update BatchDetails set v5  = " & KP_DoubleValue((ItemAmtCosting / ISRN), 0) & " * (MainQty )  where ItemSrno = " & rst.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    End If
                    C_EQ.RunSqlQueryExecute(mSql, 1, 0, "")
                End If
                Application.DoEvents()
            End If

            Costing = 0
            Application.DoEvents()
            TotNetAmount = 0
            ISRN = 0
            ' Serial-number rows are linked to the line through VchItemSN instead of ItemSrno.
            mSql = "select sum(v3), sum(MainQty) from ItemSerialNumer where  vchcode = " & Vchcode & "  and VchItemSN = " & rst.Fields("SrNo").Value
            If rstFld2.State = 1 Then rstFld2.Close()
            rstFld2 = C_EQ.RunSqlQueryExecute(mSql, 1, 0, "")

            If Not IsDBNull(rstFld2.Fields(0).Value) Then TotNetAmount = rstFld2.Fields(0).Value
            If Not IsDBNull(rstFld2.Fields(1).Value) Then ISRN = rstFld2.Fields(1).Value

            tmpMsql = "select sum(v1) from ItemSerialNumer where  vchcode = " & Vchcode & ""
            If rstFld2.State = 1 Then rstFld2.Close()
            rstFld2 = C_EQ.RunSqlQueryExecute(tmpMsql, 1, 0, "")

            If Not IsDBNull(rstFld2.Fields(0).Value) Then
                Costing = rstFld2.Fields(0).Value
                If rst.Fields("NetAmt").Value <> 0 And (TotNetAmount > 0 Or ISRN <> 0) Then
                    If TotNetAmount > 0 Then
                        mSql = "update ItemSerialNumer set v5  = " & KP_DoubleValue((ItemAmtCosting / TotNetAmount), 0) & " * (MainQty * v4)  where VchItemSN = " & rst.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    Else
                        mSql = "update ItemSerialNumer set v5  = " & KP_DoubleValue((ItemAmtCosting / ISRN), 0) & " * (MainQty )  where VchItemSN = " & rst.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    End If
                    C_EQ.RunSqlQueryExecute(mSql, 1, 0, "")
                End If
                Application.DoEvents()
            End If

            Costing = 0
            Application.DoEvents()
            TotNetAmount = 0
            ISRN = 0
            ' The same steps are repeated for this line's MRP-wise rows, keyed by ItemSrno.
            mSql = "select sum(v3), sum(MainQty) from ItemMRPWiseDetails where  vchcode = " & Vchcode & "  and ItemSrno = " & rst.Fields("SrNo").Value
            If rstFld2.State = 1 Then rstFld2.Close()
            rstFld2 = C_EQ.RunSqlQueryExecute(mSql, 1, 0, "")

            If Not IsDBNull(rstFld2.Fields(0).Value) Then TotNetAmount = rstFld2.Fields(0).Value
            If Not IsDBNull(rstFld2.Fields(1).Value) Then ISRN = rstFld2.Fields(1).Value

            tmpMsql = "select sum(v1) from ItemMRPWiseDetails where  vchcode = " & Vchcode & ""
            If rstFld2.State = 1 Then rstFld2.Close()
            rstFld2 = C_EQ.RunSqlQueryExecute(tmpMsql, 1, 0, "")

            If Not IsDBNull(rstFld2.Fields(0).Value) Then
                Costing = rstFld2.Fields(0).Value
                If rst.Fields("NetAmt").Value <> 0 And (TotNetAmount > 0 Or ISRN <> 0) Then
                    If TotNetAmount > 0 Then
                        mSql = "update ItemMRPWiseDetails set v5  = " & KP_DoubleValue((ItemAmtCosting / TotNetAmount), 0) & " * (MainQty * v4)  where ItemSrno = " & rst.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    Else
                        mSql = "update ItemMRPWiseDetails set v5  = " & KP_DoubleValue((ItemAmtCosting / ISRN), 0) & " * (MainQty )  where ItemSrno = " & rst.Fields("SrNo").Value & " and  vchcode = " & Vchcode & ""
                    End If
                    C_EQ.RunSqlQueryExecute(mSql, 1, 0, "")
                End If
                Application.DoEvents()
            End If

            ' The loop moves on only after V151 and all four detail tables have been written for
            ' the current line.
            rst.MoveNext()

        End While
        ' rstFld and rstFld1 are closed inside the loop on each pass, so only the recordsets still
        ' held here need closing.
        If rst.State = 1 Then rst.Close()
        If RstExp.State = 1 Then RstExp.Close()
        If rstFld2.State = 1 Then rstFld2.Close()

    End Sub


End Class
