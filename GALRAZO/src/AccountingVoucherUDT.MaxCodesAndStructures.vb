' Reads the next free voucher code and the next opening-reference code from the database, turns
' yes/no text into a Boolean, and declares the nested structures that hold an accounting voucher
' in memory. Both code functions send an aggregate MAX query through
' GlobalConstant.C_EQ.RunSqlQueryReturn and add one to the result, so the code they return is only
' reserved once a row using it is saved. A voucher is built as a header structure
' (TranHeaderDetails or udtAccountingVch) whose array members hold row structures and GST, TDS,
' TCS, advance-receipt, reference and cost-centre records. Because these are structures, copying a
' header copies its scalar fields, but the copy and the original share the same arrays.
Imports System.Data.SqlClient
Partial Public Class AccountingVoucherUDT
    ''' <summary>
    ''' Returns MAX(Vchcode) from Tran1 plus one. For example, a highest code of 57 gives 58. When
    ''' the table is empty, MAX yields a single NULL row, so the result is 1. The one is added to
    ''' the field value before CLng converts it, so a non-integer column value is rounded after the
    ''' addition.
    ''' </summary>
    Public Function TranMaxCode() As Long
        Dim rs As ADODB.Recordset
        Dim maxCode As Long = 0
        rs = New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseServer
        rs = GlobalConstant.C_EQ.RunSqlQueryReturn("Select Max(Vchcode) from Tran1 ", 1)
        ' When the recordset does not report a positive RecordCount, maxCode keeps its starting 0,
        ' so callers can get 0 rather than 1.
        If rs.RecordCount > 0 Then
            If IsDBNull(rs.Fields(0).Value) Then
                maxCode = 1
            Else
                maxCode = CLng(rs.Fields(0).Value + 1)
            End If
        End If
        Return maxCode
    End Function
    ''' <summary>
    ''' Returns MAX(RefCode) from MasterOpening plus one, or 1 when the table has no rows and MAX is
    ''' NULL. For example, a highest RefCode of 12 gives 13. Unlike TranMaxCode, the fallback is 1
    ''' whatever the row count reports, because the default is set before the loop runs.
    ''' </summary>
    Public Function GetMax_RefCode() As Long
        Dim rs As ADODB.Recordset
        Dim maxRef As Long = 1
        rs = New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rs = GlobalConstant.C_EQ.RunSqlQueryReturn("SELECT max(RefCode) as mxRef FROM MasterOpening ", 1)
        ' The aggregate query returns a single row, so this loop normally runs once. If several
        ' rows did arrive, the last non-null one would decide the result.
        Do While Not rs.EOF
            If Not IsDBNull(rs.Fields("mxRef").Value) Then maxRef = CLng(rs.Fields("mxRef").Value + 1)
            rs.MoveNext()
        Loop
        Return maxRef
    End Function
    ''' <summary>
    ''' Accepts "y", "yes" and "true" in any letter case, plus "-1", which is how Visual Basic
    ''' writes True as a number. Any other text, including "1", "N" and an empty string, returns
    ''' False.
    ''' </summary>
    Public Function MasterYesNo2TrueFalse(ByVal YesNoType As String) As Boolean
        ' Or, unlike OrElse, evaluates every comparison before deciding, so UCase runs several
        ' times on each call.
        If UCase(YesNoType) = "Y" Or UCase(YesNoType) = "YES" Or YesNoType = "-1" Or YesNoType = "y" Or UCase(YesNoType) = "TRUE" Or YesNoType = "True" Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Turns an empty string into 0 and passes everything else to CDbl. For example, "12.5" gives
    ''' 12.5. Visual Basic's = treats Nothing as equal to "", so a Nothing argument also returns 0.
    ''' Whitespace or non-numeric text such as "abc" reaches CDbl, which throws
    ''' InvalidCastException. CDbl reads the text using the current culture's number format.
    ''' </summary>
    Private Function Text2Dbl(ByVal P_Val As String) As Double
        If P_Val = "" Then
            Return 0
        Else
            Return CDbl(P_Val)
        End If
    End Function
    ''' <summary>
    ''' In-memory header of one voucher: its identifying codes and dates, narration, amount,
    ''' currency and post-dated or clearing details, followed by arrays of the rows and sub-records
    ''' that belong to it. Every array member is Nothing until it is ReDim'd, so code that reads the
    ''' arrays must check for Nothing or an upper bound first. Date members that are never set hold
    ''' Date.MinValue.
    ''' </summary>
    Structure TranHeaderDetails
        Dim SeriesCode As Long
        Dim TranType As Long
        Dim VchType As Long
        Dim VchDate As Date       'Modified on 14 MAR 2005
        Dim VchCode As Long
        Dim AutoVchNo As Long
        Dim Vchno As String
        Dim GstNature As String
        Dim Narr1 As String
        Dim Narr2 As String
        Dim Amount As Double
        ''' <summary>
        ''' A string array that, like the other arrays here, starts as Nothing.
        ''' </summary>
        Dim OFld() As String
        Dim PDCDate As Date
        Dim PDCType As Long
        Dim ClrVch As Boolean
        Dim ClrDate As Date
        Dim CurrencyCode As Long
        Dim CurrencyRate As Double
        Dim V1 As Double
        Dim V2 As Double
        Dim V3 As Double
        Dim V4 As Double       'Modified on 14 MAR 2005
        Dim V5 As Double
        Dim V6 As Double
        Dim V7 As Double        'Modified on 14 MAR 2005
        Dim V8 As Double
        Dim V9 As Double
        Dim V10 As Double
        Dim V11 As Double
        Dim V12 As Double
        Dim V13 As Double
        Dim V14 As Double
        Dim V15 As Double
        Dim V16 As Double
        Dim V17 As Double
        Dim V18 As Double
        Dim V19 As Double
        Dim V20 As Double
        Dim D1 As Double
        Dim D2 As Double
        Dim T1 As String
        Dim T2 As String
        Dim T3 As String
        Dim T4 As String
        Dim T5 As String
        Dim T6 As String
        Dim T7 As String
        Dim T8 As String
        Dim T9 As String
        Dim T10 As String
        Dim T11 As String
        Dim T12 As String
        Dim T13 As String
        Dim T14 As String
        Dim T15 As String
        Dim T16 As String
        Dim T17 As String
        Dim T18 As String
        Dim T19 As String
        Dim T20 As String
        Dim T21 As String
        Dim T22 As String
        Dim T23 As String
        Dim T24 As String
        Dim T25 As String
        Dim NepaliDate As String
        Dim NepaliFY As String
        ''' <summary>
        ''' The voucher's rows, one TranBodyDetails each. Each row can carry its own reference array
        ''' (udtAccountRef_New).
        ''' </summary>
        Dim GridInfo() As TranBodyDetails
        Dim OpnInfo() As udtMasterOpn
        ''' <summary>
        ''' Declared as a two-dimensional array, unlike OpnInfo, so it must be ReDim'd with two
        ''' bounds.
        ''' </summary>
        Dim udtAccountRefArray(,) As udtMasterOpn
        Dim AdvReceipt() As udtAdvReceipt
        ''' <summary>
        ''' A single structure rather than an array, so it always exists and holds zeros, Nothing
        ''' strings and Date.MinValue until it is filled.
        ''' </summary>
        Dim GstPayment As udtMasterGstPymt
        Dim RegB2B() As udttmpB2B
        Dim AccGSTSummary() As udtAccGSTSummary
        Dim AccTDS() As udtAccTDS
        Dim AccTCS() As udtAccTCS
        Dim AccTranCostCenter() As udtAccTranCostCenter
    End Structure
    ''' <summary>
    ''' One row of a voucher, holding an account code pair, its debit, credit and amount values, up
    ''' to three salesmen with mode, percentage and amount, and currency details. No code here keeps
    ''' Amount consistent with DebitAmt and CreditAmt; whatever fills the row sets each of them.
    ''' </summary>
    Structure TranBodyDetails
        Dim SrNo As Integer
        Dim SeriesCode As Long
        Dim TranType As Long
        Dim DC_Nature As Long
        Dim VchType As Long
        Dim VchDate As Date 'Modified on 14 MAR 2005
        Dim VchCode As Long
        Dim Vchno As String
        Dim Mastercode1 As Long
        Dim Mastercode2 As Long
        Dim Narration As String
        Dim DebitAmt As Double
        Dim CreditAmt As Double
        Dim Amount As Double
        Dim V1 As Double
        Dim V2 As Double
        Dim V3 As Double
        Dim V4 As Double 'Modified on 14 MAR 2005
        Dim V5 As Double
        Dim V6 As Double
        Dim V7 As Double 'Modified on 14 MAR 2005
        Dim V8 As Double
        Dim V9 As Double
        Dim V10 As Double
        Dim V11 As Double
        Dim V12 As Double
        Dim V13 As Double
        Dim V14 As Double
        Dim V15 As Double
        Dim V16 As Double
        Dim V17 As Double
        Dim V18 As Double
        Dim V19 As Double
        Dim V20 As Double
        Dim V21 As Double
        Dim V22 As Double
        Dim T1 As String
        Dim T2 As String
        Dim T3 As String
        Dim T4 As String
        Dim T5 As String
        Dim Saleman1 As Long
        Dim Saleman2 As Long
        Dim Saleman3 As Long
        Dim SalemanMode1 As Integer
        Dim SalemanMode2 As Integer
        Dim SalemanMode3 As Integer
        Dim SalemanPer1 As Double
        Dim SalemanPer2 As Double
        Dim SalemanPer3 As Double
        Dim SalemanAmt1 As Double
        Dim SalemanAmt2 As Double
        Dim SalemanAmt3 As Double
        Dim SpcSalemanApplied1 As Boolean
        Dim SpcSalemanApplied2 As Boolean
        Dim SpcSalemanApplied3 As Boolean
        Dim NepaliDate As String
        Dim NepaliFY As String
        Dim CurrencyCode As Long
        Dim CurrencyRate As Double
        ''' <summary>
        ''' Per-row reference entries. Being an array, this member is shared with any copy of the
        ''' row structure.
        ''' </summary>
        Dim udtAccountRef_New() As udtMasterOpn
    End Structure
    ''' <summary>
    ''' A second form of a voucher. Its rows are udtPaymentGrid, and it adds PartyCode,
    ''' ExternalVchCode and VchRemark. The total is named VchAmt here, where TranHeaderDetails calls
    ''' it Amount.
    ''' </summary>
    Structure udtAccountingVch
        Dim SeriesCode As Long
        Dim VchType As Long
        Dim VchNo As String
        Dim AutoVchNo As Long
        Dim Vchcode As Long
        Dim ExternalVchCode As Long
        Dim VchDate As Date
        Dim GstNature As String
        Dim Narr1 As String
        Dim Narr2 As String
        Dim VchAmt As Double
        Dim PDCDate As Date
        Dim PartyCode As Long
        Dim PDCType As Long
        Dim ClrVch As Boolean
        Dim ClrDate As Date
        Dim CurrencyCode As Long
        Dim CurrencyRate As Double
        Dim NepaliDate As String
        Dim NepaliFY As String
        Dim VchRemark As String
        ''' <summary>
        ''' Declared Long here, while the same name is a Double in the other header. Assigning a
        ''' fractional Double to it rounds to a whole number, using banker's rounding under Visual
        ''' Basic conversion.
        ''' </summary>
        Dim V16 As Long
        ''' <summary>
        ''' The rows of this voucher form, each a udtPaymentGrid.
        ''' </summary>
        Dim UdtTranBodyDetails() As udtPaymentGrid
        Dim udtMasterOpnDetails() As udtMasterOpn
        Dim udtAdvReceiptDetails() As udtAdvReceipt
        Dim udtMasterGstPymtDetails As udtMasterGstPymt
        Dim udtRegB2BDetails() As udttmpB2B
        Dim udtAccGSTSummaryDetails() As udtAccGSTSummary
        Dim udtAccTDSDetails() As udtAccTDS
        Dim udtAccTCSDetails() As udtAccTCS
        Dim udtAccTranCostCenterDetails() As udtAccTranCostCenter
        Dim OFld() As String
    End Structure
    ''' <summary>
    ''' Row type for udtAccountingVch. It matches TranBodyDetails in its account, amount and
    ''' salesman fields, and adds instrument details (InstType, TransactionType, InstNo). It has no
    ''' generic numeric or text slots.
    ''' </summary>
    Structure udtPaymentGrid
        Dim SrNo As Integer
        Dim SeriesCode As Long
        Dim TranType As Long
        Dim DC_Nature As Long
        Dim VchType As Long
        ''' <summary>
        ''' vchcode is a Double here, while the header structures hold the voucher code as a Long.
        ''' Values move between them through numeric conversion.
        ''' </summary>
        Dim vchcode As Double
        Dim VchDate As Date
        Dim VchNo As String
        Dim Mastercode1 As Long
        Dim Mastercode2 As Long
        Dim Narration As String
        Dim DebitAmt As Double
        Dim CreditAmt As Double
        Dim Amount As Double
        Dim InstType As Long
        Dim TransactionType As String
        Dim InstNo As String
        Dim Saleman1 As Long
        Dim Saleman2 As Long
        Dim Saleman3 As Long
        Dim SalemanMode1 As Integer
        Dim SalemanMode2 As Integer
        Dim SalemanMode3 As Integer
        Dim SalemanPer1 As Double
        Dim SalemanPer2 As Double
        Dim SalemanPer3 As Double
        Dim SalemanAmt1 As Double
        Dim SalemanAmt2 As Double
        Dim SalemanAmt3 As Double
        Dim SpcSalemanApplied1 As Boolean
        Dim SpcSalemanApplied2 As Boolean
        Dim SpcSalemanApplied3 As Boolean
        Dim CurrencyCode As Long
        Dim CurrencyRate As Double
        Dim NepaliDate As String
        Dim NepaliFY As String
    End Structure
    ''' <summary>
    ''' One reference entry against an account, holding its reference number and date, debit and
    ''' credit amounts, due date, multi-currency amounts and salesman flags. RefCode is a String
    ''' here, so a Long from GetMax_RefCode is converted to text when it is stored.
    ''' </summary>
    Structure udtMasterOpn
        Dim SrNo As Integer
        Dim Method As String
        Dim MasterCode As Long
        Dim RefNo As String
        Dim Dated As Date
        Dim DebitAmt As Double
        Dim CreditAmt As Double
        Dim Amount As Double
        Dim DC_Nature As Integer
        Dim DueDate As Date
        Dim MultiCur As Long
        Dim MiltiCurrAmt As Double
        Dim OrgnalBillAmt As Double
        Dim RefGrp As Long
        Dim Narration As String
        Dim RefCode As String
        Dim AccountRow As Integer
        Dim MultiCurrSrno As Integer
        Dim DefaultAmtRS As Double
        Dim CurrencyCode As Long
        Dim CurrencyRate As Double
        Dim DefCurrencyAmt As Double
        Dim SaleMan1 As Long
        Dim SaleMan2 As Long
        Dim SaleMan3 As Long
        Dim SaleManEnable1 As Boolean
        Dim SaleManEnable2 As Boolean
        Dim SaleManEnable3 As Boolean
        ''' <summary>
        ''' A nested structure, so it is copied along with the entry instead of being shared.
        ''' </summary>
        Dim udtSalemanDetail As udtVchSaleman
        Dim NepaliDate As String
        Dim NepaliFY As String
        Dim RomanDated As Date
    End Structure
    ''' <summary>
    ''' Holds the same group of fields three times, suffixed 1 to 3, one group for each salesman
    ''' slot. Code that handles one slot has to be repeated for the others.
    ''' </summary>
    Structure udtVchSaleman
        Dim AccountPostDefaultCredit As Long
        Dim SpecifySalesman1 As Boolean
        Dim SalesmanName1 As Long
        Dim SalesManAppliedOn1 As Integer
        Dim Mode1 As Long
        Dim Commission1 As Double
        Dim CommissionAmt1 As Double
        Dim AccountPostSaleAcc1 As Long
        Dim AccountPostPurAcc1 As Long
        Dim SpecifySalesman2 As Boolean
        Dim SalesmanName2 As Long
        Dim SalesManAppliedOn2 As Integer
        Dim Mode2 As Long
        Dim Commission2 As Double
        Dim CommissionAmt2 As Double
        Dim AccountPostSaleAcc2 As Long
        Dim AccountPostPurAcc2 As Long
        Dim SpecifySalesman3 As Boolean
        Dim SalesmanName3 As Long
        Dim SalesManAppliedOn3 As Integer
        Dim Mode3 As Long
        Dim Commission3 As Double
        Dim CommissionAmt3 As Double
        Dim AccountPostSaleAcc3 As Long
        Dim AccountPostPurAcc3 As Long
    End Structure
    'End to add - 2007/APR/04
    Structure udtAdvReceipt
        ''' <summary>
        ''' Advance-receipt line with its GST split into IGST, CGST and SGST, each stored as a
        ''' percentage and an amount. No code here derives TaxAmt from the three amounts, so they
        ''' stay consistent only if the code that fills them keeps them so.
        ''' </summary>
        Dim SrNo As Integer
        Dim RefNo As String
        Dim Dated As Date
        Dim AdvAmt As Double
        Dim TaxRate As Double
        Dim IGSTPer As Double
        Dim CGSTPer As Double
        Dim SGSTPer As Double
        Dim IGSTAmt As Double
        Dim CGSTAmt As Double
        Dim SGSTAmt As Double
        Dim TaxAmt As Double
        Dim Vchcode As Long
        Dim PartyCode As Long
        Dim PartyStateCode As Long
        Dim StateCode As Long
        Dim LocalInterstate As Integer
        Dim HSNNo As String
        Dim ITC As Long
        Dim UNIT As Long
        Dim TranNature As Long
    End Structure
    '.udtMasterGstPymtDetails
    Structure udtMasterGstPymt
        ''' <summary>
        ''' GST payment header, with tax, interest, penalty and late-fee amounts for each of five
        ''' duty heads (CGST, SGST, IGST, Cess, Acess). TotalTax, TotalInt, TotalPen and
        ''' TotalLatefee are stored separately rather than summed here.
        ''' </summary>
        Dim PeriodEnding As Date
        Dim TotalTax As Double
        Dim RecType As String
        Dim RecTypeID As String
        Dim Description As String
        Dim I1 As Long
        Dim ChallaNo As String
        Dim ChallanDate As Date
        Dim ChequeNo As String
        Dim ChequeDate As Date
        Dim BankName As String
        Dim BankCode As String
        Dim TotalInt As Double
        Dim TotalPen As Double
        Dim PayMentType As String
        Dim PayMentID As String
        Dim PerCGST As Double
        Dim PerSGST As Double
        Dim PerIGST As Double
        Dim PerCess As Double
        Dim PerAcess As Double
        Dim TaxCGST As Double
        Dim TaxSGST As Double
        Dim TaxIGST As Double
        Dim TaxCess As Double
        Dim TaxAcess As Double
        Dim IntCGST As Double
        Dim IntSGST As Double
        Dim IntIGST As Double
        Dim IntCess As Double
        Dim IntAcess As Double
        Dim PenlCGST As Double
        Dim PenlSGST As Double
        Dim PenlIGST As Double
        Dim PenlCess As Double
        Dim PenlAcess As Double
        Dim LateFCGST As Double
        Dim LateFSGST As Double
        Dim LateFIGST As Double
        Dim LateFCess As Double
        Dim LateFAcess As Double
        Dim TotalLatefee As Double
    End Structure
    ''' <summary>
    ''' Temporary B2B purchase line. PurInvDate and StateCode are Strings here, while other
    ''' structures use Date and Long for the same kind of value, so they need conversion when copied
    ''' across.
    ''' </summary>
    Structure udttmpB2B
        Dim AccountCode As Long
        Dim PartyCode As Long
        Dim ParyStateCode As Long
        Dim AccountName As String
        Dim PurInvNo As String
        Dim PurInvDate As String
        Dim HSNCode As String
        Dim Unit As String
        Dim Taxableamt As Double
        Dim GstRate As Double
        Dim CGST As Double
        Dim SGST As Double
        Dim IGST As Double
        Dim ITC As String
        Dim Party As String
        Dim TaxCat As Long
        Dim IGStRate As Double
        Dim CGStRate As Double
        Dim SGStRate As Double
        Dim State As String
        Dim StateCode As String
        Dim ActCentral As Boolean
        Dim ActCentralCode As Long
        Dim ItCCode As Long
        Dim UnitCode As Long
        Dim TypeOfDealer As Long
    End Structure
    ''' <summary>
    ''' TCS deduction entry. Its codes, such as VchCode, MasterCode1 and MasterCode2, are Doubles,
    ''' while the voucher headers hold the same codes as Longs.
    ''' </summary>
    Structure udtAccTCS
        Dim Method As Double
        Dim RefNo As String
        Dim RefCode As Double
        Dim SrNo As Double
        Dim VchCode As Double
        Dim VchType As Double
        Dim MasterCode1 As Double
        Dim MasterCode2 As Double
        Dim EntryDate As Date
        Dim DateOfCredit As Date
        Dim VchAmt As Double
        Dim TCSRate As Double
        Dim TCSAmt As Double
        Dim SurchargeRate As Double
        Dim SurchargeAmt As Double
        Dim Interest As Double
        Dim OtherAmt As Double
        Dim LowerRate As Boolean
        Dim Reason As String
        Dim ChallanNo As String
        Dim ChequeNo As String
        Dim ChequeDate As Date
        Dim Quarter As Double
        Dim RecType As Double
        Dim CategoryCode As String
        Dim SubCategoryCode As String
        Dim BSRCode As String
    End Structure
    ''' <summary>
    ''' TDS deduction entry with rate and amount pairs for TDS, surcharge, cess and SHE cess, plus
    ''' challan, cheque and certificate details. Its codes are Doubles, like those in udtAccTCS.
    ''' </summary>
    Structure udtAccTDS
        Dim Method As Double
        Dim RefNo As String
        Dim RefCode As Double
        Dim SrNo As Double
        Dim VchCode As Double
        Dim MasterCode1 As Double
        Dim Mastercode2 As Double
        Dim EntryDate As Date
        Dim DateOfCr As Date
        Dim VchAmt As Double
        Dim TDSRate As Double
        Dim TDSAmt As Double
        Dim SurRate As Double
        Dim SurAmt As Double
        Dim CessRate As Double
        Dim CessAmt As Double
        Dim SHECessRate As Double
        Dim SHECessAmt As Double
        Dim Interest As Double
        Dim OtherAmt As Double
        Dim LowerRate As Boolean
        Dim Reason As String
        Dim CertificateNo As String
        Dim ChalanNo As String
        Dim ChequeNo As String
        Dim ChequeDate As Date
        Dim Quater As Double
        Dim Rectype As Double
        Dim NepaliDate As String
        Dim NepaliFY As String
    End Structure
    ''' <summary>
    ''' Cost-centre allocation for a voucher row, located by VchCode, the two master codes and SrNo,
    ''' with its value held in Value1.
    ''' </summary>
    Structure udtAccTranCostCenter
        Dim VchCode As Double
        Dim MasterCode1 As Double
        Dim MasterCode2 As Double
        Dim SrNo As Double
        Dim Dated As Date
        Dim Value1 As Double
        Dim Narration As String
        Dim NepaliDate As String
        Dim NepaliFY As String
    End Structure
    ''' <summary>
    ''' GST summary line for each item and tax combination. It records item quantities, party and
    ''' company states, the local or interstate flag, the taxable and tax amounts split into IGST,
    ''' CGST and SGST, surcharge and additional cess, and the original voucher number and date.
    ''' </summary>
    Structure udtAccGSTSummary
        Dim VchCode As Long
        Dim RecType As Double
        Dim SrNo As Double
        Dim ItemCode As Double
        Dim HSNCode As String
        Dim SENo As String
        Dim TaxCat As Double
        Dim STPTCode As Double
        Dim TaxOnMrp As Double
        Dim ItmMainQty As Double
        Dim ItmAltQty As Double
        Dim ItmSubQty As Double
        Dim PartyCode As Long
        Dim PartyState As Double
        Dim PartyStateCode As Long
        Dim LocalInterstate As Double
        Dim ZeroTaxType As Double
        Dim CompState As Double
        Dim CompStateCode As Double
        Dim GSTRepBasis As Double
        Dim TypeOfDealear As Double
        Dim ActualAmt As Double
        Dim TaxAmt As Double
        Dim TaxRate As Double
        Dim RefNo As String
        Dim IGSTPer As Double
        Dim CGSTPer As Double
        Dim SGSTPer As Double
        Dim IGSTAmt As Double
        Dim CGSTAmt As Double
        Dim SGSTAmt As Double
        Dim Surcharge As Double
        Dim SurchargeAmt As Double
        Dim ACessRate As Double
        Dim ACessAmt As Double
        Dim RCMNature As Double
        Dim ITCIlligibility As Double
        Dim UnitCode As Double
        Dim OrgVchNo As String
        Dim OrgVchDate As Date
    End Structure
End Class
