' Builds a transaction record from a voucher passed in by the caller and hands it to
' SaveAllTransaction, returning that call's result string. Header values are copied first. The
' detail sections follow in a fixed order: body rows, opening entries, advance receipts, GST
' payment details (only for certain voucher type and GST nature pairs), TDS, TCS, cost centres,
' GST summary, supplier invoices, and finally twenty other fields. Any section whose source array
' is Nothing is skipped, and its target stays Nothing. A runtime error in a section becomes an
' exception thrown to the caller, so SaveAllTransaction is then never reached.
Imports GALRAZO.GlobalConstant

Partial Public Class AccountingVoucherUDT

    ''' <summary>
    ''' The Vchtype argument is passed only to SaveAllTransaction, while the GST payment test
    ''' further down reads AccVch.VchType. The two values can therefore differ. CurrentUser and the
    ''' ByRef BooksFrom_Roman are passed straight through to the save call, so whatever that call
    ''' writes into BooksFrom_Roman reaches the caller.
    ''' </summary>
    Public Function SetAccvchDetails(ByVal AccVch As udtAccountingVch, ByVal Vchtype As Integer, ByVal CurrentUser As String, Optional ByRef BooksFrom_Roman As Date = Nothing) As String
        'Special Case: if GstNature=GST Payment to Goverment --  tables details in bill active,'Bill Active fields,master tables
        ' if GstNature=GST Tax Adjustments -- no effect of Short and Excess are added as other tables(master,bill active and Rcm,Non Rcm)
        Dim BLNGSTPayment As New Boolean
        BLNGSTPayment = False

        ' Local record that collects every section. It is the single argument whose content
        ' SaveAllTransaction receives, so any field left unset here keeps the default from New.
        Dim TempTranDetails As New TranHeaderDetails
        'Setting


        'Voucher Nature
        'Debit
        'Credit
        ' Body
        ' GstPayment Details{for Vchtype=19}
        'TDS:TDSMaster 
        ' TCSMaster
        'Adv.Recpt Master
        'RegB2B,OFLD
        With TempTranDetails
            ' These header assignments run before any On Error statement. An error here surfaces
            ' as an ordinary exception and is not passed through the section labels.
            .VchCode = AccVch.Vchcode
            .SeriesCode = AccVch.SeriesCode
            .AutoVchNo = AccVch.AutoVchNo
            .VchType = AccVch.VchType
            .VchDate = AccVch.VchDate
            .Vchno = AccVch.VchNo

            ' The GST nature text is stored in T1 and the party code in V1. These generic slots
            ' carry the meaning for the save, so moving a value to another slot changes what is
            ' stored.
            .T1 = AccVch.GstNature
            .T15 = AccVch.VchRemark
            .Narr1 = AccVch.Narr1
            .Narr2 = AccVch.Narr2
            .Amount = AccVch.VchAmt '1
            .PDCDate = AccVch.PDCDate
            .PDCType = AccVch.PDCType
            'Currency detail
            .CurrencyCode = AccVch.CurrencyCode '4
            ' The header currency rate is also used below to convert every body row's amounts and
            ' is copied onto each row.
            .CurrencyRate = AccVch.CurrencyRate 'Eqivalent Rate


            .NepaliDate = AccVch.NepaliDate '11
            .NepaliFY = AccVch.NepaliFY
            .V1 = AccVch.PartyCode '63 .Party Code
            .V15 = AccVch.ExternalVchCode
            .V16 = AccVch.V16
            'Body
            .GridInfo = Nothing
            'Mastr Opening
            .OpnInfo = Nothing
            'Master Adv Recpt
            .AdvReceipt = Nothing

            'TDS MAster
            .AccTDS = Nothing
            .AccTCS = Nothing
            .AccTranCostCenter = Nothing
            .AccGSTSummary = Nothing
            .RegB2B = Nothing

            .OFld = Nothing
            ' Each section sets its own On Error target to the label at the start of the next
            ' section. A runtime error while copying one section is raised again at that
            ' label, so the voucher is not saved.
            On Error GoTo ErrGrid
            ' Shared index reused by every section loop below; each For resets it, so no value
            ' carries between sections.
            Dim Itemcnt As Integer
            ' A missing body jumps straight to ErrGrid. Err.Number is zero there, so nothing is
            ' thrown and the opening section runs next.
            If IsNothing(AccVch.UdtTranBodyDetails) = True Then GoTo ErrGrid
            ' For a zero-length source, UBound is -1, so the loop body never runs and GridInfo
            ' stays Nothing.
            For Itemcnt = 0 To UBound(AccVch.UdtTranBodyDetails)

                ' A zero account code ends the body. Rows after it are ignored even if filled.
                ' Example: codes 5, 8, 0, 9 copy two rows, and GridInfo ends with upper bound 2.
                If AccVch.UdtTranBodyDetails(Itemcnt).Mastercode1 = 0 Then Exit For
                ' Each pass resizes to Itemcnt + 1, so the target always holds one more slot than
                ' rows copied so far. The last slot stays default-valued until the next row fills
                ' it.
                ReDim Preserve .GridInfo(Itemcnt + 1)
                .GridInfo(Itemcnt).SrNo = AccVch.UdtTranBodyDetails(Itemcnt).SrNo
                .GridInfo(Itemcnt).SeriesCode = AccVch.UdtTranBodyDetails(Itemcnt).SeriesCode
                .GridInfo(Itemcnt).VchType = AccVch.UdtTranBodyDetails(Itemcnt).VchType
                .GridInfo(Itemcnt).VchDate = AccVch.UdtTranBodyDetails(Itemcnt).VchDate
                .GridInfo(Itemcnt).VchCode = AccVch.UdtTranBodyDetails(Itemcnt).vchcode
                .GridInfo(Itemcnt).Vchno = AccVch.UdtTranBodyDetails(Itemcnt).VchNo
                .GridInfo(Itemcnt).Mastercode1 = AccVch.UdtTranBodyDetails(Itemcnt).Mastercode1
                .GridInfo(Itemcnt).V1 = AccVch.UdtTranBodyDetails(Itemcnt).DebitAmt
                .GridInfo(Itemcnt).V2 = AccVch.UdtTranBodyDetails(Itemcnt).CreditAmt
                .GridInfo(Itemcnt).V3 = AccVch.UdtTranBodyDetails(Itemcnt).Amount
                .GridInfo(Itemcnt).V5 = AccVch.UdtTranBodyDetails(Itemcnt).DC_Nature
                .GridInfo(Itemcnt).V4 = AccVch.UdtTranBodyDetails(Itemcnt).InstType
                ' V6 to V8 mirror debit, credit and amount here, and are then replaced by the
                ' currency-converted values below.
                .GridInfo(Itemcnt).V6 = .GridInfo(Itemcnt).V1
                .GridInfo(Itemcnt).V7 = .GridInfo(Itemcnt).V2
                .GridInfo(Itemcnt).V8 = .GridInfo(Itemcnt).V3
                .GridInfo(Itemcnt).V22 = 0
                .GridInfo(Itemcnt).T1 = AccVch.UdtTranBodyDetails(Itemcnt).Narration
                .GridInfo(Itemcnt).T2 = AccVch.UdtTranBodyDetails(Itemcnt).InstNo
                .GridInfo(Itemcnt).T3 = AccVch.UdtTranBodyDetails(Itemcnt).TransactionType
                ' Body rows take the header's currency, not a per-row one. Opening entries, in
                ' contrast, carry their own code and rate.
                .GridInfo(Itemcnt).CurrencyCode = AccVch.CurrencyCode
                .GridInfo(Itemcnt).CurrencyRate = AccVch.CurrencyRate

                'Multicurrency Calculations

                .GridInfo(Itemcnt).V6 = FormatNumber(.GridInfo(Itemcnt).V1 * AccVch.CurrencyRate, ConfAcctVij.udtAccountMultiCurConfigDet.CurrecyDecimal)
                .GridInfo(Itemcnt).V7 = FormatNumber(.GridInfo(Itemcnt).V2 * AccVch.CurrencyRate, ConfAcctVij.udtAccountMultiCurConfigDet.CurrecyDecimal)
                .GridInfo(Itemcnt).V8 = FormatNumber(.GridInfo(Itemcnt).V3 * AccVch.CurrencyRate, ConfAcctVij.udtAccountMultiCurConfigDet.CurrecyDecimal)
                .GridInfo(Itemcnt).Saleman1 = AccVch.UdtTranBodyDetails(Itemcnt).Saleman1
                .GridInfo(Itemcnt).Saleman2 = AccVch.UdtTranBodyDetails(Itemcnt).Saleman2
                .GridInfo(Itemcnt).Saleman3 = AccVch.UdtTranBodyDetails(Itemcnt).Saleman3
                .GridInfo(Itemcnt).SalemanMode1 = AccVch.UdtTranBodyDetails(Itemcnt).SalemanMode1
                .GridInfo(Itemcnt).SalemanMode2 = AccVch.UdtTranBodyDetails(Itemcnt).SalemanMode2
                .GridInfo(Itemcnt).SalemanMode3 = AccVch.UdtTranBodyDetails(Itemcnt).SalemanMode3
                .GridInfo(Itemcnt).SalemanPer1 = AccVch.UdtTranBodyDetails(Itemcnt).SalemanPer1
                .GridInfo(Itemcnt).SalemanPer2 = AccVch.UdtTranBodyDetails(Itemcnt).SalemanPer2
                .GridInfo(Itemcnt).SalemanPer3 = AccVch.UdtTranBodyDetails(Itemcnt).SalemanPer3
                .GridInfo(Itemcnt).SalemanAmt1 = AccVch.UdtTranBodyDetails(Itemcnt).SalemanAmt1
                .GridInfo(Itemcnt).SalemanAmt2 = AccVch.UdtTranBodyDetails(Itemcnt).SalemanAmt2
                .GridInfo(Itemcnt).SalemanAmt3 = AccVch.UdtTranBodyDetails(Itemcnt).SalemanAmt3
                .GridInfo(Itemcnt).SpcSalemanApplied1 = AccVch.UdtTranBodyDetails(Itemcnt).SpcSalemanApplied1
                .GridInfo(Itemcnt).SpcSalemanApplied2 = AccVch.UdtTranBodyDetails(Itemcnt).SpcSalemanApplied2
                .GridInfo(Itemcnt).SpcSalemanApplied3 = AccVch.UdtTranBodyDetails(Itemcnt).SpcSalemanApplied3
                ' Body rows keep their own Nepali date and year, whereas TDS rows below take the
                ' header's values.
                .GridInfo(Itemcnt).NepaliDate = AccVch.UdtTranBodyDetails(Itemcnt).NepaliDate '11
                .GridInfo(Itemcnt).NepaliFY = AccVch.UdtTranBodyDetails(Itemcnt).NepaliFY
            Next
' Target for errors in the body section. An error raised in the body is passed on to the caller
' here; otherwise the opening section starts here.
ErrGrid:
            ' Err.Number is non-zero here only when a body statement failed and control jumped to
            ' this label. The exception it raised is rethrown to the caller, and the remaining
            ' sections are not copied.
            If Err.Number <> 0 Then Throw Err.GetException()
            ' From here on, errors in the opening section go to ErrOpn. The body target no longer
            ' applies.
            On Error GoTo ErrOpn
            'Opening {If Changed}
            If IsNothing(AccVch.udtMasterOpnDetails) = True Then GoTo ErrOpn
            For Itemcnt = 0 To UBound(AccVch.udtMasterOpnDetails)
                ' An empty Method marks the end of the opening entries, and later entries are
                ' dropped. Zero-length text and Nothing both give a length of 0.
                If Len(AccVch.udtMasterOpnDetails(Itemcnt).Method) = 0 Then Exit For
                ' Same growth rule as the body: one trailing default slot beyond the copied
                ' entries.
                ReDim Preserve .OpnInfo(Itemcnt + 1)
                .OpnInfo(Itemcnt).AccountRow = AccVch.udtMasterOpnDetails(Itemcnt).AccountRow
                .OpnInfo(Itemcnt).SrNo = AccVch.udtMasterOpnDetails(Itemcnt).SrNo
                .OpnInfo(Itemcnt).Method = AccVch.udtMasterOpnDetails(Itemcnt).Method
                .OpnInfo(Itemcnt).MasterCode = AccVch.udtMasterOpnDetails(Itemcnt).MasterCode
                .OpnInfo(Itemcnt).RefNo = AccVch.udtMasterOpnDetails(Itemcnt).RefNo
                .OpnInfo(Itemcnt).Dated = AccVch.udtMasterOpnDetails(Itemcnt).Dated
                .OpnInfo(Itemcnt).DebitAmt = AccVch.udtMasterOpnDetails(Itemcnt).DebitAmt
                .OpnInfo(Itemcnt).CreditAmt = AccVch.udtMasterOpnDetails(Itemcnt).CreditAmt
                .OpnInfo(Itemcnt).Amount = AccVch.udtMasterOpnDetails(Itemcnt).Amount
                .OpnInfo(Itemcnt).DC_Nature = AccVch.udtMasterOpnDetails(Itemcnt).DC_Nature
                .OpnInfo(Itemcnt).DueDate = AccVch.udtMasterOpnDetails(Itemcnt).DueDate
                .OpnInfo(Itemcnt).NepaliDate = AccVch.udtMasterOpnDetails(Itemcnt).NepaliDate
                .OpnInfo(Itemcnt).NepaliFY = AccVch.udtMasterOpnDetails(Itemcnt).NepaliFY
                .OpnInfo(Itemcnt).MultiCur = AccVch.udtMasterOpnDetails(Itemcnt).MultiCur
                .OpnInfo(Itemcnt).Narration = AccVch.udtMasterOpnDetails(Itemcnt).Narration
                .OpnInfo(Itemcnt).RefGrp = AccVch.udtMasterOpnDetails(Itemcnt).RefGrp
                .OpnInfo(Itemcnt).OrgnalBillAmt = AccVch.udtMasterOpnDetails(Itemcnt).OrgnalBillAmt
                .OpnInfo(Itemcnt).MiltiCurrAmt = AccVch.udtMasterOpnDetails(Itemcnt).MiltiCurrAmt
                .OpnInfo(Itemcnt).RefCode = AccVch.udtMasterOpnDetails(Itemcnt).RefCode 'MasterCode+ReftripCode
                ' Each opening entry keeps its own currency code and rate rather than the
                ' header's.
                .OpnInfo(Itemcnt).CurrencyCode = AccVch.udtMasterOpnDetails(Itemcnt).CurrencyCode
                .OpnInfo(Itemcnt).CurrencyRate = AccVch.udtMasterOpnDetails(Itemcnt).CurrencyRate
            Next
ErrOpn:
            If Err.Number <> 0 Then Throw Err.GetException()
            On Error GoTo ErrAdv
            ' With no advance receipts, control skips to ErrAdv with no error, and copying
            ' continues at the GST payment check.
            If IsNothing(AccVch.udtAdvReceiptDetails) = True Then GoTo ErrAdv
            For Itemcnt = 0 To UBound(AccVch.udtAdvReceiptDetails)
                ' A zero party code ends the advance receipts. Entries after the first zero are
                ' not copied.
                If AccVch.udtAdvReceiptDetails(Itemcnt).PartyCode = 0 Then Exit For
                ReDim Preserve .AdvReceipt(Itemcnt + 1)
                .AdvReceipt(Itemcnt).SrNo = AccVch.udtAdvReceiptDetails(Itemcnt).SrNo
                .AdvReceipt(Itemcnt).RefNo = AccVch.udtAdvReceiptDetails(Itemcnt).RefNo
                .AdvReceipt(Itemcnt).Dated = AccVch.udtAdvReceiptDetails(Itemcnt).Dated
                .AdvReceipt(Itemcnt).AdvAmt = AccVch.udtAdvReceiptDetails(Itemcnt).AdvAmt
                .AdvReceipt(Itemcnt).TaxRate = AccVch.udtAdvReceiptDetails(Itemcnt).TaxRate
                .AdvReceipt(Itemcnt).IGSTPer = AccVch.udtAdvReceiptDetails(Itemcnt).IGSTPer
                .AdvReceipt(Itemcnt).CGSTPer = AccVch.udtAdvReceiptDetails(Itemcnt).CGSTPer
                .AdvReceipt(Itemcnt).SGSTPer = AccVch.udtAdvReceiptDetails(Itemcnt).SGSTPer
                .AdvReceipt(Itemcnt).IGSTAmt = AccVch.udtAdvReceiptDetails(Itemcnt).IGSTAmt
                .AdvReceipt(Itemcnt).CGSTAmt = AccVch.udtAdvReceiptDetails(Itemcnt).CGSTAmt
                .AdvReceipt(Itemcnt).SGSTAmt = AccVch.udtAdvReceiptDetails(Itemcnt).SGSTAmt
                .AdvReceipt(Itemcnt).TaxAmt = AccVch.udtAdvReceiptDetails(Itemcnt).TaxAmt
                .AdvReceipt(Itemcnt).Vchcode = AccVch.udtAdvReceiptDetails(Itemcnt).Vchcode
                .AdvReceipt(Itemcnt).PartyCode = AccVch.udtAdvReceiptDetails(Itemcnt).PartyCode
                .AdvReceipt(Itemcnt).PartyStateCode = AccVch.udtAdvReceiptDetails(Itemcnt).PartyStateCode
                .AdvReceipt(Itemcnt).StateCode = AccVch.udtAdvReceiptDetails(Itemcnt).StateCode
                .AdvReceipt(Itemcnt).LocalInterstate = AccVch.udtAdvReceiptDetails(Itemcnt).LocalInterstate
                .AdvReceipt(Itemcnt).HSNNo = AccVch.udtAdvReceiptDetails(Itemcnt).HSNNo
                .AdvReceipt(Itemcnt).ITC = AccVch.udtAdvReceiptDetails(Itemcnt).ITC
                .AdvReceipt(Itemcnt).UNIT = AccVch.udtAdvReceiptDetails(Itemcnt).UNIT
                .AdvReceipt(Itemcnt).TranNature = AccVch.udtAdvReceiptDetails(Itemcnt).TranNature

            Next
ErrAdv:
            ' Rethrows an error raised while copying advance receipts. When control arrives here
            ' normally, nothing is thrown.
            If Err.Number <> 0 Then Throw Err.GetException()

            'GST Payment {Sp. Case}

            'If GstNature= GST Tax Adjustments then Other Tables {RCM,Master,Bill active}
            ' Short and Excess
            BLNGSTPayment = False
            ' Only these three pairs enable the GST payment copy: type 19 with payment to
            ' government, and type 16 with either tax adjustments or payment to government. The
            ' nature text must match these literals exactly as written. For example, type 19 with
            ' tax adjustments leaves the flag False.
            If AccVch.VchType = 19 And AccVch.GstNature = "GST Payment to Government" Then BLNGSTPayment = True
            If AccVch.VchType = 16 And AccVch.GstNature = "GST Tax Adjustments" Then BLNGSTPayment = True
            If AccVch.VchType = 16 And AccVch.GstNature = "GST Payment to Government" Then BLNGSTPayment = True
            ' The ErrAdv handler set above is still in force through this block. A failure while
            ' copying GST payment fields jumps back to ErrAdv and is rethrown there.
            If BLNGSTPayment = True Then
                'CHECKDECODE DECODE15 THEN CODE15:T15,CODE14:T14,AMOUNT2:N1,AMOUNT3:N2,CODE1:C1,CODE2:C2
                'Setting Value in Session Object}
                .GstPayment.PeriodEnding = AccVch.udtMasterGstPymtDetails.PeriodEnding
                .GstPayment.TotalTax = AccVch.udtMasterGstPymtDetails.TotalTax
                .GstPayment.RecType = AccVch.udtMasterGstPymtDetails.RecType
                .GstPayment.RecTypeID = AccVch.udtMasterGstPymtDetails.RecTypeID
                .GstPayment.Description = AccVch.udtMasterGstPymtDetails.Description
                .GstPayment.I1 = AccVch.udtMasterGstPymtDetails.I1
                .GstPayment.ChallaNo = AccVch.udtMasterGstPymtDetails.ChallaNo
                .GstPayment.ChallanDate = AccVch.udtMasterGstPymtDetails.ChallanDate
                .GstPayment.ChequeNo = AccVch.udtMasterGstPymtDetails.ChequeNo
                .GstPayment.ChequeDate = AccVch.udtMasterGstPymtDetails.ChequeDate
                .GstPayment.BankName = AccVch.udtMasterGstPymtDetails.BankName
                .GstPayment.BankCode = AccVch.udtMasterGstPymtDetails.BankCode
                .GstPayment.TotalInt = AccVch.udtMasterGstPymtDetails.TotalInt
                .GstPayment.TotalPen = AccVch.udtMasterGstPymtDetails.TotalPen
                .GstPayment.PayMentType = AccVch.udtMasterGstPymtDetails.PayMentType
                .GstPayment.PayMentID = AccVch.udtMasterGstPymtDetails.PayMentID

                .GstPayment.PerCGST = AccVch.udtMasterGstPymtDetails.PerCGST
                .GstPayment.PerSGST = AccVch.udtMasterGstPymtDetails.PerSGST
                .GstPayment.PerIGST = AccVch.udtMasterGstPymtDetails.PerIGST
                .GstPayment.PerCess = AccVch.udtMasterGstPymtDetails.PerCess
                .GstPayment.PerAcess = AccVch.udtMasterGstPymtDetails.PerAcess

                .GstPayment.TaxCGST = AccVch.udtMasterGstPymtDetails.TaxCGST
                .GstPayment.TaxSGST = AccVch.udtMasterGstPymtDetails.TaxSGST
                .GstPayment.TaxIGST = AccVch.udtMasterGstPymtDetails.TaxIGST
                .GstPayment.TaxCess = AccVch.udtMasterGstPymtDetails.TaxCess
                .GstPayment.TaxAcess = AccVch.udtMasterGstPymtDetails.TaxAcess

                .GstPayment.IntCGST = AccVch.udtMasterGstPymtDetails.IntCGST
                .GstPayment.IntSGST = AccVch.udtMasterGstPymtDetails.IntSGST
                .GstPayment.IntIGST = AccVch.udtMasterGstPymtDetails.IntIGST
                .GstPayment.IntCess = AccVch.udtMasterGstPymtDetails.IntCess
                .GstPayment.IntAcess = AccVch.udtMasterGstPymtDetails.IntAcess

                .GstPayment.PenlCGST = AccVch.udtMasterGstPymtDetails.PenlCGST
                .GstPayment.PenlSGST = AccVch.udtMasterGstPymtDetails.PenlSGST
                .GstPayment.PenlIGST = AccVch.udtMasterGstPymtDetails.PenlIGST
                .GstPayment.PenlCess = AccVch.udtMasterGstPymtDetails.PenlCess
                .GstPayment.PenlAcess = AccVch.udtMasterGstPymtDetails.PenlAcess

                'latefee
                .GstPayment.LateFCGST = AccVch.udtMasterGstPymtDetails.LateFCGST
                .GstPayment.LateFSGST = AccVch.udtMasterGstPymtDetails.LateFSGST
                .GstPayment.LateFIGST = AccVch.udtMasterGstPymtDetails.LateFIGST
                .GstPayment.LateFCess = AccVch.udtMasterGstPymtDetails.LateFCess
                .GstPayment.LateFAcess = AccVch.udtMasterGstPymtDetails.LateFAcess
                .GstPayment.TotalLatefee = AccVch.udtMasterGstPymtDetails.TotalLatefee

            End If
            'TDS Details
            On Error GoTo ErrTDS
            ' A missing TDS array skips to ErrTDS. Unlike the body, TDS has no end marker, so
            ' every element in the source is copied.
            If IsNothing(AccVch.udtAccTDSDetails) = True Then GoTo ErrTDS
            For Itemcnt = 0 To UBound(AccVch.udtAccTDSDetails)
                ' Every TDS element is copied, including blank ones at the end, and the target
                ' again gets one trailing default slot.
                ReDim Preserve .AccTDS(Itemcnt + 1)
                .AccTDS(Itemcnt).VchCode = AccVch.udtAccTDSDetails(Itemcnt).VchCode
                .AccTDS(Itemcnt).Method = AccVch.udtAccTDSDetails(Itemcnt).Method
                .AccTDS(Itemcnt).RefNo = AccVch.udtAccTDSDetails(Itemcnt).RefNo
                .AccTDS(Itemcnt).RefCode = AccVch.udtAccTDSDetails(Itemcnt).RefCode
                .AccTDS(Itemcnt).SrNo = AccVch.udtAccTDSDetails(Itemcnt).SrNo
                .AccTDS(Itemcnt).MasterCode1 = AccVch.udtAccTDSDetails(Itemcnt).MasterCode1
                .AccTDS(Itemcnt).Mastercode2 = AccVch.udtAccTDSDetails(Itemcnt).Mastercode2
                .AccTDS(Itemcnt).EntryDate = AccVch.udtAccTDSDetails(Itemcnt).EntryDate
                .AccTDS(Itemcnt).DateOfCr = AccVch.udtAccTDSDetails(Itemcnt).DateOfCr
                .AccTDS(Itemcnt).VchAmt = AccVch.udtAccTDSDetails(Itemcnt).VchAmt
                .AccTDS(Itemcnt).TDSRate = AccVch.udtAccTDSDetails(Itemcnt).TDSRate
                .AccTDS(Itemcnt).TDSAmt = AccVch.udtAccTDSDetails(Itemcnt).TDSAmt
                .AccTDS(Itemcnt).SurRate = AccVch.udtAccTDSDetails(Itemcnt).SurRate
                .AccTDS(Itemcnt).SurAmt = AccVch.udtAccTDSDetails(Itemcnt).SurAmt
                .AccTDS(Itemcnt).CessRate = AccVch.udtAccTDSDetails(Itemcnt).CessRate
                .AccTDS(Itemcnt).CessAmt = AccVch.udtAccTDSDetails(Itemcnt).CessAmt
                .AccTDS(Itemcnt).SHECessRate = AccVch.udtAccTDSDetails(Itemcnt).SHECessRate
                .AccTDS(Itemcnt).SHECessAmt = AccVch.udtAccTDSDetails(Itemcnt).SHECessAmt
                .AccTDS(Itemcnt).Interest = AccVch.udtAccTDSDetails(Itemcnt).Interest
                .AccTDS(Itemcnt).OtherAmt = AccVch.udtAccTDSDetails(Itemcnt).OtherAmt
                .AccTDS(Itemcnt).LowerRate = AccVch.udtAccTDSDetails(Itemcnt).LowerRate
                .AccTDS(Itemcnt).Reason = AccVch.udtAccTDSDetails(Itemcnt).Reason
                .AccTDS(Itemcnt).CertificateNo = AccVch.udtAccTDSDetails(Itemcnt).CertificateNo
                .AccTDS(Itemcnt).ChalanNo = AccVch.udtAccTDSDetails(Itemcnt).ChalanNo
                .AccTDS(Itemcnt).ChequeNo = AccVch.udtAccTDSDetails(Itemcnt).ChequeNo
                .AccTDS(Itemcnt).ChequeDate = AccVch.udtAccTDSDetails(Itemcnt).ChequeDate
                .AccTDS(Itemcnt).Quater = AccVch.udtAccTDSDetails(Itemcnt).Quater
                .AccTDS(Itemcnt).Rectype = AccVch.udtAccTDSDetails(Itemcnt).Rectype
                ' TDS rows take the voucher header's Nepali date and year, not a value from the
                ' TDS entry.
                .AccTDS(Itemcnt).NepaliDate = AccVch.NepaliDate
                .AccTDS(Itemcnt).NepaliFY = AccVch.NepaliFY
            Next
ErrTDS:
            If Err.Number <> 0 Then Throw Err.GetException()
            On Error GoTo ErrTcs
            'Tcs
            If IsNothing(AccVch.udtAccTCSDetails) = True Then GoTo ErrTcs
            ' TCS rows are copied in full with no end marker. No Nepali date fields are set on
            ' them.
            For Itemcnt = 0 To UBound(AccVch.udtAccTCSDetails)
                ReDim Preserve .AccTCS(Itemcnt + 1)
                .AccTCS(Itemcnt).Method = AccVch.udtAccTCSDetails(Itemcnt).Method
                .AccTCS(Itemcnt).RefNo = AccVch.udtAccTCSDetails(Itemcnt).RefNo
                .AccTCS(Itemcnt).RefCode = AccVch.udtAccTCSDetails(Itemcnt).RefCode
                .AccTCS(Itemcnt).SrNo = AccVch.udtAccTCSDetails(Itemcnt).SrNo
                .AccTCS(Itemcnt).VchCode = AccVch.udtAccTCSDetails(Itemcnt).VchCode
                .AccTCS(Itemcnt).VchType = AccVch.udtAccTCSDetails(Itemcnt).VchType
                .AccTCS(Itemcnt).MasterCode1 = AccVch.udtAccTCSDetails(Itemcnt).MasterCode1
                .AccTCS(Itemcnt).MasterCode2 = AccVch.udtAccTCSDetails(Itemcnt).MasterCode2
                .AccTCS(Itemcnt).EntryDate = AccVch.udtAccTCSDetails(Itemcnt).EntryDate
                .AccTCS(Itemcnt).DateOfCredit = AccVch.udtAccTCSDetails(Itemcnt).DateOfCredit
                .AccTCS(Itemcnt).VchAmt = AccVch.udtAccTCSDetails(Itemcnt).VchAmt
                .AccTCS(Itemcnt).TCSRate = AccVch.udtAccTCSDetails(Itemcnt).TCSRate
                .AccTCS(Itemcnt).TCSAmt = AccVch.udtAccTCSDetails(Itemcnt).TCSAmt
                .AccTCS(Itemcnt).SurchargeRate = AccVch.udtAccTCSDetails(Itemcnt).SurchargeRate
                .AccTCS(Itemcnt).SurchargeAmt = AccVch.udtAccTCSDetails(Itemcnt).SurchargeAmt
                .AccTCS(Itemcnt).Interest = AccVch.udtAccTCSDetails(Itemcnt).Interest
                .AccTCS(Itemcnt).OtherAmt = AccVch.udtAccTCSDetails(Itemcnt).OtherAmt
                .AccTCS(Itemcnt).LowerRate = AccVch.udtAccTCSDetails(Itemcnt).LowerRate
                .AccTCS(Itemcnt).Reason = AccVch.udtAccTCSDetails(Itemcnt).Reason
                .AccTCS(Itemcnt).ChallanNo = AccVch.udtAccTCSDetails(Itemcnt).ChallanNo
                .AccTCS(Itemcnt).ChequeNo = AccVch.udtAccTCSDetails(Itemcnt).ChequeNo
                .AccTCS(Itemcnt).ChequeDate = AccVch.udtAccTCSDetails(Itemcnt).ChequeDate
                .AccTCS(Itemcnt).Quarter = AccVch.udtAccTCSDetails(Itemcnt).Quarter
                .AccTCS(Itemcnt).RecType = AccVch.udtAccTCSDetails(Itemcnt).RecType
                .AccTCS(Itemcnt).CategoryCode = AccVch.udtAccTCSDetails(Itemcnt).CategoryCode
                .AccTCS(Itemcnt).SubCategoryCode = AccVch.udtAccTCSDetails(Itemcnt).SubCategoryCode
                .AccTCS(Itemcnt).BSRCode = AccVch.udtAccTCSDetails(Itemcnt).BSRCode

            Next
ErrTcs:
            ' Rethrows a TCS copy error. Otherwise, errors from here to the next label go to
            ' ErrCC.
            If Err.Number <> 0 Then Throw Err.GetException()
            On Error GoTo ErrCC
            'Cost Center
            If IsNothing(AccVch.udtAccTranCostCenterDetails) = True Then GoTo ErrCC
            ' Every cost centre element is copied, with no end marker.
            For Itemcnt = 0 To UBound(AccVch.udtAccTranCostCenterDetails)
                ReDim Preserve .AccTranCostCenter(Itemcnt + 1)
                .AccTranCostCenter(Itemcnt).VchCode = AccVch.udtAccTranCostCenterDetails(Itemcnt).VchCode
                .AccTranCostCenter(Itemcnt).MasterCode1 = AccVch.udtAccTranCostCenterDetails(Itemcnt).MasterCode1
                .AccTranCostCenter(Itemcnt).MasterCode2 = AccVch.udtAccTranCostCenterDetails(Itemcnt).MasterCode2
                .AccTranCostCenter(Itemcnt).SrNo = AccVch.udtAccTranCostCenterDetails(Itemcnt).SrNo
                .AccTranCostCenter(Itemcnt).Dated = AccVch.udtAccTranCostCenterDetails(Itemcnt).Dated
                .AccTranCostCenter(Itemcnt).Value1 = AccVch.udtAccTranCostCenterDetails(Itemcnt).Value1
                .AccTranCostCenter(Itemcnt).Narration = AccVch.udtAccTranCostCenterDetails(Itemcnt).Narration
            Next
ErrCC:
            If Err.Number <> 0 Then Throw Err.GetException()
            On Error GoTo ErrGSTSum
            'GSt Summary
            If IsNothing(AccVch.udtAccGSTSummaryDetails) = True Then GoTo ErrGSTSum
            ' GST summary rows are copied for every element, with no end marker and no currency
            ' conversion; amounts pass through as given.
            For Itemcnt = 0 To UBound(AccVch.udtAccGSTSummaryDetails)
                ReDim Preserve .AccGSTSummary(Itemcnt + 1)
                .AccGSTSummary(Itemcnt).VchCode = AccVch.udtAccGSTSummaryDetails(Itemcnt).VchCode
                .AccGSTSummary(Itemcnt).RecType = AccVch.udtAccGSTSummaryDetails(Itemcnt).RecType
                .AccGSTSummary(Itemcnt).SrNo = AccVch.udtAccGSTSummaryDetails(Itemcnt).SrNo
                .AccGSTSummary(Itemcnt).ItemCode = AccVch.udtAccGSTSummaryDetails(Itemcnt).ItemCode
                .AccGSTSummary(Itemcnt).HSNCode = AccVch.udtAccGSTSummaryDetails(Itemcnt).HSNCode
                .AccGSTSummary(Itemcnt).SENo = AccVch.udtAccGSTSummaryDetails(Itemcnt).SENo
                .AccGSTSummary(Itemcnt).TaxCat = AccVch.udtAccGSTSummaryDetails(Itemcnt).TaxCat
                .AccGSTSummary(Itemcnt).STPTCode = AccVch.udtAccGSTSummaryDetails(Itemcnt).STPTCode
                .AccGSTSummary(Itemcnt).TaxOnMrp = AccVch.udtAccGSTSummaryDetails(Itemcnt).TaxOnMrp
                .AccGSTSummary(Itemcnt).ItmMainQty = AccVch.udtAccGSTSummaryDetails(Itemcnt).ItmMainQty
                .AccGSTSummary(Itemcnt).ItmAltQty = AccVch.udtAccGSTSummaryDetails(Itemcnt).ItmAltQty
                .AccGSTSummary(Itemcnt).ItmSubQty = AccVch.udtAccGSTSummaryDetails(Itemcnt).ItmSubQty
                .AccGSTSummary(Itemcnt).PartyCode = AccVch.udtAccGSTSummaryDetails(Itemcnt).PartyCode
                .AccGSTSummary(Itemcnt).PartyState = AccVch.udtAccGSTSummaryDetails(Itemcnt).PartyState
                .AccGSTSummary(Itemcnt).PartyStateCode = AccVch.udtAccGSTSummaryDetails(Itemcnt).PartyStateCode
                .AccGSTSummary(Itemcnt).LocalInterstate = AccVch.udtAccGSTSummaryDetails(Itemcnt).LocalInterstate
                .AccGSTSummary(Itemcnt).ZeroTaxType = AccVch.udtAccGSTSummaryDetails(Itemcnt).ZeroTaxType
                .AccGSTSummary(Itemcnt).CompState = AccVch.udtAccGSTSummaryDetails(Itemcnt).CompState

                .AccGSTSummary(Itemcnt).CompStateCode = AccVch.udtAccGSTSummaryDetails(Itemcnt).CompStateCode
                .AccGSTSummary(Itemcnt).GSTRepBasis = AccVch.udtAccGSTSummaryDetails(Itemcnt).GSTRepBasis
                .AccGSTSummary(Itemcnt).TypeOfDealear = AccVch.udtAccGSTSummaryDetails(Itemcnt).TypeOfDealear

                .AccGSTSummary(Itemcnt).ActualAmt = AccVch.udtAccGSTSummaryDetails(Itemcnt).ActualAmt
                .AccGSTSummary(Itemcnt).TaxAmt = AccVch.udtAccGSTSummaryDetails(Itemcnt).TaxAmt

                .AccGSTSummary(Itemcnt).TaxRate = AccVch.udtAccGSTSummaryDetails(Itemcnt).TaxRate
                .AccGSTSummary(Itemcnt).RefNo = AccVch.udtAccGSTSummaryDetails(Itemcnt).RefNo
                .AccGSTSummary(Itemcnt).IGSTPer = AccVch.udtAccGSTSummaryDetails(Itemcnt).IGSTPer
                .AccGSTSummary(Itemcnt).CGSTPer = AccVch.udtAccGSTSummaryDetails(Itemcnt).CGSTPer
                .AccGSTSummary(Itemcnt).SGSTPer = AccVch.udtAccGSTSummaryDetails(Itemcnt).SGSTPer
                .AccGSTSummary(Itemcnt).IGSTAmt = AccVch.udtAccGSTSummaryDetails(Itemcnt).IGSTAmt
                .AccGSTSummary(Itemcnt).CGSTAmt = AccVch.udtAccGSTSummaryDetails(Itemcnt).CGSTAmt
                .AccGSTSummary(Itemcnt).SGSTAmt = AccVch.udtAccGSTSummaryDetails(Itemcnt).SGSTAmt
                .AccGSTSummary(Itemcnt).Surcharge = AccVch.udtAccGSTSummaryDetails(Itemcnt).Surcharge
                .AccGSTSummary(Itemcnt).SurchargeAmt = AccVch.udtAccGSTSummaryDetails(Itemcnt).SurchargeAmt

                .AccGSTSummary(Itemcnt).ACessRate = AccVch.udtAccGSTSummaryDetails(Itemcnt).ACessRate
                .AccGSTSummary(Itemcnt).ACessAmt = AccVch.udtAccGSTSummaryDetails(Itemcnt).ACessAmt

                .AccGSTSummary(Itemcnt).RCMNature = AccVch.udtAccGSTSummaryDetails(Itemcnt).RCMNature
                .AccGSTSummary(Itemcnt).ITCIlligibility = AccVch.udtAccGSTSummaryDetails(Itemcnt).ITCIlligibility
                .AccGSTSummary(Itemcnt).UnitCode = AccVch.udtAccGSTSummaryDetails(Itemcnt).UnitCode
                .AccGSTSummary(Itemcnt).OrgVchNo = AccVch.udtAccGSTSummaryDetails(Itemcnt).OrgVchNo
                .AccGSTSummary(Itemcnt).OrgVchDate = AccVch.udtAccGSTSummaryDetails(Itemcnt).OrgVchDate
            Next
ErrGSTSum:
            If Err.Number <> 0 Then Throw Err.GetException()
            On Error GoTo ErrB2B
            ' With no supplier invoice rows, control goes straight to ErrB2B and then to the other
            ' fields.
            If IsNothing(AccVch.udtRegB2BDetails) = True Then GoTo ErrB2B
            For Itemcnt = 0 To UBound(AccVch.udtRegB2BDetails)
                ' An empty account name ends the supplier invoice rows, and later rows are not
                ' copied.
                If Len(AccVch.udtRegB2BDetails(Itemcnt).AccountName) = 0 Then Exit For
                ReDim Preserve .RegB2B(Itemcnt + 1)
                .RegB2B(Itemcnt).AccountName = AccVch.udtRegB2BDetails(Itemcnt).AccountName
                .RegB2B(Itemcnt).PurInvNo = AccVch.udtRegB2BDetails(Itemcnt).PurInvNo
                .RegB2B(Itemcnt).PurInvDate = AccVch.udtRegB2BDetails(Itemcnt).PurInvDate
                .RegB2B(Itemcnt).HSNCode = AccVch.udtRegB2BDetails(Itemcnt).HSNCode
                .RegB2B(Itemcnt).Unit = AccVch.udtRegB2BDetails(Itemcnt).Unit
                .RegB2B(Itemcnt).Taxableamt = AccVch.udtRegB2BDetails(Itemcnt).Taxableamt
                .RegB2B(Itemcnt).GstRate = AccVch.udtRegB2BDetails(Itemcnt).GstRate
                .RegB2B(Itemcnt).CGST = AccVch.udtRegB2BDetails(Itemcnt).CGST
                .RegB2B(Itemcnt).SGST = AccVch.udtRegB2BDetails(Itemcnt).SGST
                .RegB2B(Itemcnt).IGST = AccVch.udtRegB2BDetails(Itemcnt).IGST
                .RegB2B(Itemcnt).ITC = AccVch.udtRegB2BDetails(Itemcnt).ITC
                .RegB2B(Itemcnt).Party = AccVch.udtRegB2BDetails(Itemcnt).Party
                .RegB2B(Itemcnt).TaxCat = 0
                .RegB2B(Itemcnt).TaxCat = AccVch.udtRegB2BDetails(Itemcnt).TaxCat

                .RegB2B(Itemcnt).IGStRate = AccVch.udtRegB2BDetails(Itemcnt).IGStRate
                .RegB2B(Itemcnt).CGStRate = AccVch.udtRegB2BDetails(Itemcnt).CGStRate
                .RegB2B(Itemcnt).SGStRate = AccVch.udtRegB2BDetails(Itemcnt).SGStRate
                .RegB2B(Itemcnt).State = AccVch.udtRegB2BDetails(Itemcnt).State
                .RegB2B(Itemcnt).StateCode = AccVch.udtRegB2BDetails(Itemcnt).StateCode
                .RegB2B(Itemcnt).ActCentral = AccVch.udtRegB2BDetails(Itemcnt).ActCentral
                .RegB2B(Itemcnt).AccountCode = AccVch.udtRegB2BDetails(Itemcnt).AccountCode
                .RegB2B(Itemcnt).PartyCode = AccVch.udtRegB2BDetails(Itemcnt).PartyCode
                .RegB2B(Itemcnt).ParyStateCode = AccVch.udtRegB2BDetails(Itemcnt).ParyStateCode
                .RegB2B(Itemcnt).ActCentralCode = AccVch.udtRegB2BDetails(Itemcnt).ActCentralCode
                .RegB2B(Itemcnt).ItCCode = AccVch.udtRegB2BDetails(Itemcnt).ItCCode
                .RegB2B(Itemcnt).UnitCode = AccVch.udtRegB2BDetails(Itemcnt).UnitCode
                .RegB2B(Itemcnt).TypeOfDealer = AccVch.udtRegB2BDetails(Itemcnt).TypeOfDealer

            Next
' Target for errors in the supplier invoice section. The other fields are copied after it when no
' error was raised.
ErrB2B:
            If Err.Number <> 0 Then Throw Err.GetException()


            'Others
            ReDim Preserve .OFld(20)
            For Itemcnt = 0 To 19
                .OFld(Itemcnt) = AccVch.OFld(Itemcnt)
            Next

        End With
        ' Runs after every section was copied or skipped without an error.
        ' The save result is returned to the caller.
        Return SaveAllTransaction(TempTranDetails, Vchtype, CurrentUser, BooksFrom_Roman)
    End Function

End Class
