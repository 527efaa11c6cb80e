' Reads one voucher from the source database over BusyConn and saves it through
' GALRAZO.AccountingVoucherUDT. The header comes from the caller's recordset. The method then
' pulls other-info fields and narrations, ledger rows from Tran2, bill-wise references from Tran3,
' and one GST detail block chosen by the voucher's GST nature. All of it goes into one
' udtAccountingVch structure, which is saved in a single SetAccvchDetails call. After the save,
' the source Tran1 row is updated and the outcome is written to three logs. The method relies on
' the form-level BusyConn, CompInfo, C_MS, DollarUserName and CurrentRunningPosition.
Imports System.Runtime.InteropServices
Namespace BusyToDollar
Partial Public Class FrmImportVouchers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' RS must be positioned on the voucher's header row, because VchCode, VchType, Date, VchNo and
    ''' the GST and currency columns are all read from its current row. P_VchName is used only as
    ''' the label in SaveLog. Errors do not leave the method: the Catch block logs exceptions, and a
    ''' missing currency jumps to ErrHandler, so the caller never sees a failure.
    ''' </summary>
    Private Sub SaveAccountingVoucher(ByVal RS As ADODB.Recordset, ByVal P_VchName As String)
        ' Built up field by field through the whole method, then handed to
        ' C_AccVch.SetAccvchDetails in one call at the label before Catch.
        Dim mVchData As GALRAZO.AccountingVoucherUDT.udtAccountingVch
        Dim mRptMode As Integer
        Dim mErr As String = ""
        Dim C_AccVch As New GALRAZO.AccountingVoucherUDT
        Dim RSVchOtherInfo As New ADODB.Recordset
        Dim RSVch As New ADODB.Recordset
        Dim RSAgnstRef As New ADODB.Recordset
        Dim RSItemGST As New ADODB.Recordset
        Try
            ' The series code is turned into a name, the first two characters of that name are
            ' dropped, and the rest is looked up together with the voucher type to get the target
            ' series code. For example, a 10-character name keeps its last 8 characters. A name
            ' shorter than two characters gives a negative length to Right, which throws and lands
            ' in Catch.
            Dim MasterCode As String = BusyMasterCode2Name(RS.Fields("VchSeriesCode").Value.ToString())
            MasterCode = Microsoft.VisualBasic.Right(MasterCode, MasterCode.Length - 2)
            ' VchType is converted implicitly to Integer. It also decides which GST block runs
            ' below: 17 or 18 for item-wise GST, 16 or 19 together with a GSTRecType of 63 for B2B
            ' expense, and 15 for an empty default nature.
            mRptMode = RS.Fields("VchType").Value.ToString()
            Dim mVchCode As Long = RS.Fields("VchCode").Value.ToString()
            ' Vchcode stays 0 here, and each ledger row copies this 0 below, so the number in the
            ' target is left to SetAccvchDetails.
            mVchData.Vchcode = 0
            mVchData.SeriesCode = C_MS.MasterSeriesName2Code(MasterCode, mRptMode)
            mVchData.VchType = mRptMode
            mVchData.VchDate = RS.Fields("Date").Value
            mVchData.VchNo = RS.Fields("VchNo").Value.ToString.Trim
            ' Right-aligns the trimmed number in 20 characters, so "42" becomes 18 spaces followed
            ' by "42". A number longer than 20 characters is kept whole.
            mVchData.VchNo = mVchData.VchNo.PadLeft(20, " ")

            ' This sets a default GST nature, "Not Applicable" for every type except 15, which
            ' gets an empty string. Each GSTRecType test below may overwrite it, and the later
            ' sections compare GstNature against these exact texts.
            If Not mRptMode = 15 Then
                mVchData.GstNature = "Not Applicable"
            Else
                mVchData.GstNature = ""
            End If


            ' Each If is tested separately, so if more than one matched, the last one would win.
            ' With the shown codes, at most one applies per voucher.
            If RS.Fields("GSTRecType").Value = 1 Then
                mVchData.GstNature = "GST Payment to Government"
            End If

            If RS.Fields("GSTRecType").Value = 51 Then
                mVchData.GstNature = "Dr. Note Issued against Sale"
            End If

            If RS.Fields("GSTRecType").Value = 54 Then
                mVchData.GstNature = "Cr. Note Received against Purchase"
            End If

            If RS.Fields("GSTRecType").Value = 52 Then
                mVchData.GstNature = "Cr. Note Issued against Sale"
            End If

            If RS.Fields("GSTRecType").Value = 53 Then
                mVchData.GstNature = "Dr. Note Received against Purchase"
            End If

            If RS.Fields("GSTRecType").Value = 56 Then
                mVchData.GstNature = "Advance Receipt"
            End If

            ' Code 63 gives two spellings depending on the voucher type: "(B2B)" with no space for
            ' type 19, and with a space for type 16. The B2B section below accepts both spellings.
            ' Code 63 with any other type keeps the default nature.
            If RS.Fields("GSTRecType").Value = 63 And mRptMode = 19 Then
                mVchData.GstNature = "Registered Expense(B2B)"
            End If

            If RS.Fields("GSTRecType").Value = 63 And mRptMode = 16 Then
                mVchData.GstNature = "Registered Expense (B2B)"
            End If

            If RS.Fields("GSTRecType").Value = 66 Then
                mVchData.GstNature = "Tax Paid Expense (B2C)"
            End If

            If RS.Fields("GSTRecType").Value = 65 Then
                mVchData.GstNature = "Exempt Expense"
            End If

            If RS.Fields("GSTRecType").Value = 70 Then
                mVchData.GstNature = "Composition Expense"
            End If

            Dim IsRowDefault As Integer = 0
            RSVchOtherInfo.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' A client-side cursor is used, so RecordCount is a real count, and the > 0 test below
            ' can tell whether an other-info row exists.
            RSVchOtherInfo.Open("Select * From VchOtherInfo  Where VchCode=" & RS.Fields("VchCode").Value.ToString, BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            ' Sized 0..20. Only indexes 0..19 are filled, from columns OF1..OF20. If there is no
            ' other-info row, every element and both narrations stay empty.
            ReDim mVchData.OFld(20)
            mVchData.Narr1 = ""
            mVchData.Narr2 = ""
            If RSVchOtherInfo.RecordCount > 0 Then
                For IsRowDefault = 0 To 19
                    mVchData.OFld(IsRowDefault) = RSVchOtherInfo.Fields("OF" & IsRowDefault + 1).Value
                Next
                ' Narrations are cut to their first 80 characters. Only the first other-info row
                ' is read.
                mVchData.Narr1 = Microsoft.VisualBasic.Left(RSVchOtherInfo.Fields("Narration1").Value.ToString, 80)
                mVchData.Narr2 = Microsoft.VisualBasic.Left(RSVchOtherInfo.Fields("Narration2").Value.ToString, 80)
            End If
            Dim mTranType As String = "Regular"
            ' Val turns a null or non-numeric TranType into 0, so only a nonzero value marks the
            ' voucher as PDC.
            If Val(RS.Fields("TranType").Value.ToString) = 0 Then
                mTranType = "Regular"
            Else
                mTranType = "PDC"
            End If
            ' A regular voucher uses its own date with PDCType 0. A PDC voucher takes its date
            ' from StockUpdationDate with PDCType 1.
            If mTranType = "Regular" Then
                mVchData.PDCDate = RS.Fields("Date").Value
                mVchData.PDCType = 0
            Else
                mVchData.PDCDate = RS.Fields("StockUpdationDate").Value
                mVchData.PDCType = 1
            End If
            mVchData.NepaliDate = SetRomanDate_2_NepaliDate(RS.Fields("Date").Value)
            ' Addition binds tighter than &, so a financial year beginning in year N gives the
            ' text "N-(N+1)". The same value is copied to every ledger row and every reference
            ' row.
            mVchData.NepaliFY = Year(CompInfo.FYBegin) & "-" & Year(CompInfo.FYBegin) + 1
            mVchData.VchAmt = RS.Fields("VchAmtBaseCur").Value
            ' A fixed currency code and a rate of 1 apply unless CM5 names a currency.
            mVchData.CurrencyCode = 1391
            mVchData.CurrencyRate = 1
            ' When CM5 is positive, the currency is looked up by its source name and CurConRate
            ' becomes the rate. A lookup result of 0 stores a message and jumps to ErrHandler.
            ' That jump leaves the Try block, so Finally closes the recordsets and nothing is
            ' saved.
            If Val(RS.Fields("CM5").Value.ToString) > 0 Then
                mVchData.CurrencyCode = C_MS.MasterName2Code(BusyMasterCode2Name(RS.Fields("CM5").Value.ToString), 7)
                mVchData.CurrencyRate = RS.Fields("CurConRate").Value.ToString
                If mVchData.CurrencyCode = 0 Then
                    mErr = "Currency Master Not Found  (Name : " & BusyMasterCode2Name(RS.Fields("CM5").Value.ToString) & ")"
                    GoTo ErrHandler
                End If
            End If
            '================= Party Details ================================
            RSVch.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' Only Tran2 rows with RecType 1 or 5 are read, in SrNo order, so the target row
            ' numbers follow the source order.
            RSVch.Open("Select * From Tran2 Where  RecType  In (1,5)  and  VchCode=" & mVchCode & "   Order By SrNo", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            ' The party comes from the first fetched row. If the voucher has no such row, reading
            ' Fields at EOF throws and the voucher goes to Catch.
            mVchData.PartyCode = CreateMasterAuto(RSVch.Fields("MasterCode1").Value.ToString, 2)
            Dim mVchRow As Integer = 0
            Dim mSrNo As Integer = 0
            Dim mStr As String = ""

            While Not RSVch.EOF
                ' The array is grown one row ahead of the fill index, so its upper bound always
                ' stays one past the last filled row.
                ReDim Preserve mVchData.UdtTranBodyDetails(mSrNo + 1)
                ' The sign of Value1 gives the side: a negative value is a debit and anything else
                ' is a credit. For example, -500 gives DebitAmt 500, CreditAmt 0 and Amount -500.
                ' A value of 300 gives CreditAmt 300 and Amount 300. Zero is treated as a credit
                ' of 0.
                If RSVch.Fields("Value1").Value < 0 Then
                    mStr = "D"
                Else
                    mStr = "C"
                End If
                mVchRow = mSrNo
                ' SrNo is 1-based, while the array index is 0-based.
                mVchData.UdtTranBodyDetails(mSrNo).SrNo = mSrNo + 1
                mVchData.UdtTranBodyDetails(mSrNo).SeriesCode = mVchData.SeriesCode
                mVchData.UdtTranBodyDetails(mSrNo).DC_Nature = MasterDrCr2Code(mStr)
                mVchData.UdtTranBodyDetails(mSrNo).VchType = mVchData.VchType
                mVchData.UdtTranBodyDetails(mSrNo).VchDate = mVchData.VchDate
                mVchData.UdtTranBodyDetails(mSrNo).vchcode = mVchData.Vchcode
                mVchData.UdtTranBodyDetails(mSrNo).VchNo = mVchData.VchNo
                ' CreateMasterAuto is called again for each row, not just for the party, so every
                ' ledger in the voucher is resolved or created before the save.
                mVchData.UdtTranBodyDetails(mSrNo).Mastercode1 = CreateMasterAuto(RSVch.Fields("MasterCode1").Value.ToString, 2)
                mVchData.UdtTranBodyDetails(mSrNo).Narration = RSVch.Fields("ShortNar").Value.ToString
                mVchData.UdtTranBodyDetails(mSrNo).TransactionType = mTranType
                ' Amount keeps the signed source value in both branches. Only DebitAmt and
                ' CreditAmt are made positive.
                If mStr = "D" Then
                    mVchData.UdtTranBodyDetails(mSrNo).DebitAmt = RSVch.Fields("Value1").Value.ToString() * -1
                    mVchData.UdtTranBodyDetails(mSrNo).CreditAmt = 0
                    mVchData.UdtTranBodyDetails(mSrNo).Amount = RSVch.Fields("Value1").Value.ToString()
                ElseIf mStr = "C" Then
                    mVchData.UdtTranBodyDetails(mSrNo).DebitAmt = 0
                    mVchData.UdtTranBodyDetails(mSrNo).CreditAmt = RSVch.Fields("Value1").Value.ToString()
                    mVchData.UdtTranBodyDetails(mSrNo).Amount = RSVch.Fields("Value1").Value.ToString()
                End If
                ' The instrument type is derived from I2 through GetInstNo, and the instrument
                ' number is copied as text from C2.
                mVchData.UdtTranBodyDetails(mSrNo).InstType = GetInstNo(RSVch.Fields("I2").Value)
                mVchData.UdtTranBodyDetails(mSrNo).InstNo = RSVch.Fields("C2").Value.ToString()
                mVchData.UdtTranBodyDetails(mSrNo).CurrencyCode = mVchData.CurrencyCode
                mVchData.UdtTranBodyDetails(mSrNo).CurrencyRate = mVchData.CurrencyRate
                ' The voucher-level ledger rows carry no salesman data: all three slots are zeroed
                ' and disabled.
                mVchData.UdtTranBodyDetails(mSrNo).Saleman1 = 0
                mVchData.UdtTranBodyDetails(mSrNo).Saleman2 = 0
                mVchData.UdtTranBodyDetails(mSrNo).Saleman3 = 0
                mVchData.UdtTranBodyDetails(mSrNo).SalemanMode1 = 0
                mVchData.UdtTranBodyDetails(mSrNo).SalemanMode2 = 0
                mVchData.UdtTranBodyDetails(mSrNo).SalemanMode3 = 0
                mVchData.UdtTranBodyDetails(mSrNo).SalemanPer1 = 0
                mVchData.UdtTranBodyDetails(mSrNo).SalemanPer2 = 0
                mVchData.UdtTranBodyDetails(mSrNo).SalemanPer3 = 0

                mVchData.UdtTranBodyDetails(mSrNo).SalemanAmt1 = 0
                mVchData.UdtTranBodyDetails(mSrNo).SalemanAmt2 = 0
                mVchData.UdtTranBodyDetails(mSrNo).SalemanAmt3 = 0
                mVchData.UdtTranBodyDetails(mSrNo).SpcSalemanApplied1 = False
                mVchData.UdtTranBodyDetails(mSrNo).SpcSalemanApplied2 = False
                mVchData.UdtTranBodyDetails(mSrNo).SpcSalemanApplied3 = False
                mVchData.UdtTranBodyDetails(mSrNo).NepaliDate = mVchData.NepaliDate
                mVchData.UdtTranBodyDetails(mSrNo).NepaliFY = mVchData.NepaliFY
                mSrNo = mSrNo + 1
                RSVch.MoveNext()
            End While

            '======================== Against Ref ===========================
            Dim mAgRefSrNo As Integer = 0
            RSAgnstRef.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' The inner select adds BrkCode, which is the CM3 of the reference's account in
            ' Master1 and is used below as SaleMan1. Rows are sorted by account, then account row,
            ' then SrNo, so each account's references stay together.
            RSAgnstRef.Open("Select *,(Select Top 1 Master1.CM3 From Master1 Where Master1.Code=Tran3.MasterCode1) as BrkCode From Tran3 Where RecType=1  and   VchCode=" & RS.Fields("VchCode").Value.ToString() & "     Order BY MasterCode1,ItemSrNo,SrNo   ", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            While Not RSAgnstRef.EOF
                Dim mAccountCode As Long = CreateMasterAuto(RSAgnstRef.Fields("MasterCode1").Value.ToString, 2)
                ' References are kept only for accounts whose parent group passes IsDebtorCredtor.
                ' For any other account the empty Then branch skips the row, and mAgRefSrNo does
                ' not advance.
                If Not IsDebtorCredtor(C_MS.MasterCode2ParGrpCode(mAccountCode)) Then
                Else

                    ' The array is grown one past the fill index, the same way as the ledger rows,
                    ' and is indexed only by kept references.
                    ReDim Preserve mVchData.udtMasterOpnDetails(mAgRefSrNo + 1)
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).AccountRow = RSAgnstRef.Fields("ItemSrNo").Value.ToString
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).SrNo = RSAgnstRef.Fields("SrNo").Value.ToString()
                    ' An ItemSrNo of 0 means the reference has no account row of its own. The
                    ' account row is then taken from the SrNo of this account's RecType 1 line in
                    ' Tran2 for the same voucher. If there is no such line, reading SrNo throws
                    ' and the voucher goes to Catch.
                    If mVchData.udtMasterOpnDetails(mAgRefSrNo).AccountRow = 0 Then
                        Dim RsRF As New ADODB.Recordset
                        If RsRF.State = ADODB.ObjectStateEnum.adStateOpen Then
                            RsRF.Clone(ADODB.LockTypeEnum.adLockUnspecified)
                        End If
                        RsRF.Open("Select SrNo From Tran2 Where RecType=1  and MasterCode1=" & RSAgnstRef.Fields("MasterCode1").Value.ToString & " and   VchCode=" & RS.Fields("VchCode").Value.ToString & "      ", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                        mVchData.udtMasterOpnDetails(mAgRefSrNo).AccountRow = RsRF.Fields("SrNo").Value.ToString()
                        RsRF.Close()
                    End If
                    ' Method 1 maps to "New Ref." and 2 to "Adj. Ref.". Any other value, including
                    ' a null that Val reads as 0, maps to "Append Ref.". RefCode is 0 in every
                    ' case.
                    If Val(RSAgnstRef.Fields("Method").Value.ToString()) = 1 Then
                        mVchData.udtMasterOpnDetails(mAgRefSrNo).Method = "New Ref."
                        mVchData.udtMasterOpnDetails(mAgRefSrNo).RefCode = 0
                    ElseIf Val(RSAgnstRef.Fields("Method").Value.ToString()) = 2 Then
                        mVchData.udtMasterOpnDetails(mAgRefSrNo).Method = "Adj. Ref."
                        mVchData.udtMasterOpnDetails(mAgRefSrNo).RefCode = 0
                    Else
                        mVchData.udtMasterOpnDetails(mAgRefSrNo).Method = "Append Ref."
                        mVchData.udtMasterOpnDetails(mAgRefSrNo).RefCode = 0
                    End If

                    mVchData.udtMasterOpnDetails(mAgRefSrNo).MasterCode = mAccountCode
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).RefNo = RSAgnstRef.Fields("No").Value.ToString().Trim
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).Dated = RSAgnstRef.Fields("Date").Value
                    ' The source sign is flipped, so a positive Amount here means a debit. For
                    ' example, Value1 -1000 gives Amount 1000, DC_Nature 1 and DebitAmt 1000.
                    ' Value1 250 gives Amount -250, DC_Nature 2 and CreditAmt 250. Zero falls to
                    ' the credit side with CreditAmt 0.
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).Amount = RSAgnstRef.Fields("Value1").Value * -1
                    If mVchData.udtMasterOpnDetails(mAgRefSrNo).Amount > 0 Then
                        mVchData.udtMasterOpnDetails(mAgRefSrNo).DC_Nature = 1
                        mVchData.udtMasterOpnDetails(mAgRefSrNo).DebitAmt = mVchData.udtMasterOpnDetails(mAgRefSrNo).Amount
                    Else
                        mVchData.udtMasterOpnDetails(mAgRefSrNo).DC_Nature = 2
                        mVchData.udtMasterOpnDetails(mAgRefSrNo).CreditAmt = mVchData.udtMasterOpnDetails(mAgRefSrNo).Amount * -1
                    End If
                    ' The original bill amount is made positive. When it is 0, it falls back to
                    ' whichever of DebitAmt or CreditAmt was set. For example, NewrefAmount -800
                    ' gives 800, while 0 on a 1000 debit gives 1000.
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).OrgnalBillAmt = RSAgnstRef.Fields("NewrefAmount").Value
                    If mVchData.udtMasterOpnDetails(mAgRefSrNo).OrgnalBillAmt < 0 Then
                        mVchData.udtMasterOpnDetails(mAgRefSrNo).OrgnalBillAmt = mVchData.udtMasterOpnDetails(mAgRefSrNo).OrgnalBillAmt * -1
                    End If
                    If mVchData.udtMasterOpnDetails(mAgRefSrNo).OrgnalBillAmt = 0 And mVchData.udtMasterOpnDetails(mAgRefSrNo).DebitAmt > 0 Then
                        mVchData.udtMasterOpnDetails(mAgRefSrNo).OrgnalBillAmt = mVchData.udtMasterOpnDetails(mAgRefSrNo).DebitAmt
                    End If
                    If mVchData.udtMasterOpnDetails(mAgRefSrNo).OrgnalBillAmt = 0 And mVchData.udtMasterOpnDetails(mAgRefSrNo).CreditAmt > 0 Then
                        mVchData.udtMasterOpnDetails(mAgRefSrNo).OrgnalBillAmt = mVchData.udtMasterOpnDetails(mAgRefSrNo).CreditAmt
                    End If

                    mVchData.udtMasterOpnDetails(mAgRefSrNo).DueDate = RSAgnstRef.Fields("DueDate").Value


                    ' The multi-currency amount follows the sign-flipped Amount, while
                    ' DefaultAmtRS and DefCurrencyAmt below keep Value1's original sign.
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).MultiCur = mVchData.CurrencyCode
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).MiltiCurrAmt = mVchData.udtMasterOpnDetails(mAgRefSrNo).Amount
                    ' Every reference is put in the group found under the name "Default" with
                    ' master type 115.
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).RefGrp = C_MS.MasterName2Code("Default", 115)
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).Narration = RSAgnstRef.Fields("Narration").Value.ToString()
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).MultiCurrSrno = 0
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).DefaultAmtRS = RSAgnstRef.Fields("Value1").Value
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).CurrencyCode = mVchData.CurrencyCode
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).CurrencyRate = mVchData.CurrencyRate
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).DefCurrencyAmt = RSAgnstRef.Fields("Value1").Value

                    mVchData.udtMasterOpnDetails(mAgRefSrNo).SaleMan1 = RSAgnstRef.Fields("BrkCode").Value
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).SaleMan2 = 0
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).SaleMan3 = 0
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).SaleManEnable1 = False
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).SaleManEnable2 = False
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).SaleManEnable3 = False
                    ' Salesman slot 1 is enabled only when the account's CM3 value is positive.
                    ' Slots 2 and 3 always stay empty.
                    If mVchData.udtMasterOpnDetails(mAgRefSrNo).SaleMan1 > 0 Then
                        mVchData.udtMasterOpnDetails(mAgRefSrNo).SaleManEnable1 = True
                    End If
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).NepaliDate = ""
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).NepaliFY = ""
                    ' The Nepali date is cleared and then recomputed from the reference's own
                    ' date. The fiscal-year text comes from the company year, not from this date.
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).NepaliDate = SetRomanDate_2_NepaliDate(RSAgnstRef.Fields("Date").Value)
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).NepaliFY = Year(CompInfo.FYBegin) & "-" & Year(CompInfo.FYBegin) + 1
                    mVchData.udtMasterOpnDetails(mAgRefSrNo).RomanDated = RSAgnstRef.Fields("Date").Value
                    mAgRefSrNo = mAgRefSrNo + 1

                End If
                RSAgnstRef.MoveNext()
            End While


            '================= ITEM WISE GST SUMMARIZED VOUCHER ============================

            RSItemGST.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' Only types 17 and 18 read item-wise GST here, and they fill udtAdvReceiptDetails,
            ' the same array the advance-receipt block uses.
            If mRptMode = 17 Or mRptMode = 18 Then
                RSItemGST.Open("Select   * From  VchGSTSumItemWise  Where VchCode=" & mVchCode & "   Order By ItemSrNo", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                ' With no item-wise rows, control jumps straight to the save. The advance-receipt,
                ' B2B and GST-payment sections below are skipped as well.
                If RSItemGST.RecordCount = 0 Then GoTo SkipbyItemWiseGSt4RCM
                mAgRefSrNo = 0
                While Not RSItemGST.EOF
                    ' The index is restarted at 0 above, and the array is grown one past it, the
                    ' same way as the other detail arrays.
                    ReDim Preserve mVchData.udtAdvReceiptDetails(mAgRefSrNo + 1)
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).SrNo = mAgRefSrNo + 1
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).PartyCode = CreateMasterAuto(RSItemGST.Fields("PartyCode").Value, 2)
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).PartyStateCode = CreateMasterAuto(RSItemGST.Fields("PartyStateCode").Value, 56)
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).StateCode = mVchData.udtAdvReceiptDetails(mAgRefSrNo).PartyStateCode
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).LocalInterstate = RSItemGST.Fields("LocType").Value
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).RefNo = RSItemGST.Fields("OrgVchNo").Value
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).Dated = ConvertStrToDate(RSItemGST.Fields("OrgVchDate").Value)
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).AdvAmt = RSItemGST.Fields("TaxableAmt").Value
                    ' The total rate is TaxRate plus TaxRate1. For a local row with TaxRate 9 and
                    ' TaxRate1 9, the total is 18, CGST is 9 and SGST is 9. For a non-local row,
                    ' TaxRate and TaxAmt alone go to IGST, and the CGST and SGST fields are zero.
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).TaxRate = RSItemGST.Fields("TaxRate").Value + RSItemGST.Fields("TaxRate1").Value
                    If mVchData.udtAdvReceiptDetails(mAgRefSrNo).LocalInterstate = 0 Then
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).CGSTPer = RSItemGST.Fields("TaxRate").Value
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).SGSTPer = RSItemGST.Fields("TaxRate1").Value
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).IGSTPer = 0
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).CGSTAmt = RSItemGST.Fields("TaxAmt").Value
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).SGSTAmt = RSItemGST.Fields("TaxAmt1").Value
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).IGSTAmt = 0
                    Else
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).CGSTPer = 0
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).SGSTPer = 0
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).IGSTPer = RSItemGST.Fields("TaxRate").Value
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).CGSTAmt = 0
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).SGSTAmt = 0
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).IGSTAmt = RSItemGST.Fields("TaxAmt").Value
                    End If
                    ' Both AdvAmt and TaxAmt take the taxable amount in this block. The
                    ' advance-receipt block instead takes AdvAmt from D1.
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).TaxAmt = RSItemGST.Fields("TaxableAmt").Value
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).HSNNo = RSItemGST.Fields("HSNCode").Value
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).UNIT = CreateMasterAuto(RSItemGST.Fields("CM1").Value, 8)
                    ' I1 is mapped to ITC as follows: 0 gives 0, 3 gives 1, 2 gives 2, and any
                    ' other value gives 3.
                    If RSItemGST.Fields("I1").Value = 0 Then
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).ITC = 0
                    ElseIf RSItemGST.Fields("I1").Value = 3 Then
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).ITC = 1
                    ElseIf RSItemGST.Fields("I1").Value = 2 Then
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).ITC = 2
                    Else
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).ITC = 3
                    End If

                    ' The I3 code is translated with one table for the two sale-side note natures
                    ' and with another table for every other nature. A code missing from the
                    ' chosen table leaves TranNature at whatever value the element already had.
                    If mVchData.GstNature = "Dr. Note Issued against Sale" Or mVchData.GstNature = "Cr. Note Issued against Sale" Then
                        Select Case RSItemGST.Fields("I3").Value

                            Case 10
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 0
                            Case 2
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 1
                            Case 3
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 2
                            Case 6
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 3
                            Case 7
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 4
                            Case 8
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 5
                            Case 4
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 6
                            Case 5
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 7
                            Case 12
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 8
                            Case 13
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 9
                            Case 14
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 10
                            Case 15
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 0
                        End Select
                    Else
                        Select Case RSItemGST.Fields("I3").Value

                            Case 10
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 0
                            Case 9
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 1
                            Case 11
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 2
                            Case 6
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 3
                            Case 7
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 4
                            Case 8
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 5
                            Case 16
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 6
                            Case 17
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 7
                            Case 14
                                mVchData.udtAdvReceiptDetails(mAgRefSrNo).TranNature = 8

                        End Select
                    End If

                    mAgRefSrNo = mAgRefSrNo + 1
                    RSItemGST.MoveNext()
                End While
            End If

            '###############################################
            '####### A DV #######################################
            If mVchData.GstNature = "Advance Receipt" Then
                ' Runs only when GSTRecType was 56. It reads the same item-wise table into
                ' udtAdvReceiptDetails, starting again from index 0.
                RSItemGST.Open("Select   * From  VchGSTSumItemWise  Where VchCode=" & mVchCode & "   Order By ItemSrNo", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                ' No rows means a direct jump to the save, which also skips the B2B and
                ' GST-payment sections.
                If RSItemGST.RecordCount = 0 Then GoTo SkipbyItemWiseGSt4RCM
                mAgRefSrNo = 0
                While Not RSItemGST.EOF
                    ReDim Preserve mVchData.udtAdvReceiptDetails(mAgRefSrNo + 1)
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).SrNo = mAgRefSrNo + 1
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).PartyCode = CreateMasterAuto(RSItemGST.Fields("PartyCode").Value, 2)
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).PartyStateCode = CreateMasterAuto(RSItemGST.Fields("PartyStateCode").Value, 56)
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).StateCode = mVchData.udtAdvReceiptDetails(mAgRefSrNo).PartyStateCode
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).LocalInterstate = RSItemGST.Fields("LocType").Value
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).RefNo = RSItemGST.Fields("OrgVchNo").Value
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).Dated = ConvertStrToDate(RSItemGST.Fields("OrgVchDate").Value)
                    ' The advance amount comes from D1, while TaxAmt below still takes the taxable
                    ' amount.
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).AdvAmt = RSItemGST.Fields("D1").Value
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).TaxRate = RSItemGST.Fields("TaxRate").Value + RSItemGST.Fields("TaxRate1").Value
                    If mVchData.udtAdvReceiptDetails(mAgRefSrNo).LocalInterstate = 0 Then
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).CGSTPer = RSItemGST.Fields("TaxRate").Value
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).SGSTPer = RSItemGST.Fields("TaxRate1").Value
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).IGSTPer = 0
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).CGSTAmt = RSItemGST.Fields("TaxAmt").Value
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).SGSTAmt = RSItemGST.Fields("TaxAmt1").Value
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).IGSTAmt = 0
                    Else
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).CGSTPer = 0
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).SGSTPer = 0
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).IGSTPer = RSItemGST.Fields("TaxRate").Value
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).CGSTAmt = 0
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).SGSTAmt = 0
                        mVchData.udtAdvReceiptDetails(mAgRefSrNo).IGSTAmt = RSItemGST.Fields("TaxAmt").Value
                    End If
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).TaxAmt = RSItemGST.Fields("TaxableAmt").Value
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).HSNNo = RSItemGST.Fields("HSNCode").Value
                    mVchData.udtAdvReceiptDetails(mAgRefSrNo).UNIT = CreateMasterAuto(RSItemGST.Fields("CM1").Value, 8)
                    mAgRefSrNo = mAgRefSrNo + 1
                    RSItemGST.MoveNext()
                End While
            End If


            '====================== SAVE REG EX B2B =======================
            If mVchData.GstNature = "Registered Expense(B2B)" Or mVchData.GstNature = "Registered Expense (B2B)" Then
                RSItemGST.Open("Select   * From  VchGSTSumItemWise  Where VchCode=" & mVchCode & "   Order By ItemSrNo", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                If RSItemGST.RecordCount = 0 Then GoTo SkipbyItemWiseGSt4RCM

                mAgRefSrNo = 0
                While Not RSItemGST.EOF
                    ReDim Preserve mVchData.udtRegB2BDetails(mAgRefSrNo + 1)
                    ' Account, party and state are stored twice: as names through
                    ' BusyMasterCode2Name, and as target codes through CreateMasterAuto.
                    mVchData.udtRegB2BDetails(mAgRefSrNo).AccountName = BusyMasterCode2Name(RSItemGST.Fields("PartyCode").Value)
                    mVchData.udtRegB2BDetails(mAgRefSrNo).PurInvNo = RSItemGST.Fields("Vchno").Value
                    mVchData.udtRegB2BDetails(mAgRefSrNo).PurInvDate = RSItemGST.Fields("VchDate").Value
                    mVchData.udtRegB2BDetails(mAgRefSrNo).HSNCode = RSItemGST.Fields("HSNCode").Value
                    mVchData.udtRegB2BDetails(mAgRefSrNo).Unit = CreateMasterAuto(RSItemGST.Fields("CM1").Value, 8)
                    mVchData.udtRegB2BDetails(mAgRefSrNo).Taxableamt = RSItemGST.Fields("TaxableAmt").Value
                    mVchData.udtRegB2BDetails(mAgRefSrNo).GstRate = RSItemGST.Fields("TaxRate").Value + RSItemGST.Fields("TaxRate1").Value
                    If RSItemGST.Fields("LocType").Value = 0 Then
                        mVchData.udtRegB2BDetails(mAgRefSrNo).CGStRate = RSItemGST.Fields("TaxRate").Value
                        mVchData.udtRegB2BDetails(mAgRefSrNo).SGStRate = RSItemGST.Fields("TaxRate1").Value
                        mVchData.udtRegB2BDetails(mAgRefSrNo).IGStRate = 0
                        mVchData.udtRegB2BDetails(mAgRefSrNo).CGST = RSItemGST.Fields("TaxAmt").Value
                        mVchData.udtRegB2BDetails(mAgRefSrNo).SGST = RSItemGST.Fields("TaxAmt1").Value
                        mVchData.udtRegB2BDetails(mAgRefSrNo).IGST = 0
                    Else
                        mVchData.udtRegB2BDetails(mAgRefSrNo).CGStRate = 0
                        mVchData.udtRegB2BDetails(mAgRefSrNo).SGStRate = 0
                        mVchData.udtRegB2BDetails(mAgRefSrNo).IGStRate = RSItemGST.Fields("TaxRate").Value
                        mVchData.udtRegB2BDetails(mAgRefSrNo).CGST = 0
                        mVchData.udtRegB2BDetails(mAgRefSrNo).SGST = 0
                        mVchData.udtRegB2BDetails(mAgRefSrNo).IGST = RSItemGST.Fields("TaxAmt").Value
                    End If

                    '~~~ Field Does not exist in Busy
                    mVchData.udtRegB2BDetails(mAgRefSrNo).ITC = 0
                    mVchData.udtRegB2BDetails(mAgRefSrNo).Party = BusyMasterCode2Name(RSItemGST.Fields("PartyCode").Value)

                    'not applicable in busy
                    mVchData.udtRegB2BDetails(mAgRefSrNo).TaxCat = 0
                    mVchData.udtRegB2BDetails(mAgRefSrNo).TaxCat = 0
                    '---------------------------------
                    mVchData.udtRegB2BDetails(mAgRefSrNo).State = BusyMasterCode2Name(RSItemGST.Fields("PartyStateCode").Value)
                    mVchData.udtRegB2BDetails(mAgRefSrNo).StateCode = CreateMasterAuto(RSItemGST.Fields("PartyStateCode").Value, 56)
                    mVchData.udtRegB2BDetails(mAgRefSrNo).ActCentral = RSItemGST.Fields("LocType").Value

                    mVchData.udtRegB2BDetails(mAgRefSrNo).AccountCode = CreateMasterAuto(RSItemGST.Fields("PartyCode").Value, 2)
                    mVchData.udtRegB2BDetails(mAgRefSrNo).PartyCode = CreateMasterAuto(RSItemGST.Fields("PartyCode").Value, 2)
                    ' The state code already resolved for StateCode is reused as a Long rather
                    ' than looked up again.
                    mVchData.udtRegB2BDetails(mAgRefSrNo).ParyStateCode = CType(mVchData.udtRegB2BDetails(mAgRefSrNo).StateCode, Long)
                    mVchData.udtRegB2BDetails(mAgRefSrNo).ActCentralCode = mVchData.udtRegB2BDetails(mAgRefSrNo).AccountCode
                    mVchData.udtRegB2BDetails(mAgRefSrNo).ItCCode = 0
                    mVchData.udtRegB2BDetails(mAgRefSrNo).UnitCode = CreateMasterAuto(RSItemGST.Fields("CM1").Value, 8)
                    mVchData.udtRegB2BDetails(mAgRefSrNo).TypeOfDealer = 1
                    mAgRefSrNo = mAgRefSrNo + 1
                    RSItemGST.MoveNext()

                End While
            End If

            'GST Payment With Government #############################################
            If mVchData.GstNature = "GST Payment to Government" Then
                ' GST payment details come from GSTInfo rather than from the item-wise table. An
                ' empty result jumps to the save without payment details.
                RSItemGST.Open("Select   * From  GSTInfo  Where VchCode=" & mVchCode & " ", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                If RSItemGST.RecordCount = 0 Then GoTo SkipbyItemWiseGSt4RCM
                mAgRefSrNo = 0
                ' udtMasterGstPymtDetails is a single structure, not an array, so if GSTInfo has
                ' several rows for the voucher, each row overwrites the previous one and the last
                ' row wins.
                While Not RSItemGST.EOF

                    mVchData.udtMasterGstPymtDetails.PayMentType = "Regular Payment"
                    mVchData.udtMasterGstPymtDetails.PayMentID = 0
                    mVchData.udtMasterGstPymtDetails.I1 = 0
                    mVchData.udtMasterGstPymtDetails.RecType = 0
                    mVchData.udtMasterGstPymtDetails.RecTypeID = 1
                    mVchData.udtMasterGstPymtDetails.Description = ""
                    mVchData.udtMasterGstPymtDetails.PeriodEnding = RSItemGST.Fields("Date").Value
                    mVchData.udtMasterGstPymtDetails.TaxCGST = RSItemGST.Fields("CGSTAmt").Value
                    mVchData.udtMasterGstPymtDetails.TaxSGST = RSItemGST.Fields("SGSTAmt").Value
                    mVchData.udtMasterGstPymtDetails.TaxIGST = RSItemGST.Fields("IGSTAmt").Value
                    ' Each total is the sum of its three heads. For example, CGST 100, SGST 100
                    ' and IGST 0 give TotalTax 200. Interest comes from D1..D3, penalty from
                    ' D6..D8 and late fee from D11..D13.
                    mVchData.udtMasterGstPymtDetails.TotalTax = mVchData.udtMasterGstPymtDetails.TaxCGST + mVchData.udtMasterGstPymtDetails.TaxSGST + mVchData.udtMasterGstPymtDetails.TaxIGST
                    mVchData.udtMasterGstPymtDetails.IntCGST = RSItemGST.Fields("D1").Value
                    mVchData.udtMasterGstPymtDetails.IntSGST = RSItemGST.Fields("D2").Value
                    mVchData.udtMasterGstPymtDetails.IntIGST = RSItemGST.Fields("D3").Value
                    mVchData.udtMasterGstPymtDetails.TotalInt = mVchData.udtMasterGstPymtDetails.IntCGST + mVchData.udtMasterGstPymtDetails.IntSGST + mVchData.udtMasterGstPymtDetails.IntIGST
                    mVchData.udtMasterGstPymtDetails.PenlCGST = RSItemGST.Fields("D6").Value
                    mVchData.udtMasterGstPymtDetails.PenlSGST = RSItemGST.Fields("D7").Value
                    mVchData.udtMasterGstPymtDetails.PenlIGST = RSItemGST.Fields("D8").Value
                    mVchData.udtMasterGstPymtDetails.TotalPen = mVchData.udtMasterGstPymtDetails.PenlCGST + mVchData.udtMasterGstPymtDetails.PenlSGST + mVchData.udtMasterGstPymtDetails.PenlIGST
                    mVchData.udtMasterGstPymtDetails.LateFCGST = RSItemGST.Fields("D11").Value
                    mVchData.udtMasterGstPymtDetails.LateFSGST = RSItemGST.Fields("D12").Value
                    mVchData.udtMasterGstPymtDetails.LateFIGST = RSItemGST.Fields("D13").Value
                    mVchData.udtMasterGstPymtDetails.TotalLatefee = mVchData.udtMasterGstPymtDetails.LateFCGST + mVchData.udtMasterGstPymtDetails.LateFSGST + mVchData.udtMasterGstPymtDetails.LateFIGST
                    mVchData.udtMasterGstPymtDetails.ChallaNo = RSItemGST.Fields("ChallanNo").Value
                    mVchData.udtMasterGstPymtDetails.ChallanDate = ConvertStrToDate(RSItemGST.Fields("ChallanDate").Value)
                    mVchData.udtMasterGstPymtDetails.ChequeNo = RSItemGST.Fields("ChequeNo").Value
                    mVchData.udtMasterGstPymtDetails.ChequeDate = ConvertStrToDate(RSItemGST.Fields("ChequeDate").Value)
                    mVchData.udtMasterGstPymtDetails.BankName = RSItemGST.Fields("BankName").Value
                    mVchData.udtMasterGstPymtDetails.BankCode = RSItemGST.Fields("BankCode").Value
                    RSItemGST.MoveNext()

                End While
            End If

' Every path that did not fail or jump to ErrHandler reaches this label, whether through the GoTo
' jumps above or after the last section.
SkipbyItemWiseGSt4RCM:
            ' The whole structure is saved in one call. A failure here, or in anything after it,
            ' lands in Catch.
            C_AccVch.SetAccvchDetails(mVchData, mRptMode, DollarUserName, CompInfo.BooksFrom_Roman)
            ' Copies Stamp into D1 on the source Tran1 row for this voucher. This happens only
            ' after SetAccvchDetails returned, so a voucher whose save threw keeps its old D1. If
            ' this update itself fails, Catch logs an error even though the save already ran.
            BusyConn.Execute("Update Tran1  Set D1=Stamp Where VchCode=" & RS.Fields("VchCode").Value.ToString())
            ' Success is written to both the import log and the error log file, keyed by voucher
            ' name, date and number.
            SaveLog(P_VchName, mVchData.VchDate, mVchData.VchNo, "Voucher Save Successfully !")
            SaveErrorToErrorLogFile(CurrentRunningPosition, Trim(RS.Fields("VchNo").Value), Trim(RS.Fields("Date").Value), "Voucher Save Successfully !")
        Catch Ex As Exception
            ' Vouchers that fail are logged to three places (the error log file, a text file and
            ' SaveLog) and are not rethrown, so the caller can go on to the next voucher.
            SaveErrorToErrorLogFile(CurrentRunningPosition, Trim(RS.Fields("VchNo").Value), Trim(RS.Fields("Date").Value), GetErrorDetails(Ex))
            SaveTextFile("Error", "Saving Error " & Ex.ToString)
            SaveLog(P_VchName, mVchData.VchDate, mVchData.VchNo, Ex.ToString)
        Finally
            ' Each recordset is closed only if it is still open. This covers normal completion,
            ' exceptions, and the GoTo out of Try to ErrHandler.
            If RSVchOtherInfo.State = ADODB.ObjectStateEnum.adStateOpen Then RSVchOtherInfo.Close()
            If RSVch.State = ADODB.ObjectStateEnum.adStateOpen Then RSVch.Close()
            If RSAgnstRef.State = ADODB.ObjectStateEnum.adStateOpen Then RSAgnstRef.Close()
            If RSItemGST.State = ADODB.ObjectStateEnum.adStateOpen Then RSItemGST.Close()
        End Try
        ' Keeps the normal path and the Catch path from falling into ErrHandler.
        Exit Sub
ErrHandler:
        ' Reached only through the missing-currency jump. It logs mErr in the same three places as
        ' Catch, after Finally has already closed the recordsets.
        SaveErrorToErrorLogFile(CurrentRunningPosition, Trim(RS.Fields("VchNo").Value), Trim(RS.Fields("Date").Value), mErr)
        SaveTextFile("Error", "Saving Error " & mErr)
        SaveLog(P_VchName, mVchData.VchDate, mVchData.VchNo, mErr)

    End Sub

End Class
End Namespace
