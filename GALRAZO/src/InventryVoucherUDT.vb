''' <summary>
''' An inventory voucher (sale, purchase, returns, material issue and receipt) as the import tool
''' builds it, and its save into Tran1, Tran2 and the side tables InventryVchRegenrate,
''' AccountingVoucherUDT and the stock queries read. Bin, batch, parameter and serial rows use the
''' NewMasterService structures, account rows AccountingVoucherUDT.TranBodyDetails.
''' </summary>
Public Class InventryVoucherUDT

    ''' <summary>
    ''' Filled by the import tool and passed by value to SaveInvVoucher, which writes most scalar
    ''' fields to one Tran1 row and the grids to Tran2 and the side tables. The save works on a
    ''' copy, so the VchCode, Vchno and AutoVchNo it assigns never reach the caller's structure; the
    ''' caller gets the code from the return value.
    ''' </summary>
    Public Structure TranSaleVchHeaderDetails
        Dim SeriesCode As Long
        Dim VchType As Long
        Dim VchCode As Long
        ''' <summary>
        ''' For a series numbered automatically the save replaces this and Vchno with the values
        ''' GetVchNumber returns. Otherwise both are written as the caller set them, and a rewrite
        ''' also keeps them as given.
        ''' </summary>
        Dim AutoVchNo As Long
        ''' <summary>
        ''' An automatic number is padded on the left to 20 characters. Tran1 and Tran2 store the
        ''' padded form, while the bin, batch, parameter, serial and transport rows get it trimmed.
        ''' A number already longer than 20 characters is left as it is.
        ''' </summary>
        Dim Vchno As String
        Dim VchDate As Date
        Dim VchDualDate As Date
        Dim VchNetAmt As Double
        ''' <summary>
        ''' Party, MatCent and SalePurType go to Tran1 V1, V2 and V3. The body rows take their party
        ''' and centre codes from each line.
        ''' </summary>
        Dim Party As Long
        Dim PartyName As String
        Dim MatCent As Long
        Dim MatCentName As String
        Dim SalePurType As Long
        Dim Narr1 As String
        Dim Narr2 As String
        Dim Currency As Long
        Dim CurrencyCode As Long
        Dim CurrencyRate As Double
        Dim CurrencyFact As Double
        Dim CurrencySymbol As Long
        ''' <summary>
        ''' Stored as the voucher's user only when the CurrentUser argument of SaveInvVoucher is
        ''' empty.
        ''' </summary>
        Dim UserName As String
        Dim CreationDate As Date
        ''' <summary>
        ''' Creation and printing times are stored as text in the "hh:mm:ss tt" pattern, so only the
        ''' time of day survives. Under an English culture, 14:05:09 becomes 02:05:09 PM; the date
        ''' is kept separately in the matching date field.
        ''' </summary>
        Dim CreationTime As Date
        Dim PrintingDate As Date
        Dim PrintingTime As Date
        Dim PreparationDate As Date
        Dim PreparationTime As Date
        Dim ApprovedBy As String
        Dim AuditBy As String
        Dim VchWiseMC As Boolean
        Dim JobCardProcess As Long
        ''' <summary>
        ''' Written to Tran1 T1.
        ''' </summary>
        Dim ITCEligility As String
        ''' <summary>
        ''' Rectype and RectypeAdjustID go to Tran1 RecType and AdjRecType. MatIssRecType goes to
        ''' its own column.
        ''' </summary>
        Dim Rectype As Long
        Dim RectypeAdjustID As Long
        Dim MatIssRecType As Long
        Dim NepaliDate As String
        Dim NepaliFY As String
        ''' <summary>
        ''' Twenty optional text fields for VchOtherInfo Op1 to Op20. Nothing is written when the
        ''' array is Nothing or every element is empty or Nothing. Otherwise elements 0 to 19 are
        ''' read, so the array must then hold at least 20 elements.
        ''' </summary>
        Dim OFld() As String
        ''' <summary>
        ''' Only Mode1, Commission1 and CommissionAmt1 are saved, to the Tran1 Brokerage columns.
        ''' </summary>
        Dim udtSalesman As InventryVchRegenrate.udtVchSaleman
        ''' <summary>
        ''' Goes to Tran1 PurcBillNo and PurcBillDate for every voucher type.
        ''' </summary>
        Dim udtVchPurchaseGst As udtVchPurchaseGst
        ''' <summary>
        ''' Its EnableTransport flag decides whether a VchTransport row is written.
        ''' </summary>
        Dim udtTranport As udtVchTransport
        ''' <summary>
        ''' Gates the BillSettlement row only. udtBillingDetail.GSTReportBasis is written to Tran1
        ''' GSTRepBasis whether or not this is set.
        ''' </summary>
        Dim EnableBillingDetail As Boolean
        Dim udtBillingDetail As udtVchBillingDetail
        ''' <summary>
        ''' When set, udtVchSettlementDet is written as one Settlement row.
        ''' </summary>
        Dim EnableSettlement As Boolean
        Dim udtVchSettlementDet As udtVchSettlement
        ''' <summary>
        ''' Item lines, saved in order until the first line whose ItemCode is 0. Lines after such a
        ''' blank are not saved.
        ''' </summary>
        Dim GridInfo() As TranSaleVchBodyDetails
        Dim GridInfoConsumed() As TranSaleVchBodyDetails
        Dim GridInfoWorkOrder() As TranSaleVchBodyDetails
        ''' <summary>
        ''' Bill sundry rows, saved until the first row whose BSCode is 0.
        ''' </summary>
        Dim GridBSInfo() As TranSaleVchBSDetails
        ''' <summary>
        ''' Account rows, saved as Tran2 TranType 0. Unlike the other two grids, a row with
        ''' Mastercode1 0 is skipped and the rows after it are still saved.
        ''' </summary>
        Dim GridAccInfo() As AccountingVoucherUDT.TranBodyDetails
    End Structure

    ''' <summary>
    ''' One item line. Quantities are positive; the save gives them the stock sign of the voucher
    ''' type. Its material centre / bin entries carry their own signed quantities.
    ''' </summary>
    Public Structure TranSaleVchBodyDetails
        ''' <summary>
        ''' Used three ways: as the Tran2 SrNo, as the item line number of each bin row, and for
        ''' progress. SaveInvVoucher reports SrNo * 100 \ the count of lines with an item, so lines
        ''' numbered 1 to 4 report 25, 50, 75 and 100.
        ''' </summary>
        Dim SrNo As Integer
        Dim ItemCode As Long
        Dim ItemName As String
        Dim VchType As Long
        Dim VchDate As Date
        Dim VchDualDate As Date
        Dim Vchno As String
        ''' <summary>
        ''' Written to Tran2 Mastercode2 as the line's material centre.
        ''' </summary>
        Dim MatCentCode As Long
        Dim MatCentName As String
        ''' <summary>
        ''' Written to Tran2 V80.
        ''' </summary>
        Dim PartyCode As Long
        Dim MainUnit As Long
        Dim AltUnit As Long
        Dim SubUnit As Long
        ''' <summary>
        ''' ConFAU and ConFSU go to Tran2 V6 and V9, beside the alternate and sub unit codes in V7
        ''' and V10.
        ''' </summary>
        Dim ConFAU As Double
        Dim ConFTypeAU As Double
        Dim ConFSU As Double
        Dim ConFTypeSU As Double
        Dim PerUnitSelection As Long
        Dim PerUnitSelectionName As String
        Dim GrdTag_UnitName As Long
        ''' <summary>
        ''' MainQty, AltQty and SubQty go to Tran2 V1, V5 and V8, multiplied by the voucher's sign.
        ''' A MainQty of 5 is stored as -5 on voucher type 9, 10 or 11, and as 5 on any other type.
        ''' </summary>
        Dim MainQty As Double
        Dim AltQty As Double
        Dim SubQty As Double
        Dim MainQtyPlusFreeQty As Double
        Dim AltQtyPlusFreeQty As Double
        Dim SubQtyPlusFreeQty As Double
        Dim BillMainQty As Double
        Dim BillAltQty As Double
        Dim BillSubQty As Double
        ''' <summary>
        ''' Written twice, to Tran2 V2 and V21.
        ''' </summary>
        Dim ListPrice As Double
        Dim ListPriceMU As Double
        Dim ListPriceAU As Double
        Dim ListPriceSU As Double
        Dim ListPriceAllUnit As Double
        Dim RatePerUnit As Double
        ''' <summary>
        ''' Written to Tran2 V43.
        ''' </summary>
        Dim Price As Double
        Dim NetPriceMU As Double
        Dim NetPriceAU As Double
        Dim NetPriceSU As Double
        Dim NetPriceAllUnit As Double
        Dim Amount As Double
        Dim TotalDiscount As Double
        ''' <summary>
        ''' Written twice, to Tran2 V3 and V45, with NetAmt in V11.
        ''' </summary>
        Dim AmtBeforeTax As Double
        Dim AmtBeforTax_MultiCurr As Double
        Dim ItemCostPriceBSundryAdjustment As Double
        Dim NetAmt As Double
        Dim NetAmt_MultiCurr As Double
        ''' <summary>
        ''' The three rates go to Tran2 V12 to V14. IGSTAmt, CGSTAmt and SGSTAmt go to both V15 to
        ''' V17 and V49 to V51.
        ''' </summary>
        Dim IGSTPer As Double
        Dim CGSTPer As Double
        Dim SGSTPer As Double
        Dim GSTIGST As Double
        Dim GSTCGST As Double
        Dim GSTSGST As Double
        Dim GSTIGST_AMT As Double
        Dim GSTCGST_AMT As Double
        Dim GSTSGST_AMT As Double
        Dim IGSTAmt As Double
        Dim CGSTAmt As Double
        Dim SGSTAmt As Double
        Dim IGSTAmt_MultiCurr As Double
        Dim CGSTAmt_MultiCurr As Double
        Dim SGSTAmt_MultiCurr As Double
        Dim TaxAmt As Double
        ''' <summary>
        ''' The line keeps its own currency code and rate in Tran2 V107 and V108, whereas account
        ''' rows take the header's.
        ''' </summary>
        Dim CurrencyCode As Long
        Dim CurrencyRate As Double
        ''' <summary>
        ''' Desc1 to Desc10 go to Tran2 T1 to T10.
        ''' </summary>
        Dim Desc1 As String
        Dim Desc2 As String
        Dim Desc3 As String
        Dim Desc4 As String
        Dim Desc5 As String
        Dim Desc6 As String
        Dim Desc7 As String
        Dim Desc8 As String
        Dim Desc9 As String
        Dim Desc10 As String
        ''' <summary>
        ''' Each entry becomes one MasterBinItem row, with its batches, parameters and serial
        ''' numbers, through MasterConfig.SaveBinRef. The entry's SrNo becomes the bin number and
        ''' the line's SrNo its item line number.
        ''' </summary>
        Dim udtVchItemMCBinRef() As NewMasterService.udtMasterOpnItemMCBin
    End Structure

    ''' <summary>
    ''' One bill sundry row, written to Tran2 as TranType 2 with Mastercode1 the sundry code. Amount
    ''' goes to V3, Calculate to V6, Percentage to V7, BSPerRs to V8 and BSType to V9.
    ''' </summary>
    Public Structure TranSaleVchBSDetails
        Dim SrNo As Integer
        Dim BSCode As Long
        Dim BSundryName As String
        Dim BSType As Long
        Dim BSPerRs As Long
        Dim Percentage As Double
        Dim Calculate As Double
        Dim Amount As Double
        ''' <summary>
        ''' V1 and V2 go to the Tran2 columns of the same names.
        ''' </summary>
        Dim V1 As Double
        Dim V2 As Double
        ''' <summary>
        ''' The account and party posting codes go to Tran2 V10 and V11, and the non-affective
        ''' nature to V12.
        ''' </summary>
        Dim AccountPost As Long
        Dim AccountPartyPost As Long
        ''' <summary>
        ''' The sundry's own currency amount, code and rate go to Tran2 V109, V107 and V108.
        ''' </summary>
        Dim BS_MultiCurrency As Double
        Dim BS_CurrCode As Long
        Dim BS_CurrRate As Double
        Dim BS_NonAffectiveNature As Long
    End Structure

    ''' <summary>
    ''' Written to Tran1 PurcBillNo and PurcBillDate.
    ''' </summary>
    Public Structure udtVchPurchaseGst
        Dim PurchaseBillNo As String
        Dim Dated As Date
    End Structure

    ''' <summary>
    ''' Written to VchTransport only when EnableTransport is set. The row is keyed by the voucher
    ''' code and carries the voucher's type, date and trimmed number.
    ''' </summary>
    Public Structure udtVchTransport
        Dim EnableTransport As Boolean
        Dim TransportName As String
        Dim Vechile As String
        Dim GrNo As String
        Dim PinNo As String
        Dim EWayBillDate As Date
    End Structure

    ''' <summary>
    ''' Written to BillSettlement when the header's EnableBillingDetail is set. EmailName goes to
    ''' the EmailID column.
    ''' </summary>
    Public Structure udtVchBillingDetail
        Dim GSTReportBasis As Long
        Dim TypeDealer As Long
        Dim PartyName As String
        Dim Add1 As String
        Dim Add2 As String
        Dim Add3 As String
        Dim Add4 As String
        Dim StateName As Long
        Dim MobileNo As String
        Dim EmailName As String
        Dim ITPan As String
        Dim GSTTin As String
        Dim AadharNo As String
    End Structure

    ''' <summary>
    ''' Six payment heads (cash, three cards, cheque, party), each with an account, an amount and a
    ''' narration, written as one Settlement row.
    ''' </summary>
    Public Structure udtVchSettlement
        Dim AccountCash As Long
        Dim AccountCard1 As Long
        Dim AccountCard2 As Long
        Dim AccountCard3 As Long
        Dim AccountCheque As Long
        Dim AccountParty As Long
        Dim AmtCash As Double
        Dim AmtCard1 As Double
        Dim AmtCard2 As Double
        Dim AmtCard3 As Double
        Dim AmtCheque As Double
        Dim AmtParty As Double
        Dim NarrCash As String
        Dim NarrCard1 As String
        Dim NarrCard2 As String
        Dim NarrCard3 As String
        Dim NarrCheque As String
        Dim NarrParty As String
    End Structure

    ''' <summary>
    ''' Passes both arguments unchanged to C_NMS.LoadSaleTypeMaster and returns its result.
    ''' </summary>
    Public Shared Function LoadSaleTypeMaster(ByVal Master_Code As Long, Optional ByVal TaxPer As Long = 0) As MasterConfig.udtMasterSalePurchaseType
        Return C_NMS.LoadSaleTypeMaster(Master_Code, TaxPer)
    End Function

    ''' <summary>
    ''' Saves the voucher and returns its VchCode; Progress gets the percentage of item lines saved.
    ''' ModifyVchCode above 0 rewrites that voucher under its code; otherwise a new code is drawn
    ''' and, for a series numbered automatically, a new number. Item lines go to Tran2 as TranType 1
    ''' (quantities negative for sale, purchase return and material issue), bill sundries as
    ''' TranType 2 and the party rows of GridAccInfo as TranType 0 with their bill references in
    ''' MasterOpening. CurrentUser, when given, is stored as the voucher's user. A database error is
    ''' raised to the caller. Regenerate runs ExternalVoucherUDT.AfterSaveRegenerate at the end;
    ''' CheckDuplicate refuses a number the series already has; OrgVchDate is the original voucher's
    ''' date for a return.
    ''' </summary>
    Public Function SaveInvVoucher(ByVal Head As TranSaleVchHeaderDetails, ByVal VchType As Long, ByVal Progress As IProgress(Of Integer), ByVal ModifyVchCode As Long, _
                                   ByVal CurrentUser As String, ByRef BooksFrom_Roman As Date, ByVal Regenerate As Boolean, ByVal CheckDuplicate As Boolean, ByVal OrgVchDate As Date) As Long
        ' Head is a copy here, so the code and number assigned below change only this copy. That
        ' copy is also what AfterSaveRegenerate receives.
        With Head
            ' The check runs before anything is deleted or inserted, so a refused number leaves
            ' the database as it was. Any non-empty text from GetCheckDuplicateVch becomes the
            ' exception message.
            If CheckDuplicate Then
                Dim Duplicate As String = C_MS.GetCheckDuplicateVch(VchType, .SeriesCode, .Vchno, ModifyVchCode, 1, BooksFrom_Roman)
                If Duplicate <> "" Then Throw New Exception(Duplicate)
            End If
            ' A rewrite deletes every row this method, SaveBinRef and SaveBillRef can write for
            ' the voucher, then inserts it afresh under the same code. A table written below but
            ' missing from this list would keep its old rows beside the new ones.
            If ModifyVchCode > 0 Then
                .VchCode = ModifyVchCode
                For Each Table As String In {"Tran1", "Tran2", "MasterBinItem", "BatchDetails", "ItemParameterDetails", "ItemSerialNumer", "MasterOpening", "VchOtherInfo", _
                                             "BillSettlement", "Settlement", "VchTransport"}
                    KP_DBFY_Conn.Execute("Delete From " & Table & " Where VchCode = " & ModifyVchCode)
                Next
            Else
                ' A new voucher takes its code from TranMaxCode.
                .VchCode = New AccountingVoucherUDT().TranMaxCode()
                ' A number is drawn only when GetVchNo_Type returns 0. For other series the
                ' caller's Vchno and AutoVchNo stay.
                If C_MS.GetVchNo_Type(.SeriesCode) = 0 Then
                    ' The voucher date is passed as text in dd.MM.yyyy form, and BooksFrom_Roman
                    ' fills both date arguments.
                    Dim VchSet As MasterService.udtVchSetting = C_MS.GetVchNumber(.SeriesCode, .VchDate.ToString("dd.MM.yyyy"), "", BooksFrom_Roman, BooksFrom_Roman)
                    ' Example: "15" becomes 18 spaces followed by "15".
                    .Vchno = VchSet.VchNo.PadLeft(20, " "c)
                    .AutoVchNo = VchSet.AutoVchNo
                End If
            End If
            ' The header row. The user is CurrentUser unless that is empty, and VchID takes the id
            ' of the running process.
            MasterConfig.SqlInsert("Tran1", "SeriesCode", .SeriesCode, "Dated", .VchDate, "Dated2", .VchDualDate, "VchType", VchType, "vchcode", .VchCode, "AutoVchNo", .AutoVchNo, _
                "VchNo", .Vchno, "Narration1", .Narr1, "Narration2", .Narr2, "Amount", .VchNetAmt, "V1", .Party, "V2", .MatCent, "V3", .SalePurType, "V23", .CurrencyCode, _
                "V24", .CurrencyRate, "T1", .ITCEligility, "UserName", IIf(CurrentUser = "", .UserName, CurrentUser), "Creation Time", Format(.CreationTime, "hh:mm:ss tt"), "Creation Date", .CreationDate, _
                "Printing Time", Format(.PrintingTime, "hh:mm:ss tt"), "Printing Date", .PrintingDate, "Approved By", .ApprovedBy, "Audit By", .AuditBy, "Currency", .Currency, _
                "CurrencyFact", .CurrencyFact, "CurrencySymbol", .CurrencySymbol, "VchWiseMC", .VchWiseMC, "MatIssRecType", .MatIssRecType, "RecType", .Rectype, _
                "AdjRecType", .RectypeAdjustID, "BrokerageMode", .udtSalesman.Mode1, "Brokerage", .udtSalesman.Commission1, "BrokerageAmt", .udtSalesman.CommissionAmt1, _
                "GSTRepBasis", .udtBillingDetail.GSTReportBasis, "PurcBillNo", .udtVchPurchaseGst.PurchaseBillNo, "PurcBillDate", .udtVchPurchaseGst.Dated, _
                "OrginalPurVchDate", OrgVchDate, "VchID", Process.GetCurrentProcess.Id, "NepaliDate", .NepaliDate, "NepaliFY", .NepaliFY)

            ' Applied to the three item quantities only; amounts, prices and the bin entries keep
            ' their own signs. IIf returns an Object, which is converted here to Integer.
            Dim QtySign As Integer = IIf(VchType = 9 Or VchType = 10 Or VchType = 11, -1, 1)
            If .GridInfo IsNot Nothing Then
                ' Counted over the whole grid, including any lines after a blank one. A grid whose
                ' first line is blank exits before the first report, so this count is never 0 when
                ' it is divided by.
                Dim LineCount As Integer = .GridInfo.Count(Function(L) L.ItemCode <> 0)
                For Each G As TranSaleVchBodyDetails In .GridInfo
                    If G.ItemCode = 0 Then Exit For
                    MasterConfig.SqlInsert("Tran2", "SeriesCode", .SeriesCode, "Dated", .VchDate, "VchType", VchType, "vchcode", .VchCode, "TranType", 1, "SrNo", G.SrNo, _
                        "VchNo", .Vchno, "Mastercode1", G.ItemCode, "Mastercode2", G.MatCentCode, "V1", G.MainQty * QtySign, "V2", G.ListPrice, "V3", G.AmtBeforeTax, _
                        "V4", G.MainUnit, "V5", G.AltQty * QtySign, "V6", G.ConFAU, "V7", G.AltUnit, "V8", G.SubQty * QtySign, "V9", G.ConFSU, "V10", G.SubUnit, _
                        "V11", G.NetAmt, "V12", G.IGSTPer, "V13", G.CGSTPer, "V14", G.SGSTPer, "V15", G.IGSTAmt, "V16", G.CGSTAmt, "V17", G.SGSTAmt, "V21", G.ListPrice, _
                        "V43", G.Price, "V45", G.AmtBeforeTax, "V49", G.IGSTAmt, "V50", G.CGSTAmt, "V51", G.SGSTAmt, "V80", G.PartyCode, "V107", G.CurrencyCode, _
                        "V108", G.CurrencyRate, "T1", G.Desc1, "T2", G.Desc2, "T3", G.Desc3, "T4", G.Desc4, "T5", G.Desc5, "T6", G.Desc6, "T7", G.Desc7, "T8", G.Desc8, _
                        "T9", G.Desc9, "T10", G.Desc10, "NepaliDate", .NepaliDate, "NepaliFY", .NepaliFY)
                    ' Bin rows receive the trimmed number, while Tran2 gets the padded one.
                    If G.udtVchItemMCBinRef IsNot Nothing Then
                        For Each Bin As NewMasterService.udtMasterOpnItemMCBin In G.udtVchItemMCBinRef
                            MasterConfig.SaveBinRef(Bin, Bin.SrNo, .VchCode, VchType, Trim(.Vchno), .VchDate, G.ItemCode, G.SrNo)
                        Next
                    End If
                    ' Integer division: with lines numbered 1 to 3 the reports are 33, 66 and 100.
                    ' These figures assume SrNo runs from 1 without gaps.
                    If Progress IsNot Nothing Then Progress.Report(G.SrNo * 100 \ LineCount)
                Next
            End If
            If .GridBSInfo IsNot Nothing Then
                For Each B As TranSaleVchBSDetails In .GridBSInfo
                    If B.BSCode = 0 Then Exit For
                    MasterConfig.SqlInsert("Tran2", "SeriesCode", .SeriesCode, "Dated", .VchDate, "VchType", VchType, "vchcode", .VchCode, "TranType", 2, "SrNo", B.SrNo, _
                        "VchNo", .Vchno, "Mastercode1", B.BSCode, "V1", B.V1, "V2", B.V2, "V3", B.Amount, "V6", B.Calculate, "V7", B.Percentage, "V8", B.BSPerRs, _
                        "V9", B.BSType, "V10", B.AccountPost, "V11", B.AccountPartyPost, "V12", B.BS_NonAffectiveNature, "V107", B.BS_CurrCode, "V108", B.BS_CurrRate, _
                        "V109", B.BS_MultiCurrency, "NepaliDate", .NepaliDate, "NepaliFY", .NepaliFY)
                Next
            End If
            If .GridAccInfo IsNot Nothing Then
                For Each A As AccountingVoucherUDT.TranBodyDetails In .GridAccInfo
                    ' Continue For, so a blank account row is skipped without ending the loop.
                    If A.Mastercode1 = 0 Then Continue For
                    ' Account rows take the header's currency code and rate, not a per-row one.
                    MasterConfig.SqlInsert("Tran2", "SeriesCode", .SeriesCode, "Dated", .VchDate, "VchType", VchType, "vchcode", .VchCode, "TranType", 0, "SrNo", A.SrNo, _
                        "VchNo", .Vchno, "Mastercode1", A.Mastercode1, "Mastercode2", A.Mastercode2, "Narration1", A.Narration, "V1", A.V1, "V2", A.V2, "V3", A.V3, _
                        "V5", A.V5, "V6", A.V6, "V7", A.V7, "V8", A.V8, "V107", .CurrencyCode, "V108", .CurrencyRate, "NepaliDate", .NepaliDate, "NepaliFY", .NepaliFY)
                    ' Each bill reference is saved under its own MasterCode, not under the row's
                    ' Mastercode1. SaveBillRef skips unused slots.
                    If A.udtAccountRef_New Is Nothing Then Continue For
                    For Each R As AccountingVoucherUDT.udtMasterOpn In A.udtAccountRef_New
                        MasterConfig.SaveBillRef(R, R.MasterCode, .VchCode, VchType)
                    Next
                Next
            End If

            ' VB compares Nothing equal to "", so an element left Nothing counts as empty here and
            ' is written as empty text by SqlInsert.
            If .OFld IsNot Nothing AndAlso .OFld.Any(Function(F) F <> "") Then
                MasterConfig.SqlInsert("VchOtherInfo", "Vchcode", .VchCode, "Op1", .OFld(0), "Op2", .OFld(1), "Op3", .OFld(2), "Op4", .OFld(3), "Op5", .OFld(4), "Op6", .OFld(5), _
                    "Op7", .OFld(6), "Op8", .OFld(7), "Op9", .OFld(8), "Op10", .OFld(9), "Op11", .OFld(10), "Op12", .OFld(11), "Op13", .OFld(12), "Op14", .OFld(13), _
                    "Op15", .OFld(14), "Op16", .OFld(15), "Op17", .OFld(16), "Op18", .OFld(17), "Op19", .OFld(18), "Op20", .OFld(19))
            End If
            If .EnableBillingDetail Then
                ' Inside this inner With the leading dot refers to the billing structure, so the
                ' voucher code has to be named through Head. The same holds in the settlement and
                ' transport blocks below.
                With .udtBillingDetail
                    MasterConfig.SqlInsert("BillSettlement", "vchcode", Head.VchCode, "GSTReport", .GSTReportBasis, "DealerType", .TypeDealer, "PartyName", .PartyName, _
                        "Add1", .Add1, "Add2", .Add2, "Add3", .Add3, "Add4", .Add4, "StateName", .StateName, "MobileNo", .MobileNo, "EmailID", .EmailName, "ITPAN", .ITPan, _
                        "GSTTIN", .GSTTin, "AadharNo", .AadharNo)
                End With
            End If
            If .EnableSettlement Then
                With .udtVchSettlementDet
                    MasterConfig.SqlInsert("Settlement", "SeriesCode", Head.SeriesCode, "Dated", Head.VchDate, "VchType", VchType, "vchcode", Head.VchCode, _
                        "CashAcc", .AccountCash, "Card1Acc", .AccountCard1, "Card2Acc", .AccountCard2, "Card3Acc", .AccountCard3, "ChequeAcc", .AccountCheque, _
                        "PartyAcc", .AccountParty, "CashAmt", .AmtCash, "Card1Amt", .AmtCard1, "Card2Amt", .AmtCard2, "Card3Amt", .AmtCard3, "ChequeAmt", .AmtCheque, _
                        "PartyAmt", .AmtParty, "CashNarr", .NarrCash, "Card1Narr", .NarrCard1, "Card2Narr", .NarrCard2, "Card3Narr", .NarrCard3, "ChequeNarr", .NarrCheque, _
                        "PartyNarr", .NarrParty)
                End With
            End If
            If .udtTranport.EnableTransport Then
                With .udtTranport
                    ' The voucher number is trimmed here, as in the bin rows.
                    MasterConfig.SqlInsert("VchTransport", "Vchcode", Head.VchCode, "VchType", VchType, "VchNo", Trim(Head.Vchno), "Transport", .TransportName, "GRNo", .GrNo, _
                        "Dated", Head.VchDate, "Vechile", .Vechile, "PinNo", .PinNo, "EWayBillDate", .EWayBillDate)
                End With
            End If
            ' Runs only after every row of the voucher is in place, and receives the copy holding
            ' the assigned code and number.
            If Regenerate Then Call New ExternalVoucherUDT().AfterSaveRegenerate(.VchCode, VchType, Head)
            Return .VchCode
        End With
    End Function

End Class
