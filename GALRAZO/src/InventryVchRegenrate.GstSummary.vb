Imports ADODB
Partial Public Class InventryVchRegenrate

#Region "GST Summary Regnerate"
    ''' <summary>
    ''' Rebuilds the GSTSummary rows of one voucher from its Tran2 lines. Rows are written only when
    ''' the first line's voucher type is CRNote, JournalVch, DebitNote or Purchase1. CRNote and
    ''' JournalVch store amounts with the sign flipped, and the other two keep the sign.
    ''' STypes.TaxType picks the branch (0, 1 or 2), and STypes.Region picks the rate columns: 1
    ''' fills the IGST columns, 0 fills CGST and SGST. A missing item, party or bill sundry account
    ''' is logged, the user is asked, and the method returns either way. Rows inserted before that
    ''' point stay in the table.
    ''' </summary>
    Private Sub RegenrateGSTSummary(ByRef Vchcode As Long, ByRef STypes As MasterConfig.udtMasterSalePurchaseType, Optional ByVal FormID As String = "", Optional ByVal CompStateName As String = "", Optional ByVal OrgVchNo As String = "", Optional ByVal OrgVchDate As Date = #12:00:00 AM#)
        ' cnt is the index for both For loops that build each INSERT statement. Each For assigns
        ' it from 0, so the value left by one loop does not affect the next one. The Double
        ' accumulators declared below live for the whole call, not for one line. Their values
        ' carry from one loop pass to the next, except where a branch sets them back to zero.
        Dim cnt As Integer
        ' IGSTOnGST, SGSTOnGST and CGSTOnGST hold the v3 amount of the latest bill sundry of the
        ' matching GST nature that a scan finds. Example: a CGST sundry with v3 = 90 leaves
        ' CGSTOnGST at 90 until another scan or a reset changes it. The prorating updates divide
        ' these amounts by a total and multiply by a line's v11.
        Dim IGSTOnGST As Double = 0
        Dim SGSTOnGST As Double = 0
        Dim CGSTOnGST As Double = 0
        ' Kfc receives the v3 of a cess-on-GST sundry, and TCS the v3 of an additional-cess
        ' sundry. They feed SurchargeAmt and ACessAmt. Only the TaxType 0 scan over all sundries
        ' assigns them. In every other scan they keep the zero from the latest reset.
        Dim Kfc As Double = 0
        Dim TCS As Double = 0
        ' ReqTaxRate holds an amount, not a percentage. In the sundry scans it is the v6 of a GST
        ' sundry, and in one TaxType 2 case it is the line's own v11. Most uses divide it by a
        ' total amount and multiply by the line's v11, which gives that line's share of TaxAmt.
        Dim ReqTaxRate As Double = 0
        Dim TaxOnGSTAmt As Double = 0
        Dim CGSTRate As Double = 0
        Dim TaxonGST As Double = 0
        Dim CessOnGST As Double = 0
        Dim AdCessOnGST As Double = 0
        ' SQLSTR is cleared and rebuilt for every item line, so each INSERT statement carries
        ' exactly one row of values.
        Dim SQLSTR As String
        ' Runs before the Tran1 exit check below, so these Tran2 columns are rewritten even when
        ' no summary is built. The branches further down read v61 and v45, so this update has to
        ' come before Tran2 is read. v49, v50, v51, v58 and v60 are the columns later stored as
        ' IGSTAmt, CGSTAmt, SGSTAmt, SurchargeAmt and ACessAmt. Inclusive TaxType 2 makes v61 the
        ' line amount less those five. Example: v11 = 1180, v50 = 90, v51 = 90, others 0, gives
        ' v61 = 1000. v45 and v3 get the same 1000.
        If STypes.TaxType = 2 And STypes.TaxInclu = True Then
            ' Only trantype 1 rows are touched, so bill sundry rows (trantype 2) keep their stored
            ' v61, v45 and v3. Under standard SQL arithmetic, a null in any of the five tax
            ' columns makes all three results null for that row.
            Call C_EQ.RunSqlQueryExecute("update tran2 set v61 = v11-(v49+v50+v51+v58+v60),v45 = v11-(v49+v50+v51+v58+v60),v3 = v11-(v49+v50+v51+v58+v60) where   trantype = 1 and vchcode = " & Vchcode & " ", 1, 0, "")
        ElseIf STypes.TaxType = 2 And STypes.TaxInclu = False Then
            ' Exclusive TaxType 2 makes v61 the sum of the five tax columns instead. In the
            ' example above that gives v61 = 180, while v45 and v3 still become 1000.
            Call C_EQ.RunSqlQueryExecute("update tran2 set v61 = v49+v50+v51+v58+v60,v45 = v11-(v49+v50+v51+v58+v60),v3 = v11-(v49+v50+v51+v58+v60) where   trantype = 1 and vchcode = " & Vchcode & " ", 1, 0, "")
        Else
            ' Every TaxType other than 2 gets the same statement as the exclusive case.
            Call C_EQ.RunSqlQueryExecute("update tran2 set v61 = v49+v50+v51+v58+v60,v45 = v11-(v49+v50+v51+v58+v60),v3 = v11-(v49+v50+v51+v58+v60) where   trantype = 1 and vchcode = " & Vchcode & " ", 1, 0, "")
        End If
        cnt = 0
        SQLSTR = ""
        Dim rsGSTSummary As New Recordset
        Dim rsTempTran1 As New Recordset
        Dim rsSubMaster As New Recordset
        Dim rstTemp As New Recordset
        ' rstTran1 holds the voucher header, rstTran3 the amount and quantity totals, rstTran2 the
        ' item lines being summarised, and rstBSTran whichever bill sundry rows a scan is reading.
        ' Each is replaced wholesale by a new RunSqlQueryReturn result and is never edited in
        ' place.
        Dim rstTran1 As New Recordset
        Dim rstTran3 As New Recordset
        Dim rstBSTran As New Recordset
        ' rstTran2 is not created with New because it is always assigned from RunSqlQueryReturn
        ' before it is read.
        Dim rstTran2 As Recordset
        ' This and the next three statements have no vchcode filter, so they touch rows of every
        ' voucher and master each time a voucher is regenerated.
        Call C_EQ.RunSqlQueryExecute("update tran1 set ModificationTime = " & KP_DateQry(Now, 0) & " where ModificationTime IS NULL", 1, 0, "")
        ' Copies bcn into batchno where batchno is blank. The next statement copies batchno into
        ' bcn where bcn is blank. A row with only one of the two filled ends with both equal. A
        ' row with both blank stays blank.
        Call C_EQ.RunSqlQueryExecute("update itemparameterdetails set batchno = bcn  where batchno = ''", 1, 0, "")
        Call C_EQ.RunSqlQueryExecute("update itemparameterdetails set bcn = batchno  where bcn = ''", 1, 0, "")
        ' Limited to master1 rows of mastertype 6 where v1 already equals v8 and differs from v4.
        ' After the update v8 equals v4, so a second run matches none of the same rows.
        Call C_EQ.RunSqlQueryExecute("update master1 set v8 = v4 where  mastertype = 6 and v1 = v8 and v1 <> v4", 1, 0, "")
        ' For this voucher only, a zero altqty means both altqty and subqty are set from mainqty.
        Call C_EQ.RunSqlQueryExecute("update itemparameterdetails set altqty = Mainqty, subqty = mainqty where  altqty = 0 and vchcode = " & Vchcode & " ", 1, 0, "")
        ' Must run before the next statement, which adds v5 and v8 into v146 and v147. Example: v1
        ' = 10, v5 = 0, v66 = 2, v69 = 1, v72 = 0. After this step v5 and v8 are both 10. The next
        ' step then gives v145 = 12, v146 = 11 and v147 = 10.
        Call C_EQ.RunSqlQueryExecute("update tran2 set v5 = v1, v8 = v1 where  v5 = 0 and trantype = 1 and vchcode = " & Vchcode & " ", 1, 0, "")
        ' v145, v146 and v147 become the ItmMainQty, ItmAltQty and ItmSubQty written to
        ' GSTSummary, so the quantities stored there include these added columns.
        Call C_EQ.RunSqlQueryExecute("UPDATE tran2 SET v145 = v1 + v66, v146 = v5 + v69, v147 = v8 + v72 where TranType = 1  and vchcode = " & Vchcode & " ", 1, 0, "")

        ' This read comes after every housekeeping update above. By the time the v3 test can end
        ' the call, the unfiltered tran1, itemparameterdetails and master1 updates and this
        ' voucher's quantity updates have all already run.
        rstTran1 = C_EQ.RunSqlQueryReturn("Select * from Tran1 where vchcode = " & Vchcode & "  ", 1)
        ' A null or zero v3 on Tran1 returns before any GSTSummary delete, so summary rows already
        ' stored for this voucher are left as they were.
        If IsDBNull(rstTran1.Fields("v3").Value) Then
            Exit Sub
        ElseIf rstTran1.Fields("v3").Value = 0 Then
            ' Only a null or an exact zero ends the call here. A negative v3 goes on to the
            ' summary build just like a positive one.
            Exit Sub
        End If

        ' Totals over the item lines only (MasterCode2 > 0). TotalAmt is the divisor used to
        ' prorate bill sundry amounts per line. TotalMQty is the quantity divisor for ACessAmt,
        ' and only the TaxType 0 branch uses it.
        rstTran3 = C_EQ.RunSqlQueryReturn("Select sum(v11) as TotalAmt, sum(v1) as TotalMQty from Tran2 where vchcode = " & Vchcode & " and MasterCode2 > 0  ", 1)
        ' partyState is the v10 of the master1 row whose code equals the line's v80. It comes back
        ' null when that party row is missing or has no v10, and the per-line check below treats
        ' that as a missing party account. Ordering by srno fixes the insert order.
        rstTran2 = C_EQ.RunSqlQueryReturn("Select *,(select v10 from master1 where code = tran2.v80 ) as partyState from Tran2 where vchcode = " & Vchcode & " and MasterCode2 > 0 order by srno ", 1)

        ' Every TaxType branch deletes first and then inserts, so a rerun replaces the voucher's
        ' rows instead of adding duplicates.
        If STypes.TaxType = 1 Then
            Call C_EQ.RunSqlQueryExecute("Delete  from GSTSummary where vchcode = " & Vchcode, 1, 0, "")

            ' The voucher type is read from whichever Tran2 row is current, which is the first
            ' line at this point. The whole voucher is treated as that type. For any type outside
            ' the four listed, the delete above leaves the voucher with no summary rows.
            If rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.CRNote And rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.Purchase1 And rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.DebitNote And rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.JournalVch Then
            Else
                ' Each pass inserts one GSTSummary row for the item line under the cursor. Every
                ' field read during the pass comes from that same row until the MoveNext at the
                ' end of the pass.
                Do While Not rstTran2.EOF
                    ' Replaces the voucher-wide rstTran3 for the rest of this branch. It now holds
                    ' only TotalAmt, summed over lines with the same v12 as the current line.
                    rstTran3 = C_EQ.RunSqlQueryReturn("Select sum(v11) as TotalAmt from Tran2 where vchcode = " & Vchcode & " and MasterCode2 > 0   and v12 =  " & rstTran2.Fields("v12").Value, 1)
                    ' A new List is made for every line, so no entry from the previous line's row
                    ' can reach this insert.
                    Dim List As New List(Of Galaxy)
                    List.Add(New Galaxy("VchCode", rstTran2.Fields("VchCode").Value))
                    ' Dated passes through KP_DateQry and VchNo through KP_StringValue before they
                    ' are stored. VchCode, SeriesCode, VchType, RecType and SrNo go in as the raw
                    ' field values.
                    List.Add(New Galaxy("Dated", KP_DateQry(rstTran2.Fields("dated").Value, 0)))
                    List.Add(New Galaxy("SeriesCode", rstTran2.Fields("SeriesCode").Value))
                    List.Add(New Galaxy("VchType", rstTran2.Fields("VchType").Value))
                    List.Add(New Galaxy("RecType", rstTran2.Fields("RecType").Value))
                    List.Add(New Galaxy("SrNo", rstTran2.Fields("SrNo").Value))
                    List.Add(New Galaxy("VchNo", C_NMS.KP_StringValue(rstTran2.Fields("VchNo").Value)))
                    ' A MasterCode of 0 on the loaded item is the signal checked below for a
                    ' missing item master.
                    Dim ItmM As NewMasterService.udtMasterItem = C_NMS.LoadItem_Config(rstTran2.Fields("MasterCode1").Value)
                    ' ItemCode is added before the missing-item test. That test always returns, so
                    ' a row carrying ItemCode 0 is never inserted.
                    List.Add(New Galaxy("ItemCode", ItmM.MasterCode))

                    ' genratetxtfile records the fault before the dialog appears. YesNoClick is
                    ' cleared before ShowDialog, so an answer left over from an earlier prompt
                    ' cannot be read as this one. A result of 0 or 27 also sets
                    ' StopRegenarateProcess. Every answer returns from the method, so earlier
                    ' lines keep their rows and later lines get none.
                    If ItmM.MasterCode = 0 Then
                        ' RegenrateErrorString is not set in this method. Whatever it holds when
                        ' the fault is found goes into both the log line and the dialog text.
                        genratetxtfile("Item Master Missing VchNo : " & RegenrateErrorString & "")
                        Dim yesno As New frmMsgYesNo
                        YesNoClick = 0
                        ' All the missing-account prompts share the AutoNo image and the "Invalid
                        ' Account" title. Only the message text differs between them.
                        yesno.MsgImg.Image = My.Resources.AutoNo
                        yesno.lblTitle.Text = "Invalid Account"
                        yesno.lblMsg.Text = "Item Master Missing VchNo : " & RegenrateErrorString & " Do you want to Continue ?"
                        ' ShowDialog is modal, so the YesNoClick test below runs only after the
                        ' user has closed the box.
                        yesno.ShowDialog()
                        ' Dispose runs right after the modal dialog closes and before YesNoClick
                        ' is checked, so the form is released whichever answer was given.
                        yesno.Dispose()
                        If YesNoClick = 0 Or YesNoClick = 27 Then
                            StopRegenarateProcess = True
                            Exit Sub
                        Else
                            ' Any other answer also ends the call but leaves StopRegenarateProcess
                            ' unchanged. The two outcomes differ only in that flag.
                            Exit Sub
                        End If
                    End If

                    ' Same prompt-and-return handling as the item check, triggered when partyState
                    ' came back null.
                    If IsDBNull(rstTran2.Fields("partyState").Value) Then
                        genratetxtfile("Party Account Missing VchNo : " & RegenrateErrorString & "")
                        Dim yesno As New frmMsgYesNo
                        YesNoClick = 0
                        yesno.MsgImg.Image = My.Resources.AutoNo
                        yesno.lblTitle.Text = "Invalid Account"
                        yesno.lblMsg.Text = "Party Account Missing VchNo : " & RegenrateErrorString & " Do you want to Continue ?"
                        yesno.ShowDialog()
                        yesno.Dispose()
                        If YesNoClick = 0 Or YesNoClick = 27 Then
                            StopRegenarateProcess = True
                            Exit Sub
                        Else
                            Exit Sub
                        End If
                    End If

                    ' Columns are inserted in the order they are added to List. The same order is
                    ' used for names and values, so each value lines up with its column.
                    List.Add(New Galaxy("TaxCat", ItmM.TaxCategory))
                    ' HSNCode goes through KP_StringValue, while TaxCat is stored exactly as
                    ' loaded. Both come from the item master loaded for this line.
                    List.Add(New Galaxy("HSNCode", C_NMS.KP_StringValue(ItmM.HSNCodeGST)))
                    ' SENo and TaxOnMrp are stored as zero in every branch, including the TaxType
                    ' 2 MRP cases.
                    List.Add(New Galaxy("SENo", 0))
                    ' STPTCode records the MasterCode of the STypes passed in, so every row of the
                    ' voucher carries the same value.
                    List.Add(New Galaxy("STPTCode", STypes.MasterCode))
                    List.Add(New Galaxy("TaxOnMrp", 0))
                    ' Quantities are stored with their sign unchanged for every voucher type. Only
                    ' ActualAmt is negated, for CRNote and JournalVch.
                    If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                        List.Add(New Galaxy("ItmMainQty", KP_DoubleValue(rstTran2.Fields("V145").Value, 0)))
                        List.Add(New Galaxy("ItmAltQty", KP_DoubleValue(rstTran2.Fields("V146").Value, 0)))
                        List.Add(New Galaxy("ItmSubQty", KP_DoubleValue(rstTran2.Fields("V147").Value, 0)))
                        ' Example: a CRNote line with v11 = 500 and v145 = 5 stores ActualAmt -500
                        ' and ItmMainQty 5.
                        List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v11").Value * -1, 0)))
                    Else
                        ' The voucher-type test before the loop checked only the first line. A
                        ' later line of some other type gets no ItmMainQty, ItmAltQty, ItmSubQty
                        ' or ActualAmt entries, so its INSERT names fewer columns.
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.DebitNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.Purchase1 Then
                            List.Add(New Galaxy("ItmMainQty", KP_DoubleValue(rstTran2.Fields("V145").Value, 0)))
                            List.Add(New Galaxy("ItmAltQty", KP_DoubleValue(rstTran2.Fields("V146").Value, 0)))
                            List.Add(New Galaxy("ItmSubQty", KP_DoubleValue(rstTran2.Fields("V147").Value, 0)))
                            List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v11").Value, 0)))
                        End If
                    End If

                    ' PartyCode is the same v80 that the partyState subquery matched against
                    ' master1.code.
                    List.Add(New Galaxy("PartyCode", rstTran2.Fields("V80").Value))
                    ' PartyState and PartyStateCode both receive the same v10 value.
                    List.Add(New Galaxy("PartyState", rstTran2.Fields("partyState").Value))
                    List.Add(New Galaxy("PartyStateCode", rstTran2.Fields("partyState").Value))
                    ' LocalInterstate stores the same Region value that picks the rate columns
                    ' further down.
                    List.Add(New Galaxy("LocalInterstate", STypes.Region))

                    ' ZeroTaxType is fixed at 4 for TaxType 0. For TaxType 1 and 2 it comes from
                    ' the line's v55.
                    If STypes.TaxType = 0 Then
                        List.Add(New Galaxy("ZeroTaxType", 4))
                    ElseIf STypes.TaxType = 2 Or STypes.TaxType = 1 Then
                        ' v55 is passed as the raw field value, without the KP_DoubleValue
                        ' conversion that most numeric columns go through.
                        List.Add(New Galaxy("ZeroTaxType", rstTran2.Fields("v55").Value))
                    End If
                    ' CompState is always 0. CompStateCode is the Locality master code looked up
                    ' by CompStateName.
                    List.Add(New Galaxy("CompState", 0))
                    ' MasterName2Code is called once per line with the same CompStateName and the
                    ' Locality master type, so every row of the voucher gets the same
                    ' CompStateCode.
                    List.Add(New Galaxy("CompStateCode", C_MS.MasterName2Code(CompStateName, GlobalConstant.Masters.Locality, 0)))
                    ' GSTRepBasis, TypeOfDealear and RefNo are stored as zero in every branch.
                    List.Add(New Galaxy("GSTRepBasis", 0))
                    List.Add(New Galaxy("TypeOfDealear", 0))
                    List.Add(New Galaxy("RefNo", 0))
                    Dim TypRate As Double
                    ' Region 1 stores v12 as both TaxRate and IGSTPer. Region 0 stores v13 + v14
                    ' as TaxRate, for example 9 + 9 = 18, with v13 as CGSTPer and v14 as SGSTPer.
                    ' For any other Region the rate columns are not added at all.
                    If STypes.Region = 1 Then
                        ' Example: Region 1 with v12 = 18 stores TaxRate 18, IGSTPer 18, and zero
                        ' for both CGSTPer and SGSTPer.
                        TypRate = KP_DoubleValue(rstTran2.Fields("v12").Value, 0)
                        List.Add(New Galaxy("TaxRate", KP_DoubleValue(TypRate, 0)))
                        List.Add(New Galaxy("IGSTPer", KP_DoubleValue(rstTran2.Fields("v12").Value, 0)))
                        List.Add(New Galaxy("CGSTPer", 0))
                        List.Add(New Galaxy("SGSTPer", 0))
                    ElseIf STypes.Region = 0 Then
                        TypRate = KP_DoubleValue(rstTran2.Fields("v13").Value + rstTran2.Fields("v14").Value, 0)
                        List.Add(New Galaxy("TaxRate", KP_DoubleValue(TypRate, 0)))
                        List.Add(New Galaxy("IGSTPer", 0))
                        List.Add(New Galaxy("CGSTPer", KP_DoubleValue(rstTran2.Fields("v13").Value, 0)))
                        List.Add(New Galaxy("SGSTPer", KP_DoubleValue(rstTran2.Fields("v14").Value, 0)))
                    End If

                    ' TaxType is 1 throughout this branch, so Region decides which case runs.
                    ' Region 0 or 1 leads to the sundry-based case. Any other Region leads to the
                    ' final Else, which stores the whole line amount as TaxAmt.
                    If STypes.TaxType = 2 And STypes.TaxInclu = False Then
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v45").Value * -1, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value * -1, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value * -1, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value * -1, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value * -1, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value * -1, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value * -1, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value * -1, 0)))
                        Else
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v45").Value, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value, 0)))
                        End If
                    ElseIf STypes.TaxType = 2 And STypes.TaxInclu = True Then
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v61").Value * -1, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value * -1, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value * -1, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value * -1, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value * 1, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value * -1, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value * 1, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value * -1, 0)))
                        Else
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v61").Value, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value, 0)))
                        End If
                    ElseIf STypes.TaxType = 1 And (STypes.Region = 0 Or STypes.Region = 1) Then
                        ' No bill sundry scan runs before this insert. After the reset, every GST
                        ' amount, SurchargeAmt and ACessAmt below is therefore inserted as zero.
                        ' The rate-group pass after the loop writes the real figures with UPDATE
                        ' statements matched on vchcode and SrNo.
                        IGSTOnGST = 0
                        SGSTOnGST = 0
                        CGSTOnGST = 0
                        Kfc = 0
                        TCS = 0
                        ReqTaxRate = 0
                        TaxOnGSTAmt = 0
                        CGSTRate = 0
                        TaxonGST = 0
                        CessOnGST = 0
                        AdCessOnGST = 0
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            ' CRNote and JournalVch take the same TaxAmt expression as the other
                            ' types. The sign is applied later, in the prorating UPDATE.
                            List.Add(New Galaxy("TaxAmt", (ReqTaxRate / rstTran3.Fields("totalamt").Value) * rstTran2.Fields("v11").Value))
                            List.Add(New Galaxy("IGSTAmt", IGSTOnGST * -1))
                            List.Add(New Galaxy("CGSTAmt", CGSTOnGST * -1))
                            List.Add(New Galaxy("SGSTAmt", SGSTOnGST * -1))
                            ' Surcharge and ACessRate keep the line's own rates and are not
                            ' negated. The group update later reads them in SQL to compute
                            ' SurchargeAmt as Surcharge/100 * ActualAmt and ACessAmt as ACessRate
                            ' * ItmMainQty.
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", Kfc * -1))
                            List.Add(New Galaxy("ACessAmt", TCS * -1))
                            IGSTOnGST = IGSTOnGST * -1
                            CGSTOnGST = CGSTOnGST * -1
                            SGSTOnGST = SGSTOnGST * -1
                        Else
                            ' Lines of any type other than CRNote and JournalVch get the same
                            ' zero-based TaxAmt and zero GST amounts, not negated. For Purchase1
                            ' and DebitNote groups the update after the loop then writes positive
                            ' prorated shares.
                            List.Add(New Galaxy("TaxAmt", (ReqTaxRate / rstTran3.Fields("totalamt").Value) * rstTran2.Fields("v11").Value))
                            List.Add(New Galaxy("IGSTAmt", IGSTOnGST))
                            List.Add(New Galaxy("CGSTAmt", CGSTOnGST))
                            List.Add(New Galaxy("SGSTAmt", SGSTOnGST))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", Kfc))
                            List.Add(New Galaxy("ACessAmt", TCS))
                        End If
                    Else
                        ' Reached when Region is neither 0 nor 1. Example: a CRNote line with v11
                        ' = 500 stores TaxAmt -500 and zero IGST, CGST and SGST amounts. The group
                        ' updates leave such rows as inserted, because they act only when Region
                        ' is 0 or 1.
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v11").Value * -1, 0)))
                        Else
                            If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.DebitNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.Purchase1 Then
                                List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v11").Value * 1, 0)))
                            End If
                        End If
                        List.Add(New Galaxy("IGSTAmt", 0))
                        List.Add(New Galaxy("CGSTAmt", 0))
                        List.Add(New Galaxy("SGSTAmt", 0))
                        ' Within TaxType 1, an exclusive setup keeps the line's Surcharge and
                        ' ACessRate rates but zeroes their amounts. Any other setup zeroes all
                        ' four columns.
                        If STypes.TaxType = 1 And STypes.TaxInclu = False Then
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", 0))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("ACessAmt", 0))
                        Else
                            List.Add(New Galaxy("Surcharge", 0))
                            List.Add(New Galaxy("SurchargeAmt", 0))
                            List.Add(New Galaxy("ACessRate", 0))
                            List.Add(New Galaxy("ACessAmt", 0))
                        End If
                    End If
                    List.Add(New Galaxy("CM1", 0))
                    List.Add(New Galaxy("CM2", 0))
                    List.Add(New Galaxy("CM3", 0))
                    ' TaxationType and TransactionType copy TaxType and TypeTrans from STypes.
                    ' orgvchno and orgvchDate copy the optional parameters. When the caller omits
                    ' OrgVchDate, its default #12:00:00 AM# goes through KP_DateQry like any other
                    ' date.
                    List.Add(New Galaxy("TaxationType", STypes.TaxType))
                    List.Add(New Galaxy("TransactionType", STypes.TypeTrans))
                    List.Add(New Galaxy("orgvchno", C_NMS.KP_StringValue(OrgVchNo)))
                    List.Add(New Galaxy("orgvchDate", KP_DateQry(OrgVchDate, 0)))
                    ' The statement is built by concatenating each Galaxy's ColumnName and then
                    ' each ColumnValue, in List order. Adding a column to the summary means adding
                    ' one List entry in every branch that reaches this point. A branch that skips
                    ' an entry produces an insert without that column.
                    SQLSTR = ""
                    SQLSTR = SQLSTR & "Insert into  GSTSummary ("
                    ' The comma is skipped only for index 0. A list of n entries therefore
                    ' produces n column names separated by n - 1 commas.
                    For cnt = 0 To List.Count - 1
                        With List.Item(cnt)
                            If cnt > 0 Then SQLSTR = SQLSTR & ","
                            SQLSTR = SQLSTR & .ColumnName
                        End With
                    Next
                    SQLSTR = SQLSTR & ") values ("
                    cnt = 0
                    ' This loop walks List in the same order as the column loop, which keeps each
                    ' ColumnValue aligned with its ColumnName.
                    For cnt = 0 To List.Count - 1
                        With List.Item(cnt)
                            If cnt > 0 Then SQLSTR = SQLSTR & ","
                            SQLSTR = SQLSTR & .ColumnValue
                        End With
                    Next
                    SQLSTR = SQLSTR & " )"
                    ' One INSERT runs per item line, before the cursor advances. The later UPDATE
                    ' statements keyed by vchcode and SrNo can only find rows that were inserted
                    ' here.
                    Call C_EQ.RunSqlQueryExecute(SQLSTR, 1, 0, "")
                    rstTran2.MoveNext()
                Loop

                ' One group per distinct v12, v13, v14 and VchType among the item lines (trantype
                ' 1), with totalamt as that group's summed line amount. totalamt is the divisor
                ' for prorating that group's tax.
                Dim rstGroup As New Recordset
                ' Example: lines with v12 = 18, v13 = 9, v14 = 9 and v11 of 400 and 600 form one
                ' group with totalamt 1000. This grouping filters on trantype = 1, whereas the
                ' insert loop filtered on MasterCode2 > 0.
                rstGroup = C_EQ.RunSqlQueryReturn("select v12,v13,v14,sum(v11) as totalamt,VchType from Tran2 where vchcode = " & Vchcode & " and trantype = 1 group by v12,v13,v14,VchType", 1)
                ' Each group runs three bill sundry scans and then one prorating UPDATE for each
                ' line at its v12. The accumulators filled by the scans are read by those updates.
                ' They are not reset between groups, so a group whose scans match nothing uses the
                ' values the previous group left.
                Do While Not rstGroup.EOF
                    ' Bill sundry rows (trantype 2) are matched to the group by their v7 equalling
                    ' the group's v12. The next two scans match v7 against v13 and then v14. Rows
                    ' are read in srno order, and each match overwrites the value, so the last
                    ' matching sundry wins.
                    rstBSTran = C_EQ.RunSqlQueryReturn("Select * from Tran2 where vchcode = " & Vchcode & " and trantype = 2 and v7 = " & rstGroup.Fields("v12").Value & " order by srno", 1)
                    ' Every sundry row in this scan, whatever its nature, goes through the
                    ' missing-account test and a master load before its nature is checked.
                    Do While Not rstBSTran.EOF
                        ' A bill sundry row with no mastercode1 gets the same prompt and return.
                        ' Rows already inserted for this voucher keep the zero amounts from the
                        ' insert, because the prorating update for this group has not run yet.
                        If IsDBNull(rstBSTran.Fields("mastercode1").Value) Then
                            genratetxtfile("Bill Sundry Account Missing VchNo : " & RegenrateErrorString & "")
                            Dim yesno As New frmMsgYesNo
                            YesNoClick = 0
                            yesno.MsgImg.Image = My.Resources.AutoNo
                            yesno.lblTitle.Text = "Invalid Account"
                            yesno.lblMsg.Text = "Bill Sundry Account Missing VchNo : " & RegenrateErrorString & " Do you want to Continue ?"
                            yesno.ShowDialog()
                            yesno.Dispose()
                            If YesNoClick = 0 Or YesNoClick = 27 Then
                                StopRegenarateProcess = True
                                Exit Sub
                            Else
                                Exit Sub
                            End If
                        End If
                        ' The Nature on the sundry's master decides which accumulator it feeds. No
                        ' column of the Tran2 row does.
                        Dim BSM As MasterConfig.udtMasterBillSundry = MasterConfig.LoadBSundryMaster(rstBSTran.Fields("mastercode1").Value)
                        ' Only an IGST-nature sundry is kept from this scan. SGST and CGST natures
                        ' matched here are taken from the v13 and v14 scans below.
                        If BSM.Nature = GlobalConstant.BSNature_SGST Then
                        ElseIf BSM.Nature = GlobalConstant.BSNature_CGST Then
                        ElseIf BSM.Nature = GlobalConstant.BSNature_IGST Then
                            ' Example: an IGST sundry with v7 = 18 and v3 = 180 sets IGSTOnGST to
                            ' 180 for a group at v12 = 18.
                            IGSTOnGST = rstBSTran.Fields("v3").Value
                        End If

                        ' ReqTaxRate takes v6 from any GST or additional-cess sundry in all three
                        ' scans. The value from the last scan that finds one, in srno order, is
                        ' what the prorating update uses.
                        If BSM.Nature = GlobalConstant.BSNature_IGST Or BSM.Nature = GlobalConstant.BSNature_CGST Or BSM.Nature = GlobalConstant.BSNature_SGST _
                            Or BSM.Nature = GlobalConstant.BSNature_AddCessonGST Or BSM.Nature = GlobalConstant.BSNature_AddCessonGST Then
                            ' Example: a GST sundry with v6 = 180 sets ReqTaxRate to 180. The
                            ' update then spreads it by line amount, so a line of 400 in a group
                            ' of 1000 gets 180 / 1000 * 400 = 72.
                            ReqTaxRate = KP_DoubleValue(rstBSTran.Fields("v6").Value * 1, 0)
                        End If

                        rstBSTran.MoveNext()
                    Loop

                    ' Here v13 is the group's CGST rate, compared with the sundry's v7. When v13
                    ' and v14 are equal, for example both 9, the v13 and v14 scans read the same
                    ' sundry rows. This scan keeps only the CGST nature and the next one only the
                    ' SGST nature, so each amount still lands in its own accumulator.
                    rstBSTran = C_EQ.RunSqlQueryReturn("Select * from Tran2 where vchcode = " & Vchcode & " and trantype = 2 and v7 = " & rstGroup.Fields("v13").Value & " order by srno", 1)

                    Do While Not rstBSTran.EOF
                        If IsDBNull(rstBSTran.Fields("mastercode1").Value) Then
                            genratetxtfile("Bill Sundry Account Missing VchNo : " & RegenrateErrorString & "")
                            Dim yesno As New frmMsgYesNo
                            YesNoClick = 0
                            yesno.MsgImg.Image = My.Resources.AutoNo
                            yesno.lblTitle.Text = "Invalid Account"
                            yesno.lblMsg.Text = "Bill Sundry Account Missing VchNo : " & RegenrateErrorString & " Do you want to Continue ?"
                            yesno.ShowDialog()
                            yesno.Dispose()
                            If YesNoClick = 0 Or YesNoClick = 27 Then
                                StopRegenarateProcess = True
                                Exit Sub
                            Else
                                Exit Sub
                            End If
                        End If

                        Dim BSM As MasterConfig.udtMasterBillSundry = MasterConfig.LoadBSundryMaster(rstBSTran.Fields("mastercode1").Value)
                        ' Only a CGST-nature sundry matched on v13 is kept here.
                        If BSM.Nature = GlobalConstant.BSNature_CGST Then
                            ' Example: a CGST sundry with v7 = 9 and v3 = 90 gives CGSTOnGST = 90
                            ' for a group at v13 = 9.
                            CGSTOnGST = rstBSTran.Fields("v3").Value
                        End If

                        If BSM.Nature = GlobalConstant.BSNature_IGST Or BSM.Nature = GlobalConstant.BSNature_CGST Or BSM.Nature = GlobalConstant.BSNature_SGST _
                            Or BSM.Nature = GlobalConstant.BSNature_AddCessonGST Or BSM.Nature = GlobalConstant.BSNature_AddCessonGST Then
                            ' A match in this scan overwrites any ReqTaxRate that the v12 scan
                            ' set.
                            ReqTaxRate = KP_DoubleValue(rstBSTran.Fields("v6").Value * 1, 0)
                        End If

                        rstBSTran.MoveNext()
                    Loop

                    ' v14 is the group's SGST rate, matched against the sundry's v7 in the same
                    ' way as v13 above.
                    rstBSTran = C_EQ.RunSqlQueryReturn("Select * from Tran2 where vchcode = " & Vchcode & " and trantype = 2 and v7 = " & rstGroup.Fields("v14").Value & " order by srno", 1)
                    Do While Not rstBSTran.EOF
                        If IsDBNull(rstBSTran.Fields("mastercode1").Value) Then
                            genratetxtfile("Bill Sundry Account Missing VchNo : " & RegenrateErrorString & "")
                            Dim yesno As New frmMsgYesNo
                            YesNoClick = 0
                            yesno.MsgImg.Image = My.Resources.AutoNo
                            yesno.lblTitle.Text = "Invalid Account"
                            yesno.lblMsg.Text = "Bill Sundry Account Missing VchNo : " & RegenrateErrorString & " Do you want to Continue ?"
                            yesno.ShowDialog()
                            yesno.Dispose()
                            If YesNoClick = 0 Or YesNoClick = 27 Then
                                StopRegenarateProcess = True
                                Exit Sub
                            Else
                                Exit Sub
                            End If
                        End If
                        Dim BSM As MasterConfig.udtMasterBillSundry = MasterConfig.LoadBSundryMaster(rstBSTran.Fields("mastercode1").Value)
                        ' Only an SGST-nature sundry matched on v14 is kept here.
                        If BSM.Nature = GlobalConstant.BSNature_SGST Then
                            ' Example: an SGST sundry with v7 = 9 and v3 = 90 gives SGSTOnGST = 90
                            ' for a group at v14 = 9.
                            SGSTOnGST = rstBSTran.Fields("v3").Value
                        End If

                        If BSM.Nature = GlobalConstant.BSNature_IGST Or BSM.Nature = GlobalConstant.BSNature_CGST Or BSM.Nature = GlobalConstant.BSNature_SGST _
                            Or BSM.Nature = GlobalConstant.BSNature_AddCessonGST Or BSM.Nature = GlobalConstant.BSNature_AddCessonGST Then
                            ' This is the last of the three scans. A GST or additional-cess match
                            ' here decides the ReqTaxRate used by the group's updates.
                            ReqTaxRate = KP_DoubleValue(rstBSTran.Fields("v6").Value * 1, 0)
                        End If

                        rstBSTran.MoveNext()
                    Loop

                    ' rstBS is fetched fresh for each group. It carries the same partyState
                    ' subquery as the insert loop, although only v11 and SrNo are read from it.
                    Dim rstBS As New Recordset
                    ' Lines are picked for update by v12 alone, not by the full group key. The
                    ' srno order matches the insert order.
                    rstBS = C_EQ.RunSqlQueryReturn("select *,(select v10 from master1 where code = tran2.v80 ) as partyState from Tran2 where vchcode = " & Vchcode & " and MasterCode2 > 0 and v12 = " & rstGroup.Fields("v12").Value & " order by srno ", 1)
                    ' Each line's share is its own v11 over the group's totalamt. Example:
                    ' CGSTOnGST = 90 across lines of 400 and 600 in a group of 1000 gives 36 and
                    ' 54, which add back to 90.
                    Do While Not rstBS.EOF
                        ' The sign follows the group's VchType, not the line's. CRNote and
                        ' JournalVch groups both write negated shares.
                        If rstGroup.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstGroup.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            If STypes.TaxType = 1 And STypes.Region = 0 Then
                                ' Each line gets its share of the group's sundry amount in
                                ' proportion to its v11, negated for CRNote and JournalVch.
                                ' SurchargeAmt and ACessAmt are computed in SQL from the
                                ' Surcharge, ActualAmt, ACessRate and ItmMainQty already stored on
                                ' the row. The WHERE clause uses vchcode and SrNo, so it updates
                                ' every summary row of the voucher that shares this SrNo.
                                Call C_EQ.RunSqlQueryExecute("UPDATE GSTSummary set  CGSTAmt = " & (CGSTOnGST / rstGroup.Fields("totalamt").Value) * rstBS.Fields("v11").Value * -1 & " , SGSTAmt = " & (SGSTOnGST / rstGroup.Fields("totalamt").Value) * rstBS.Fields("v11").Value * -1 & " , TaxAmt = " & (ReqTaxRate / rstGroup.Fields("totalamt").Value) * rstBS.Fields("v11").Value * -1 & " , SurchargeAmt = Surcharge/100 * ActualAmt * -1, ACessAmt = ACessRate * ItmMainQty * -1  where vchcode = " & Vchcode & " and SrNo = " & rstBS.Fields("SrNo").Value, 1, 0, "")
                            ElseIf STypes.TaxType = 1 And STypes.Region = 1 Then
                                ' Example for Region 1: IGSTOnGST = 180, group totalamt = 1000 and
                                ' line v11 = 400 give IGSTAmt -72 for a CRNote. CGSTAmt and
                                ' SGSTAmt are not set by this update, so they keep their inserted
                                ' zeros.
                                Call C_EQ.RunSqlQueryExecute("UPDATE GSTSummary set  IGSTAmt = " & (IGSTOnGST / rstGroup.Fields("totalamt").Value) * rstBS.Fields("v11").Value * -1 & " , TaxAmt = " & (ReqTaxRate / rstGroup.Fields("totalamt").Value) * rstBS.Fields("v11").Value * -1 & " , SurchargeAmt = Surcharge / 100 * ActualAmt * -1, ACessAmt = ACessRate * ItmMainQty * -1 where vchcode = " & Vchcode & "  and SrNo = " & rstBS.Fields("SrNo").Value, 1, 0, "")
                            End If
                        Else
                            If STypes.TaxType = 1 And STypes.Region = 0 Then
                                ' Worked example: CGSTOnGST = 90, group totalamt = 1000 and line
                                ' v11 = 400 give CGSTAmt = 36. With Surcharge = 1 and ActualAmt =
                                ' 400, SurchargeAmt = 4. With ACessRate = 2 and ItmMainQty = 5,
                                ' ACessAmt = 10.
                                Call C_EQ.RunSqlQueryExecute("UPDATE GSTSummary set  CGSTAmt = " & (CGSTOnGST / rstGroup.Fields("totalamt").Value) * rstBS.Fields("v11").Value & " , SGSTAmt = " & (SGSTOnGST / rstGroup.Fields("totalamt").Value) * rstBS.Fields("v11").Value & " , TaxAmt = " & (ReqTaxRate / rstGroup.Fields("totalamt").Value) * rstBS.Fields("v11").Value & " , SurchargeAmt = Surcharge/100 * ActualAmt , ACessAmt = ACessRate * ItmMainQty  where vchcode = " & Vchcode & " and SrNo = " & rstBS.Fields("SrNo").Value, 1, 0, "")
                            ElseIf STypes.TaxType = 1 And STypes.Region = 1 Then
                                ' Region 1 for the other types: the same figures give IGSTAmt 72.
                                ' The SQL-side SurchargeAmt and ACessAmt read the row's stored
                                ' ActualAmt and ItmMainQty, which keep the line's sign for these
                                ' types.
                                Call C_EQ.RunSqlQueryExecute("UPDATE GSTSummary set  IGSTAmt = " & (IGSTOnGST / rstGroup.Fields("totalamt").Value) * rstBS.Fields("v11").Value & " , TaxAmt = " & (ReqTaxRate / rstGroup.Fields("totalamt").Value) * rstBS.Fields("v11").Value & " , SurchargeAmt = Surcharge / 100 * ActualAmt , ACessAmt = ACessRate * ItmMainQty where vchcode = " & Vchcode & "  and SrNo = " & rstBS.Fields("SrNo").Value, 1, 0, "")
                            End If
                        End If
                        ' Moves to the next line with the same v12. The accumulators stay fixed
                        ' for the whole group.
                        rstBS.MoveNext()
                    Loop
                    rstGroup.MoveNext()
                Loop
            End If
        ElseIf STypes.TaxType = 0 Then

            ' Same delete-then-insert rule and voucher-type filter as the TaxType 1 branch.
            Call C_EQ.RunSqlQueryExecute("Delete  from GSTSummary where vchcode = " & Vchcode, 1, 0, "")
            If rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.CRNote And rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.Purchase1 And rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.DebitNote And rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.JournalVch Then
            Else

                ' In this branch rstTran3 keeps the voucher-wide TotalAmt and TotalMQty read
                ' before the branch. Every line is therefore prorated against the whole voucher,
                ' not against a per-rate group.
                Do While Not rstTran2.EOF
                    Dim List As New List(Of Galaxy)
                    List.Add(New Galaxy("VchCode", rstTran2.Fields("VchCode").Value))
                    List.Add(New Galaxy("Dated", KP_DateQry(rstTran2.Fields("dated").Value, 0)))
                    List.Add(New Galaxy("SeriesCode", rstTran2.Fields("SeriesCode").Value))
                    List.Add(New Galaxy("VchType", rstTran2.Fields("VchType").Value))
                    List.Add(New Galaxy("RecType", rstTran2.Fields("RecType").Value))
                    List.Add(New Galaxy("SrNo", rstTran2.Fields("SrNo").Value))
                    List.Add(New Galaxy("VchNo", C_NMS.KP_StringValue(rstTran2.Fields("VchNo").Value)))
                    Dim ItmM As NewMasterService.udtMasterItem = C_NMS.LoadItem_Config(rstTran2.Fields("MasterCode1").Value)
                    List.Add(New Galaxy("ItemCode", ItmM.MasterCode))

                    ' Same prompt-and-return handling for a missing item master.
                    If ItmM.MasterCode = 0 Then
                        genratetxtfile("Item Master Missing VchNo : " & RegenrateErrorString & "")
                        Dim yesno As New frmMsgYesNo
                        YesNoClick = 0
                        yesno.MsgImg.Image = My.Resources.AutoNo
                        yesno.lblTitle.Text = "Invalid Account"
                        yesno.lblMsg.Text = "Item Master Missing VchNo : " & RegenrateErrorString & " Do you want to Continue ?"
                        yesno.ShowDialog()
                        yesno.Dispose()
                        If YesNoClick = 0 Or YesNoClick = 27 Then
                            StopRegenarateProcess = True
                            Exit Sub
                        Else
                            Exit Sub
                        End If
                    End If

                    ' Same prompt-and-return handling for a missing party state.
                    If IsDBNull(rstTran2.Fields("partyState").Value) Then
                        genratetxtfile("Party Account Missing VchNo : " & RegenrateErrorString & "")
                        Dim yesno As New frmMsgYesNo
                        YesNoClick = 0
                        yesno.MsgImg.Image = My.Resources.AutoNo
                        yesno.lblTitle.Text = "Invalid Account"
                        yesno.lblMsg.Text = "Party Account Missing VchNo : " & RegenrateErrorString & " Do you want to Continue ?"
                        yesno.ShowDialog()
                        yesno.Dispose()
                        If YesNoClick = 0 Or YesNoClick = 27 Then
                            StopRegenarateProcess = True
                            Exit Sub
                        Else
                            Exit Sub
                        End If
                    End If

                    List.Add(New Galaxy("TaxCat", ItmM.TaxCategory))
                    List.Add(New Galaxy("HSNCode", C_NMS.KP_StringValue(ItmM.HSNCodeGST)))
                    List.Add(New Galaxy("SENo", 0))
                    List.Add(New Galaxy("STPTCode", STypes.MasterCode))
                    List.Add(New Galaxy("TaxOnMrp", 0))
                    ' In this branch ActualAmt is stored here and never updated afterwards. The
                    ' cess update after the insert reads TaxAmt instead.
                    If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                        List.Add(New Galaxy("ItmMainQty", KP_DoubleValue(rstTran2.Fields("V145").Value, 0)))
                        List.Add(New Galaxy("ItmAltQty", KP_DoubleValue(rstTran2.Fields("V146").Value, 0)))
                        List.Add(New Galaxy("ItmSubQty", KP_DoubleValue(rstTran2.Fields("V147").Value, 0)))
                        List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v11").Value * -1, 0)))
                    Else
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.DebitNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.Purchase1 Then
                            List.Add(New Galaxy("ItmMainQty", KP_DoubleValue(rstTran2.Fields("V145").Value, 0)))
                            List.Add(New Galaxy("ItmAltQty", KP_DoubleValue(rstTran2.Fields("V146").Value, 0)))
                            List.Add(New Galaxy("ItmSubQty", KP_DoubleValue(rstTran2.Fields("V147").Value, 0)))
                            List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v11").Value, 0)))
                        End If
                    End If
                    List.Add(New Galaxy("PartyCode", rstTran2.Fields("V80").Value))
                    List.Add(New Galaxy("PartyState", rstTran2.Fields("partyState").Value))
                    List.Add(New Galaxy("PartyStateCode", rstTran2.Fields("partyState").Value))
                    List.Add(New Galaxy("LocalInterstate", STypes.Region))
                    ' Inside this branch TaxType is always 0, so ZeroTaxType is always 4 here.
                    If STypes.TaxType = 0 Then
                        List.Add(New Galaxy("ZeroTaxType", 4))
                    ElseIf STypes.TaxType = 2 Or STypes.TaxType = 1 Then
                        List.Add(New Galaxy("ZeroTaxType", rstTran2.Fields("v55").Value))
                    End If
                    List.Add(New Galaxy("CompState", 0))
                    List.Add(New Galaxy("CompStateCode", C_MS.MasterName2Code(CompStateName, GlobalConstant.Masters.Locality, 0)))
                    List.Add(New Galaxy("GSTRepBasis", 0))
                    List.Add(New Galaxy("TypeOfDealear", 0))
                    List.Add(New Galaxy("RefNo", 0))
                    Dim TypRate As Double
                    ' The rates inserted here are replaced, for Region 0 and 1, by the sale type's
                    ' rates in the update after the insert.
                    If STypes.Region = 1 Then
                        TypRate = KP_DoubleValue(rstTran2.Fields("v12").Value, 0)
                        List.Add(New Galaxy("TaxRate", KP_DoubleValue(TypRate, 0)))
                        List.Add(New Galaxy("IGSTPer", KP_DoubleValue(rstTran2.Fields("v12").Value, 0)))
                        List.Add(New Galaxy("CGSTPer", 0))
                        List.Add(New Galaxy("SGSTPer", 0))
                    ElseIf STypes.Region = 0 Then
                        TypRate = KP_DoubleValue(rstTran2.Fields("v13").Value + rstTran2.Fields("v14").Value, 0)
                        List.Add(New Galaxy("TaxRate", KP_DoubleValue(TypRate, 0)))
                        List.Add(New Galaxy("IGSTPer", 0))
                        List.Add(New Galaxy("CGSTPer", KP_DoubleValue(rstTran2.Fields("v13").Value, 0)))
                        List.Add(New Galaxy("SGSTPer", KP_DoubleValue(rstTran2.Fields("v14").Value, 0)))
                    End If

                    ' TaxType is 0 throughout this branch. The sundry-scan case runs when Region
                    ' is 0 or 1, and the final Else runs for any other Region.
                    If STypes.TaxType = 2 And STypes.TaxInclu = False Then
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v45").Value * -1, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value * -1, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value * -1, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value * -1, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value * -1, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value * -1, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value * -1, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value * -1, 0)))
                        Else
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v45").Value, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value, 0)))
                        End If
                    ElseIf STypes.TaxType = 2 And STypes.TaxInclu = True Then
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v61").Value * -1, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value * -1, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value * -1, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value * -1, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value * 1, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value * -1, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value * 1, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value * -1, 0)))
                        Else
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v61").Value, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value, 0)))
                        End If

                    ElseIf STypes.TaxType = 0 And (STypes.Region = 0 Or STypes.Region = 1) Then
                        IGSTOnGST = 0
                        SGSTOnGST = 0
                        CGSTOnGST = 0
                        Kfc = 0
                        TCS = 0
                        ReqTaxRate = 0
                        TaxOnGSTAmt = 0
                        CGSTRate = 0
                        TaxonGST = 0
                        CessOnGST = 0
                        AdCessOnGST = 0
                        ' All accumulators are reset just above, so one line's values never carry
                        ' over to the next line.
                        rstBSTran = C_EQ.RunSqlQueryReturn("Select * from Tran2 where vchcode = " & Vchcode & " and trantype = 2  order by srno ", 1)
                        ' Scans every bill sundry of the voucher rather than one rate group, and
                        ' repeats the whole scan for each item line. Each nature keeps the v3 of
                        ' its last row in srno order.
                        Do While Not rstBSTran.EOF
                            If IsDBNull(rstBSTran.Fields("mastercode1").Value) Then
                                genratetxtfile("Bill Sundry Account Missing VchNo : " & RegenrateErrorString & "")
                                Dim yesno As New frmMsgYesNo
                                YesNoClick = 0
                                yesno.MsgImg.Image = My.Resources.AutoNo
                                yesno.lblTitle.Text = "Invalid Account"
                                yesno.lblMsg.Text = "Bill Sundry Account Missing VchNo : " & RegenrateErrorString & " Do you want to Continue ?"
                                yesno.ShowDialog()
                                yesno.Dispose()
                                If YesNoClick = 0 Or YesNoClick = 27 Then
                                    StopRegenarateProcess = True
                                    Exit Sub
                                Else
                                    Exit Sub
                                End If
                            End If
                            Dim BSM As MasterConfig.udtMasterBillSundry = MasterConfig.LoadBSundryMaster(rstBSTran.Fields("mastercode1").Value)

                            ' Example: a CGST sundry with v3 = 90 and an SGST sundry with v3 = 90
                            ' leave CGSTOnGST and SGSTOnGST at 90 each, while IGSTOnGST stays 0.
                            If BSM.Nature = GlobalConstant.BSNature_SGST Then
                                SGSTOnGST = rstBSTran.Fields("v3").Value
                            ElseIf BSM.Nature = GlobalConstant.BSNature_CGST Then
                                CGSTOnGST = rstBSTran.Fields("v3").Value
                            ElseIf BSM.Nature = GlobalConstant.BSNature_IGST Then
                                IGSTOnGST = rstBSTran.Fields("v3").Value
                            ElseIf BSM.Nature = GlobalConstant.BSNature_CessonGST Then
                                ' The cess-on-GST amount is held in Kfc and inserted as
                                ' SurchargeAmt. The additional-cess amount is held in TCS and is
                                ' the numerator of the ACessAmt update.
                                Kfc = rstBSTran.Fields("v3").Value 'CessOnGST
                            ElseIf BSM.Nature = GlobalConstant.BSNature_AddCessonGST Then
                                TCS = rstBSTran.Fields("v3").Value 'TCS
                            End If

                            ' ReqTaxRate comes from v6 of the last GST-nature sundry. It is
                            ' negated for CRNote and JournalVch, so the TaxAmt built from it is
                            ' already negative and is not flipped again at insert.
                            If (BSM.Nature = GlobalConstant.BSNature_IGST Or BSM.Nature = GlobalConstant.BSNature_CGST Or BSM.Nature = GlobalConstant.BSNature_SGST) _
                            And (rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch) Then
                                ReqTaxRate = KP_DoubleValue(rstBSTran.Fields("v6").Value * -1, 0)
                            ElseIf (BSM.Nature = GlobalConstant.BSNature_IGST Or BSM.Nature = GlobalConstant.BSNature_CGST Or BSM.Nature = GlobalConstant.BSNature_SGST) _
                            And (rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.DebitNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.Purchase1) Then
                                ' Purchase1 and DebitNote keep v6 with its sign unchanged. A
                                ' sundry of any other nature leaves ReqTaxRate as it was.
                                ReqTaxRate = KP_DoubleValue(rstBSTran.Fields("v6").Value * 1, 0)
                            End If

                            rstBSTran.MoveNext()
                        Loop

                        ' Worked example for TaxAmt: ReqTaxRate = 1000, voucher TotalAmt = 2000
                        ' and line v11 = 500 give 250.
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            List.Add(New Galaxy("TaxAmt", (ReqTaxRate / rstTran3.Fields("totalamt").Value) * rstTran2.Fields("v11").Value))
                            List.Add(New Galaxy("IGSTAmt", IGSTOnGST * -1))
                            List.Add(New Galaxy("CGSTAmt", CGSTOnGST * -1))
                            List.Add(New Galaxy("SGSTAmt", SGSTOnGST * -1))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            ' Region is 0 or 1 in this case. The cess update after the insert
                            ' therefore always replaces the Surcharge, SurchargeAmt, ACessRate and
                            ' ACessAmt written here.
                            List.Add(New Galaxy("SurchargeAmt", Kfc * -1))
                            List.Add(New Galaxy("ACessAmt", TCS * -1))
                            ' The sign is flipped after the insert so the prorating update below
                            ' writes negative CGST, SGST or IGST amounts for CRNote and
                            ' JournalVch. The next line resets these values to zero before
                            ' scanning again.
                            IGSTOnGST = IGSTOnGST * -1
                            CGSTOnGST = CGSTOnGST * -1
                            SGSTOnGST = SGSTOnGST * -1
                        Else
                            ' Example: ReqTaxRate = 360, TotalAmt = 1200 and v11 = 300 give TaxAmt
                            ' 90. IGSTAmt, CGSTAmt and SGSTAmt hold the whole sundry amounts at
                            ' this point. The update after the insert replaces them with prorated
                            ' shares.
                            List.Add(New Galaxy("TaxAmt", (ReqTaxRate / rstTran3.Fields("totalamt").Value) * rstTran2.Fields("v11").Value))
                            List.Add(New Galaxy("IGSTAmt", IGSTOnGST))
                            List.Add(New Galaxy("CGSTAmt", CGSTOnGST))
                            List.Add(New Galaxy("SGSTAmt", SGSTOnGST))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", Kfc))
                            List.Add(New Galaxy("ACessAmt", TCS))
                        End If
                    Else
                        ' Reached when Region is neither 0 nor 1. The whole line amount goes into
                        ' TaxAmt, and the GST split columns stay zero.
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v11").Value * -1, 0)))
                        Else
                            If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.DebitNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.Purchase1 Then
                                List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v11").Value * 1, 0)))
                            End If
                        End If
                        List.Add(New Galaxy("IGSTAmt", 0))
                        List.Add(New Galaxy("CGSTAmt", 0))
                        List.Add(New Galaxy("SGSTAmt", 0))

                        ' TaxType is 0 in this branch, so this test is false. All four cess
                        ' columns are inserted as zero.
                        If STypes.TaxType = 1 And STypes.TaxInclu = False Then
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", 0))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("ACessAmt", 0))
                        Else
                            List.Add(New Galaxy("Surcharge", 0))
                            List.Add(New Galaxy("SurchargeAmt", 0))
                            List.Add(New Galaxy("ACessRate", 0))
                            List.Add(New Galaxy("ACessAmt", 0))
                        End If
                    End If

                    List.Add(New Galaxy("CM1", 0))
                    List.Add(New Galaxy("CM2", 0))
                    List.Add(New Galaxy("CM3", 0))
                    List.Add(New Galaxy("TaxationType", STypes.TaxType))
                    List.Add(New Galaxy("TransactionType", STypes.TypeTrans))
                    List.Add(New Galaxy("orgvchno", C_NMS.KP_StringValue(OrgVchNo)))
                    List.Add(New Galaxy("orgvchDate", KP_DateQry(OrgVchDate, 0)))
                    ' The INSERT must run before the UPDATE statements below, which find the row
                    ' by vchcode and SrNo. In the other order those updates would match nothing
                    ' for this line.
                    SQLSTR = ""
                    SQLSTR = SQLSTR & "Insert into  GSTSummary ("
                    For cnt = 0 To List.Count - 1
                        With List.Item(cnt)
                            If cnt > 0 Then SQLSTR = SQLSTR & ","
                            SQLSTR = SQLSTR & .ColumnName
                        End With
                    Next
                    SQLSTR = SQLSTR & ") values ("
                    cnt = 0
                    For cnt = 0 To List.Count - 1
                        With List.Item(cnt)
                            If cnt > 0 Then SQLSTR = SQLSTR & ","
                            SQLSTR = SQLSTR & .ColumnValue
                        End With
                    Next
                    SQLSTR = SQLSTR & " )"
                    Call C_EQ.RunSqlQueryExecute(SQLSTR, 1, 0, "")

                    ' Region 0 overwrites the inserted rates with the sale type's CGST and SGST,
                    ' for example 9 + 9 giving TaxRate 18. CGSTAmt and SGSTAmt are prorated by
                    ' line amount over the voucher total.
                    If STypes.TaxType = 0 And STypes.Region = 0 Then
                        ' Example: CGSTOnGST = 90, TotalAmt = 2000 and v11 = 500 give CGSTAmt
                        ' 22.5, and SGSTAmt is also 22.5 when SGSTOnGST is 90. TaxAmt is
                        ' recomputed from ReqTaxRate with the same formula as at insert, so its
                        ' value does not change.
                        Call C_EQ.RunSqlQueryExecute("UPDATE GSTSummary set TaxRate = " & STypes.CGST + STypes.SGST &
                                            " , CGSTPer = " & STypes.CGST &
                                            " , SGSTPer = " & STypes.SGST &
                                            " , CGSTAmt = " & (CGSTOnGST / rstTran3.Fields("totalamt").Value) * rstTran2.Fields("v11").Value &
                                            " , SGSTAmt = " & (SGSTOnGST / rstTran3.Fields("totalamt").Value) * rstTran2.Fields("v11").Value &
                                            " , TaxAmt = " & (ReqTaxRate / rstTran3.Fields("totalamt").Value) * rstTran2.Fields("v11").Value &
                                            "   where vchcode = " & Vchcode & " and SrNo = " & rstTran2.Fields("SrNo").Value, 1, 0, "")
                        ' Must follow the update above, because SurchargeAmt is computed in SQL
                        ' from the TaxAmt that update just wrote. Example: TaxAmt = 250 and Cess =
                        ' 1 give 2.5. ACessAmt spreads the additional cess by quantity: TCS = 30,
                        ' TotalMQty = 15 and ItmMainQty = 5 give 10.
                        Call C_EQ.RunSqlQueryExecute("UPDATE GSTSummary set Surcharge = " & STypes.Cess &
                                            " , SurchargeAmt = TaxAmt * " & STypes.Cess / 100 &
                                            " , ACessRate = " & STypes.AdCess &
                                            " , ACessAmt = " & TCS / rstTran3.Fields("TotalMQty").Value &
                                            " * ItmMainQty  where vchcode = " & Vchcode & " and SrNo = " & rstTran2.Fields("SrNo").Value, 1, 0, "")
                    ElseIf STypes.TaxType = 0 And STypes.Region = 1 Then
                        ' Region 1 uses the sale type's IGST as both TaxRate and IGSTPer, and
                        ' prorates IGSTOnGST the same way.
                        Call C_EQ.RunSqlQueryExecute("UPDATE GSTSummary set TaxRate = " & STypes.IGST &
                                            " , IGSTPer = " & STypes.IGST &
                                            " , IGSTAmt = " & (IGSTOnGST / rstTran3.Fields("totalamt").Value) * rstTran2.Fields("v11").Value &
                                            " , TaxAmt = " & (ReqTaxRate / rstTran3.Fields("totalamt").Value) * rstTran2.Fields("v11").Value &
                                            "  where vchcode = " & Vchcode & "  and SrNo = " & rstTran2.Fields("SrNo").Value, 1, 0, "")
                        ' The same ordering rule as the Region 0 cess update: it reads the TaxAmt
                        ' written just above.
                        Call C_EQ.RunSqlQueryExecute("UPDATE GSTSummary set Surcharge = " & STypes.Cess &
                                            " , SurchargeAmt = TaxAmt * " & STypes.Cess / 100 &
                                            " , ACessRate = " & STypes.AdCess &
                                            " , ACessAmt = " & TCS / rstTran3.Fields("TotalMQty").Value &
                                            " * ItmMainQty where vchcode = " & Vchcode & "  and SrNo = " & rstTran2.Fields("SrNo").Value, 1, 0, "")
                    End If

                    ' Moves to the next item line. The next pass resets the accumulators and
                    ' rescans every sundry before building its row.
                    rstTran2.MoveNext()
                Loop

            End If
        ElseIf STypes.TaxType = 2 Then
            ' Same delete-then-insert rule and voucher-type filter as the other TaxType branches.
            Call C_EQ.RunSqlQueryExecute("Delete  from GSTSummary where vchcode = " & Vchcode, 1, 0, "")
            If rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.CRNote And rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.Purchase1 And rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.DebitNote And rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.JournalVch Then
            Else

                ' Unlike the other branches, ActualAmt is not added with the quantities here. Each
                ' tax branch below supplies it, so any new branch must add ActualAmt as well.
                Do While Not rstTran2.EOF
                    Dim List As New List(Of Galaxy)
                    List.Add(New Galaxy("VchCode", rstTran2.Fields("VchCode").Value))
                    List.Add(New Galaxy("Dated", KP_DateQry(rstTran2.Fields("dated").Value, 0)))
                    List.Add(New Galaxy("SeriesCode", rstTran2.Fields("SeriesCode").Value))
                    List.Add(New Galaxy("VchType", rstTran2.Fields("VchType").Value))
                    List.Add(New Galaxy("RecType", rstTran2.Fields("RecType").Value))
                    List.Add(New Galaxy("SrNo", rstTran2.Fields("SrNo").Value))
                    List.Add(New Galaxy("VchNo", C_NMS.KP_StringValue(rstTran2.Fields("VchNo").Value)))
                    Dim ItmM As NewMasterService.udtMasterItem = C_NMS.LoadItem_Config(rstTran2.Fields("MasterCode1").Value)
                    List.Add(New Galaxy("ItemCode", ItmM.MasterCode))

                    ' Same prompt-and-return handling for a missing item master.
                    If ItmM.MasterCode = 0 Then
                        genratetxtfile("Item Master Missing VchNo : " & RegenrateErrorString & "")
                        Dim yesno As New frmMsgYesNo
                        YesNoClick = 0
                        yesno.MsgImg.Image = My.Resources.AutoNo
                        yesno.lblTitle.Text = "Invalid Account"
                        yesno.lblMsg.Text = "Item Master Missing VchNo : " & RegenrateErrorString & " Do you want to Continue ?"
                        yesno.ShowDialog()
                        yesno.Dispose()
                        If YesNoClick = 0 Or YesNoClick = 27 Then
                            StopRegenarateProcess = True
                            Exit Sub
                        Else
                            Exit Sub
                        End If
                    End If

                    ' Same prompt-and-return handling for a missing party state.
                    If IsDBNull(rstTran2.Fields("partyState").Value) Then
                        genratetxtfile("Party Account Missing VchNo : " & RegenrateErrorString & "")
                        Dim yesno As New frmMsgYesNo
                        YesNoClick = 0
                        yesno.MsgImg.Image = My.Resources.AutoNo
                        yesno.lblTitle.Text = "Invalid Account"
                        yesno.lblMsg.Text = "Party Account Missing VchNo : " & RegenrateErrorString & " Do you want to Continue ?"
                        yesno.ShowDialog()
                        yesno.Dispose()
                        If YesNoClick = 0 Or YesNoClick = 27 Then
                            StopRegenarateProcess = True
                            Exit Sub
                        Else
                            Exit Sub
                        End If
                    End If

                    List.Add(New Galaxy("TaxCat", ItmM.TaxCategory))
                    List.Add(New Galaxy("HSNCode", C_NMS.KP_StringValue(ItmM.HSNCodeGST)))
                    List.Add(New Galaxy("SENo", 0))
                    List.Add(New Galaxy("STPTCode", STypes.MasterCode))
                    List.Add(New Galaxy("TaxOnMrp", 0))
                    If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                        List.Add(New Galaxy("ItmMainQty", KP_DoubleValue(rstTran2.Fields("V145").Value, 0)))
                        List.Add(New Galaxy("ItmAltQty", KP_DoubleValue(rstTran2.Fields("V146").Value, 0)))
                        List.Add(New Galaxy("ItmSubQty", KP_DoubleValue(rstTran2.Fields("V147").Value, 0)))
                    Else
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.DebitNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.Purchase1 Then
                            List.Add(New Galaxy("ItmMainQty", KP_DoubleValue(rstTran2.Fields("V145").Value, 0)))
                            List.Add(New Galaxy("ItmAltQty", KP_DoubleValue(rstTran2.Fields("V146").Value, 0)))
                            List.Add(New Galaxy("ItmSubQty", KP_DoubleValue(rstTran2.Fields("V147").Value, 0)))
                        End If
                    End If
                    List.Add(New Galaxy("PartyCode", rstTran2.Fields("V80").Value))
                    List.Add(New Galaxy("PartyState", rstTran2.Fields("partyState").Value))
                    List.Add(New Galaxy("PartyStateCode", rstTran2.Fields("partyState").Value))
                    List.Add(New Galaxy("LocalInterstate", STypes.Region))
                    If STypes.TaxType = 0 Then
                        List.Add(New Galaxy("ZeroTaxType", 4))
                    ElseIf STypes.TaxType = 2 Or STypes.TaxType = 1 Then
                        ' TaxType is 2 throughout this branch, so ZeroTaxType always comes from
                        ' the line's v55 here.
                        List.Add(New Galaxy("ZeroTaxType", rstTran2.Fields("v55").Value))
                    End If
                    List.Add(New Galaxy("CompState", 0))
                    List.Add(New Galaxy("CompStateCode", C_MS.MasterName2Code(CompStateName, GlobalConstant.Masters.Locality, 0)))
                    List.Add(New Galaxy("GSTRepBasis", 0))
                    List.Add(New Galaxy("TypeOfDealear", 0))
                    List.Add(New Galaxy("RefNo", 0))
                    Dim TypRate As Double
                    ' Rates come from the line's v12, or from v13 and v14. In this branch no
                    ' update after the insert replaces them.
                    If STypes.Region = 1 Then
                        TypRate = KP_DoubleValue(rstTran2.Fields("v12").Value, 0)
                        List.Add(New Galaxy("TaxRate", KP_DoubleValue(TypRate, 0)))
                        List.Add(New Galaxy("IGSTPer", KP_DoubleValue(rstTran2.Fields("v12").Value, 0)))
                        List.Add(New Galaxy("CGSTPer", 0))
                        List.Add(New Galaxy("SGSTPer", 0))
                    ElseIf STypes.Region = 0 Then
                        TypRate = KP_DoubleValue(rstTran2.Fields("v13").Value + rstTran2.Fields("v14").Value, 0)
                        List.Add(New Galaxy("TaxRate", KP_DoubleValue(TypRate, 0)))
                        List.Add(New Galaxy("IGSTPer", 0))
                        List.Add(New Galaxy("CGSTPer", KP_DoubleValue(rstTran2.Fields("v13").Value, 0)))
                        List.Add(New Galaxy("SGSTPer", KP_DoubleValue(rstTran2.Fields("v14").Value, 0)))
                    End If

                    ' The MRP-based branches test more conditions than the plain branches with the
                    ' same TaxInclu value. They have to stay ahead of those plain branches, which
                    ' would otherwise match first. TaxMRPMode 0 takes the base as v56 less the
                    ' five tax columns. Example: v56 = 1180 and taxes totalling 180 give TaxAmt =
                    ' ActualAmt = 1000.
                    If STypes.TaxType = 2 And (STypes.TaxInclu = False And _
                        STypes.CalMRP = True And STypes.TaxMRPMode = 0) Then
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            ' Example for a CRNote: v56 = 1180 with the five tax columns totalling
                            ' 180 stores TaxAmt and ActualAmt of -1000, and CGSTAmt -90 when v50
                            ' is 90. Surcharge and ACessRate are multiplied by 1, so the rates
                            ' keep their sign while their amounts are negated.
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue((rstTran2.Fields("v56").Value - (rstTran2.Fields("v49").Value + rstTran2.Fields("v50").Value + rstTran2.Fields("v51").Value + rstTran2.Fields("v58").Value + rstTran2.Fields("v60").Value)) * -1, 0)))
                            List.Add(New Galaxy("ActualAmt", KP_DoubleValue((rstTran2.Fields("v56").Value - (rstTran2.Fields("v49").Value + rstTran2.Fields("v50").Value + rstTran2.Fields("v51").Value + rstTran2.Fields("v58").Value + rstTran2.Fields("v60").Value)) * -1, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value * -1, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value * -1, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value * -1, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value * 1, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value * -1, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value * 1, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value * -1, 0)))
                        Else
                            ' For any other type the same v56 base gives TaxAmt and ActualAmt of
                            ' 1000, and every column keeps its sign.
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v56").Value - (rstTran2.Fields("v49").Value + rstTran2.Fields("v50").Value + rstTran2.Fields("v51").Value + rstTran2.Fields("v58").Value + rstTran2.Fields("v60").Value), 0)))
                            List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v56").Value - (rstTran2.Fields("v49").Value + rstTran2.Fields("v50").Value + rstTran2.Fields("v51").Value + rstTran2.Fields("v58").Value + rstTran2.Fields("v60").Value), 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value, 0)))
                        End If
                    ElseIf STypes.TaxType = 2 And (STypes.TaxInclu = True And _
                        STypes.CalMRP = True And STypes.TaxMRPMode = 0) Then
                        ' The inclusive MRP mode 0 case stores the same values as the exclusive
                        ' one. Once TaxMRPMode is 0, TaxInclu makes no difference to what is
                        ' stored.
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue((rstTran2.Fields("v56").Value - (rstTran2.Fields("v49").Value + rstTran2.Fields("v50").Value + rstTran2.Fields("v51").Value + rstTran2.Fields("v58").Value + rstTran2.Fields("v60").Value)) * -1, 0)))
                            List.Add(New Galaxy("ActualAmt", KP_DoubleValue((rstTran2.Fields("v56").Value - (rstTran2.Fields("v49").Value + rstTran2.Fields("v50").Value + rstTran2.Fields("v51").Value + rstTran2.Fields("v58").Value + rstTran2.Fields("v60").Value)) * -1, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value * -1, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value * -1, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value * -1, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value * 1, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value * -1, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value * 1, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value * -1, 0)))
                        Else
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v56").Value - (rstTran2.Fields("v49").Value + rstTran2.Fields("v50").Value + rstTran2.Fields("v51").Value + rstTran2.Fields("v58").Value + rstTran2.Fields("v60").Value), 0)))
                            List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v56").Value - (rstTran2.Fields("v49").Value + rstTran2.Fields("v50").Value + rstTran2.Fields("v51").Value + rstTran2.Fields("v58").Value + rstTran2.Fields("v60").Value), 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value, 0)))
                        End If

                    ElseIf STypes.TaxType = 2 And (STypes.TaxInclu = False And _
                        STypes.CalMRP = True And STypes.TaxMRPMode = 1) Then
                        ' In MRP mode 1 exclusive, CRNote and JournalVch store the whole v56
                        ' negated, while the other types store v56 less the five tax columns.
                        ' Example: v56 = 1180 and taxes of 180 give -1180 for a CRNote and 1000
                        ' for a Purchase1.
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v56").Value * -1, 0)))
                            List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v56").Value * -1, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value * -1, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value * -1, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value * -1, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value * 1, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value * -1, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value * 1, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value * -1, 0)))
                        Else
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v56").Value - (rstTran2.Fields("v49").Value + rstTran2.Fields("v50").Value + rstTran2.Fields("v51").Value + rstTran2.Fields("v58").Value + rstTran2.Fields("v60").Value), 0)))
                            List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v56").Value - (rstTran2.Fields("v49").Value + rstTran2.Fields("v50").Value + rstTran2.Fields("v51").Value + rstTran2.Fields("v58").Value + rstTran2.Fields("v60").Value), 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value, 0)))
                        End If

                    ElseIf STypes.TaxType = 2 And STypes.TaxInclu = False Then
                        ' This is the plain exclusive case. The Tran2 update at the top set v45 to
                        ' v11 less the five tax columns, so v11 = 1180 with taxes of 180 stores
                        ' TaxAmt and ActualAmt of 1000. Here CRNote and JournalVch negate
                        ' Surcharge and ACessRate as well as the amounts, as the inclusive MRP
                        ' mode 1 case also does.
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v45").Value * -1, 0)))
                            List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v45").Value * -1, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value * -1, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value * -1, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value * -1, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value * -1, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value * -1, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value * -1, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value * -1, 0)))
                        Else
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v45").Value, 0)))
                            List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v45").Value, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value, 0)))
                        End If
                    ElseIf STypes.TaxType = 2 And (STypes.TaxInclu = True And _
                        STypes.CalMRP = True And STypes.TaxMRPMode = 1) Then
                        ' Inclusive MRP mode 1 stores the whole v56 as TaxAmt and ActualAmt, with
                        ' no tax deducted. For CRNote and JournalVch every column is negated,
                        ' rates included. The plain exclusive case above cannot match an inclusive
                        ' setup, but this case must stay ahead of the plain inclusive case below.
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v56").Value * -1, 0)))
                            List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v56").Value * -1, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value * -1, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value * -1, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value * -1, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value * -1, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value * -1, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value * -1, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value * -1, 0)))
                        Else
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v56").Value, 0)))
                            List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v56").Value, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value, 0)))
                        End If
                    ElseIf STypes.TaxType = 2 And STypes.TaxInclu = True Then
                        ' This is the plain inclusive case. The Tran2 update at the top set v61 to
                        ' v11 less the five tax columns, so v11 = 1180 with taxes of 180 stores
                        ' 1000 in TaxAmt and ActualAmt. For CRNote and JournalVch those amounts
                        ' are negated, while the rates are left as they are.
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v61").Value * -1, 0)))
                            List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v61").Value * -1, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value * -1, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value * -1, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value * -1, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value * 1, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value * -1, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value * 1, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value * -1, 0)))
                        Else
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v61").Value, 0)))
                            List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v61").Value, 0)))
                            List.Add(New Galaxy("IGSTAmt", KP_DoubleValue(rstTran2.Fields("v49").Value, 0)))
                            List.Add(New Galaxy("CGSTAmt", KP_DoubleValue(rstTran2.Fields("v50").Value, 0)))
                            List.Add(New Galaxy("SGSTAmt", KP_DoubleValue(rstTran2.Fields("v51").Value, 0)))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", KP_DoubleValue(rstTran2.Fields("v58").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("ACessAmt", KP_DoubleValue(rstTran2.Fields("v60").Value, 0)))
                        End If
                    ElseIf STypes.TaxType = 0 And (STypes.Region = 0 Or STypes.Region = 1) Then
                        IGSTOnGST = 0
                        SGSTOnGST = 0
                        CGSTOnGST = 0
                        Kfc = 0
                        TCS = 0
                        ReqTaxRate = 0
                        TaxOnGSTAmt = 0
                        CGSTRate = 0
                        TaxonGST = 0
                        CessOnGST = 0
                        AdCessOnGST = 0
                        rstBSTran = C_EQ.RunSqlQueryReturn("Select * from Tran2 where vchcode = " & Vchcode & " and trantype = 2  order by srno ", 1)
                        Do While Not rstBSTran.EOF
                            If IsDBNull(rstBSTran.Fields("mastercode1").Value) Then
                                genratetxtfile("Bill Sundry Account Missing VchNo : " & RegenrateErrorString & "")
                                Dim yesno As New frmMsgYesNo
                                YesNoClick = 0
                                yesno.MsgImg.Image = My.Resources.AutoNo
                                yesno.lblTitle.Text = "Invalid Account"
                                yesno.lblMsg.Text = "Bill Sundry Account Missing VchNo : " & RegenrateErrorString & " Do you want to Continue ?"
                                yesno.ShowDialog()
                                yesno.Dispose()
                                If YesNoClick = 0 Or YesNoClick = 27 Then
                                    StopRegenarateProcess = True
                                    Exit Sub
                                Else
                                    Exit Sub
                                End If
                            End If
                            Dim BSM As MasterConfig.udtMasterBillSundry = MasterConfig.LoadBSundryMaster(rstBSTran.Fields("mastercode1").Value)

                            If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                                ReqTaxRate = KP_DoubleValue(rstTran2.Fields("v11").Value * -1, 0)
                            ElseIf rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.DebitNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.Purchase1 Then
                                ReqTaxRate = KP_DoubleValue(rstTran2.Fields("v11").Value * 1, 0)
                            End If
                            If BSM.Nature = GlobalConstant.BSNature_SGST Then
                                SGSTOnGST = rstBSTran.Fields("v3").Value
                            ElseIf BSM.Nature = GlobalConstant.BSNature_CGST Then
                                CGSTOnGST = rstBSTran.Fields("v3").Value
                            ElseIf BSM.Nature = GlobalConstant.BSNature_IGST Then
                                IGSTOnGST = rstBSTran.Fields("v3").Value
                            End If

                            rstBSTran.MoveNext()
                        Loop

                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            List.Add(New Galaxy("TaxAmt", ReqTaxRate))
                            List.Add(New Galaxy("ActualAmt", ReqTaxRate))
                            List.Add(New Galaxy("IGSTAmt", IGSTOnGST * -1))
                            List.Add(New Galaxy("CGSTAmt", CGSTOnGST * -1))
                            List.Add(New Galaxy("SGSTAmt", SGSTOnGST * -1))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", Kfc * -1))
                            List.Add(New Galaxy("ACessAmt", TCS * -1))
                        Else
                            List.Add(New Galaxy("TaxAmt", ReqTaxRate))
                            List.Add(New Galaxy("ActualAmt", ReqTaxRate))
                            List.Add(New Galaxy("IGSTAmt", IGSTOnGST))
                            List.Add(New Galaxy("CGSTAmt", CGSTOnGST))
                            List.Add(New Galaxy("SGSTAmt", SGSTOnGST))
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", Kfc))
                            List.Add(New Galaxy("ACessAmt", TCS))
                        End If

                    Else
                        If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.CRNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.JournalVch Then
                            List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v11").Value * -1, 0)))
                            List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v11").Value * -1, 0)))
                        Else
                            If rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.DebitNote Or rstTran2.Fields("VchType").Value = GlobalConstant.Vouchers.Purchase1 Then
                                List.Add(New Galaxy("TaxAmt", KP_DoubleValue(rstTran2.Fields("v11").Value * 1, 0)))
                                List.Add(New Galaxy("ActualAmt", KP_DoubleValue(rstTran2.Fields("v11").Value * 1, 0)))
                            End If
                        End If
                        List.Add(New Galaxy("IGSTAmt", 0))
                        List.Add(New Galaxy("CGSTAmt", 0))
                        List.Add(New Galaxy("SGSTAmt", 0))
                        If STypes.TaxType = 1 And STypes.TaxInclu = False Then
                            List.Add(New Galaxy("Surcharge", KP_DoubleValue(rstTran2.Fields("v57").Value, 0)))
                            List.Add(New Galaxy("SurchargeAmt", 0))
                            List.Add(New Galaxy("ACessRate", KP_DoubleValue(rstTran2.Fields("v59").Value, 0)))
                            List.Add(New Galaxy("ACessAmt", 0))
                        Else
                            List.Add(New Galaxy("Surcharge", 0))
                            List.Add(New Galaxy("SurchargeAmt", 0))
                            List.Add(New Galaxy("ACessRate", 0))
                            List.Add(New Galaxy("ACessAmt", 0))
                        End If
                    End If
                    List.Add(New Galaxy("CM1", 0))
                    List.Add(New Galaxy("CM2", 0))
                    List.Add(New Galaxy("CM3", 0))
                    List.Add(New Galaxy("TaxationType", STypes.TaxType))
                    List.Add(New Galaxy("TransactionType", STypes.TypeTrans))
                    List.Add(New Galaxy("orgvchno", C_NMS.KP_StringValue(OrgVchNo)))
                    List.Add(New Galaxy("orgvchDate", KP_DateQry(OrgVchDate, 0)))
                    ' Same column-order rule as the other inserts: names and values come from List
                    ' in the same order.
                    SQLSTR = ""
                    SQLSTR = SQLSTR & "Insert into  GSTSummary ("
                    For cnt = 0 To List.Count - 1
                        With List.Item(cnt)
                            If cnt > 0 Then SQLSTR = SQLSTR & ","
                            SQLSTR = SQLSTR & .ColumnName
                        End With
                    Next
                    SQLSTR = SQLSTR & ") values ("
                    cnt = 0
                    For cnt = 0 To List.Count - 1
                        With List.Item(cnt)
                            If cnt > 0 Then SQLSTR = SQLSTR & ","
                            SQLSTR = SQLSTR & .ColumnValue
                        End With
                    Next
                    SQLSTR = SQLSTR & " )"
                    ' One INSERT runs per line, as in the other branches. No UPDATE follows in
                    ' this branch, so the inserted values are final.
                    Call C_EQ.RunSqlQueryExecute(SQLSTR, 1, 0, "")
                    rstTran2.MoveNext()
                Loop
            End If
        ElseIf rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.CRNote And rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.Purchase1 And rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.DebitNote And rstTran2.Fields("VchType").Value <> GlobalConstant.Vouchers.JournalVch Then
            ' Reached only when TaxType is outside 0, 1 and 2. The old rows are deleted only when
            ' the first line's type is outside the four listed. For those four types the existing
            ' rows are left as they are and nothing is inserted.
            Call C_EQ.RunSqlQueryExecute("Delete  from GSTSummary where vchcode = " & Vchcode, 1, 0, "")
        End If
    End Sub
#End Region


End Class
