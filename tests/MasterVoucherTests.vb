Imports GALRAZO
Imports Xunit

''' <summary>
''' A target company opened the way the import tool opens it (MasterConfig.ActivateAddOn), with its
''' company row, a "Main" series numbered over the books year for each voucher type used, and the
''' masters the vouchers below use.
''' </summary>
Friend Module Books
    Public Const Receipt As Integer = 14, Sale As Integer = 9, Purchase As Integer = 2
    Public ReadOnly BooksFrom As Date = #4/1/2024#, YearEnd As Date = #3/31/2025#
    Public MC As MasterConfig
    Public Grp, City, Currency, Party, Cash, Unit, Store, Item, SaleType, Freight As Long

    Public Sub Open()
        TargetCompany.Create(2024)
        MC = New MasterConfig
        Assert.Equal("Sucess", MC.ActivateAddOn(KP_DBFY_Conn.ConnectionString, KP_DB_Conn.ConnectionString, "Acc_Model"))
        KP_DB_Conn.Execute("UPDATE CompanyInfo SET Name = 'Acme Traders', Add1 = 'Main Road'")
        For Each t In {Receipt, Sale, Purchase}
            KP_DBFY_Conn.Execute("INSERT INTO Master1 (Code, MasterType, Name, V1, V6, V9) VALUES (" & 100 + t & ", 21, 'Main', " & t & ", 2, 1)")
        Next
        Grp = Saved(MC.SetAccountGrpMaster(New MasterConfig.udtMasterAccGrp With {.Name = "Sundry Debtors", .PrimaryGrp = True}, ""))
        City = Saved(MC.SetGeneralMaster(New MasterConfig.udtMasterGeneral With {.Name = "Pune", .MasterType = 57}, ""))
        Currency = Saved(MC.SetGeneralMaster(New MasterConfig.udtMasterGeneral With {.Name = "Rs", .PrintName = "Rupees", .MasterType = ConstMasterCurrency}, ""))
        Party = Saved(MC.SetAccountMaster(New NewMasterService.udtMasterAcc With {.Name = "Ravi's Traders", .AliasName = "RT", .PrintName = "Ravi Traders Ltd", .UnderGrp = Grp, .City = City, .OpnBal = 1000, .OpnBalDRCR = 1}, ""))
        Cash = Saved(MC.SetAccountMaster(New NewMasterService.udtMasterAcc With {.Name = "Cash", .UnderGrp = Grp}, ""))
        Unit = Saved(MC.SetUnitMaster(New MasterConfig.udtMasterUnit With {.Name = "Pcs", .PrintName = "Pcs"}, ""))
        Store = Saved(MC.SetMCMaster(New MasterConfig.udtMasterMC With {.Name = "Main Store", .PrintName = "Main Store"}, ""))
        Dim I As New NewMasterService.udtMasterItem With {.Name = "Widget", .PrintName = "Widget", .MainUnit = Unit, .MainSalePrice = 60}
        I.OpnItm = {New NewMasterService.udtMasterOpnItem With {.SrNo = 1, .MC = Store, .MainQty = 10, .Amt = 500, .udtItemBinRef = {
            New NewMasterService.udtMasterOpnItemMCBin With {.MCSrNo = 1, .MCCode = Store, .Bin = C_MS.MasterMC2BinDefCode(Store), .MainQty = 10}}}}
        Item = Saved(MC.SetItemMaster(I, ""))
        SaleType = Saved(MC.SetSaleTypeMaster(New NewMasterService.udtMasterSalePurchaseType With {.Name = "Sale Local", .InvHeading = "Tax Invoice"}, ""))
        Freight = Saved(MC.SetBillSundryMaster(New MasterConfig.udtMasterBillSundry With {.Name = "Freight", .AffectGoodsInSale = True}, ""))
    End Sub

    Public Function Saved(ByVal Status As String) As Long
        Assert.Equal("Saved", Status)
        Return MC.AfterSaveMasterCode
    End Function

    ''' <summary>A receipt as the import tool builds it: the party credited, cash debited (a debit is a negative Amount).</summary>
    Public Function ReceiptVch(ByVal Amt As Double, ByVal Dated As Date, Optional ByVal VchCode As Long = 0) As AccountingVoucherUDT.udtAccountingVch
        Dim Line = Function(SrNo As Integer, Code As Long, A As Double) New AccountingVoucherUDT.udtPaymentGrid With {.SrNo = SrNo, .Mastercode1 = Code,
            .Amount = A, .DC_Nature = If(A < 0, 1, 2), .DebitAmt = Math.Max(-A, 0), .CreditAmt = Math.Max(A, 0), .Narration = "", .InstNo = "", .TransactionType = "Regular"}
        Return New AccountingVoucherUDT.udtAccountingVch With {.Vchcode = VchCode, .SeriesCode = 100 + Receipt, .VchType = Receipt, .VchDate = Dated, .PDCDate = Dated,
            .VchNo = "", .GstNature = "Not Applicable", .Narr1 = "Cash received", .Narr2 = "", .VchRemark = "", .NepaliDate = "", .NepaliFY = "", .VchAmt = Amt,
            .PartyCode = Party, .CurrencyCode = Currency, .CurrencyRate = 1, .OFld = New String(20) {}, .UdtTranBodyDetails = {Line(1, Party, Amt), Line(2, Cash, -Amt), Nothing}}
    End Function

    ''' <summary>A sale (or other inventory voucher) of Widget at 60 from Main Store's default bin, one line per quantity, the party debited.</summary>
    Public Function InvVch(ByVal VchType As Integer, ByVal Dated As Date, ByVal ParamArray Qtys() As Double) As InventryVoucherUDT.TranSaleVchHeaderDetails
        Dim Sign = If(VchType = Sale, -1, 1), Bin = C_MS.MasterMC2BinDefCode(Store)
        Dim H As New InventryVoucherUDT.TranSaleVchHeaderDetails With {.SeriesCode = 100 + VchType, .VchType = VchType, .VchDate = Dated, .Vchno = "", .Party = Party,
            .MatCent = Store, .SalePurType = SaleType, .VchNetAmt = Qtys.Sum() * 60, .CurrencyCode = 1391, .CurrencyRate = 1, .UserName = "Admin"}
        H.GridInfo = Qtys.Select(Function(Q, i) New InventryVoucherUDT.TranSaleVchBodyDetails With {.SrNo = i + 1, .ItemCode = Item, .MatCentCode = Store, .PartyCode = Party,
            .MainUnit = Unit, .MainQty = Q, .ListPrice = 60, .Price = 60, .Amount = Q * 60, .AmtBeforeTax = Q * 60, .NetAmt = Q * 60,
            .udtVchItemMCBinRef = {New NewMasterService.udtMasterOpnItemMCBin With {.SrNo = 1, .MCCode = Store, .Bin = Bin, .MainQty = Sign * Q}}}).Concat({Nothing}).ToArray()
        H.GridAccInfo = {New AccountingVoucherUDT.TranBodyDetails With {.SrNo = 1, .Mastercode1 = Party, .V1 = H.VchNetAmt, .V3 = -H.VchNetAmt, .V5 = 1}}
        Return H
    End Function

    Public Function Rows(ByVal Sql As String) As Object()()
        Dim Rs = C_EQ.RunSqlQueryReturn(Sql, 1), R As New List(Of Object())
        While Not Rs.EOF
            R.Add(Enumerable.Range(0, Rs.Fields.Count).Select(Function(i) Rs.Fields(i).Value).ToArray())
            Rs.MoveNext()
        End While
        Return R.ToArray()
    End Function
End Module

Public Class MasterVoucherTests
    Public Sub New()
        Books.Open()
    End Sub

    ' A master saved through MasterConfig is found by MasterService's name, alias and code
    ' look-ups within its type, read back by NewMasterService, and its opening is its balance.
    <Fact> Public Sub SavedMastersAreFoundByNameAliasAndCode()
        Assert.Equal(Party, C_MS.MasterName2Code("Ravi's Traders", ConstMasterAcc))
        Assert.Equal(Party, C_MS.MasterName2Code("RT", ConstMasterAcc))
        Assert.Equal(0L, C_MS.MasterName2Code("Ravi's Traders", ConstMasterItem))
        Assert.Equal("Ravi's Traders", C_MS.MasterCode2Name(Party))
        Dim A = C_NMS.LoadAccMaster(Party)
        Assert.Equal(("Ravi Traders Ltd", Grp, 1000.0, 1L), (A.PrintName, A.UnderGrp, A.OpnBal, A.OpnBalDRCR))
        Assert.Equal(-1000.0, C_MS.GetAccountBalance(Party, YearEnd))
        Dim I = C_NMS.LoadItemMaster(Item)
        Assert.Equal(("Widget", Unit, 60.0), (I.Name, I.MainUnit, I.MainSalePrice))
        Assert.Equal(10.0, CDbl(C_MS.GetStkBalance(Item, Store, YearEnd)))
    End Sub

    ' An account is read back with its second and third salesman commissions and optional field 18
    ' in their own members, and a state code naming no master leaves the later sections loaded; a
    ' NULL in a column read into a typed member is raised, not returned as a complete master.
    <Fact> Public Sub LoadedAccountKeepsItsColumnsAndLaterSections()
        KP_DBFY_Conn.Execute("UPDATE Master1 SET V43 = 2.5, V46 = 1.5, T67 = 'Field 17', T68 = 'Field 18' WHERE Code = " & Party)
        KP_DBFY_Conn.Execute("INSERT INTO MasterCategory (MasterCode, SNo, CateCode) VALUES (" & Party & ", 1, 77)")
        Dim A = C_NMS.LoadAccMaster(Party)
        Assert.Equal((2.5, 1.5, "Field 18", 77L), (A.udtSalemanDetails.Commission2, A.udtSalemanDetails.Commission3, A.OptFld18, A.udtMasterCategoryDetail(0).CateCode))
        KP_DBFY_Conn.Execute("UPDATE Master1 SET V43 = NULL WHERE Code = " & Party)
        Assert.ThrowsAny(Of Exception)(Function() C_NMS.LoadAccMaster(Party))
    End Sub

    ' Loading an item for a voucher date copies its price list to that date once, however often it is loaded.
    <Fact> Public Sub LoadingAnItemCopiesItsPriceListToTheDateOnce()
        For Each L In {"A", "B"}
            KP_DBFY_Conn.Execute("INSERT INTO MutiPriceList (MasterCode, AppDate, SalePurType, PriceListCode, Price) VALUES (" & Item & ", #01-Apr-2024#, 9, '" & L & "', '55')")
        Next
        Dim D = #5/10/2024#
        C_NMS.LoadItemMaster(Item, VchDated:=D)
        C_NMS.LoadItemMaster(Item, VchDated:=D)
        Assert.Equal(4, Rows("Select PriceListCode From MutiPriceList Where MasterCode = " & Item).Length)
    End Sub

    ' Reading an item's opening rows of a bin (parameters, batches, prices, serials) puts them back once, and the
    ' bin's rows of other items and of vouchers stay.
    <Theory, InlineData("GetParameterInfo", "ItemParameterDetails", "VchDate, Dated, MfgDated, ExpDated, ItemCode"),
        InlineData("GetBatchNumberDetails", "BatchDetails", "Dated, MfgDated, ExpDated, MasterCode2"),
        InlineData("GetMRPWiseDetails", "ItemMRPWiseDetails", "VchDate, Dated, ItemCode"), InlineData("GetSerialNumberDetails", "ItemSerialNumer", "Dated, ItemCode")>
    Public Sub BinDetailRowsAreReadAndKept(ByVal Method As String, ByVal Table As String, ByVal Cols As String)
        Dim Bin = C_MS.MasterMC2BinDefCode(Store), Dates = String.Concat(Enumerable.Repeat("#01-Apr-2024#, ", Cols.Split(","c).Length - 1))
        For Each R In {(0L, Item), (0L, Item + 1), (7L, Item)}
            KP_DBFY_Conn.Execute("INSERT INTO " & Table & " (VchCode, BinCode, " & Cols & ") VALUES (" & R.Item1 & ", " & Bin & ", " & Dates & R.Item2 & ")")
        Next
        GetType(NewMasterService).GetMethod(Method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(C_NMS, {0, New NewMasterService.udtMasterOpnItemMCBin, Bin, Item})
        Assert.Equal(3, Rows("Select BinCode From " & Table & " Where BinCode = " & Bin).Length)
    End Sub

    ' Reading an item's opening bins of a grid row, and its serial settings, keeps them, and those
    ' of other items and of vouchers stay.
    <Fact> Public Sub ItemBinsAndSerialSettingsAreReadAndKept()
        KP_DBFY_Conn.Execute("INSERT INTO MasterBinItem (VchCode, VchType, Dated, MasterCode, MCSrNo) VALUES (7, 9, #01-Apr-2024#, " & Item & ", 1)")
        KP_DBFY_Conn.Execute("INSERT INTO MasterBinItem (Dated, MasterCode, MCSrNo) VALUES (#01-Apr-2024#, " & Item + 1 & ", 1)")
        KP_DBFY_Conn.Execute("INSERT INTO MasterSerialNumer (ItemCode) VALUES (" & Item & ")")
        KP_DBFY_Conn.Execute("INSERT INTO MasterSerialNumer (ItemCode) VALUES (" & Item + 1 & ")")
        Dim Count = Function() (Rows("Select MasterCode From MasterBinItem").Length, Rows("Select ItemCode From MasterSerialNumer").Length)
        Dim Before = Count(), Args As Object() = {0, New NewMasterService.udtMasterOpnItem, Item}
        GetType(NewMasterService).GetMethod("GetBinDetails", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(C_NMS, Args)
        GetType(NewMasterService).GetMethod("GetItmSrnoDetails", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(C_NMS, {Item})
        Assert.Equal(Store, CType(Args(1), NewMasterService.udtMasterOpnItem).udtItemBinRef(0).MCCode)
        Assert.Equal(Before, Count())
    End Sub

    ' The import tool rewrites a master it already has by passing its code: the code stays, the row is
    ' not doubled, and a credit opening counts positive.
    <Fact> Public Sub SavingUnderAnExistingCodeRewritesTheMaster()
        Saved(MC.SetAccountMaster(New NewMasterService.udtMasterAcc With {.MasterCode = Party, .Name = "Ravi & Sons", .UnderGrp = Grp, .OpnBal = 400, .OpnBalDRCR = 2}, ""))
        Assert.Equal(Party, MC.AfterSaveMasterCode)
        Assert.Equal(Party, C_MS.MasterName2Code("Ravi & Sons", ConstMasterAcc))
        Assert.Equal(0L, C_MS.MasterName2Code("Ravi's Traders", ConstMasterAcc))
        Assert.Equal(400.0, C_MS.GetAccountBalance(Party, YearEnd))
    End Sub

    ' A new master (code 0) whose name its type already has is refused, and the existing one kept.
    <Fact> Public Sub AddingAMasterThatExistsIsRefused()
        Dim Status = MC.SetAccountMaster(New NewMasterService.udtMasterAcc With {.Name = "Ravi's Traders", .UnderGrp = Grp}, "")
        Assert.Equal(("Ravi's Traders already exists", 0L), (Status, MC.AfterSaveMasterCode))
        Assert.Single(Rows("Select Code From Master1 Where Name = 'Ravi''s Traders'"))
        Saved(MC.SetItemGrpMaster(New MasterConfig.udtMasterItemGrp With {.Name = "Ravi's Traders", .PrimaryGrp = True}, ""))
    End Sub

    ' A material centre gets one default bin, which stock lines are booked to; saving it again adds none.
    <Fact> Public Sub MaterialCentreKeepsOneDefaultBin()
        Dim Bin = C_MS.MasterMC2BinDefCode(Store)
        Assert.NotEqual(0L, Bin)
        Saved(MC.SetMCMaster(New MasterConfig.udtMasterMC With {.MasterCode = Store, .Name = "Main Store"}, ""))
        Assert.Equal(Bin, C_MS.MasterMC2BinDefCode(Store))
        Assert.Single(Rows("Select Code From Master1 Where MasterType = " & ConstMasterBin))
    End Sub

    ' A save that fails (here the company is closed) returns the database's message and no code.
    <Fact> Public Sub FailedSaveReturnsTheErrorAndNoCode()
        KP_DBFY_Conn.Close()
        Dim Status = MC.SetUnitMaster(New MasterConfig.udtMasterUnit With {.Name = "Box"}, "")
        Assert.Contains("connection", Status)
        Assert.Equal(0L, MC.AfterSaveMasterCode)
    End Sub

    ' Vouchers find their series by name within their voucher type.
    <Fact> Public Sub SeriesIsLookedUpByNameWithinItsVoucherType()
        Assert.Equal(100L + Sale, C_MS.MasterSeriesName2Code("Main", Sale))
        Assert.Equal(100L + Receipt, C_MS.MasterSeriesName2Code("Main", Receipt))
        Assert.Equal(0L, C_MS.MasterSeriesName2Code("Main", 19))
        Assert.Equal(0L, C_MS.MasterSeriesName2Code("Other", Sale))
    End Sub

    ' Accounting vouchers saved as the import tool saves them take the series' next numbers over
    ' the books year and move both accounts; a balance counts only vouchers up to its date.
    <Fact> Public Sub AccountingVouchersAreNumberedAndMoveBalances()
        Dim Acc As New AccountingVoucherUDT
        Acc.SetAccvchDetails(ReceiptVch(250, #5/10/2024#), Receipt, "Admin", BooksFrom)
        Acc.SetAccvchDetails(ReceiptVch(100, #5/25/2024#), Receipt, "Admin", BooksFrom)
        Assert.Equal({"1", "2"}, Rows("Select VchNo From Tran1 Order By VchCode").Select(Function(r) Trim(r(0))))
        Assert.Equal({Party, Cash}, Rows("Select MasterCode1 From Tran2 Where VchCode = " & SaveAfterVchcode & " Order By SrNo").Select(Function(r) CLng(r(0))))
        Assert.Equal(-650.0, C_MS.GetAccountBalance(Party, YearEnd))
        Assert.Equal(-750.0, C_MS.GetAccountBalance(Party, #5/20/2024#))
        Assert.Equal(-350.0, C_MS.GetAccountBalance(Cash, YearEnd))
    End Sub

    ' A series numbered by month with the month after the number ends in the month's short name.
    <Fact> Public Sub MonthlySeriesEndsInTheMonthName()
        KP_DBFY_Conn.Execute("INSERT INTO Master1 (Code, MasterType, Name, V1, V6, V7, V9, T1, T2) VALUES (200, 21, 'Monthly', 14, 1, 2, 1, '/', 'R')")
        Dim V = ReceiptVch(250, #5/10/2024#)
        V.SeriesCode = 200
        Call New AccountingVoucherUDT().SetAccvchDetails(V, Receipt, "Admin", BooksFrom)
        Assert.Equal("R1/MAY", Trim(Rows("Select VchNo From Tran1").Single()(0)))
    End Sub

    ' Saving again under a voucher's code rewrites it: one header, only the new lines.
    <Fact> Public Sub ResavingAnAccountingVoucherReplacesItsLines()
        Dim Acc As New AccountingVoucherUDT
        Acc.SetAccvchDetails(ReceiptVch(250, #5/10/2024#), Receipt, "Admin", BooksFrom)
        Dim Code = SaveAfterVchcode
        Acc.SetAccvchDetails(ReceiptVch(300, #5/10/2024#, Code), Receipt, "Admin", BooksFrom)
        Assert.Single(Rows("Select VchCode From Tran1"))
        Assert.Equal(2, Rows("Select SrNo From Tran2 Where VchCode = " & Code).Length)
        Assert.Equal(-700.0, C_MS.GetAccountBalance(Party, YearEnd))
    End Sub

    ' Bill by bill: a receipt adjusting an opening bill takes that bill's reference, so the bill's
    ' references net to what is left of it.
    <Fact> Public Sub ReceiptAdjustingABillTakesItsReference()
        Dim Bill = Function(Method As String, Amt As Double) New AccountingVoucherUDT.udtMasterOpn With {.SrNo = 1, .AccountRow = 1, .Method = Method,
            .MasterCode = Party, .RefNo = "INV-7", .Dated = BooksFrom, .Amount = Amt, .DC_Nature = If(Amt > 0, 1, 2), .DebitAmt = Math.Max(Amt, 0), .CreditAmt = Math.Max(-Amt, 0)}
        Saved(MC.SetAccountMaster(New NewMasterService.udtMasterAcc With {.MasterCode = Party, .Name = "Ravi's Traders", .UnderGrp = Grp, .OpnBal = 1000, .OpnBalDRCR = 1,
            .OpnInfoMultiCurr = {New NewMasterService.udtMasterMultiCurrOp With {.AccRef = {Bill("New Ref.", 1000)}}}}, ""))
        Dim V = ReceiptVch(250, #5/10/2024#)
        V.udtMasterOpnDetails = {Bill("Adj. Ref.", -250), Nothing}
        Call New AccountingVoucherUDT().SetAccvchDetails(V, Receipt, "Admin", BooksFrom)
        Dim Ref = C_MS.GetAdjustment_RefCode(Party, "INV-7")
        Assert.Equal({0L, SaveAfterVchcode}, Rows("Select VchCode From MasterOpening Where RefCode = " & Ref & " Order By VchCode").Select(Function(r) CLng(r(0))))
        Assert.Equal(750.0, CDbl(Rows("Select Sum(Amount) From MasterOpening Where RefCode = " & Ref).Single()(0)))
    End Sub

    ' A journal (type 16) with a GST summary row keeps each figure in its own column, and the
    ' caller gets the save's result.
    <Fact> Public Sub JournalGSTSummaryIsSavedColumnByColumn()
        KP_DBFY_Conn.Execute("INSERT INTO Master1 (Code, MasterType, Name, V1, V6, V9) VALUES (216, 21, 'Main', 16, 2, 1)")
        Dim V = ReceiptVch(1180, #5/10/2024#)
        V.SeriesCode = 216 : V.VchType = 16
        V.udtAccGSTSummaryDetails = {New AccountingVoucherUDT.udtAccGSTSummary With {.SrNo = 1, .RecType = 16, .PartyCode = Party, .HSNCode = "", .SENo = "",
            .OrgVchNo = "", .OrgVchDate = #5/10/2024#, .ActualAmt = 1180, .TaxAmt = 1000, .TaxRate = 18, .CGSTAmt = 90, .SGSTAmt = 90, .ACessAmt = 10}}
        Assert.Equal("True", New AccountingVoucherUDT().SetAccvchDetails(V, 16, "Admin", BooksFrom))
        Assert.Equal({1180.0, 1000.0, 90.0, 10.0}, Rows("Select ActualAmt, TaxAmt, CGSTAmt, ACessAmt From GSTSummary Where VchCode = " & SaveAfterVchcode).Single().Select(Function(x) CDbl(x)))
    End Sub

    ' A sale saved through SaveInvVoucher is in Tran1 and Tran2 as GALRAZO reads it back (its
    ' quantity leaves stock, the party is debited), and AfterSaveRegenerate costs its line: a bill
    ' sundry that affects the goods in a sale adds to their cost.
    <Fact> Public Sub SaleIsSavedToTran1AndTran2AndRegenerated()
        Dim H = InvVch(Sale, #5/20/2024#, 3)
        H.GridBSInfo = {New InventryVoucherUDT.TranSaleVchBSDetails With {.SrNo = 1, .BSCode = Freight, .Amount = 20}, Nothing}
        Dim Code = New InventryVoucherUDT().SaveInvVoucher(H, Sale, Nothing, 0, "", BooksFrom, False, False, Date.MinValue)
        Call New ExternalVoucherUDT().AfterSaveRegenerate(Code, Sale, H)
        Dim T1 = Rows("Select VchNo, V1, V2, V3 From Tran1 Where VchCode = " & Code).Single()
        Assert.Equal(("1", Party, Store, SaleType), (Trim(T1(0)), CLng(T1(1)), CLng(T1(2)), CLng(T1(3))))
        Dim T2 = Rows("Select MasterCode1, MasterCode2, V1, V11, V151 From Tran2 Where TranType = 1 And VchCode = " & Code).Single()
        Assert.Equal((Item, Store, -3.0, 180.0, 200.0), (CLng(T2(0)), CLng(T2(1)), CDbl(T2(2)), CDbl(T2(3)), CDbl(T2(4))))
        Assert.Equal(7.0, CDbl(C_MS.GetStkBalance(Item, Store, YearEnd)))
        Assert.Equal(-1180.0, C_MS.GetAccountBalance(Party, YearEnd))
    End Sub

    ' Costing a voucher's item lines shares each line's cost over that line's own item references.
    <Fact> Public Sub LineCostIsSharedOverItsOwnItemReferences()
        For Each L In {(1, 120, 2), (2, 180, 3)}
            KP_DBFY_Conn.Execute("INSERT INTO Tran2 (VchCode, VchType, SrNo, TranType, V11) VALUES (900, " & Sale & ", " & L.Item1 & ", 1, " & L.Item2 & ")")
            KP_DB_TmpConn.Execute("INSERT INTO VchItemRef (FormID, VchCode, ItemSrNo, MainQty, Amount) VALUES ('T', 900, " & L.Item1 + 1 & ", " & L.Item3 & ", 0)")
        Next
        GetType(InventryVchRegenrate).GetMethod("CalculateItemCosting", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(New InventryVchRegenrate,
            {900L, New MasterConfig.udtMasterSalePurchaseType, New ConfigurationInfo.udtVoucherSeriesConfig, "", 0.0, CLng(Sale)})
        Dim Rs = KP_DB_TmpConn.Execute("Select Sum(Amount) From VchItemRef Where VchCode = 900 Group By ItemSrNo Order By ItemSrNo")
        Assert.Equal(120.0, CDbl(Rs.Fields(0).Value)) : Rs.MoveNext()
        Assert.Equal(180.0, CDbl(Rs.Fields(0).Value))
    End Sub

    ' Regenerating a local purchase under a GST purchase type rebuilds its GST summary from the item
    ' line: the taxable amount is the line less its tax, split into CGST and SGST.
    <Fact> Public Sub RegeneratedPurchaseGetsItsGSTSummary()
        Dim H = InvVch(Purchase, #6/15/2024#, 2)
        H.SalePurType = Saved(MC.SetPurchaseTypeMaster(New NewMasterService.udtMasterSalePurchaseType With {.Name = "Purchase GST", .TaxType = 2, .CGST = 9, .SGST = 9}, ""))
        With H.GridInfo(0) : .CGSTPer = 9 : .SGSTPer = 9 : .CGSTAmt = 10.8 : .SGSTAmt = 10.8 : .NetAmt = 141.6 : End With
        Dim Code = New InventryVoucherUDT().SaveInvVoucher(H, Purchase, Nothing, 0, "", BooksFrom, False, False, Date.MinValue)
        Call New ExternalVoucherUDT().AfterSaveRegenerate(Code, Purchase, H)
        Dim G = Rows("Select ItemCode, ActualAmt, CGSTPer, CGSTAmt, SGSTAmt, IGSTAmt From GSTSummary Where VchCode = " & Code).Single()
        Assert.Equal((Item, 120.0, 9.0, 10.8, 10.8, 0.0), (CLng(G(0)), CDbl(G(1)), CDbl(G(2)), CDbl(G(3)), CDbl(G(4)), CDbl(G(5))))
    End Sub

    ' Stock moves by voucher type: a sale takes it out, a purchase brings it in, line by line and bin by bin.
    <Theory, InlineData(Sale, 5.0), InlineData(Purchase, 15.0)>
    Public Sub InventoryVoucherMovesStockByItsType(ByVal VchType As Integer, ByVal Stock As Double)
        Call New InventryVoucherUDT().SaveInvVoucher(InvVch(VchType, #6/15/2024#, 2, 3), VchType, Nothing, 0, "", BooksFrom, False, False, Date.MinValue)
        Assert.Equal(Stock, CDbl(C_MS.GetStkBalance(Item, Store, YearEnd)))
        Assert.Equal(Stock, C_MS.GetStk_Balance(Item, Store, YearEnd).StkBalance)
        Assert.Equal(Stock, C_MS.GetBinStk_Balance(Item, Store, C_MS.MasterMC2BinDefCode(Store), YearEnd).MainStkBalance)
    End Sub

    ' Widget (opening 10 worth 500 in Main Store) costed by its own method over stock lines of the given movements.
    Private Sub CostBy(ByVal Method As Integer, ByVal ParamArray Moves()() As Double)
        KP_DBFY_Conn.Execute("UPDATE Master1 SET B23 = True, V56 = " & Method & " WHERE Code = " & Item)
        For i = 0 To Moves.Length - 1
            KP_DBFY_Conn.Execute("INSERT INTO Tran2 (VchCode, VchType, Dated, VchNo, SrNo, TranType, Mastercode1, Mastercode2, AdjRecType, V145, V151) VALUES (" &
                i + 1 & ", " & Moves(i)(0) & ", " & KP_DateQry(BooksFrom.AddDays(i + 1)) & ", '" & i + 1 & "', 1, 1, " & Item & ", " & Store & ", 0, " & Moves(i)(1) & ", " & Moves(i)(2) & ")")
        Next
    End Sub

    ' FIFO values a closing stock spread over three lots at each lot's own rate: 500 + 8 at 60 + 12 at 70.
    <Fact> Public Sub FifoValuesEachRemainingLotAtItsOwnRate()
        CostBy(0, {Purchase, 8, 480}, {Purchase, 12, 840})
        Assert.Equal(1820.0, C_MS.ItemCostingValue(Item, Store, YearEnd))
        Assert.Equal(1820.0, C_MS.ItemCostingValueWithoutMC(Item, YearEnd))
    End Sub

    ' A running average keeps its rate of 50 over a zero balance into a sales return (type 3), which adds no value of its own.
    <Fact> Public Sub AverageCostCarriesItsRateOverAZeroBalance()
        CostBy(3, {Sale, -10, 600}, {3, 5, 300})
        Assert.Equal(50.0, C_MS.ItemCosting(Item, Store, YearEnd, 0))
        Assert.Equal(50.0, C_MS.CostSheetCostingMCWise(Item, Store, YearEnd, 3))
    End Sub

    ' An account's GST details carry its reverse-charge flag (B8) back to the caller.
    <Fact> Public Sub GstDetailsCarryTheReverseChargeFlagBack()
        KP_DBFY_Conn.Execute("UPDATE Master1 SET B7 = True, B8 = True, V29 = 0, V30 = 0, T50 = '' WHERE Code = " & Cash)
        Dim RCM As Boolean, ITC = "", HSN = "", TaxCat As Long, IGST, CGST, SGST As Double
        Assert.True(C_MS.IsGStApplicableDET("Cash", RCM, ITC, HSN, TaxCat, IGST, CGST, SGST))
        Assert.True(RCM)
    End Sub

    ' Parameter and bin stock balances give their totals, and a failure (here a NULL alternate quantity) reaches the caller.
    <Fact> Public Sub ParameterAndBinStockBalanceFailuresReachTheCaller()
        Dim Bin = C_MS.MasterMC2BinDefCode(Store)
        KP_DBFY_Conn.Execute("INSERT INTO ItemParameterDetails (ItemCode, MasterCode1, BinCode, VchType, VchDate, MainQty, Para1) VALUES (" & Item & ", " & Store & ", " & Bin & ", 0, " & KP_DateQry(BooksFrom) & ", 7, 'Red')")
        Assert.Equal(7.0, C_MS.GetParameterStk_Balance(Item, Store, Bin, YearEnd, "Red").StkBalance)
        Assert.Equal(7.0, C_MS.GetParameterStk_BalanceWoMCBin(Item, YearEnd, "Red").StkBalance)
        Assert.Equal(10.0, C_MS.GetBinStk_Balance(Item, Store, Bin, YearEnd).MainStkBalance)
        KP_DBFY_Conn.Execute("UPDATE ItemParameterDetails SET AltQty = NULL")
        KP_DBFY_Conn.Execute("UPDATE MasterBinItem SET V2 = NULL")
        Assert.ThrowsAny(Of Exception)(Function() C_MS.GetParameterStk_Balance(Item, Store, Bin, YearEnd, "Red"))
        Assert.ThrowsAny(Of Exception)(Function() C_MS.GetParameterStk_BalanceWoMCBin(Item, YearEnd, "Red"))
        Assert.ThrowsAny(Of Exception)(Function() C_MS.GetBinStk_Balance(Item, Store, Bin, YearEnd))
    End Sub

    ' A modified inventory voucher replaces its lines and bin entries under its own code.
    <Fact> Public Sub ModifyingAnInventoryVoucherReplacesIt()
        Dim Inv As New InventryVoucherUDT
        Dim Code = Inv.SaveInvVoucher(InvVch(Sale, #5/20/2024#, 3), Sale, Nothing, 0, "", BooksFrom, False, False, Date.MinValue)
        Dim H = InvVch(Sale, #5/20/2024#, 4)
        H.Vchno = "1".PadLeft(20)
        Assert.Equal(Code, Inv.SaveInvVoucher(H, Sale, Nothing, Code, "", BooksFrom, False, True, Date.MinValue))
        Assert.Single(Rows("Select VchCode From Tran1"))
        Assert.Equal(6.0, CDbl(C_MS.GetStkBalance(Item, Store, YearEnd)))
        Assert.Single(Rows("Select V1 From MasterBinItem Where VchCode = " & Code))
    End Sub

    ' With CheckDuplicate a new voucher may not take a number its series already has.
    <Fact> Public Sub DuplicateVoucherNumberIsRefused()
        Dim Inv As New InventryVoucherUDT
        Inv.SaveInvVoucher(InvVch(Sale, #5/20/2024#, 3), Sale, Nothing, 0, "", BooksFrom, False, True, Date.MinValue)
        Dim H = InvVch(Sale, #5/21/2024#, 1)
        H.Vchno = "1".PadLeft(20)
        Dim Ex = Assert.ThrowsAny(Of Exception)(Sub() Inv.SaveInvVoucher(H, Sale, Nothing, 0, "", BooksFrom, False, True, Date.MinValue))
        Assert.Contains("already exist", Ex.Message)
        Assert.Single(Rows("Select VchCode From Tran1"))
    End Sub

    ' CheckConfig lists each feature whose setting in the source company's file differs from the target's.
    <Theory, InlineData(False, "GST!True!False"), InlineData(True, Nothing)>
    Public Sub CheckConfigListsDisagreeingFeatures(ByVal TargetGST As Boolean, ByVal Listed As String)
        KP_DB_Conn.Execute("UPDATE CompanyInfo SET EnableGST = " & TargetGST)
        Dim Xml = IO.Path.GetTempFileName()
        IO.File.WriteAllText(Xml, "<CompanyConfig><EnableGST>true</EnableGST><ItemLevelMC>false</ItemLevelMC><NonPartyBillByBill>false</NonPartyBillByBill></CompanyConfig>")
        MC.CheckConfig(Xml)
        Assert.Equal(If(Listed Is Nothing, 1, 2), MC.UDT_COunt)
        Assert.Equal(Listed, MC.UDT_MismatchConfig(1))
    End Sub
End Class
