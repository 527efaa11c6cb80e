' Loads a saved accounting voucher for editing by reading every table row keyed on its VchCode
' into one TranHeaderDetails. LoadModifyVch queries Tran1 for the header, tran2 for the ledger
' grid, MasterOpening for reference rows, GSTSummary for GST lines, GSTInfo for GST payment or
' adjustment details, and VchOtherInfo for twenty extra text fields. Each query goes through
' C_EQ.RunSqlQueryReturn, and each recordset is closed before the next is opened. The header has
' to be read first, because the GstNature it takes from Tran1.t1 decides which array receives the
' GSTSummary rows and whether either GSTInfo block runs. Numeric codes are turned into display
' labels along the way.
Imports ADODB
Partial Public Class AccountingVoucherUDT

    ''' <summary>
    ''' Builds and returns a fresh TranHeaderDetails for Master_Code, filling one section per table
    ''' in a fixed order and using the Tran1 header to steer the GST sections.
    ''' </summary>
    Public Function LoadModifyVch(ByVal Master_Code As Long) As TranHeaderDetails
        Dim tmpTranHeader As New TranHeaderDetails
        ' VchCode is taken from the argument first, so the result carries the code even when Tran1
        ' has no row for it. A Tran1 row then overwrites it with the stored value.
        tmpTranHeader.VchCode = Master_Code
        ' searchSeries is the index for the OFld loops near the end. VB names are
        ' case-insensitive, so the later Searchseries is this same variable.
        Dim searchSeries As Integer
        Dim rsVch As New ADODB.Recordset
        rsVch.CursorLocation = CursorLocationEnum.adUseClient
        rsVch = C_EQ.RunSqlQueryReturn("SELECT * FROM Tran1 where VchCode = " & Master_Code & " ", 1)
        ' GstNature starts as an empty string so the comparisons further down always have a value.
        ' If Tran1 has no row, the empty nature sends GSTSummary rows to AdvReceipt and skips both
        ' GSTInfo blocks.
        tmpTranHeader.GstNature = ""
        ' Every Tran1 row for the code is copied over the same header fields, so if more than one
        ' row matches, the last one read wins. With no row, the header keeps its defaults.
        Do While Not rsVch.EOF
            ' Only the currency columns V23 and V24 are tested for DBNull, and a null leaves
            ' CurrencyCode or CurrencyRate at its default. The other header columns are converted
            ' as they come.
            If Not IsDBNull(rsVch.Fields("V23").Value) Then
                tmpTranHeader.CurrencyCode = CLng(rsVch.Fields("V23").Value)
            End If
            If Not IsDBNull(rsVch.Fields("V24").Value) Then
                tmpTranHeader.CurrencyRate = CDbl(rsVch.Fields("V24").Value)
            End If
            tmpTranHeader.AutoVchNo = CLng(rsVch.Fields("AutoVchNo").Value)
            tmpTranHeader.VchCode = CLng(rsVch.Fields("VchCode").Value)
            tmpTranHeader.SeriesCode = CLng(rsVch.Fields("SeriesCode").Value)
            tmpTranHeader.VchType = CLng(rsVch.Fields("VchType").Value)
            tmpTranHeader.VchDate = CDate(rsVch.Fields("Dated").Value)
            ' The voucher number is trimmed of leading and trailing spaces; the other text columns
            ' are kept exactly as stored.
            tmpTranHeader.Vchno = Trim(CStr(rsVch.Fields("VchNo").Value))
            ' t1 holds the GST nature text that later decides how the GSTSummary and GSTInfo rows
            ' are read.
            tmpTranHeader.GstNature = CStr(rsVch.Fields("t1").Value)
            tmpTranHeader.T15 = CStr(rsVch.Fields("t15").Value)
            tmpTranHeader.Narr1 = CStr(rsVch.Fields("Narration1").Value)
            tmpTranHeader.Narr2 = CStr(rsVch.Fields("Narration2").Value)
            tmpTranHeader.Amount = CDbl(rsVch.Fields("Amount").Value)
            tmpTranHeader.PDCDate = CDate(rsVch.Fields("Dated2").Value)
            tmpTranHeader.PDCType = CLng(rsVch.Fields("v21").Value)
            tmpTranHeader.V15 = CDbl(rsVch.Fields("v15").Value)
            rsVch.MoveNext()
        Loop
        rsVch.Close()

        Dim rsTran2 As New ADODB.Recordset
        rsTran2.CursorLocation = CursorLocationEnum.adUseClient
        ' Ordering by SrNo makes GridInfo index 0 the row with the lowest SrNo, so the grid is
        ' rebuilt in its saved row order.
        rsTran2 = C_EQ.RunSqlQueryReturn("SELECT *  FROM tran2 where vchcode = " & Master_Code & "  Order By SrNo", 1)


        ' c1 is both the next free index and, once a loop ends, the number of rows read. It is
        ' reset to 0 before each later table.
        Dim c1 As Integer
        c1 = 0
        Do While Not rsTran2.EOF
            ' Each pass resizes the array to upper bound c1 + 1 and keeps the earlier rows, so one
            ' spare element trails the filled ones. For example, three tran2 rows end with bounds
            ' 0 to 3: indexes 0 to 2 are filled and index 3 is left at its default. With no rows,
            ' the array is not resized here.
            ReDim Preserve tmpTranHeader.GridInfo(c1 + 1)

            tmpTranHeader.GridInfo(c1).SeriesCode = rsTran2.Fields("SeriesCode").Value
            tmpTranHeader.GridInfo(c1).SrNo = rsTran2.Fields("SrNo").Value
            tmpTranHeader.GridInfo(c1).SeriesCode = rsTran2.Fields("SeriesCode").Value
            tmpTranHeader.GridInfo(c1).VchType = rsTran2.Fields("VchType").Value
            tmpTranHeader.GridInfo(c1).VchDate = rsTran2.Fields("Dated").Value
            tmpTranHeader.GridInfo(c1).VchCode = rsTran2.Fields("VchCode").Value
            tmpTranHeader.GridInfo(c1).Vchno = rsTran2.Fields("Vchno").Value
            tmpTranHeader.GridInfo(c1).Mastercode1 = rsTran2.Fields("Mastercode1").Value
            ' V1, V2 and V3 feed DebitAmt, CreditAmt and Amount, and V5 feeds DC_Nature. These
            ' columns and the others in this block are assigned without a DBNull test.
            tmpTranHeader.GridInfo(c1).DebitAmt = rsTran2.Fields("V1").Value
            tmpTranHeader.GridInfo(c1).CreditAmt = rsTran2.Fields("V2").Value
            tmpTranHeader.GridInfo(c1).Amount = rsTran2.Fields("V3").Value
            tmpTranHeader.GridInfo(c1).DC_Nature = rsTran2.Fields("V5").Value
            tmpTranHeader.GridInfo(c1).Narration = rsTran2.Fields("t1").Value
            tmpTranHeader.GridInfo(c1).V6 = rsTran2.Fields("V6").Value
            tmpTranHeader.GridInfo(c1).T2 = rsTran2.Fields("t2").Value
            tmpTranHeader.GridInfo(c1).T3 = rsTran2.Fields("t3").Value
            tmpTranHeader.GridInfo(c1).V4 = rsTran2.Fields("V4").Value
            tmpTranHeader.GridInfo(c1).V7 = rsTran2.Fields("V7").Value
            tmpTranHeader.GridInfo(c1).V8 = rsTran2.Fields("V8").Value
            tmpTranHeader.GridInfo(c1).V9 = rsTran2.Fields("V9").Value

            ' The salesman columns v84 to v98 and the row currency columns v107 and v108 are
            ' copied only when they are not null. A null leaves the field at its default.
            If Not IsDBNull(rsTran2.Fields("v84").Value) Then tmpTranHeader.GridInfo(c1).Saleman1 = rsTran2.Fields("v84").Value
            If Not IsDBNull(rsTran2.Fields("v85").Value) Then tmpTranHeader.GridInfo(c1).Saleman2 = rsTran2.Fields("v85").Value
            If Not IsDBNull(rsTran2.Fields("v86").Value) Then tmpTranHeader.GridInfo(c1).Saleman3 = rsTran2.Fields("v86").Value
            If Not IsDBNull(rsTran2.Fields("v87").Value) Then tmpTranHeader.GridInfo(c1).SalemanMode1 = rsTran2.Fields("v87").Value
            If Not IsDBNull(rsTran2.Fields("v88").Value) Then tmpTranHeader.GridInfo(c1).SalemanMode2 = rsTran2.Fields("v88").Value
            If Not IsDBNull(rsTran2.Fields("v89").Value) Then tmpTranHeader.GridInfo(c1).SalemanMode3 = rsTran2.Fields("v89").Value
            If Not IsDBNull(rsTran2.Fields("v90").Value) Then tmpTranHeader.GridInfo(c1).SalemanPer1 = rsTran2.Fields("v90").Value
            If Not IsDBNull(rsTran2.Fields("v91").Value) Then tmpTranHeader.GridInfo(c1).SalemanPer2 = rsTran2.Fields("v91").Value
            If Not IsDBNull(rsTran2.Fields("v92").Value) Then tmpTranHeader.GridInfo(c1).SalemanPer3 = rsTran2.Fields("v92").Value
            If Not IsDBNull(rsTran2.Fields("v93").Value) Then tmpTranHeader.GridInfo(c1).SalemanAmt1 = rsTran2.Fields("v93").Value
            If Not IsDBNull(rsTran2.Fields("v94").Value) Then tmpTranHeader.GridInfo(c1).SalemanAmt2 = rsTran2.Fields("v94").Value
            If Not IsDBNull(rsTran2.Fields("v95").Value) Then tmpTranHeader.GridInfo(c1).SalemanAmt3 = rsTran2.Fields("v95").Value
            If Not IsDBNull(rsTran2.Fields("v96").Value) Then tmpTranHeader.GridInfo(c1).SpcSalemanApplied1 = rsTran2.Fields("v96").Value
            If Not IsDBNull(rsTran2.Fields("v97").Value) Then tmpTranHeader.GridInfo(c1).SpcSalemanApplied2 = rsTran2.Fields("v97").Value
            If Not IsDBNull(rsTran2.Fields("v98").Value) Then tmpTranHeader.GridInfo(c1).SpcSalemanApplied3 = rsTran2.Fields("v98").Value
            If Not IsDBNull(rsTran2.Fields("v107").Value) Then tmpTranHeader.GridInfo(c1).CurrencyCode = rsTran2.Fields("v107").Value
            If Not IsDBNull(rsTran2.Fields("v108").Value) Then tmpTranHeader.GridInfo(c1).CurrencyRate = rsTran2.Fields("v108").Value

            rsTran2.MoveNext()
            c1 = c1 + 1

        Loop
        rsTran2.Close()

        Dim rsVchOpn As New ADODB.Recordset
        rsVchOpn.CursorLocation = CursorLocationEnum.adUseClient
        ' MasterOpening is queried without ORDER BY, so OpnInfo follows whatever order the query
        ' returns. ItemSrNo is kept as AccountRow, next to the reference's own SrNo.
        rsVchOpn = C_EQ.RunSqlQueryReturn("SELECT *  FROM MasterOpening where Vchcode = " & Master_Code & " ", 1)
        c1 = 0
        Do While Not rsVchOpn.EOF
            ' This uses the same growth rule as GridInfo, so OpnInfo ends one element longer than
            ' the number of MasterOpening rows.
            ReDim Preserve tmpTranHeader.OpnInfo(c1 + 1)
            tmpTranHeader.OpnInfo(c1).AccountRow = CInt(rsVchOpn.Fields("ItemSrNo").Value)
            tmpTranHeader.OpnInfo(c1).SrNo = CInt(rsVchOpn.Fields("SrNo").Value)
            tmpTranHeader.OpnInfo(c1).RefNo = CStr(rsVchOpn.Fields("Refno").Value)
            tmpTranHeader.OpnInfo(c1).Dated = CDate(rsVchOpn.Fields("Dated").Value)
            tmpTranHeader.OpnInfo(c1).Method = CStr(rsVchOpn.Fields("Method").Value)
            tmpTranHeader.OpnInfo(c1).Amount = CDbl(rsVchOpn.Fields("Amount").Value)
            tmpTranHeader.OpnInfo(c1).DC_Nature = CInt(rsVchOpn.Fields("DC").Value)
            tmpTranHeader.OpnInfo(c1).DueDate = CDate(rsVchOpn.Fields("DueDate").Value)
            ' MultiAmount goes through CLng, so any fractional part is rounded to a whole number.
            tmpTranHeader.OpnInfo(c1).MultiCur = CLng(rsVchOpn.Fields("MultiAmount").Value)
            tmpTranHeader.OpnInfo(c1).Narration = CStr(rsVchOpn.Fields("Narration").Value)
            tmpTranHeader.OpnInfo(c1).RefGrp = CLng(rsVchOpn.Fields("RefGrp").Value)
            tmpTranHeader.OpnInfo(c1).RefCode = CStr(rsVchOpn.Fields("RefCode").Value)
            tmpTranHeader.OpnInfo(c1).OrgnalBillAmt = CDbl(rsVchOpn.Fields("OrginalBillAmt").Value)
            rsVchOpn.MoveNext()
            c1 = c1 + 1
        Loop
        rsVchOpn.Close()

        Dim rsVchGST As New ADODB.Recordset
        rsVchGST.CursorLocation = CursorLocationEnum.adUseClient
        ' The GSTSummary rows go to one of two arrays, chosen once by the nature read from Tran1.
        ' The other array is left untouched.
        rsVchGST = C_EQ.RunSqlQueryReturn("SELECT *  FROM GSTSummary where Vchcode = " & Master_Code & " ", 1)
        c1 = 0

        ' Only this exact text selects the B2B layout. Any other nature, including the empty
        ' string left when Tran1 had no row, takes the advance receipt branch.
        If tmpTranHeader.GstNature = "Registered Expense (B2B)" Then
            Do While Not rsVchGST.EOF
                ReDim Preserve tmpTranHeader.RegB2B(c1 + 1)
                tmpTranHeader.RegB2B(c1).AccountCode = rsVchGST.Fields("ItemCode").Value
                ' The account, party and state are each kept twice: as the raw code and as the
                ' text C_MS.MasterCode2Name returns for that code.
                tmpTranHeader.RegB2B(c1).AccountName = C_MS.MasterCode2Name(rsVchGST.Fields("ItemCode").Value)
                tmpTranHeader.RegB2B(c1).PurInvNo = rsVchGST.Fields("RefNo").Value
                tmpTranHeader.RegB2B(c1).PurInvDate = rsVchGST.Fields("Dated").Value
                tmpTranHeader.RegB2B(c1).HSNCode = rsVchGST.Fields("HSNCode").Value
                ' Unit keeps the unit code, as the import tool fills it; the save writes it back to CM2.
                tmpTranHeader.RegB2B(c1).Unit = rsVchGST.Fields("CM2").Value
                ' Cm2 names the same column as CM2 on the previous line, so UnitCode and Unit
                ' receive the same value.
                tmpTranHeader.RegB2B(c1).UnitCode = rsVchGST.Fields("Cm2").Value
                tmpTranHeader.RegB2B(c1).Taxableamt = rsVchGST.Fields("TaxAmt").Value
                tmpTranHeader.RegB2B(c1).GstRate = rsVchGST.Fields("TaxRate").Value
                tmpTranHeader.RegB2B(c1).CGST = rsVchGST.Fields("CGSTAmt").Value
                tmpTranHeader.RegB2B(c1).SGST = rsVchGST.Fields("SGSTAmt").Value
                tmpTranHeader.RegB2B(c1).IGST = rsVchGST.Fields("IGSTAmt").Value
                tmpTranHeader.RegB2B(c1).Party = C_MS.MasterCode2Name(rsVchGST.Fields("PartyCode").Value)
                tmpTranHeader.RegB2B(c1).PartyCode = rsVchGST.Fields("PartyCode").Value
                tmpTranHeader.RegB2B(c1).TaxCat = rsVchGST.Fields("TaxCat").Value
                tmpTranHeader.RegB2B(c1).CGStRate = rsVchGST.Fields("CGSTPer").Value
                tmpTranHeader.RegB2B(c1).SGStRate = rsVchGST.Fields("SGSTPer").Value
                tmpTranHeader.RegB2B(c1).IGStRate = rsVchGST.Fields("IGSTPer").Value
                ' State is the name looked up from PartyState, and ParyStateCode keeps the
                ' PartyState code itself. StateCode comes from the separate PartyStateCode column.
                tmpTranHeader.RegB2B(c1).State = C_MS.MasterCode2Name(rsVchGST.Fields("PartyState").Value)
                tmpTranHeader.RegB2B(c1).StateCode = rsVchGST.Fields("PartyStateCode").Value
                tmpTranHeader.RegB2B(c1).ParyStateCode = rsVchGST.Fields("PartyState").Value
                tmpTranHeader.RegB2B(c1).ItCCode = rsVchGST.Fields("Cm1").Value
                tmpTranHeader.RegB2B(c1).TypeOfDealer = rsVchGST.Fields("TypeOfDealear").Value
                ' Cm1 becomes the ITC label: 0 gives Input Goods, 1 gives Input Services and 2
                ' gives Capital Goods. Any other number, such as 3 or -1, gives None.
                Select Case tmpTranHeader.RegB2B(c1).ItCCode
                    Case 0
                        tmpTranHeader.RegB2B(c1).ITC = "Input Goods"
                    Case 1
                        tmpTranHeader.RegB2B(c1).ITC = "Input Services"
                    Case 2
                        tmpTranHeader.RegB2B(c1).ITC = "Capital Goods"
                    Case Else
                        tmpTranHeader.RegB2B(c1).ITC = "None"
                End Select
                tmpTranHeader.RegB2B(c1).ActCentralCode = rsVchGST.Fields("LocalInterstate").Value

                ' A LocalInterstate value of 1 clears ActCentral, and every other value, 0
                ' included, sets it. So ActCentral is True unless the stored code is exactly 1.
                If tmpTranHeader.RegB2B(c1).ActCentralCode = 1 Then
                    tmpTranHeader.RegB2B(c1).ActCentral = False
                Else
                    tmpTranHeader.RegB2B(c1).ActCentral = True
                End If
                rsVchGST.MoveNext()
                c1 = c1 + 1
            Loop
        Else
            Do While Not rsVchGST.EOF
                ' Advance receipt rows follow the same growth rule, so AdvReceipt ends one element
                ' longer than the number of rows read.
                ReDim Preserve tmpTranHeader.AdvReceipt(c1 + 1)
                tmpTranHeader.AdvReceipt(c1).SrNo = rsVchGST.Fields("SrNo").Value
                tmpTranHeader.AdvReceipt(c1).RefNo = rsVchGST.Fields("RefNo").Value
                ' AdvAmt is read from the ActualAmt column, while TaxAmt below is read from the
                ' TaxAmt column.
                tmpTranHeader.AdvReceipt(c1).AdvAmt = rsVchGST.Fields("ActualAmt").Value
                tmpTranHeader.AdvReceipt(c1).TaxRate = rsVchGST.Fields("TaxRate").Value
                tmpTranHeader.AdvReceipt(c1).IGSTPer = rsVchGST.Fields("IGSTPer").Value
                tmpTranHeader.AdvReceipt(c1).CGSTPer = rsVchGST.Fields("CGSTPer").Value
                tmpTranHeader.AdvReceipt(c1).SGSTPer = rsVchGST.Fields("SGSTPer").Value
                tmpTranHeader.AdvReceipt(c1).IGSTAmt = rsVchGST.Fields("IGSTAmt").Value
                tmpTranHeader.AdvReceipt(c1).CGSTAmt = rsVchGST.Fields("CGSTAmt").Value
                tmpTranHeader.AdvReceipt(c1).SGSTAmt = rsVchGST.Fields("SGSTAmt").Value
                tmpTranHeader.AdvReceipt(c1).TaxAmt = rsVchGST.Fields("TaxAmt").Value
                rsVchGST.MoveNext()
                c1 = c1 + 1

            Loop

        End If
        rsVchGST.Close()

        ' GSTInfo is read only for the two natures tested here. GstNature cannot equal both
        ' strings, so at most one of the two blocks runs.
        If tmpTranHeader.GstNature = "GST Tax Adjustments" Then
            Dim rsVchGSTInfo As ADODB.Recordset = New ADODB.Recordset
            rsVchGSTInfo.CursorLocation = CursorLocationEnum.adUseClient
            rsVchGSTInfo = C_EQ.RunSqlQueryReturn("SELECT *  FROM GSTInfo where Vchcode = " & Master_Code & " ", 1)
            ' Only the first GSTInfo row is read, with no loop, so any further rows for the same
            ' voucher are ignored. A RecordCount of 0 leaves GstPayment at its defaults.
            If rsVchGSTInfo.RecordCount > 0 Then
                tmpTranHeader.GstPayment.PeriodEnding = rsVchGSTInfo.Fields("Date").Value
                tmpTranHeader.GstPayment.TotalTax = rsVchGSTInfo.Fields("Amount").Value
                tmpTranHeader.GstPayment.RecType = rsVchGSTInfo.Fields("RecType").Value
                tmpTranHeader.GstPayment.RecTypeID = rsVchGSTInfo.Fields("RecType").Value
                tmpTranHeader.GstPayment.Description = rsVchGSTInfo.Fields("Description").Value
                tmpTranHeader.GstPayment.I1 = rsVchGSTInfo.Fields("I1").Value
                tmpTranHeader.GstPayment.ChallaNo = rsVchGSTInfo.Fields("ChallanNo").Value
                tmpTranHeader.GstPayment.ChallanDate = rsVchGSTInfo.Fields("ChallanDate").Value
                tmpTranHeader.GstPayment.ChequeNo = rsVchGSTInfo.Fields("ChequeNo").Value
                tmpTranHeader.GstPayment.ChequeDate = rsVchGSTInfo.Fields("ChequeDate").Value
                tmpTranHeader.GstPayment.BankName = rsVchGSTInfo.Fields("BankName").Value
                tmpTranHeader.GstPayment.BankCode = rsVchGSTInfo.Fields("BankCode").Value
                tmpTranHeader.GstPayment.TotalInt = rsVchGSTInfo.Fields("Interest").Value
                tmpTranHeader.GstPayment.TotalPen = rsVchGSTInfo.Fields("Penalty").Value
                ' Type is stored in both PayMentType and PayMentID, just as RecType is stored in
                ' both RecType and RecTypeID. PayMentType is replaced by a label below whenever
                ' Type matches a known case.
                tmpTranHeader.GstPayment.PayMentType = rsVchGSTInfo.Fields("Type").Value
                tmpTranHeader.GstPayment.PayMentID = rsVchGSTInfo.Fields("Type").Value
                tmpTranHeader.GstPayment.PerCGST = rsVchGSTInfo.Fields("CGSTPercent").Value
                tmpTranHeader.GstPayment.PerSGST = rsVchGSTInfo.Fields("SGSTPercent").Value
                tmpTranHeader.GstPayment.PerIGST = rsVchGSTInfo.Fields("IGSTPercent").Value
                tmpTranHeader.GstPayment.PerCess = rsVchGSTInfo.Fields("CessPercent").Value
                tmpTranHeader.GstPayment.PerAcess = rsVchGSTInfo.Fields("ACessPercent").Value
                tmpTranHeader.GstPayment.TaxCGST = rsVchGSTInfo.Fields("CGSTAMT").Value
                tmpTranHeader.GstPayment.TaxSGST = rsVchGSTInfo.Fields("SGSTAMT").Value
                tmpTranHeader.GstPayment.TaxIGST = rsVchGSTInfo.Fields("IGSTAMT").Value
                tmpTranHeader.GstPayment.TaxCess = rsVchGSTInfo.Fields("CessAmt").Value
                tmpTranHeader.GstPayment.TaxAcess = rsVchGSTInfo.Fields("AcessAmt").Value
                ' D1 to D15 come in three groups of five: D1 to D5 are interest, D6 to D10 are
                ' penalty and D11 to D15 are late fee. Within each group the order is CGST, SGST,
                ' IGST, Cess, Acess.
                tmpTranHeader.GstPayment.IntCGST = rsVchGSTInfo.Fields("D1").Value
                tmpTranHeader.GstPayment.IntSGST = rsVchGSTInfo.Fields("D2").Value
                tmpTranHeader.GstPayment.IntIGST = rsVchGSTInfo.Fields("D3").Value
                tmpTranHeader.GstPayment.IntCess = rsVchGSTInfo.Fields("D4").Value
                tmpTranHeader.GstPayment.IntAcess = rsVchGSTInfo.Fields("D5").Value
                tmpTranHeader.GstPayment.PenlCGST = rsVchGSTInfo.Fields("D6").Value
                tmpTranHeader.GstPayment.PenlSGST = rsVchGSTInfo.Fields("D7").Value
                tmpTranHeader.GstPayment.PenlIGST = rsVchGSTInfo.Fields("D8").Value
                tmpTranHeader.GstPayment.PenlCess = rsVchGSTInfo.Fields("D9").Value
                tmpTranHeader.GstPayment.PenlAcess = rsVchGSTInfo.Fields("D10").Value
                tmpTranHeader.GstPayment.LateFCGST = rsVchGSTInfo.Fields("D11").Value
                tmpTranHeader.GstPayment.LateFSGST = rsVchGSTInfo.Fields("D12").Value
                tmpTranHeader.GstPayment.LateFIGST = rsVchGSTInfo.Fields("D13").Value
                tmpTranHeader.GstPayment.LateFCess = rsVchGSTInfo.Fields("D14").Value
                tmpTranHeader.GstPayment.LateFAcess = rsVchGSTInfo.Fields("D15").Value
                tmpTranHeader.GstPayment.TotalLatefee = rsVchGSTInfo.Fields("LateFee").Value

                ' When RecType is 1, the label depends on Type alone: 0 gives Regular Payment and
                ' any other value gives RCM Payment. Every other RecType goes through the
                ' adjustment list.
                If rsVchGSTInfo.Fields("RecType").Value = 1 Then
                    If rsVchGSTInfo.Fields("Type").Value = 0 Then
                        tmpTranHeader.GstPayment.PayMentType = "Regular Payment"
                    Else
                        tmpTranHeader.GstPayment.PayMentType = "RCM Payment"
                    End If
                Else

                    ' A Type with no case here, such as 4 or 6, leaves PayMentType holding the raw
                    ' Type copied above. For example, RecType 2 with Type 11 gives Input to be
                    ' Claimed in Next Period.
                    Select Case rsVchGSTInfo.Fields("Type").Value
                        Case 0
                            tmpTranHeader.GstPayment.PayMentType = "Cross Adjustment (IGST<->CGST/SGST)"
                        Case 1
                            tmpTranHeader.GstPayment.PayMentType = "Input/Output Adjustment (Same Tax)"
                        Case 2
                            tmpTranHeader.GstPayment.PayMentType = "RCM to Regular Adjustment"
                        Case 11
                            tmpTranHeader.GstPayment.PayMentType = "Input to be Claimed in Next Period"
                        Case 12
                            tmpTranHeader.GstPayment.PayMentType = "Input Claimed for Previous Period"
                        Case 3
                            tmpTranHeader.GstPayment.PayMentType = "ITC Reversal/Ineligible ITC"
                        Case 5
                            tmpTranHeader.GstPayment.PayMentType = "ITC Reclaim"
                        Case 7
                            tmpTranHeader.GstPayment.PayMentType = "TDS to Output Adjustment"
                        Case 8
                            tmpTranHeader.GstPayment.PayMentType = "TCS to Output Adjustment"
                        Case 9
                            tmpTranHeader.GstPayment.PayMentType = "Transaction Credit Through Tran-1"
                        Case 10
                            tmpTranHeader.GstPayment.PayMentType = "Transaction Credit Through Tran-2"
                    End Select
                End If
            End If
            rsVchGSTInfo.Close()
        End If

        ' This block loads fewer columns than the adjustment block: there is no Amount, no
        ' interest, penalty or late fee totals, and no Cess or Acess figures.
        If tmpTranHeader.GstNature = "GST Payment to Government" Then
            Dim rsVchGSTInfo As ADODB.Recordset = New ADODB.Recordset
            rsVchGSTInfo.CursorLocation = CursorLocationEnum.adUseClient
            rsVchGSTInfo = C_EQ.RunSqlQueryReturn("SELECT *  FROM GSTInfo where Vchcode = " & Master_Code & " ", 1)
            If rsVchGSTInfo.RecordCount > 0 Then
                tmpTranHeader.GstPayment.PeriodEnding = rsVchGSTInfo.Fields("Date").Value
                tmpTranHeader.GstPayment.Description = rsVchGSTInfo.Fields("Description").Value
                tmpTranHeader.GstPayment.PayMentID = rsVchGSTInfo.Fields("Type").Value
                ' RecType and PayMentType start empty, so a Type or I1 without a matching case
                ' leaves an empty label rather than a raw code. Here RecType holds a rule label,
                ' and the stored RecType goes to RecTypeID instead.
                tmpTranHeader.GstPayment.RecType = ""
                tmpTranHeader.GstPayment.PayMentType = ""
                tmpTranHeader.GstPayment.RecTypeID = rsVchGSTInfo.Fields("RecType").Value
                tmpTranHeader.GstPayment.I1 = rsVchGSTInfo.Fields("I1").Value
                If rsVchGSTInfo.Fields("RecType").Value = 1 Then
                    If rsVchGSTInfo.Fields("Type").Value = 0 Then
                        tmpTranHeader.GstPayment.PayMentType = "Regular Payment"
                    Else
                        tmpTranHeader.GstPayment.PayMentType = "RCM Payment"
                    End If
                Else
                    ' This list differs from the adjustment block: Type 1 has a shorter label, and
                    ' Types 7 to 12 have no case, so they leave PayMentType empty.
                    Select Case rsVchGSTInfo.Fields("Type").Value
                        Case 0
                            tmpTranHeader.GstPayment.PayMentType = "Cross Adjustment (IGST<->CGST/SGST)"
                        Case 1
                            tmpTranHeader.GstPayment.PayMentType = "Input/Output Adjustment"
                        Case 2
                            tmpTranHeader.GstPayment.PayMentType = "RCM to Regular Adjustment"
                        Case 3
                            tmpTranHeader.GstPayment.PayMentType = "ITC Reversal/Ineligible ITC"
                            ' For an ITC reversal, I1 picks the rule label. For example, Type 3
                            ' with I1 2 gives PayMentType ITC Reversal/Ineligible ITC and RecType
                            ' Rule 42(1)(m).
                            Select Case rsVchGSTInfo.Fields("I1").Value
                                Case 1
                                    tmpTranHeader.GstPayment.RecType = "Rule 37(2)"
                                Case 2
                                    tmpTranHeader.GstPayment.RecType = "Rule 42(1)(m)"
                                Case 3
                                    tmpTranHeader.GstPayment.RecType = "Rule 42(2)(a)"
                                Case 4
                                    tmpTranHeader.GstPayment.RecType = "Rule 42(2)(b)"
                                Case 5
                                    tmpTranHeader.GstPayment.RecType = "Rule 43(1)(h)"
                                Case 6
                                    tmpTranHeader.GstPayment.RecType = "Rule 17(5)"
                                Case 7
                                    tmpTranHeader.GstPayment.RecType = "Any Other"
                            End Select
                        Case 5
                            tmpTranHeader.GstPayment.PayMentType = "ITC Reclaim"
                            ' For an ITC reclaim, only I1 values 1 and 7 have labels; any other I1
                            ' leaves RecType empty.
                            Select Case rsVchGSTInfo.Fields("I1").Value
                                Case 1
                                    tmpTranHeader.GstPayment.RecType = "ITC Received from ISD"
                                Case 7
                                    tmpTranHeader.GstPayment.RecType = "Any Other"
                            End Select
                    End Select
                End If
                tmpTranHeader.GstPayment.ChallaNo = rsVchGSTInfo.Fields("ChallanNo").Value
                tmpTranHeader.GstPayment.ChallanDate = rsVchGSTInfo.Fields("ChallanDate").Value
                tmpTranHeader.GstPayment.ChequeNo = rsVchGSTInfo.Fields("ChequeNo").Value
                tmpTranHeader.GstPayment.ChequeDate = rsVchGSTInfo.Fields("ChequeDate").Value
                tmpTranHeader.GstPayment.BankName = rsVchGSTInfo.Fields("BankName").Value
                tmpTranHeader.GstPayment.BankCode = rsVchGSTInfo.Fields("BankCode").Value
                ' These amounts pass through Format with the pattern 0.00, which gives two-decimal
                ' text, so a stored 1234.5 becomes 1234.50 before it is assigned.
                tmpTranHeader.GstPayment.TaxCGST = Format(rsVchGSTInfo.Fields("CGSTAmt").Value, "0.00")
                tmpTranHeader.GstPayment.TaxSGST = Format(rsVchGSTInfo.Fields("SGSTAmt").Value, "0.00")
                tmpTranHeader.GstPayment.TaxIGST = Format(rsVchGSTInfo.Fields("IGSTAmt").Value, "0.00")

                tmpTranHeader.GstPayment.IntCGST = Format(rsVchGSTInfo.Fields("D1").Value, "0.00")
                tmpTranHeader.GstPayment.IntSGST = Format(rsVchGSTInfo.Fields("D2").Value, "0.00")
                tmpTranHeader.GstPayment.IntIGST = Format(rsVchGSTInfo.Fields("D3").Value, "0.00")

                tmpTranHeader.GstPayment.PenlCGST = Format(rsVchGSTInfo.Fields("D6").Value, "0.00")
                tmpTranHeader.GstPayment.PenlSGST = Format(rsVchGSTInfo.Fields("D7").Value, "0.00")
                tmpTranHeader.GstPayment.PenlIGST = Format(rsVchGSTInfo.Fields("D8").Value, "0.00")

                tmpTranHeader.GstPayment.LateFCGST = Format(rsVchGSTInfo.Fields("D11").Value, "0.00")
                tmpTranHeader.GstPayment.LateFSGST = Format(rsVchGSTInfo.Fields("D12").Value, "0.00")
                tmpTranHeader.GstPayment.LateFIGST = Format(rsVchGSTInfo.Fields("D13").Value, "0.00")

            End If
            rsVchGSTInfo.Close()
        End If

        ' OFld is resized to upper bound 20, which is 21 elements. Only indexes 0 to 19 are
        ' cleared to empty strings; index 20 is not set here.
        ReDim Preserve tmpTranHeader.OFld(20)
        For Searchseries = 0 To 19
            tmpTranHeader.OFld(Searchseries) = ""
        Next

        Dim rsVchOfld As New ADODB.Recordset
        rsVchOfld.CursorLocation = CursorLocationEnum.adUseClient
        ' VchOtherInfo columns are read by position: columns 1 to 20 go to OFld 0 to 19 and column
        ' 0 is skipped, so the table needs at least 21 columns in that order. Each row overwrites
        ' the same slots, so the last row read wins, and with no row the empty strings remain.
        rsVchOfld = C_EQ.RunSqlQueryReturn("SELECT *  FROM VchOtherInfo where vchcode = " & Master_Code & " ", 1)

        Do While Not rsVchOfld.EOF
            For Searchseries = 0 To 19
                tmpTranHeader.OFld(Searchseries) = rsVchOfld.Fields(Searchseries + 1).Value
            Next
            rsVchOfld.MoveNext()
        Loop
        rsVchOfld.Close()

        On Error GoTo L1
L1:
        ' Returns the assembled header. Any section whose query found no rows keeps its defaults,
        ' apart from GstNature and the first twenty OFld slots, which are set to empty strings
        ' above.
        Return tmpTranHeader

    End Function
End Class
