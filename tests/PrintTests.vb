Imports GALRAZO
Imports Xunit

' G8: PrintFuntions' fields of a voucher printout, computed from the voucher saved in the company.
Public Class PrintTests
    Private ReadOnly P As New PrintFuntions

    Public Sub New()
        Books.Open()
    End Sub

    ' Company, party, voucher and amount-in-words fields of a saved receipt.
    <Fact> Public Sub ReceiptFieldsComeFromTheSavedVoucher()
        Call New AccountingVoucherUDT().SetAccvchDetails(ReceiptVch(1234.5, #5/10/2024#), Receipt, "Admin", BooksFrom)
        Dim V = SaveAfterVchcode
        Assert.Equal(("Acme Traders", "Main Road"), (P.Company_Name(V, 1), P.Company_Add_Line1(V, 1)))
        Assert.Equal(("Ravi's Traders", "Ravi Traders Ltd", "Pune", "Cash"), (P.Party_Name(V, 1), P.Party_Print_Name(V, 1), P.Account_City(V, 1), P.Account_Name(V, 2)))
        Assert.Equal(("Rs", "Rupees"), (P.Currency_Symbol(V, 1), P.Currency_String(V, 1)))
        Assert.Equal(("1", "10-05-2024", "Main"), (Trim(P.Voucher_Number(V, 1)), P.Voucher_Date(V, 1), P.Voucher_Series(V, 1)))
        Assert.Equal("One Thousand Two Hundred Thirty Four and Fifty Paise Only", P.Amount_In_Words(V, 1))
    End Sub

    ' Item fields follow the line asked for, totals run up to it, and the party's balance includes the sale.
    <Fact> Public Sub SaleItemAndTotalFieldsFollowTheLines()
        Dim V = New InventryVoucherUDT().SaveInvVoucher(InvVch(Sale, #5/20/2024#, 3, 2), Sale, Nothing, 0, "", BooksFrom, False, False, Date.MinValue)
        Assert.Equal(("Widget", "2", "Pcs", "120.00"), (P.Item_Name(V, 2), P.Quantity_Main_Unit(V, 2), P.Item_Main_Unit(V, 2), P.Amount(V, 2)))
        Assert.Equal(("180.00", "300.00"), (P.Amount_Total(V, 1), P.Amount_Total(V, 2)))
        Assert.Equal("Main Store", P.Source_Bin_Name(V, 2))
        Assert.Equal(("Tax Invoice", "1,300.00 Dr."), (P.Invoice_Heading(V, 1), P.Party_Balance(V, 1)))
    End Sub

    ' The tax summary prints one line per rate the voucher has and no more; its totals and a
    ' voucher's GST fall back to the other-voucher summary; an HSN code prints as stored.
    <Fact> Public Sub TaxSummaryLinesFollowTheVouchersRates()
        For Each r In {(5, 100, 2.5), (12, 200, 6), (18, 300, 27), (28, 400, 56)}
            If r.Item1 < 18 Then KP_DBFY_Conn.Execute("INSERT INTO GSTSummary (VchCode, HSNCode, TaxRate, TaxAmt, IGSTAmt, CGSTAmt, SGSTAmt) VALUES (501, '8471', " & r.Item1 & ", " & r.Item2 & ", 0, " & r.Item3 & ", " & r.Item3 & ")")
            KP_DBFY_Conn.Execute("INSERT INTO GSTSummaryOtherVch (VchCode, HSNCode, TaxRate, TaxAmt, IGSTAmt, CGSTAmt, SGSTAmt) VALUES (502, '8471', " & r.Item1 & ", " & r.Item2 & ", 0, " & r.Item3 & ", " & r.Item3 & ")")
        Next
        Assert.StartsWith("{TEXT,28.00%", P.Tax_Summary_Line4(502, 1))
        Assert.Equal(("", "", ""), (P.Tax_Summary_Line4(501, 1), P.Tax_Summary_Line5(502, 1), P.Tax_Summary_Line7(501, 1)))
        Assert.StartsWith("{TEXT,8471,15,L}{TEXT,5.00%", P.Tax_Summary_With_HSN_Line1(501, 1, "8471"))
        Assert.Equal("{BOLD_ON}{TEXT,Totals,9,L}{TEXT,1,000.00,10,R}{TEXT,91.50,10,R}{TEXT,91.50,10,R}{TEXT,183.00,10,R}{BOLD_OFF}{HLINE,10,310}", P.Tax_Summary_Total(502, 1))
        Assert.Equal(("183.00", "91.50"), (P.GST_Value_Invoice(502, 1), P.CGST_Value_Invoice(502, 1)))
    End Sub

    ' Account fields read the master of the line asked for, not the voucher's party.
    <Fact> Public Sub AccountFieldsFollowTheLine()
        Call New AccountingVoucherUDT().SetAccvchDetails(ReceiptVch(500, #5/10/2024#), Receipt, "Admin", BooksFrom)
        Dim V = SaveAfterVchcode
        KP_DBFY_Conn.Execute("UPDATE Master1 SET T10 = '27AAACR1234A1Z5' WHERE Code = " & Party)
        KP_DBFY_Conn.Execute("UPDATE Master1 SET T10 = '07AAACC5678B1Z2', V21 = " & City & " WHERE Code = " & Cash)
        Assert.Equal(("07AAACC5678B1Z2", "Pune"), (P.Account_GSTNo(V, 2), P.Account_Shipping_City(V, 2)))
    End Sub

    ' The finished-goods reports total the quantity column they print, and a row without a process
    ' prints none; a line's process name is its process's, not its item's.
    <Fact> Public Sub FinishedGoodsTotalsFollowTheirColumn()
        KP_DBFY_Conn.Execute("INSERT INTO TrackFinishGoods (Srno, vchcode, ItemCode, ProcessCode, v1, v2, v3) VALUES (1, 601, " & Item & ", " & Store & ", 2, 4, 6)")
        KP_DBFY_Conn.Execute("INSERT INTO TrackFinishGoods (Srno, vchcode, ItemCode, v1, v2, v3) VALUES (2, 601, " & Item & ", 3, 5, 7)")
        Assert.Contains("{TEXT,,30,L}{TEXT,,30,L}{TEXT,Widget,30,L}{TEXT,5,16,R}", P.FG_Items_Receivable_With_Process_Alt_Qty(601, 1))
        Assert.EndsWith("{TEXT,9,16,R}{TEXT,,15,C}{BOLD_OFF}{HLINE,10,2000}" & vbCrLf, P.FG_Items_Receivable_With_Process_Alt_Qty(601, 1))
        Assert.EndsWith("{TEXT,13,16,R}{TEXT,,15,C}{BOLD_OFF}{HLINE,10,2000}" & vbCrLf, P.FG_Items_Receivable_With_Process_Sub_Qty(601, 1))
        Assert.Equal(("Main Store", ""), (P.FG_Process_Name(601, 1), P.FG_Process_Name(601, 2)))
    End Sub

    ' An item's minimum prices print from their own unit's column, an invoice's removal date and time
    ' from the two columns after its preparation's, a line without alternate or sub quantity a zero price,
    ' and a packed item's sub unit from the sub-unit column.
    <Fact> Public Sub UnitPricesAndRemovalTimeReadTheirOwnColumns()
        KP_DBFY_Conn.Execute("UPDATE Master1 SET V28 = 50, V29 = 600, V30 = 5 WHERE Code = " & Item)
        Assert.Equal(("50.00", "600.00", "5.00"), (P.Item_Min_Price_Main_Unit(Item, -1), P.Item_Min_Price_Alt_Unit(Item, -1), P.Item_Min_Price_Sub_Unit(Item, -1)))
        KP_DBFY_Conn.Execute("INSERT INTO Tran1 (VchCode, T6, T7, T8, T9) VALUES (701, '20-05-2024', '10:00', '21-05-2024', '18:30')")
        Assert.Equal(("20-05-2024 10:00", "21-05-2024 18:30"), (P.Invoice_Prepration_Date_Time(701, 1), P.Invoice_Removal_Date_Time(701, 1)))
        KP_DBFY_Conn.Execute("INSERT INTO Tran2 (VchCode, TranType, SrNo, V5, V8, V151) VALUES (701, 1, 1, 0, 0, 600)")
        Assert.Equal(("0.00", "0.00"), (P.Nett_Price_Alt_Unit(701, 1), P.Nett_Price_Sub_Unit(701, 1)))
        For Each PackSrNo In {4, 9}
            KP_DBFY_Conn.Execute("INSERT INTO Tran2 (VchCode, TranType, SrNo, V153, MasterCode1, V10) VALUES (701, 8, " & PackSrNo & ", 1, " & Item & ", " & Unit & ")")
        Next
        Assert.Equal(("Pcs", "Pcs"), (P.Packed_SubUnit_4(701, 1), P.Packed_SubUnit_9(701, 1)))
    End Sub

    ' A series' caption or a voucher's text optional field left Null prints a space.
    <Fact> Public Sub NullOptionalFieldsPrintASpace()
        KP_DBFY_Conn.Execute("INSERT INTO Tran1 (VchCode, SeriesCode) VALUES (702, 109)")
        KP_DBFY_Conn.Execute("INSERT INTO VchOtherInfo (Vchcode, Op13) VALUES (702, NULL)")
        For Each n In {1, 2, 13}
            KP_DBFY_Conn.Execute("INSERT INTO MasterOptional (MasterCode, SrNo, Caption, MaintainData) VALUES (109, " & n & ", NULL, 0)")
        Next
        Assert.Equal((" ", " ", " "), (P.Voucher_Optional_Field_Name1(702, 1), P.Voucher_Optional_Field_Name2(702, 1), P.Voucher_Optional_Field_Name13(702, 1)))
        Assert.Equal((" ", " "), (P.Vch_Opt_Field(702, 13), P.Voucher_Optional_Field(702, 13)))
    End Sub

    ' A line's markup basis total adds its five markup values, as the discount item total does; a
    ' null markup value neither aborts the markup texts nor empties the line's markup amount total;
    ' the markup grand total adds the column the sub total adds.
    <Fact> Public Sub MarkupFieldsOfALineAddUp()
        For Each r In {(1, 0), (2, 1), (3, 0)}
            KP_DBFY_Conn.Execute("INSERT INTO DisStructure (Srno, MasterCode, NatureDisc) VALUES (" & r.Item1 & ", 901, " & r.Item2 & ")")
        Next
        KP_DBFY_Conn.Execute("INSERT INTO Tran2 (VchCode, TranType, SrNo, V27, V29, V83) VALUES (701, 1, 1, 2, 1.5, 901)")
        KP_DBFY_Conn.Execute("INSERT INTO Tran2 (VchCode, TranType, SrNo, V27, V28, V29, V38, V39, V40, V83, V124, V125, V126) VALUES (701, 1, 2, 2, NULL, 1.5, 2, 0, 3, 901, 10, NULL, 5.5)")
        Assert.Equal("3.50", P.Multiple_Markup_Basis_Item_Total(701, 1))
        Assert.Equal(("%+/Amt+%", "2+0+3", "15.50"), (P.Markup_Basis_All(701, 2), P.Markup_Amount_All(701, 2), P.Multiple_Markup_Amount_Item_Total(701, 2)))
        KP_DBFY_Conn.Execute("UPDATE Tran2 SET V44 = SrNo * 4 WHERE VchCode = 701")
        Assert.Equal(("12.00", "12.00"), (P.Markup_Sub_Total(701, 2), P.Markup_Grand_Total(701, 1)))
    End Sub

    ' A voucher whose tax rows are only in the other-voucher summary prints its running and grand tax
    ' totals from there.
    <Fact> Public Sub TaxTotalsFallBackToTheOtherVoucherSummary()
        KP_DBFY_Conn.Execute("INSERT INTO GSTSummaryOtherVch (VchCode, TaxRate, TaxAmt, IGSTAmt, CGSTAmt, SGSTAmt, SurchargeAmt) VALUES (702, 18, 500, 0, 45, 45, 12.5)")
        Assert.Equal(("12.50", "45.00", "Forty Five Only"), (P.Cess_GST_Grand_Total(702, 1), P.CGST_Grand_Total(702, 1), P.SGST_In_Words(702, 1)))
        KP_DBFY_Conn.Execute("INSERT INTO GSTSummaryOtherVch (VchCode, SrNo, TaxRate, TaxAmt, IGSTAmt, CGSTAmt, SGSTAmt) VALUES (503, 1, 18, 100, 0, 9, 9)")
        KP_DBFY_Conn.Execute("INSERT INTO GSTSummaryOtherVch (VchCode, SrNo, TaxRate, TaxAmt, IGSTAmt, CGSTAmt, SGSTAmt) VALUES (503, 2, 18, 100, 18, 0, 0)")
        Assert.Equal(("18.00", "9.00", "9.00"), (P.IGST_Total(503, 2), P.CGST_Total(503, 2), P.SGST_Total(503, 2)))
        Assert.Equal(("18.00", "36.00", "18.00"), (P.GST_Total(503, 1), P.GST_Grand_Total(503, 1), P.IGST_Grand_Total(503, 1)))
    End Sub

    ' A balance or an item's stock as of a voucher's date (10 May) leaves out later postings (3 June).
    <Fact> Public Sub BalanceAsOfTheVoucherDateLeavesOutLaterPostings()
        Call New AccountingVoucherUDT().SetAccvchDetails(ReceiptVch(500, #5/10/2024#), Receipt, "Admin", BooksFrom)
        Dim V = SaveAfterVchcode
        Call New AccountingVoucherUDT().SetAccvchDetails(ReceiptVch(200, #6/3/2024#), Receipt, "Admin", BooksFrom)
        Assert.Equal("500.00 Dr.", P.Party_Balance(V, 1))
        Dim S = New InventryVoucherUDT().SaveInvVoucher(InvVch(Sale, #5/10/2024#, 3), Sale, Nothing, 0, "", BooksFrom, False, False, Date.MinValue)
        Call New InventryVoucherUDT().SaveInvVoucher(InvVch(Purchase, #5/8/2024#, 4), Purchase, Nothing, 0, "", BooksFrom, False, False, Date.MinValue)
        Call New InventryVoucherUDT().SaveInvVoucher(InvVch(Purchase, #6/3/2024#, 7), Purchase, Nothing, 0, "", BooksFrom, False, False, Date.MinValue)
        Assert.Equal("14", P.Item_Current_Stock(S, 1))
    End Sub

    ' A sale whose lines have no alternate or sub unit prints the unit totals without failing.
    <Fact> Public Sub UnitTotalsOfASaleWithoutAlternateUnits()
        Dim V = New InventryVoucherUDT().SaveInvVoucher(InvVch(Sale, #5/20/2024#, 3, 2), Sale, Nothing, 0, "", BooksFrom, False, False, Date.MinValue)
        Assert.Equal((" ", " ", " ", " "), (P.Unit_Total_Alt(V, 2), P.Alt_Unit_Total(V, 2), P.Unit_Total_Sub(V, 2), P.Sub_Unit_Total(V, 2)))
        Assert.Equal(("Pcs", "Pcs"), (P.Unit_Total_Main(V, 2), P.Main_Unit_Total(V, 2)))
    End Sub

    ' A parameter line prints when the item's group (V11 1) has no ParameterConfig row, keeping the
    ' configured count; a shown lot number with no parameter after it is set apart from the quantity
    ' by one separator; a size-column print whose column parameter is none of the group's prints no grid.
    <Fact> Public Sub ParameterLinesPrintWithoutAGroupCountOrAMatchingColumn()
        KP_DBFY_Conn.Execute("INSERT INTO Master1 (Code, MasterType, Name, V11) VALUES (301, 5, 'Shirts', 1)")
        KP_DBFY_Conn.Execute("UPDATE Master1 SET ParentGrp = 301 WHERE Code = " & Item)
        KP_DBFY_Conn.Execute("INSERT INTO Configuration2 (MasterCode, MasterType, V25) VALUES (6, 6, 0)")
        KP_DBFY_Conn.Execute("INSERT INTO Configuration2 (MasterCode, MasterType, B72) VALUES (6, 5, True)")
        KP_DBFY_Conn.Execute("INSERT INTO ItemParameterDetails (Vchcode, Vchtype, ItemCode, ItemSrno, Srno, LotNo, MainQty) VALUES (701, 2, " & Item & ", 1, 1, 'L1', 5)")
        Dim Line = "{SET_LEFT,*}{TEXT,L1 , 5.00,80,L}" & vbCrLf
        Assert.Equal((Line, Line), (P.Param_Continuous_With_LotNo(701, 1), P.Param_Continuous_With_LotNo_Price(701, 1)))
        KP_DBFY_Conn.Execute("INSERT INTO ParamColumnConfig (Code, GridNo, SrNo, Name) VALUES (-1, -1, -1, 'Size')")
        KP_DBFY_Conn.Execute("INSERT INTO ParamColumnConfig (Code, GridNo, SrNo, Width, Name) VALUES (-1, 2, 4, 150, 'Colour')")
        KP_DBFY_Conn.Execute("INSERT INTO ParameterConfig (ItemGrpCode, NumberOfParameter, P1) VALUES (-1, 1, 'Colour')")
        Assert.Equal("{FONT_OFF}", P.ColumnerParameters(701, 1))
    End Sub

    ' A negative parameter total (a sale's stored quantities) prints once, without its sign.
    <Fact> Public Sub NegativeParameterTotalsPrintOnce()
        KP_DBFY_Conn.Execute("INSERT INTO ItemParameterDetails (Vchcode, Vchtype, ItemSrno, Srno, MainQty, AltQty, SubQty, V5) VALUES (702, 9, 1, 1, -4, -2, -3, -12.5)")
        Assert.Equal("{SET_LEFT,*}{TEXT," & P.KPSubQtyFormat(3) & ",16,R}" & vbCrLf, P.Param_Qty_Sub_Total(702, 1))
        Assert.Equal("{SET_LEFT,*}{TEXT,12.50,16,R}" & vbCrLf, P.Param_Amount_Total(702, 1))
        Assert.Equal("{SET_LEFT,*}{TEXT," & P.KPMainQtyFormat(4) & ",16,R}" & vbNewLine, P.Param_Qty_Main_Total(702, 1))
        Assert.Equal("{SET_LEFT,*}{TEXT," & P.KPAltQtyFormat(2) & ",16,R}" & vbNewLine, P.Param_Qty_Alt_Total(702, 1))
    End Sub
End Class
