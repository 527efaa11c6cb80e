Partial Public Class UserControl
    ''' <summary>
    ''' One user's report permissions. Each report has a flag for opening it plus four flags named
    ''' with _Email, _SMS, _Export and _Print, for 5 fields per report. This is a Structure, so
    ''' assigning it or passing it ByVal copies every field, and a change made to the copy never
    ''' reaches the original. VB does not allow initializers on structure instance fields, so every
    ''' Boolean here starts as False. A fresh udtReport therefore grants nothing until fields are
    ''' set. False means both "denied" and "never set", and this type cannot tell the two apart.
    ''' </summary>
    Public Structure udtReport
        ''' <summary>
        ''' Inside a Structure, Dim without an access modifier declares a Public field. These two
        ''' fields are just as reachable from outside as the ones marked Public.
        ''' </summary>
        Dim ReportPermission As Boolean
        ''' <summary>
        ''' AccountingReports is a bare flag, meaning it has no action flags of its own. No code in
        ''' this structure ties it to ReportPermission on the line above, so all four True/False
        ''' combinations can occur, for example ReportPermission False while AccountingReports is
        ''' True. The code that reads these two flags decides what each combination means.
        ''' </summary>
        Dim AccountingReports As Boolean
        ''' <summary>
        ''' AccountBooks is a group flag with no action flags of its own. No code in this structure
        ''' sets, clears or checks the report flags below it from this field. The same holds for
        ''' every group flag in the structure.
        ''' </summary>
        Public AccountBooks As Boolean
        ''' <summary>
        ''' Every report follows this five-field pattern. For example, Ledger uses Ledger,
        ''' Ledger_Email, Ledger_SMS, Ledger_Export and Ledger_Print. The five are independent
        ''' fields. Ledger_Print can be True while Ledger is False, because nothing in this
        ''' structure ties the suffixed flags to the base flag.
        ''' </summary>
        Public Ledger As Boolean
        ''' <summary>
        ''' Ledger_Email applies to Ledger alone. A stored value of Ledger_Email = True with Ledger
        ''' = False is a valid state of this type. A rule that a report must be openable before it
        ''' can be mailed therefore has to be enforced by the code that reads these flags, not here.
        ''' </summary>
        Public Ledger_Email As Boolean
        ''' <summary>
        ''' Because udtReport is a value type, a field can be set in place through an array element,
        ''' as in arr(i).Ledger_SMS = True. It cannot be set through a List(Of udtReport) indexer or
        ''' through a property that returns the structure, because VB rejects assigning to a field
        ''' of the copy those return. In that case read the value out, change it, and store it back.
        ''' </summary>
        Public Ledger_SMS As Boolean
        ''' <summary>
        ''' Worked example: a user who may open Ledger and export it, but not mail, text or print
        ''' it, is stored as Ledger = True and Ledger_Export = True. Ledger_Email, Ledger_SMS and
        ''' Ledger_Print stay at their default False.
        ''' </summary>
        Public Ledger_Export As Boolean
        Public Ledger_Print As Boolean

        ''' <summary>
        ''' Second report in the books group, with the same five independent fields. Adding one
        ''' report means adding all five names, spelled exactly as base name plus suffix.
        ''' </summary>
        Public DayBook As Boolean
        ''' <summary>
        ''' DayBook_Email covers DayBook only. The next report, DayBookprofeshional, has its own
        ''' _Email flag. Granting e-mail on one day book leaves the other's e-mail flag False until
        ''' it is set separately.
        ''' </summary>
        Public DayBook_Email As Boolean
        Public DayBook_SMS As Boolean
        Public DayBook_Export As Boolean
        Public DayBook_Print As Boolean

        ''' <summary>
        ''' Code must name this field with exactly these letters. VB compares identifiers without
        ''' regard to case, so DAYBOOKPROFESHIONAL reaches the same field. Any other spelling names
        ''' no field and does not compile in early-bound code.
        ''' </summary>
        Public DayBookprofeshional As Boolean
        Public DayBookprofeshional_Email As Boolean
        Public DayBookprofeshional_SMS As Boolean
        Public DayBookprofeshional_Export As Boolean
        Public DayBookprofeshional_Print As Boolean

        ''' <summary>
        ''' DailyBalances has no link to ItemDailyBalances in the inventory part of the structure.
        ''' Each has its own five fields, so granting one daily-balances report grants nothing on
        ''' the other.
        ''' </summary>
        Public DailyBalances As Boolean
        Public DailyBalances_Email As Boolean
        Public DailyBalances_SMS As Boolean
        Public DailyBalances_Export As Boolean
        Public DailyBalances_Print As Boolean

        ''' <summary>
        ''' Calling code can write PDCReport in any letter case, for example PdcReport, and still
        ''' reach this field, because VB identifiers are case-insensitive. Its four action flags
        ''' allow the same case freedom.
        ''' </summary>
        Public PDCReport As Boolean
        Public PDCReport_Email As Boolean
        Public PDCReport_SMS As Boolean
        Public PDCReport_Export As Boolean
        Public PDCReport_Print As Boolean

        ''' <summary>
        ''' MutliCurrencyLedger must be referenced with these exact letters. A name that differs
        ''' from it in spelling, rather than only in case, refers to no field of this structure.
        ''' </summary>
        Public MutliCurrencyLedger As Boolean
        Public MutliCurrencyLedger_Email As Boolean
        Public MutliCurrencyLedger_SMS As Boolean
        Public MutliCurrencyLedger_Export As Boolean
        Public MutliCurrencyLedger_Print As Boolean

        ''' <summary>
        ''' SattelmentSummary and SattelmentDetails below are two reports that share only a prefix.
        ''' A user may, for example, hold SattelmentSummary_Export = True while
        ''' SattelmentDetails_Export stays False.
        ''' </summary>
        Public SattelmentSummary As Boolean
        Public SattelmentSummary_Email As Boolean
        Public SattelmentSummary_SMS As Boolean
        Public SattelmentSummary_Export As Boolean
        Public SattelmentSummary_Print As Boolean

        Public SattelmentDetails As Boolean
        Public SattelmentDetails_Email As Boolean
        Public SattelmentDetails_SMS As Boolean
        Public SattelmentDetails_Export As Boolean
        Public SattelmentDetails_Print As Boolean

        'Account Registers
        Public AccountRegisters As Boolean
        ''' <summary>
        ''' SalesRegister is separate from SaleRegisterGST, VATReports_SaleRegister,
        ''' InvRegStdSalesRegister and InvRegColSalesRegister. Each has its own five flags, and
        ''' granting one grants none of the others.
        ''' </summary>
        Public SalesRegister As Boolean
        ''' <summary>
        ''' Worked example: allowing e-mail of every sales register in this structure takes five
        ''' separate assignments: SalesRegister_Email, SaleRegisterGST_Email,
        ''' VATReports_SaleRegister_Email, InvRegStdSalesRegister_Email and
        ''' InvRegColSalesRegister_Email. Each is its own field, and no field here sets them
        ''' together.
        ''' </summary>
        Public SalesRegister_Email As Boolean
        Public SalesRegister_SMS As Boolean
        Public SalesRegister_Export As Boolean
        Public SalesRegister_Print As Boolean

        ''' <summary>
        ''' PurchaseRegister likewise stands apart from the GST, VAT and inventory purchase
        ''' registers further down. Each of those carries its own five flags.
        ''' </summary>
        Public PurchaseRegister As Boolean
        ''' <summary>
        ''' The purchase registers follow the same arrangement as the sales ones.
        ''' PurchaseRegister_Email, PurchaseRegisterGST_Email, VATReports_PurchaseRegister_Email,
        ''' InvRegStdPurchaseRegister_Email and InvRegColPurchaseRegister_Email are five unrelated
        ''' fields. A True in one says nothing about the others.
        ''' </summary>
        Public PurchaseRegister_Email As Boolean
        Public PurchaseRegister_SMS As Boolean
        Public PurchaseRegister_Export As Boolean
        Public PurchaseRegister_Print As Boolean

        ''' <summary>
        ''' SalesReturnRegister sits in the account-register block. InvRegStdSalesReturnRegister,
        ''' InvRegColSalesReturnRegister and VATReports_SaleReturnRegister each carry their own five
        ''' flags. A sales-return grant has to be made on every register it should cover.
        ''' </summary>
        Public SalesReturnRegister As Boolean
        Public SalesReturnRegister_Email As Boolean
        Public SalesReturnRegister_SMS As Boolean
        Public SalesReturnRegister_Export As Boolean
        Public SalesReturnRegister_Print As Boolean

        ''' <summary>
        ''' PurchaseReturnRegister stands apart from InvRegStdPurchaseReturnRegister,
        ''' InvRegColPurchaseReturnRegister and VATReports_PurchaseReturnRegister. Each of the four
        ''' has its own _Print flag, for example, so printing rights are stored once per register.
        ''' </summary>
        Public PurchaseReturnRegister As Boolean
        Public PurchaseReturnRegister_Email As Boolean
        Public PurchaseReturnRegister_SMS As Boolean
        Public PurchaseReturnRegister_Export As Boolean
        Public PurchaseReturnRegister_Print As Boolean

        ''' <summary>
        ''' PaymentRegister and ReceiptRegister below share no field. A user allowed to print
        ''' payments but not receipts is stored as PaymentRegister_Print = True and
        ''' ReceiptRegister_Print = False. PaymentFollowup, in the outstanding block, is a third,
        ''' separate report.
        ''' </summary>
        Public PaymentRegister As Boolean
        Public PaymentRegister_Email As Boolean
        Public PaymentRegister_SMS As Boolean
        Public PaymentRegister_Export As Boolean
        Public PaymentRegister_Print As Boolean

        Public ReceiptRegister As Boolean
        Public ReceiptRegister_Email As Boolean
        Public ReceiptRegister_SMS As Boolean
        Public ReceiptRegister_Export As Boolean
        Public ReceiptRegister_Print As Boolean

        ''' <summary>
        ''' JournalRegister has no tie to InvRegStdStockJournalRegister among the inventory
        ''' registers, or to StockJournalParm near the end. The three names only share a word.
        ''' </summary>
        Public JournalRegister As Boolean
        Public JournalRegister_Email As Boolean
        Public JournalRegister_SMS As Boolean
        Public JournalRegister_Export As Boolean
        Public JournalRegister_Print As Boolean

        ''' <summary>
        ''' The name ContraRegister appears nowhere else in the structure. Its five fields are the
        ''' only place contra-register rights are held.
        ''' </summary>
        Public ContraRegister As Boolean
        Public ContraRegister_Email As Boolean
        Public ContraRegister_SMS As Boolean
        Public ContraRegister_Export As Boolean
        Public ContraRegister_Print As Boolean


        ''' <summary>
        ''' DebitNoteRegister and CreditNoteRegister below are a pair with no shared field. Neither
        ''' has a counterpart in the inventory, GST or VAT blocks.
        ''' </summary>
        Public DebitNoteRegister As Boolean
        Public DebitNoteRegister_Email As Boolean
        Public DebitNoteRegister_SMS As Boolean
        Public DebitNoteRegister_Export As Boolean
        Public DebitNoteRegister_Print As Boolean

        Public CreditNoteRegister As Boolean
        Public CreditNoteRegister_Email As Boolean
        Public CreditNoteRegister_SMS As Boolean
        Public CreditNoteRegister_Export As Boolean
        Public CreditNoteRegister_Print As Boolean

        ''' <summary>
        ''' BankReconicilations has no action flags. It is a different field from BankReconciliation
        ''' near the end of the structure, and setting one leaves the other unchanged.
        ''' </summary>
        Public BankReconicilations As Boolean

        ''' <summary>
        ''' BankAllEntries and ReconciliationStatement are the two reports that carry action flags
        ''' in this block.
        ''' </summary>
        Public BankAllEntries As Boolean
        Public BankAllEntries_Email As Boolean
        Public BankAllEntries_SMS As Boolean
        Public BankAllEntries_Export As Boolean
        Public BankAllEntries_Print As Boolean

        ''' <summary>
        ''' ReconciliationStatement is independent of the Reconcile reports in the GST, TCS and VAT
        ''' blocks, such as ReconcileAccountAndGstSales and VATReports_ReconcileAccountSaleTax. Each
        ''' of those carries its own five flags.
        ''' </summary>
        Public ReconciliationStatement As Boolean
        Public ReconciliationStatement_Email As Boolean
        Public ReconciliationStatement_SMS As Boolean
        Public ReconciliationStatement_Export As Boolean
        Public ReconciliationStatement_Print As Boolean

        ''Saleman Commison

        Public CommissionReports As Boolean

        ''' <summary>
        ''' This block's group flag is CommissionReports, declared above. It is separate from
        ''' CommissionReport near the end, which heads SalemanItemWise and SalemanVchItemWise.
        ''' </summary>
        Public SalemanBillWise As Boolean
        ''' <summary>
        ''' Worked example: allowing SMS for every salesman report takes five assignments. These are
        ''' the three _SMS flags in this block (SalemanBillWise, SalemanVoucherWise,
        ''' salesmanitemwisedetails) plus SalemanItemWise_SMS and SalemanVchItemWise_SMS at the end
        ''' of the structure.
        ''' </summary>
        Public SalemanBillWise_Email As Boolean
        Public SalemanBillWise_SMS As Boolean
        Public SalemanBillWise_Export As Boolean
        Public SalemanBillWise_Print As Boolean

        ''' <summary>
        ''' SalemanVoucherWise is a different name from SalemanVchItemWise at the end, and setting
        ''' one's flags does not change the other's. Both must be spelled exactly as declared.
        ''' </summary>
        Public SalemanVoucherWise As Boolean
        Public SalemanVoucherWise_Email As Boolean
        Public SalemanVoucherWise_SMS As Boolean
        Public SalemanVoucherWise_Export As Boolean
        Public SalemanVoucherWise_Print As Boolean

        ''' <summary>
        ''' salesmanitemwisedetails is a different report from SalemanItemWise further down. The two
        ''' names share no field.
        ''' </summary>
        Public salesmanitemwisedetails As Boolean
        ''' <summary>
        ''' salesmanitemwisedetails is declared in lower case, while its neighbours begin with
        ''' Saleman. VB ignores case, so SalesmanItemWiseDetails in calling code reaches this field.
        ''' The letters must still match, and names beginning Saleman, without the s, are other
        ''' fields.
        ''' </summary>
        Public salesmanitemwisedetails_Email As Boolean
        Public salesmanitemwisedetails_SMS As Boolean
        Public salesmanitemwisedetails_Export As Boolean
        Public salesmanitemwisedetails_Print As Boolean

        'Cost Center

        Public CostCenterReports As Boolean

        ''' <summary>
        ''' This block's group flag is CostCenterReports. Costcentrereports, costcentretrial and
        ''' costcentresummaries near the end are further fields without action flags, and they are
        ''' not tied to the reports here.
        ''' </summary>
        Public costcentreledger As Boolean
        ''' <summary>
        ''' costcentreledger is spelled with "centre", while the block's group flag,
        ''' CostCenterReports, uses "Center". Each name must be used as declared, because VB
        ''' forgives case differences but not different letters.
        ''' </summary>
        Public costcentreledger_Email As Boolean
        Public costcentreledger_SMS As Boolean
        Public costcentreledger_Export As Boolean
        Public costcentreledger_Print As Boolean

        ''' <summary>
        ''' costcentretrialalpha and costcentretrialdet below are the two cost-centre trial reports
        ''' that carry action flags. costcentretrial near the end is a bare flag, and setting it
        ''' sets neither report.
        ''' </summary>
        Public costcentretrialalpha As Boolean
        Public costcentretrialalpha_Email As Boolean
        Public costcentretrialalpha_SMS As Boolean
        Public costcentretrialalpha_Export As Boolean
        Public costcentretrialalpha_Print As Boolean

        Public costcentretrialdet As Boolean
        Public costcentretrialdet_Email As Boolean
        Public costcentretrialdet_SMS As Boolean
        Public costcentretrialdet_Export As Boolean
        Public costcentretrialdet_Print As Boolean

        ''' <summary>
        ''' costcentreaccsumry and costcentrevchsumry below are distinct from costcentresummaries
        ''' near the end, which has no action flags. Granting costcentresummaries leaves both
        ''' summary reports at False.
        ''' </summary>
        Public costcentreaccsumry As Boolean
        Public costcentreaccsumry_Email As Boolean
        Public costcentreaccsumry_SMS As Boolean
        Public costcentreaccsumry_Export As Boolean
        Public costcentreaccsumry_Print As Boolean

        Public costcentrevchsumry As Boolean
        Public costcentrevchsumry_Email As Boolean
        Public costcentrevchsumry_SMS As Boolean
        Public costcentrevchsumry_Export As Boolean
        Public costcentrevchsumry_Print As Boolean

        ''' <summary>
        ''' costcentreacc shares a prefix with costcentreaccsumry but is a different field. For
        ''' example, costcentreacc_Print = True says nothing about costcentreaccsumry_Print. The
        ''' same holds for costcentrevch and costcentrevchsumry.
        ''' </summary>
        Public costcentreacc As Boolean
        Public costcentreacc_Email As Boolean
        Public costcentreacc_SMS As Boolean
        Public costcentreacc_Export As Boolean
        Public costcentreacc_Print As Boolean

        Public costcentrevch As Boolean
        Public costcentrevch_Email As Boolean
        Public costcentrevch_SMS As Boolean
        Public costcentrevch_Export As Boolean
        Public costcentrevch_Print As Boolean

        'Interest Calculations
        Public InterestCalculations As Boolean

        ''' <summary>
        ''' This block's group flag is InterestCalculations. InterestCalculation, without the final
        ''' s, is a separate field near the end.
        ''' </summary>
        Public InterestLedger As Boolean
        Public InterestLedger_Email As Boolean
        Public InterestLedger_SMS As Boolean
        Public InterestLedger_Export As Boolean
        Public InterestLedger_Print As Boolean

        ''' <summary>
        ''' InterestLedger and InterestSummary are the only reports with action flags declared
        ''' between InterestCalculations and OutstandingReports. That block therefore holds 1 + 2 ×
        ''' 5 = 11 fields.
        ''' </summary>
        Public InterestSummary As Boolean
        Public InterestSummary_Email As Boolean
        Public InterestSummary_SMS As Boolean
        Public InterestSummary_Export As Boolean
        Public InterestSummary_Print As Boolean

        ''Outstanding

        Public OutstandingReports As Boolean

        ''' <summary>
        ''' The outstanding reports each carry five flags. OutstandingAnalysis and CreditLimit near
        ''' the end are separate group flags with no action flags.
        ''' </summary>
        Public OutstandingBillsReceivable As Boolean
        ''' <summary>
        ''' The receivable reports (OutstandingBillsReceivable, AmountReceivables,
        ''' AgeingReceivables) and the payable ones (OutstandingBillsPayable, AmountPayable,
        ''' AgeingPayable) are mirrored sets with no shared field. A user can export receivables
        ''' while every payable flag stays False.
        ''' </summary>
        Public OutstandingBillsReceivable_Email As Boolean
        Public OutstandingBillsReceivable_SMS As Boolean
        Public OutstandingBillsReceivable_Export As Boolean
        Public OutstandingBillsReceivable_Print As Boolean

        ''' <summary>
        ''' AmountReceivables ends in s, while its payable counterpart, AmountPayable, does not.
        ''' Code that builds one name from the other by swapping words gets a name that matches no
        ''' field.
        ''' </summary>
        Public AmountReceivables As Boolean
        Public AmountReceivables_Email As Boolean
        Public AmountReceivables_SMS As Boolean
        Public AmountReceivables_Export As Boolean
        Public AmountReceivables_Print As Boolean

        ''' <summary>
        ''' AgeingReceivables is unrelated to the inventory ageing reports: BatchAgeing,
        ''' SerialAgeing, BarcodeWiseAgeing, ParameterizedAgeing, ParameterBatchAgeing and
        ''' StockAgeingFIFOBasis. Each of those carries its own five flags.
        ''' </summary>
        Public AgeingReceivables As Boolean
        Public AgeingReceivables_Email As Boolean
        Public AgeingReceivables_SMS As Boolean
        Public AgeingReceivables_Export As Boolean
        Public AgeingReceivables_Print As Boolean

        Public OutstandingBillsPayable As Boolean
        Public OutstandingBillsPayable_Email As Boolean
        Public OutstandingBillsPayable_SMS As Boolean
        Public OutstandingBillsPayable_Export As Boolean
        Public OutstandingBillsPayable_Print As Boolean

        Public AmountPayable As Boolean
        Public AmountPayable_Email As Boolean
        Public AmountPayable_SMS As Boolean
        Public AmountPayable_Export As Boolean
        Public AmountPayable_Print As Boolean

        ''' <summary>
        ''' AgeingPayable completes the payable trio. Twelve reports with action flags sit between
        ''' OutstandingReports and TrialBalance, so this block holds 1 + 12 × 5 = 61 fields.
        ''' </summary>
        Public AgeingPayable As Boolean
        Public AgeingPayable_Email As Boolean
        Public AgeingPayable_SMS As Boolean
        Public AgeingPayable_Export As Boolean
        Public AgeingPayable_Print As Boolean


        ''' <summary>
        ''' BillReferenceDetails and BillWiseStatement below are separate reports. BillWiseStatement
        ''' also has no link to BillWiseSalesGSTReg in the GST registers, although their names start
        ''' the same way.
        ''' </summary>
        Public BillReferenceDetails As Boolean
        Public BillReferenceDetails_Email As Boolean
        Public BillReferenceDetails_SMS As Boolean
        Public BillReferenceDetails_Export As Boolean
        Public BillReferenceDetails_Print As Boolean

        Public BillWiseStatement As Boolean
        Public BillWiseStatement_Email As Boolean
        Public BillWiseStatement_SMS As Boolean
        Public BillWiseStatement_Export As Boolean
        Public BillWiseStatement_Print As Boolean


        ''' <summary>
        ''' BillsSummary has an s after Bill, unlike BillWiseStatement and BillReferenceDetails
        ''' above. Names beginning with Bill cannot be matched as a family by prefix, since
        ''' BillSundryLedger in the inventory block also begins with Bill.
        ''' </summary>
        Public BillsSummary As Boolean
        Public BillsSummary_Email As Boolean
        Public BillsSummary_SMS As Boolean
        Public BillsSummary_Export As Boolean
        Public BillsSummary_Print As Boolean

        ''' <summary>
        ''' OnAccountEntries is separate from OnAccBatchEntry, OnAccSrNoEntry and
        ''' OnAccParameterEntry in the inventory block. A prefix match on "OnAcc" would catch those
        ''' three and this field too, though they are four different reports.
        ''' </summary>
        Public OnAccountEntries As Boolean
        Public OnAccountEntries_Email As Boolean
        Public OnAccountEntries_SMS As Boolean
        Public OnAccountEntries_Export As Boolean
        Public OnAccountEntries_Print As Boolean


        ''' <summary>
        ''' PaymentFollowup shares a word with PaymentRegister in the account registers but no
        ''' field. Each has its own _Email, _SMS, _Export and _Print.
        ''' </summary>
        Public PaymentFollowup As Boolean
        Public PaymentFollowup_Email As Boolean
        Public PaymentFollowup_SMS As Boolean
        Public PaymentFollowup_Export As Boolean
        Public PaymentFollowup_Print As Boolean

        ''' <summary>
        ''' PartyWiseCreditLimit carries action flags. The CreditLimit field further down has none
        ''' and is not linked to this one.
        ''' </summary>
        Public PartyWiseCreditLimit As Boolean
        ''' <summary>
        ''' PartyWiseCreditLimit_Email is the e-mail flag of this outstanding report only.
        ''' CreditLimit near the end has no suffixed fields, so a name built as CreditLimit plus a
        ''' suffix matches no field here.
        ''' </summary>
        Public PartyWiseCreditLimit_Email As Boolean
        Public PartyWiseCreditLimit_SMS As Boolean
        Public PartyWiseCreditLimit_Export As Boolean
        Public PartyWiseCreditLimit_Print As Boolean


        'Trial 13.4.2016
        Public TrialBalance As Boolean
        ''' <summary>
        ''' The group flag for this block is TrialBalance, declared above. TrailBalance further down
        ''' is a different field, and so are OpeningTrialBalances and ClosingTrialBalances.
        ''' </summary>
        Public BalancesOnly As Boolean
        ''' <summary>
        ''' BalancesOnly, with "Balances", is spelled differently from the "BalanceOnly" endings of
        ''' ClosingTrialHierarchicalBalanceOnly, ClBalanceOnly, OpBalanceOnly and MRPBalanceOnly.
        ''' Each of these is a separate report with its own five flags.
        ''' </summary>
        Public BalancesOnly_Email As Boolean
        Public BalancesOnly_SMS As Boolean
        Public BalancesOnly_Export As Boolean
        Public BalancesOnly_Print As Boolean

        ''' <summary>
        ''' ClosingTrialAlphabetical carries five flags. ClosingTrialAlphabetical1 further down is a
        ''' separate field with no action flags.
        ''' </summary>
        Public ClosingTrialAlphabetical As Boolean
        ''' <summary>
        ''' ClosingTrialAlphabetical_Email belongs to the five-flag report.
        ''' ClosingTrialAlphabetical1 near the end has no suffixed fields, so appending _Email to
        ''' that name gives no field.
        ''' </summary>
        Public ClosingTrialAlphabetical_Email As Boolean
        Public ClosingTrialAlphabetical_SMS As Boolean
        Public ClosingTrialAlphabetical_Export As Boolean
        Public ClosingTrialAlphabetical_Print As Boolean

        ''' <summary>
        ''' ClosingTrialGrpBalance is distinct from ClosingTrialGrouped near the end, which has no
        ''' action flags. Setting ClosingTrialGrouped does not grant this report.
        ''' </summary>
        Public ClosingTrialGrpBalance As Boolean
        Public ClosingTrialGrpBalance_Email As Boolean
        Public ClosingTrialGrpBalance_SMS As Boolean
        Public ClosingTrialGrpBalance_Export As Boolean
        Public ClosingTrialGrpBalance_Print As Boolean

        ''' <summary>
        ''' ClosingTrialDetailed and ClosingTrialHierarchicalDetailed below both end in Detailed but
        ''' are two reports. A suffix match on "Detailed" would also catch ClDetailed, MRPDetailed,
        ''' OpenJobCardDetailed and ClosingStockAlphabeticalDetailed.
        ''' </summary>
        Public ClosingTrialDetailed As Boolean
        Public ClosingTrialDetailed_Email As Boolean
        Public ClosingTrialDetailed_SMS As Boolean
        Public ClosingTrialDetailed_Export As Boolean
        Public ClosingTrialDetailed_Print As Boolean

        ''' <summary>
        ''' The hierarchical closing-trial reports differ from the ClosingTrialHierarchical group
        ''' flag further down, which has no action flags.
        ''' </summary>
        Public ClosingTrialHierarchicalBalanceOnly As Boolean
        Public ClosingTrialHierarchicalBalanceOnly_Email As Boolean
        Public ClosingTrialHierarchicalBalanceOnly_SMS As Boolean
        Public ClosingTrialHierarchicalBalanceOnly_Export As Boolean
        Public ClosingTrialHierarchicalBalanceOnly_Print As Boolean

        ''' <summary>
        ''' The trial-balance block ends here, with six reports after TrialBalance, giving 1 + 6 × 5
        ''' = 31 fields. The opening and closing trial-balance flags near the end are declared
        ''' outside this block.
        ''' </summary>
        Public ClosingTrialHierarchicalDetailed As Boolean
        Public ClosingTrialHierarchicalDetailed_Email As Boolean
        Public ClosingTrialHierarchicalDetailed_SMS As Boolean
        Public ClosingTrialHierarchicalDetailed_Export As Boolean
        Public ClosingTrialHierarchicalDetailed_Print As Boolean

        'Balance sheet
        Public FinalAccounts As Boolean

        ''' <summary>
        ''' BalanceSheet, TradingAccount and ProfitAndLoss each carry five flags under the
        ''' FinalAccounts group flag.
        ''' </summary>
        Public BalanceSheet As Boolean
        ''' <summary>
        ''' Worked example: granting print on all three final accounts means setting
        ''' BalanceSheet_Print, TradingAccount_Print and ProfitAndLoss_Print. FinalAccounts itself
        ''' has no _Print field to set.
        ''' </summary>
        Public BalanceSheet_Email As Boolean
        Public BalanceSheet_SMS As Boolean
        Public BalanceSheet_Export As Boolean
        Public BalanceSheet_Print As Boolean

        ''' <summary>
        ''' TradingAccount is independent of ProfitAndLoss below. A user who may view only the
        ''' trading account is stored as TradingAccount = True and ProfitAndLoss = False.
        ''' </summary>
        Public TradingAccount As Boolean
        Public TradingAccount_Email As Boolean
        Public TradingAccount_SMS As Boolean
        Public TradingAccount_Export As Boolean
        Public TradingAccount_Print As Boolean

        ''' <summary>
        ''' ProfitAndLoss has no connection to the Profitability reports or to the
        ''' ProfitbilityReports group flag further down. Those names only share a stem.
        ''' </summary>
        Public ProfitAndLoss As Boolean
        Public ProfitAndLoss_Email As Boolean
        Public ProfitAndLoss_SMS As Boolean
        Public ProfitAndLoss_Export As Boolean
        Public ProfitAndLoss_Print As Boolean


        ''' <summary>
        ''' DepreciationReport and DepreciationReportCompAct are two separate reports. Granting one
        ''' does not grant the other.
        ''' </summary>
        Public DepreciationReport As Boolean
        ''' <summary>
        ''' DepreciationReport is a prefix of DepreciationReportCompAct below. Code that looks up
        ''' fields by name must compare whole names. Otherwise a search for DepreciationReport would
        ''' also match the CompAct report and its four action flags.
        ''' </summary>
        Public DepreciationReport_Email As Boolean
        Public DepreciationReport_SMS As Boolean
        Public DepreciationReport_Export As Boolean
        Public DepreciationReport_Print As Boolean

        Public DepreciationReportCompAct As Boolean
        Public DepreciationReportCompAct_Email As Boolean
        Public DepreciationReportCompAct_SMS As Boolean
        Public DepreciationReportCompAct_Export As Boolean
        Public DepreciationReportCompAct_Print As Boolean

        'GST
        Public GSTReports As Boolean

        ''' <summary>
        ''' GSTSummary1 has no action flags and is a different field from GSTSummary on the next
        ''' line. Setting either leaves the other unchanged.
        ''' </summary>
        Public GSTSummary1 As Boolean

        ''' <summary>
        ''' GSTSummary is the field that carries the _Email, _SMS, _Export and _Print flags, not
        ''' GSTSummary1.
        ''' </summary>
        Public GSTSummary As Boolean
        ''' <summary>
        ''' GSTSummary_Email is the e-mail flag of GSTSummary. GSTSummary1 has no suffixed fields.
        ''' GSTReportsGSTSummeries near the end is a further group flag with none.
        ''' </summary>
        Public GSTSummary_Email As Boolean
        Public GSTSummary_SMS As Boolean
        Public GSTSummary_Export As Boolean
        Public GSTSummary_Print As Boolean


        ''' <summary>
        ''' AnnualGSTSummary is unrelated to VATSummaries_AnnualSummary in the VAT block. Both carry
        ''' five flags, and granting the annual summary in one tax block grants nothing in the
        ''' other.
        ''' </summary>
        Public AnnualGSTSummary As Boolean
        Public AnnualGSTSummary_Email As Boolean
        Public AnnualGSTSummary_SMS As Boolean
        Public AnnualGSTSummary_Export As Boolean
        Public AnnualGSTSummary_Print As Boolean

        ''' <summary>
        ''' ItemWiseSalesGSTSummary is a summary report, distinct from ItmWiseSalesGSTReg among the
        ''' GST registers, whose name begins with Itm rather than Item. Each name must be used as
        ''' declared.
        ''' </summary>
        Public ItemWiseSalesGSTSummary As Boolean
        Public ItemWiseSalesGSTSummary_Email As Boolean
        Public ItemWiseSalesGSTSummary_SMS As Boolean
        Public ItemWiseSalesGSTSummary_Export As Boolean
        Public ItemWiseSalesGSTSummary_Print As Boolean

        ''' <summary>
        ''' ItemWisePurchaseGSTSummary has no item-wise purchase counterpart among the GST
        ''' registers. The only purchase register in that block is PurchaseRegisterGST.
        ''' </summary>
        Public ItemWisePurchaseGSTSummary As Boolean
        Public ItemWisePurchaseGSTSummary_Email As Boolean
        Public ItemWisePurchaseGSTSummary_SMS As Boolean
        Public ItemWisePurchaseGSTSummary_Export As Boolean
        Public ItemWisePurchaseGSTSummary_Print As Boolean

        ''' <summary>
        ''' PartyWiseSalesGSTSummary begins with "PartyWise", while the purchase summary below
        ''' begins with "PartWise". The two names do not follow one pattern, so code cannot derive
        ''' one from the other by swapping Sales for Purchase.
        ''' </summary>
        Public PartyWiseSalesGSTSummary As Boolean
        Public PartyWiseSalesGSTSummary_Email As Boolean
        Public PartyWiseSalesGSTSummary_SMS As Boolean
        Public PartyWiseSalesGSTSummary_Export As Boolean
        Public PartyWiseSalesGSTSummary_Print As Boolean

        ''' <summary>
        ''' PartWisePurchaseGSTSummary and PartWiseB2BPurchaseGSTSummary further down are separate
        ''' reports. The B2B report is not an action or sub-flag of this one.
        ''' </summary>
        Public PartWisePurchaseGSTSummary As Boolean
        Public PartWisePurchaseGSTSummary_Email As Boolean
        Public PartWisePurchaseGSTSummary_SMS As Boolean
        Public PartWisePurchaseGSTSummary_Export As Boolean
        Public PartWisePurchaseGSTSummary_Print As Boolean

        ''' <summary>
        ''' SaleTypeSummary and PurchaseTypeSummary below are GST summaries. They are separate from
        ''' VATSummaries_SaleTypeWiseSummary and VATSummaries_PurchaseTypeWiseSummary in the VAT
        ''' block.
        ''' </summary>
        Public SaleTypeSummary As Boolean
        Public SaleTypeSummary_Email As Boolean
        Public SaleTypeSummary_SMS As Boolean
        Public SaleTypeSummary_Export As Boolean
        Public SaleTypeSummary_Print As Boolean

        Public PurchaseTypeSummary As Boolean
        Public PurchaseTypeSummary_Email As Boolean
        Public PurchaseTypeSummary_SMS As Boolean
        Public PurchaseTypeSummary_Export As Boolean
        Public PurchaseTypeSummary_Print As Boolean

        ''' <summary>
        ''' TaxRateWiseOutputTax has no tie to VATSummaries_TaxRateWiseSummary or
        ''' VATSummaries_ItemTaxRateWiseSummary. Each is its own report with five flags.
        ''' </summary>
        Public TaxRateWiseOutputTax As Boolean
        Public TaxRateWiseOutputTax_Email As Boolean
        Public TaxRateWiseOutputTax_SMS As Boolean
        Public TaxRateWiseOutputTax_Export As Boolean
        Public TaxRateWiseOutputTax_Print As Boolean

        ''' <summary>
        ''' HSNWiseSummary, HSNWiseSalesGSTReg and the two StockStatusHSNCode reports all contain
        ''' HSN in their names, yet none shares a field with another. Granting one HSN report leaves
        ''' the rest at False.
        ''' </summary>
        Public HSNWiseSummary As Boolean
        Public HSNWiseSummary_Email As Boolean
        Public HSNWiseSummary_SMS As Boolean
        Public HSNWiseSummary_Export As Boolean
        Public HSNWiseSummary_Print As Boolean

        ''' <summary>
        ''' PartWiseB2BPurchaseGSTSummary is the last report declared between GSTReports and
        ''' GSTRegisters. Counting GSTSummary through this one gives 11 reports. Adding GSTReports
        ''' and GSTSummary1, the block holds 2 + 11 × 5 = 57 fields.
        ''' </summary>
        Public PartWiseB2BPurchaseGSTSummary As Boolean
        Public PartWiseB2BPurchaseGSTSummary_Email As Boolean
        Public PartWiseB2BPurchaseGSTSummary_SMS As Boolean
        Public PartWiseB2BPurchaseGSTSummary_Export As Boolean
        Public PartWiseB2BPurchaseGSTSummary_Print As Boolean

        ''' <summary>
        ''' GSTRegisters is a group flag with no action flags. GSTRegister, without the final s, is
        ''' a separate field near the end.
        ''' </summary>
        Public GSTRegisters As Boolean

        ''' <summary>
        ''' The GST registers are separate from the plain SalesRegister and PurchaseRegister flags
        ''' above.
        ''' </summary>
        Public SaleRegisterGST As Boolean
        ''' <summary>
        ''' SaleRegisterGST puts GST at the end of its name, while ItmWiseSalesGSTReg,
        ''' BillWiseSalesGSTReg and HSNWiseSalesGSTReg put it before Reg. No fixed rule turns one of
        ''' these names into another.
        ''' </summary>
        Public SaleRegisterGST_Email As Boolean
        Public SaleRegisterGST_SMS As Boolean
        Public SaleRegisterGST_Export As Boolean
        Public SaleRegisterGST_Print As Boolean

        Public PurchaseRegisterGST As Boolean
        Public PurchaseRegisterGST_Email As Boolean
        Public PurchaseRegisterGST_SMS As Boolean
        Public PurchaseRegisterGST_Export As Boolean
        Public PurchaseRegisterGST_Print As Boolean

        Public ItmWiseSalesGSTReg As Boolean
        Public ItmWiseSalesGSTReg_Email As Boolean
        Public ItmWiseSalesGSTReg_SMS As Boolean
        Public ItmWiseSalesGSTReg_Export As Boolean
        Public ItmWiseSalesGSTReg_Print As Boolean

        Public BillWiseSalesGSTReg As Boolean
        Public BillWiseSalesGSTReg_Email As Boolean
        Public BillWiseSalesGSTReg_SMS As Boolean
        Public BillWiseSalesGSTReg_Export As Boolean
        Public BillWiseSalesGSTReg_Print As Boolean

        ''' <summary>
        ''' HSNWiseSalesGSTReg is the last of the five GST registers declared after GSTRegisters, so
        ''' that block holds 1 + 5 × 5 = 26 fields.
        ''' </summary>
        Public HSNWiseSalesGSTReg As Boolean
        Public HSNWiseSalesGSTReg_Email As Boolean
        Public HSNWiseSalesGSTReg_SMS As Boolean
        Public HSNWiseSalesGSTReg_Export As Boolean
        Public HSNWiseSalesGSTReg_Print As Boolean


        ''' <summary>
        ''' GSTReturns is a separate field from GSTReportsGSTReturns near the end. Neither has
        ''' action flags.
        ''' </summary>
        Public GSTReturns As Boolean

        ''' <summary>
        ''' IFF is a short name but a full report with five flags. It is the first report declared
        ''' after GSTReturns, and VB accepts it in any letter case.
        ''' </summary>
        Public IFF As Boolean
        Public IFF_Email As Boolean
        Public IFF_SMS As Boolean
        Public IFF_Export As Boolean
        Public IFF_Print As Boolean

        ''' <summary>
        ''' GSTR1 is a prefix of GSTR1eReturn further down. A lookup that matches names by their
        ''' starting text would treat GSTR1eReturn_Email as related to GSTR1, though the two reports
        ''' share no field.
        ''' </summary>
        Public GSTR1 As Boolean
        Public GSTR1_Email As Boolean
        Public GSTR1_SMS As Boolean
        Public GSTR1_Export As Boolean
        Public GSTR1_Print As Boolean

        ''' <summary>
        ''' GSTR2, GSTR3B, GSTR6 and GSTR9 are four independent returns. Granting GSTR3B = True, for
        ''' example, leaves GSTR2, GSTR6 and GSTR9 at False.
        ''' </summary>
        Public GSTR2 As Boolean
        Public GSTR2_Email As Boolean
        Public GSTR2_SMS As Boolean
        Public GSTR2_Export As Boolean
        Public GSTR2_Print As Boolean

        Public GSTR3B As Boolean
        Public GSTR3B_Email As Boolean
        Public GSTR3B_SMS As Boolean
        Public GSTR3B_Export As Boolean
        Public GSTR3B_Print As Boolean

        Public GSTR6 As Boolean
        Public GSTR6_Email As Boolean
        Public GSTR6_SMS As Boolean
        Public GSTR6_Export As Boolean
        Public GSTR6_Print As Boolean

        Public GSTR9 As Boolean
        Public GSTR9_Email As Boolean
        Public GSTR9_SMS As Boolean
        Public GSTR9_Export As Boolean
        Public GSTR9_Print As Boolean


        ''' <summary>
        ''' GSTR1eReturn carries a full set of five flags of its own. GSTR1 above gains or loses
        ''' nothing when these are set.
        ''' </summary>
        Public GSTR1eReturn As Boolean
        Public GSTR1eReturn_Email As Boolean
        Public GSTR1eReturn_SMS As Boolean
        Public GSTR1eReturn_Export As Boolean
        Public GSTR1eReturn_Print As Boolean


        ''' <summary>
        ''' GSTRITC04 closes the returns block. Counting IFF through GSTRITC04 gives 8 reports, so
        ''' the block from GSTReturns to here holds 1 + 8 × 5 = 41 fields.
        ''' </summary>
        Public GSTRITC04 As Boolean
        Public GSTRITC04_Email As Boolean
        Public GSTRITC04_SMS As Boolean
        Public GSTRITC04_Export As Boolean
        Public GSTRITC04_Print As Boolean

        ''' <summary>
        ''' GSTAudit is a group flag for the check reports that follow. It has no action flags.
        ''' </summary>
        Public GSTAudit As Boolean

        ''' <summary>
        ''' Commonmistakes is the first report declared after GSTAudit. Its lower-case m does not
        ''' matter in VB, so CommonMistakes in calling code reaches the same field.
        ''' </summary>
        Public Commonmistakes As Boolean
        Public Commonmistakes_Email As Boolean
        Public Commonmistakes_SMS As Boolean
        Public Commonmistakes_Export As Boolean
        Public Commonmistakes_Print As Boolean

        ''' <summary>
        ''' PartieswithInvalidGSTIN has no counterpart in the VAT block. The VAT checks use
        ''' different names, such as VATReports_InvalidItemTaxCategory.
        ''' </summary>
        Public PartieswithInvalidGSTIN As Boolean
        Public PartieswithInvalidGSTIN_Email As Boolean
        Public PartieswithInvalidGSTIN_SMS As Boolean
        Public PartieswithInvalidGSTIN_Export As Boolean
        Public PartieswithInvalidGSTIN_Print As Boolean

        ''' <summary>
        ''' InvalidTaxRatesInVoucher sits in the GST block. VATReports_InvalidTaxRatePurchase and
        ''' VATReports_InvalidTaxRateSale sit in the VAT block. The three share words but no fields.
        ''' </summary>
        Public InvalidTaxRatesInVoucher As Boolean
        Public InvalidTaxRatesInVoucher_Email As Boolean
        Public InvalidTaxRatesInVoucher_SMS As Boolean
        Public InvalidTaxRatesInVoucher_Export As Boolean
        Public InvalidTaxRatesInVoucher_Print As Boolean

        ''' <summary>
        ''' ExpensesGSTNaturewise and GSTNaturewiseExpenses are two distinct reports with their own
        ''' five flags each, despite using the same words.
        ''' </summary>
        Public ExpensesGSTNaturewise As Boolean
        Public ExpensesGSTNaturewise_Email As Boolean
        Public ExpensesGSTNaturewise_SMS As Boolean
        Public ExpensesGSTNaturewise_Export As Boolean
        Public ExpensesGSTNaturewise_Print As Boolean

        Public GSTNaturewiseExpenses As Boolean
        Public GSTNaturewiseExpenses_Email As Boolean
        Public GSTNaturewiseExpenses_SMS As Boolean
        Public GSTNaturewiseExpenses_Export As Boolean
        Public GSTNaturewiseExpenses_Print As Boolean


        ''' <summary>
        ''' ReconcileAccountAndGstSales uses "Account" and "Gst", while the TCS report uses
        ''' "ReconcileAccountsAndTCS". The names differ by more than case, so each must be written
        ''' as declared.
        ''' </summary>
        Public ReconcileAccountAndGstSales As Boolean
        Public ReconcileAccountAndGstSales_Email As Boolean
        Public ReconcileAccountAndGstSales_SMS As Boolean
        Public ReconcileAccountAndGstSales_Export As Boolean
        Public ReconcileAccountAndGstSales_Print As Boolean

        ''' <summary>
        ''' ReconcileAccountAndGstPurchase pairs with the sales report above but shares no field
        ''' with it. A user who may reconcile sales only is stored as ReconcileAccountAndGstSales =
        ''' True and ReconcileAccountAndGstPurchase = False.
        ''' </summary>
        Public ReconcileAccountAndGstPurchase As Boolean
        Public ReconcileAccountAndGstPurchase_Email As Boolean
        Public ReconcileAccountAndGstPurchase_SMS As Boolean
        Public ReconcileAccountAndGstPurchase_Export As Boolean
        Public ReconcileAccountAndGstPurchase_Print As Boolean

        ''' <summary>
        ''' The underscore in ConsolidatedRCMPayable_MonthlyBasis is part of the report name. Its
        ''' action flags append the suffix to the whole name, so the last underscore does not always
        ''' divide a report name from an action.
        ''' </summary>
        Public ConsolidatedRCMPayable_MonthlyBasis As Boolean
        ''' <summary>
        ''' Worked example: splitting "ConsolidatedRCMPayable_MonthlyBasis_Email" at its first
        ''' underscore gives "ConsolidatedRCMPayable", which is no field here. Taking the text after
        ''' the last underscore gives "Email". Only removing one of the four action suffixes from
        ''' the end recovers the report name.
        ''' </summary>
        Public ConsolidatedRCMPayable_MonthlyBasis_Email As Boolean
        Public ConsolidatedRCMPayable_MonthlyBasis_SMS As Boolean
        Public ConsolidatedRCMPayable_MonthlyBasis_Export As Boolean
        Public ConsolidatedRCMPayable_MonthlyBasis_Print As Boolean


        'TDS
        Public TDSReports As Boolean

        ''' <summary>
        ''' The TDS reports each carry five flags. AuditReport below sits in this block but is a
        ''' different field from AuditReports near the end, which has no action flags.
        ''' </summary>
        Public Form26Q As Boolean
        ''' <summary>
        ''' Form26Q is a prefix of Form26QAnnexure below. Form26Q_Export = True does not grant
        ''' Form26QAnnexure_Export, and a starting-text match on Form26Q would wrongly pair the two.
        ''' </summary>
        Public Form26Q_Email As Boolean
        Public Form26Q_SMS As Boolean
        Public Form26Q_Export As Boolean
        Public Form26Q_Print As Boolean

        Public Form26QAnnexure As Boolean
        Public Form26QAnnexure_Email As Boolean
        Public Form26QAnnexure_SMS As Boolean
        Public Form26QAnnexure_Export As Boolean
        Public Form26QAnnexure_Print As Boolean

        ''' <summary>
        ''' TDSDeductionNS is the only report in the TDS block whose name begins with TDS. Like the
        ''' other three, it carries five flags.
        ''' </summary>
        Public TDSDeductionNS As Boolean
        Public TDSDeductionNS_Email As Boolean
        Public TDSDeductionNS_SMS As Boolean
        Public TDSDeductionNS_Export As Boolean
        Public TDSDeductionNS_Print As Boolean


        ''' <summary>
        ''' AuditReport carries action flags. AuditReports, with an s, is a separate field without
        ''' them.
        ''' </summary>
        Public AuditReport As Boolean
        ''' <summary>
        ''' AuditReport_Email is declared in the TDS block but has no link to AuditTrailRep,
        ''' AuditTrailRep1 or AuditMasterApproval. A prefix match on "Audit" would gather all of
        ''' these, along with AuditReports, AuditTrail and AuditApprovalReports.
        ''' </summary>
        Public AuditReport_Email As Boolean
        Public AuditReport_SMS As Boolean
        Public AuditReport_Export As Boolean
        Public AuditReport_Print As Boolean

        'TCS Reports
        Public TCSReports As Boolean

        ''' <summary>
        ''' The TCS block mirrors the TDS block, with its own five-flag reports. No field is shared
        ''' between the two blocks.
        ''' </summary>
        Public Form27EQ As Boolean
        ''' <summary>
        ''' Form27EQ is a prefix of Form27EQAnnexure below, the same arrangement as Form26Q in the
        ''' TDS block. Each of the four forms has its own five flags.
        ''' </summary>
        Public Form27EQ_Email As Boolean
        Public Form27EQ_SMS As Boolean
        Public Form27EQ_Export As Boolean
        Public Form27EQ_Print As Boolean

        Public Form27EQAnnexure As Boolean
        Public Form27EQAnnexure_Email As Boolean
        Public Form27EQAnnexure_SMS As Boolean
        Public Form27EQAnnexure_Export As Boolean
        Public Form27EQAnnexure_Print As Boolean

        ''' <summary>
        ''' TCSCollectionDetails is the only report in the TCS block whose name begins with TCS. The
        ''' other four begin with Form27EQ, Reciepts or Reconcile.
        ''' </summary>
        Public TCSCollectionDetails As Boolean
        Public TCSCollectionDetails_Email As Boolean
        Public TCSCollectionDetails_SMS As Boolean
        Public TCSCollectionDetails_Export As Boolean
        Public TCSCollectionDetails_Print As Boolean

        ''' <summary>
        ''' RecieptsEligibleForTCS must be written with these exact letters. A text search for
        ''' "Receipt" finds ReceiptRegister in the account registers but not this field, because the
        ''' letters here run in a different order.
        ''' </summary>
        Public RecieptsEligibleForTCS As Boolean
        Public RecieptsEligibleForTCS_Email As Boolean
        Public RecieptsEligibleForTCS_SMS As Boolean
        Public RecieptsEligibleForTCS_Export As Boolean
        Public RecieptsEligibleForTCS_Print As Boolean

        ''' <summary>
        ''' ReconcileAccountsAndTCS is the last TCS report. With five reports and the TCSReports
        ''' flag, this block holds 1 + 5 × 5 = 26 fields.
        ''' </summary>
        Public ReconcileAccountsAndTCS As Boolean
        Public ReconcileAccountsAndTCS_Email As Boolean
        Public ReconcileAccountsAndTCS_SMS As Boolean
        Public ReconcileAccountsAndTCS_Export As Boolean
        Public ReconcileAccountsAndTCS_Print As Boolean

        'VAT
        Public VATReports As Boolean

        ''' <summary>
        ''' VATRegister has no action flags. The VATRegister_ names below are separate reports, each
        ''' with its own five flags, not actions of VATRegister.
        ''' </summary>
        Public VATRegister As Boolean

        ''' <summary>
        ''' The text after "VATRegister_" names the report, and the action suffix comes after that.
        ''' For example, VATRegister_PurchaseReturnPartyWise_Email is the e-mail flag of that one
        ''' report.
        ''' </summary>
        Public VATRegister_PurchaseReturnPartyWise As Boolean
        Public VATRegister_PurchaseReturnPartyWise_Email As Boolean
        Public VATRegister_PurchaseReturnPartyWise_SMS As Boolean
        Public VATRegister_PurchaseReturnPartyWise_Export As Boolean
        Public VATRegister_PurchaseReturnPartyWise_Print As Boolean

        ''' <summary>
        ''' VATRegister_PurchaseReturnBillWise and VATRegister_PurchaseReturnPartyWise above differ
        ''' only in their last word before any suffix. Each has its own flags.
        ''' </summary>
        Public VATRegister_PurchaseReturnBillWise As Boolean
        Public VATRegister_PurchaseReturnBillWise_Email As Boolean
        Public VATRegister_PurchaseReturnBillWise_SMS As Boolean
        Public VATRegister_PurchaseReturnBillWise_Export As Boolean
        Public VATRegister_PurchaseReturnBillWise_Print As Boolean

        ''' <summary>
        ''' The sale-return party report is spelled "PartWise", while the purchase-return one above
        ''' is spelled "PartyWise". Code that derives the sale name from the purchase name by
        ''' swapping words gets VATRegister_SaleReturnPartyWise, which is no field.
        ''' </summary>
        Public VATRegister_SaleReturnPartWise As Boolean
        Public VATRegister_SaleReturnPartWise_Email As Boolean
        Public VATRegister_SaleReturnPartWise_SMS As Boolean
        Public VATRegister_SaleReturnPartWise_Export As Boolean
        Public VATRegister_SaleReturnPartWise_Print As Boolean

        Public VATRegister_SaleReturnBillWise As Boolean
        Public VATRegister_SaleReturnBillWise_Email As Boolean
        Public VATRegister_SaleReturnBillWise_SMS As Boolean
        Public VATRegister_SaleReturnBillWise_Export As Boolean
        Public VATRegister_SaleReturnBillWise_Print As Boolean

        ''' <summary>
        ''' VATRegister_PurchasePartyWise differs from VATRegister_PurchaseReturnPartyWise only by
        ''' the word Return. Granting one leaves the other False.
        ''' </summary>
        Public VATRegister_PurchasePartyWise As Boolean
        Public VATRegister_PurchasePartyWise_Email As Boolean
        Public VATRegister_PurchasePartyWise_SMS As Boolean
        Public VATRegister_PurchasePartyWise_Export As Boolean
        Public VATRegister_PurchasePartyWise_Print As Boolean

        Public VATRegister_PurchaseBillWise As Boolean
        Public VATRegister_PurchaseBillWise_Email As Boolean
        Public VATRegister_PurchaseBillWise_SMS As Boolean
        Public VATRegister_PurchaseBillWise_Export As Boolean
        Public VATRegister_PurchaseBillWise_Print As Boolean

        Public VATRegister_SalePartyWise As Boolean
        Public VATRegister_SalePartyWise_Email As Boolean
        Public VATRegister_SalePartyWise_SMS As Boolean
        Public VATRegister_SalePartyWise_Export As Boolean
        Public VATRegister_SalePartyWise_Print As Boolean

        ''' <summary>
        ''' VATRegister_SaleBillWise is the last of eight VATRegister_ reports. Including the
        ''' VATRegister group flag, this block holds 1 + 8 × 5 = 41 fields.
        ''' </summary>
        Public VATRegister_SaleBillWise As Boolean
        Public VATRegister_SaleBillWise_Email As Boolean
        Public VATRegister_SaleBillWise_SMS As Boolean
        Public VATRegister_SaleBillWise_Export As Boolean
        Public VATRegister_SaleBillWise_Print As Boolean

        ''' <summary>
        ''' VATReturn is a group flag with no action flags. Each VATReports_ name below is a
        ''' separate report.
        ''' </summary>
        Public VATReturn As Boolean

        ''' <summary>
        ''' VATReports_VAT_Return has two underscores inside the report name itself. Its e-mail flag
        ''' is VATReports_VAT_Return_Email.
        ''' </summary>
        Public VATReports_VAT_Return As Boolean
        Public VATReports_VAT_Return_Email As Boolean
        Public VATReports_VAT_Return_SMS As Boolean
        Public VATReports_VAT_Return_Export As Boolean
        Public VATReports_VAT_Return_Print As Boolean

        ''' <summary>
        ''' VATReports_MonthlyVATRegister is a report with five flags. It has no link to the
        ''' VATRegister group flag or to the VATRegister_ reports above.
        ''' </summary>
        Public VATReports_MonthlyVATRegister As Boolean
        Public VATReports_MonthlyVATRegister_Email As Boolean
        Public VATReports_MonthlyVATRegister_SMS As Boolean
        Public VATReports_MonthlyVATRegister_Export As Boolean
        Public VATReports_MonthlyVATRegister_Print As Boolean

        ''' <summary>
        ''' VATReports_PurchaseRegister and VATReports_SaleRegister below are the VAT-block register
        ''' pair. They do not read or change SalesRegister or PurchaseRegister in the account
        ''' registers.
        ''' </summary>
        Public VATReports_PurchaseRegister As Boolean
        Public VATReports_PurchaseRegister_Email As Boolean
        Public VATReports_PurchaseRegister_SMS As Boolean
        Public VATReports_PurchaseRegister_Export As Boolean
        Public VATReports_PurchaseRegister_Print As Boolean

        Public VATReports_PurchaseReturnRegister As Boolean
        Public VATReports_PurchaseReturnRegister_Email As Boolean
        Public VATReports_PurchaseReturnRegister_SMS As Boolean
        Public VATReports_PurchaseReturnRegister_Export As Boolean
        Public VATReports_PurchaseReturnRegister_Print As Boolean

        Public VATReports_SaleRegister As Boolean
        Public VATReports_SaleRegister_Email As Boolean
        Public VATReports_SaleRegister_SMS As Boolean
        Public VATReports_SaleRegister_Export As Boolean
        Public VATReports_SaleRegister_Print As Boolean

        Public VATReports_SaleReturnRegister As Boolean
        Public VATReports_SaleReturnRegister_Email As Boolean
        Public VATReports_SaleReturnRegister_SMS As Boolean
        Public VATReports_SaleReturnRegister_Export As Boolean
        Public VATReports_SaleReturnRegister_Print As Boolean


        ''' <summary>
        ''' VATReports_NepalVATReports is an ordinary five-flag report in this block. No code here
        ''' gives the words in its name any extra meaning.
        ''' </summary>
        Public VATReports_NepalVATReports As Boolean
        Public VATReports_NepalVATReports_Email As Boolean
        Public VATReports_NepalVATReports_SMS As Boolean
        Public VATReports_NepalVATReports_Export As Boolean
        Public VATReports_NepalVATReports_Print As Boolean

        Public VATReports_VATAccount As Boolean
        Public VATReports_VATAccount_Email As Boolean
        Public VATReports_VATAccount_SMS As Boolean
        Public VATReports_VATAccount_Export As Boolean
        Public VATReports_VATAccount_Print As Boolean

        ''' <summary>
        ''' The digits in VATReports_VATAnnaxure13 are part of its name, and its suffixes follow
        ''' them directly, as in VATReports_VATAnnaxure13_Print.
        ''' </summary>
        Public VATReports_VATAnnaxure13 As Boolean
        Public VATReports_VATAnnaxure13_Email As Boolean
        Public VATReports_VATAnnaxure13_SMS As Boolean
        Public VATReports_VATAnnaxure13_Export As Boolean
        Public VATReports_VATAnnaxure13_Print As Boolean

        ''' <summary>
        ''' VATReports_ConfirmationVAT below is a prefix of this field's name. A search that keeps
        ''' names starting with VATReports_ConfirmationVAT returns both reports and all ten of their
        ''' fields, though they are separate.
        ''' </summary>
        Public VATReports_ConfirmationVATExempt As Boolean
        Public VATReports_ConfirmationVATExempt_Email As Boolean
        Public VATReports_ConfirmationVATExempt_SMS As Boolean
        Public VATReports_ConfirmationVATExempt_Export As Boolean
        Public VATReports_ConfirmationVATExempt_Print As Boolean

        Public VATReports_ConfirmationVAT As Boolean
        Public VATReports_ConfirmationVAT_Email As Boolean
        Public VATReports_ConfirmationVAT_SMS As Boolean
        Public VATReports_ConfirmationVAT_Export As Boolean
        Public VATReports_ConfirmationVAT_Print As Boolean

        ''' <summary>
        ''' VATReports_InvalidItemTaxCategory and the two InvalidTaxRate reports below are separate
        ''' checks. InvalidTaxRatePurchase and InvalidTaxRateSale differ only in their last word.
        ''' </summary>
        Public VATReports_InvalidItemTaxCategory As Boolean
        Public VATReports_InvalidItemTaxCategory_Email As Boolean
        Public VATReports_InvalidItemTaxCategory_SMS As Boolean
        Public VATReports_InvalidItemTaxCategory_Export As Boolean
        Public VATReports_InvalidItemTaxCategory_Print As Boolean

        Public VATReports_InvalidTaxRatePurchase As Boolean
        Public VATReports_InvalidTaxRatePurchase_Email As Boolean
        Public VATReports_InvalidTaxRatePurchase_SMS As Boolean
        Public VATReports_InvalidTaxRatePurchase_Export As Boolean
        Public VATReports_InvalidTaxRatePurchase_Print As Boolean

        Public VATReports_InvalidTaxRateSale As Boolean
        Public VATReports_InvalidTaxRateSale_Email As Boolean
        Public VATReports_InvalidTaxRateSale_SMS As Boolean
        Public VATReports_InvalidTaxRateSale_Export As Boolean
        Public VATReports_InvalidTaxRateSale_Print As Boolean

        ''' <summary>
        ''' VATReports_ReconcileAccountPurchaseTax and VATReports_ReconcileAccountSaleTax below
        ''' close this block. Counting VATReports_VAT_Return through them gives 16 reports, so the
        ''' block from VATReturn holds 1 + 16 × 5 = 81 fields.
        ''' </summary>
        Public VATReports_ReconcileAccountPurchaseTax As Boolean
        Public VATReports_ReconcileAccountPurchaseTax_Email As Boolean
        Public VATReports_ReconcileAccountPurchaseTax_SMS As Boolean
        Public VATReports_ReconcileAccountPurchaseTax_Export As Boolean
        Public VATReports_ReconcileAccountPurchaseTax_Print As Boolean

        Public VATReports_ReconcileAccountSaleTax As Boolean
        Public VATReports_ReconcileAccountSaleTax_Email As Boolean
        Public VATReports_ReconcileAccountSaleTax_SMS As Boolean
        Public VATReports_ReconcileAccountSaleTax_Export As Boolean
        Public VATReports_ReconcileAccountSaleTax_Print As Boolean

        ''' <summary>
        ''' VATSummaries is a group flag. The VATSummaries_ names below are separate reports, with
        ''' each suffix appended to the full name.
        ''' </summary>
        Public VATSummaries As Boolean

        ''' <summary>
        ''' VATSummaries_TaxRateWiseSummary is not VATSummaries_ItemTaxRateWiseSummary further down.
        ''' After the prefix, one name is contained inside the other, so a contains-style search
        ''' would return both.
        ''' </summary>
        Public VATSummaries_TaxRateWiseSummary As Boolean
        Public VATSummaries_TaxRateWiseSummary_Email As Boolean
        Public VATSummaries_TaxRateWiseSummary_SMS As Boolean
        Public VATSummaries_TaxRateWiseSummary_Export As Boolean
        Public VATSummaries_TaxRateWiseSummary_Print As Boolean

        ''' <summary>
        ''' The Import and Export summaries are separate from the plain item and party summaries
        ''' below. For example, VATSummaries_ItemWisePurchaseImportSummary and
        ''' VATSummaries_ItemWisePurchaseSummary share no field.
        ''' </summary>
        Public VATSummaries_ItemWisePurchaseImportSummary As Boolean
        Public VATSummaries_ItemWisePurchaseImportSummary_Email As Boolean
        Public VATSummaries_ItemWisePurchaseImportSummary_SMS As Boolean
        Public VATSummaries_ItemWisePurchaseImportSummary_Export As Boolean
        Public VATSummaries_ItemWisePurchaseImportSummary_Print As Boolean

        Public VATSummaries_ItemWiseSaleExportSummary As Boolean
        Public VATSummaries_ItemWiseSaleExportSummary_Email As Boolean
        Public VATSummaries_ItemWiseSaleExportSummary_SMS As Boolean
        ''' <summary>
        ''' This is the export action of VATSummaries_ItemWiseSaleExportSummary. The word Export
        ''' inside the report name is not an action; only the trailing "_Export" marks one. Code
        ''' that searches for "Export" anywhere in a name would wrongly take the base field for an
        ''' export flag as well.
        ''' </summary>
        Public VATSummaries_ItemWiseSaleExportSummary_Export As Boolean
        Public VATSummaries_ItemWiseSaleExportSummary_Print As Boolean

        Public VATSummaries_PartyWisePurchaseImportSummary As Boolean
        Public VATSummaries_PartyWisePurchaseImportSummary_Email As Boolean
        Public VATSummaries_PartyWisePurchaseImportSummary_SMS As Boolean
        Public VATSummaries_PartyWisePurchaseImportSummary_Export As Boolean
        Public VATSummaries_PartyWisePurchaseImportSummary_Print As Boolean

        ''' <summary>
        ''' VATSummaries_PartyWiseSaleExportSummary also has Export inside its name. Its base field
        ''' is the flag for opening the report, not an export flag.
        ''' </summary>
        Public VATSummaries_PartyWiseSaleExportSummary As Boolean
        Public VATSummaries_PartyWiseSaleExportSummary_Email As Boolean
        Public VATSummaries_PartyWiseSaleExportSummary_SMS As Boolean
        Public VATSummaries_PartyWiseSaleExportSummary_Export As Boolean
        Public VATSummaries_PartyWiseSaleExportSummary_Print As Boolean

        Public VATSummaries_ItemWisePurchaseSummary As Boolean
        Public VATSummaries_ItemWisePurchaseSummary_Email As Boolean
        Public VATSummaries_ItemWisePurchaseSummary_SMS As Boolean
        Public VATSummaries_ItemWisePurchaseSummary_Export As Boolean
        Public VATSummaries_ItemWisePurchaseSummary_Print As Boolean

        Public VATSummaries_ItemWiseSaleSummary As Boolean
        Public VATSummaries_ItemWiseSaleSummary_Email As Boolean
        Public VATSummaries_ItemWiseSaleSummary_SMS As Boolean
        Public VATSummaries_ItemWiseSaleSummary_Export As Boolean
        Public VATSummaries_ItemWiseSaleSummary_Print As Boolean

        ''' <summary>
        ''' VATSummaries_PartyPurchaseWiseSummary puts its words in a different order from
        ''' VATSummaries_PartyWisePurchaseImportSummary above. Both must be used as declared.
        ''' </summary>
        Public VATSummaries_PartyPurchaseWiseSummary As Boolean
        Public VATSummaries_PartyPurchaseWiseSummary_Email As Boolean
        Public VATSummaries_PartyPurchaseWiseSummary_SMS As Boolean
        Public VATSummaries_PartyPurchaseWiseSummary_Export As Boolean
        Public VATSummaries_PartyPurchaseWiseSummary_Print As Boolean

        Public VATSummaries_PartySaleWiseSummary As Boolean
        Public VATSummaries_PartySaleWiseSummary_Email As Boolean
        Public VATSummaries_PartySaleWiseSummary_SMS As Boolean
        Public VATSummaries_PartySaleWiseSummary_Export As Boolean
        Public VATSummaries_PartySaleWiseSummary_Print As Boolean

        Public VATSummaries_ItemTaxRateWiseSummary As Boolean
        Public VATSummaries_ItemTaxRateWiseSummary_Email As Boolean
        Public VATSummaries_ItemTaxRateWiseSummary_SMS As Boolean
        Public VATSummaries_ItemTaxRateWiseSummary_Export As Boolean
        Public VATSummaries_ItemTaxRateWiseSummary_Print As Boolean

        Public VATSummaries_AnnualSummary As Boolean
        Public VATSummaries_AnnualSummary_Email As Boolean
        Public VATSummaries_AnnualSummary_SMS As Boolean
        Public VATSummaries_AnnualSummary_Export As Boolean
        Public VATSummaries_AnnualSummary_Print As Boolean

        ''' <summary>
        ''' VATSummaries_DailyPurchaseSummary and VATSummaries_DailySaleSummary below are separate
        ''' from DailyBalances, DailySummary and ItemDailyBalances elsewhere in the structure.
        ''' </summary>
        Public VATSummaries_DailyPurchaseSummary As Boolean
        Public VATSummaries_DailyPurchaseSummary_Email As Boolean
        Public VATSummaries_DailyPurchaseSummary_SMS As Boolean
        Public VATSummaries_DailyPurchaseSummary_Export As Boolean
        Public VATSummaries_DailyPurchaseSummary_Print As Boolean

        Public VATSummaries_DailySaleSummary As Boolean
        Public VATSummaries_DailySaleSummary_Email As Boolean
        Public VATSummaries_DailySaleSummary_SMS As Boolean
        Public VATSummaries_DailySaleSummary_Export As Boolean
        Public VATSummaries_DailySaleSummary_Print As Boolean

        Public VATSummaries_PurchaseVATSummary As Boolean
        Public VATSummaries_PurchaseVATSummary_Email As Boolean
        Public VATSummaries_PurchaseVATSummary_SMS As Boolean
        Public VATSummaries_PurchaseVATSummary_Export As Boolean
        Public VATSummaries_PurchaseVATSummary_Print As Boolean

        Public VATSummaries_SaleVATSummary As Boolean
        Public VATSummaries_SaleVATSummary_Email As Boolean
        Public VATSummaries_SaleVATSummary_SMS As Boolean
        Public VATSummaries_SaleVATSummary_Export As Boolean
        Public VATSummaries_SaleVATSummary_Print As Boolean

        Public VATSummaries_PurchaseTypeWiseSummary As Boolean
        Public VATSummaries_PurchaseTypeWiseSummary_Email As Boolean
        Public VATSummaries_PurchaseTypeWiseSummary_SMS As Boolean
        Public VATSummaries_PurchaseTypeWiseSummary_Export As Boolean
        Public VATSummaries_PurchaseTypeWiseSummary_Print As Boolean

        Public VATSummaries_SaleTypeWiseSummary As Boolean
        Public VATSummaries_SaleTypeWiseSummary_Email As Boolean
        Public VATSummaries_SaleTypeWiseSummary_SMS As Boolean
        Public VATSummaries_SaleTypeWiseSummary_Export As Boolean
        Public VATSummaries_SaleTypeWiseSummary_Print As Boolean

        ''' <summary>
        ''' VATSummaries_VATSummary is the last of 18 VATSummaries_ reports, so this block holds 1 +
        ''' 18 × 5 = 91 fields. Its shorter name does not make it a parent of
        ''' VATSummaries_PurchaseVATSummary or VATSummaries_SaleVATSummary.
        ''' </summary>
        Public VATSummaries_VATSummary As Boolean
        Public VATSummaries_VATSummary_Email As Boolean
        Public VATSummaries_VATSummary_SMS As Boolean
        Public VATSummaries_VATSummary_Export As Boolean
        Public VATSummaries_VATSummary_Print As Boolean


        'INVENTORY
        Public InventoryReports As Boolean

        ''' <summary>
        ''' StockStatus is a group flag with no action flags. The first closing-stock report follows
        ''' it directly.
        ''' </summary>
        Public StockStatus As Boolean
        ''' <summary>
        ''' ClosingStockAlphabeticalBalancesOnly is declared directly after StockStatus.
        ''' ClosingStockAlphabetical near the end is a bare flag whose name is a prefix of this one,
        ''' and setting it does not grant this report.
        ''' </summary>
        Public ClosingStockAlphabeticalBalancesOnly As Boolean
        Public ClosingStockAlphabeticalBalancesOnly_Email As Boolean
        Public ClosingStockAlphabeticalBalancesOnly_SMS As Boolean
        Public ClosingStockAlphabeticalBalancesOnly_Export As Boolean
        Public ClosingStockAlphabeticalBalancesOnly_Print As Boolean

        ''' <summary>
        ''' ClosingStockAlphabeticalDetailed and ClosingStockAlphabeticalBalancesOnly above are two
        ''' reports with separate flags. A user who may print balances only is stored as
        ''' ClosingStockAlphabeticalBalancesOnly_Print = True and
        ''' ClosingStockAlphabeticalDetailed_Print = False.
        ''' </summary>
        Public ClosingStockAlphabeticalDetailed As Boolean
        Public ClosingStockAlphabeticalDetailed_Email As Boolean
        Public ClosingStockAlphabeticalDetailed_SMS As Boolean
        Public ClosingStockAlphabeticalDetailed_Export As Boolean
        Public ClosingStockAlphabeticalDetailed_Print As Boolean

        ''' <summary>
        ''' ItemWiseBinWise and BinWiseItemWise are two separate reports. The order of the words is
        ''' what distinguishes them.
        ''' </summary>
        Public ItemWiseBinWise As Boolean
        Public ItemWiseBinWise_Email As Boolean
        Public ItemWiseBinWise_SMS As Boolean
        Public ItemWiseBinWise_Export As Boolean
        Public ItemWiseBinWise_Print As Boolean

        ''bincode
        Public BinWiseItemWise As Boolean
        ''' <summary>
        ''' BinWiseItemWise has no link to BinStock near the end, which is a bare flag. Nor is it
        ''' linked to StockLedgerBinWiseItem, which carries its own five flags.
        ''' </summary>
        Public BinWiseItemWise_Email As Boolean
        Public BinWiseItemWise_SMS As Boolean
        Public BinWiseItemWise_Export As Boolean
        Public BinWiseItemWise_Print As Boolean

        Public ClosingStockGroupWise As Boolean
        Public ClosingStockGroupWise_Email As Boolean
        Public ClosingStockGroupWise_SMS As Boolean
        Public ClosingStockGroupWise_Export As Boolean
        Public ClosingStockGroupWise_Print As Boolean

        ''' <summary>
        ''' ClosingStockAlphabeticalColumnar is separate from OpeningStockAlphabeticalColumnar. It
        ''' is also separate from the bare flags ClStkColumnar and OpnStkColumnar near the end.
        ''' </summary>
        Public ClosingStockAlphabeticalColumnar As Boolean
        Public ClosingStockAlphabeticalColumnar_Email As Boolean
        Public ClosingStockAlphabeticalColumnar_SMS As Boolean
        Public ClosingStockAlphabeticalColumnar_Export As Boolean
        Public ClosingStockAlphabeticalColumnar_Print As Boolean

        ''' <summary>
        ''' ClosingStockHierarchicalBalancesOnly and ClosingStockHierarchicalDetailed below are
        ''' distinct from ClosingStockHierarchical near the end. That field has no action flags and
        ''' its name is a prefix of both of these.
        ''' </summary>
        Public ClosingStockHierarchicalBalancesOnly As Boolean
        Public ClosingStockHierarchicalBalancesOnly_Email As Boolean
        Public ClosingStockHierarchicalBalancesOnly_SMS As Boolean
        Public ClosingStockHierarchicalBalancesOnly_Export As Boolean
        Public ClosingStockHierarchicalBalancesOnly_Print As Boolean

        Public ClosingStockHierarchicalDetailed As Boolean
        Public ClosingStockHierarchicalDetailed_Email As Boolean
        Public ClosingStockHierarchicalDetailed_SMS As Boolean
        Public ClosingStockHierarchicalDetailed_Export As Boolean
        Public ClosingStockHierarchicalDetailed_Print As Boolean

        ''' <summary>
        ''' StockStatusHSNCode_Wise is a different report from StockStatusHSNCodeWise further down.
        ''' Each carries a full set of five flags, and setting one leaves the other unchanged.
        ''' </summary>
        Public StockStatusHSNCode_Wise As Boolean
        ''' <summary>
        ''' Worked example: splitting StockStatusHSNCode_Wise_Email at its first underscore yields
        ''' StockStatusHSNCode, which is no field. Removing the trailing _Email instead yields
        ''' StockStatusHSNCode_Wise, the report this flag belongs to.
        ''' </summary>
        Public StockStatusHSNCode_Wise_Email As Boolean
        Public StockStatusHSNCode_Wise_SMS As Boolean
        Public StockStatusHSNCode_Wise_Export As Boolean
        Public StockStatusHSNCode_Wise_Print As Boolean

        ''' <summary>
        ''' ClosingStockMCWise ends in MCWise, as ProfitabilityMCWise does, but the two reports have
        ''' separate fields.
        ''' </summary>
        Public ClosingStockMCWise As Boolean
        Public ClosingStockMCWise_Email As Boolean
        Public ClosingStockMCWise_SMS As Boolean
        Public ClosingStockMCWise_Export As Boolean
        Public ClosingStockMCWise_Print As Boolean

        ''' <summary>
        ''' BundlingItems and MergedItems further down are two distinct reports, each with its own
        ''' five flags.
        ''' </summary>
        Public BundlingItems As Boolean
        Public BundlingItems_Email As Boolean
        Public BundlingItems_SMS As Boolean
        Public BundlingItems_Export As Boolean
        Public BundlingItems_Print As Boolean

        ''' <summary>
        ''' ClosingStockSupplierwise is separate from SupplierBatchNoStk, SupplierSerialNoStk and
        ''' Supplierwiseparameterstock. Its lower-case w does not matter in VB.
        ''' </summary>
        Public ClosingStockSupplierwise As Boolean
        Public ClosingStockSupplierwise_Email As Boolean
        Public ClosingStockSupplierwise_SMS As Boolean
        Public ClosingStockSupplierwise_Export As Boolean
        Public ClosingStockSupplierwise_Print As Boolean

        ''' <summary>
        ''' ClosingStockAlphabeticalwithImage is the fourth report whose name starts with
        ''' ClosingStockAlphabetical. Together with BalancesOnly, Detailed and Columnar it makes
        ''' four separate five-flag sets. ClosingStockAlphabetical itself is a bare flag.
        ''' </summary>
        Public ClosingStockAlphabeticalwithImage As Boolean
        Public ClosingStockAlphabeticalwithImage_Email As Boolean
        Public ClosingStockAlphabeticalwithImage_SMS As Boolean
        Public ClosingStockAlphabeticalwithImage_Export As Boolean
        Public ClosingStockAlphabeticalwithImage_Print As Boolean

        ''' <summary>
        ''' StockReports is a group flag declared just above InventoryDayBook. It has no action
        ''' flags.
        ''' </summary>
        Public StockReports As Boolean
        ''' <summary>
        ''' InventoryDayBook is separate from DayBook and DayBookprofeshional in the account books,
        ''' and from ItemDayBook below. None of the four shares a field.
        ''' </summary>
        Public InventoryDayBook As Boolean
        Public InventoryDayBook_Email As Boolean
        Public InventoryDayBook_SMS As Boolean
        Public InventoryDayBook_Export As Boolean
        Public InventoryDayBook_Print As Boolean

        ''' <summary>
        ''' StockLedgerItemWise, StockLedgerItemWiseBin and StockLedgerBinWiseItem are three
        ''' independent reports. StockLedger and StockLedgerMaterialCentre further down are further
        ''' separate fields.
        ''' </summary>
        Public StockLedgerItemWise As Boolean
        ''' <summary>
        ''' StockLedgerItemWise is a prefix of StockLedgerItemWiseBin below. A starting-text match
        ''' on the first name also catches the second and its flags.
        ''' </summary>
        Public StockLedgerItemWise_Email As Boolean
        Public StockLedgerItemWise_SMS As Boolean
        Public StockLedgerItemWise_Export As Boolean
        Public StockLedgerItemWise_Print As Boolean

        Public StockLedgerItemWiseBin As Boolean
        Public StockLedgerItemWiseBin_Email As Boolean
        Public StockLedgerItemWiseBin_SMS As Boolean
        Public StockLedgerItemWiseBin_Export As Boolean
        Public StockLedgerItemWiseBin_Print As Boolean

        ''' <summary>
        ''' StockLedgerBinWiseItem reverses the word order of StockLedgerItemWiseBin above. The two
        ''' are independent.
        ''' </summary>
        Public StockLedgerBinWiseItem As Boolean
        Public StockLedgerBinWiseItem_Email As Boolean
        Public StockLedgerBinWiseItem_SMS As Boolean
        Public StockLedgerBinWiseItem_Export As Boolean
        Public StockLedgerBinWiseItem_Print As Boolean

        ''' <summary>
        ''' BillSundryLedger is an inventory report with five flags. Apart from its first word, it
        ''' has nothing in common with the Bill reports in the outstanding block.
        ''' </summary>
        Public BillSundryLedger As Boolean
        Public BillSundryLedger_Email As Boolean
        Public BillSundryLedger_SMS As Boolean
        Public BillSundryLedger_Export As Boolean
        Public BillSundryLedger_Print As Boolean

        Public MergedItems As Boolean
        Public MergedItems_Email As Boolean
        Public MergedItems_SMS As Boolean
        Public MergedItems_Export As Boolean
        Public MergedItems_Print As Boolean

        ''' <summary>
        ''' ItemDayBook and ItemMCLedger below are independent reports. ItemMCLedger is also
        ''' separate from StockLedgerMaterialCentre near the end.
        ''' </summary>
        Public ItemDayBook As Boolean
        Public ItemDayBook_Email As Boolean
        Public ItemDayBook_SMS As Boolean
        Public ItemDayBook_Export As Boolean
        Public ItemDayBook_Print As Boolean

        Public ItemMCLedger As Boolean
        Public ItemMCLedger_Email As Boolean
        Public ItemMCLedger_SMS As Boolean
        Public ItemMCLedger_Export As Boolean
        Public ItemMCLedger_Print As Boolean

        ''' <summary>
        ''' StockRegisters is a group flag. The register reports below each carry their own five
        ''' flags.
        ''' </summary>
        Public StockRegisters As Boolean

        ''' <summary>
        ''' InvSalesQuotationRegister is a register, separate from the SalesQuotation and
        ''' SaleQuotations fields in the quotation blocks. Granting the register does not grant
        ''' those.
        ''' </summary>
        Public InvSalesQuotationRegister As Boolean
        Public InvSalesQuotationRegister_Email As Boolean
        Public InvSalesQuotationRegister_SMS As Boolean
        Public InvSalesQuotationRegister_Export As Boolean
        Public InvSalesQuotationRegister_Print As Boolean

        ''' <summary>
        ''' InvSalesOrderRegister is distinct from SalesOrder and SaleOrdersPartyWise in the order
        ''' block, and from OpenSalesOrder near the end.
        ''' </summary>
        Public InvSalesOrderRegister As Boolean
        Public InvSalesOrderRegister_Email As Boolean
        Public InvSalesOrderRegister_SMS As Boolean
        Public InvSalesOrderRegister_Export As Boolean
        Public InvSalesOrderRegister_Print As Boolean

        ''' <summary>
        ''' The InvRegStd registers are separate from the InvRegCol registers further down and from
        ''' the accounting registers above.
        ''' </summary>
        Public InvRegStdStockDeliveryNoteRegister As Boolean
        ''' <summary>
        ''' InvRegStdStockDeliveryNoteRegister has its own five flags. They are separate from
        ''' DeliveryNoteRegister near the end and from DeliveryNoteStatement in the challan block.
        ''' </summary>
        Public InvRegStdStockDeliveryNoteRegister_Email As Boolean
        Public InvRegStdStockDeliveryNoteRegister_SMS As Boolean
        Public InvRegStdStockDeliveryNoteRegister_Export As Boolean
        Public InvRegStdStockDeliveryNoteRegister_Print As Boolean

        Public InvRegStdSalesRegister As Boolean
        Public InvRegStdSalesRegister_Email As Boolean
        Public InvRegStdSalesRegister_SMS As Boolean
        Public InvRegStdSalesRegister_Export As Boolean
        Public InvRegStdSalesRegister_Print As Boolean

        ''' <summary>
        ''' InvPackingListRegister sits among the InvRegStd registers, but its name begins with Inv
        ''' only. A match on the InvRegStd prefix would leave it out, together with
        ''' InvSalesQuotationRegister, InvSalesOrderRegister, InvPurchaseQuotationRegister and
        ''' InvPurchaseOrderRegister.
        ''' </summary>
        Public InvPackingListRegister As Boolean
        Public InvPackingListRegister_Email As Boolean
        Public InvPackingListRegister_SMS As Boolean
        Public InvPackingListRegister_Export As Boolean
        Public InvPackingListRegister_Print As Boolean

        Public InvRegStdSalesReturnRegister As Boolean
        Public InvRegStdSalesReturnRegister_Email As Boolean
        Public InvRegStdSalesReturnRegister_SMS As Boolean
        Public InvRegStdSalesReturnRegister_Export As Boolean
        Public InvRegStdSalesReturnRegister_Print As Boolean

        ''' <summary>
        ''' GatePassOutRegister and GatePassRegister further down share the GatePass start but no
        ''' field. PendingGatePasslist, declared after GatePassReports, is a third separate report.
        ''' </summary>
        Public GatePassOutRegister As Boolean
        Public GatePassOutRegister_Email As Boolean
        Public GatePassOutRegister_SMS As Boolean
        Public GatePassOutRegister_Export As Boolean
        Public GatePassOutRegister_Print As Boolean

        Public InvPurchaseQuotationRegister As Boolean
        Public InvPurchaseQuotationRegister_Email As Boolean
        Public InvPurchaseQuotationRegister_SMS As Boolean
        Public InvPurchaseQuotationRegister_Export As Boolean
        Public InvPurchaseQuotationRegister_Print As Boolean

        Public InvPurchaseOrderRegister As Boolean
        Public InvPurchaseOrderRegister_Email As Boolean
        Public InvPurchaseOrderRegister_SMS As Boolean
        Public InvPurchaseOrderRegister_Export As Boolean
        Public InvPurchaseOrderRegister_Print As Boolean

        Public GatePassRegister As Boolean
        Public GatePassRegister_Email As Boolean
        Public GatePassRegister_SMS As Boolean
        Public GatePassRegister_Export As Boolean
        Public GatePassRegister_Print As Boolean

        ''' <summary>
        ''' InvRegStdStockMaterialRcvdNoteRegister is separate from MaterialReceiptNoteRegister near
        ''' the end and from InvRegColMaterialReceiptRegister. This name uses Rcvd where those two
        ''' use Receipt, so a search for one spelling misses the other.
        ''' </summary>
        Public InvRegStdStockMaterialRcvdNoteRegister As Boolean
        Public InvRegStdStockMaterialRcvdNoteRegister_Email As Boolean
        Public InvRegStdStockMaterialRcvdNoteRegister_SMS As Boolean
        Public InvRegStdStockMaterialRcvdNoteRegister_Export As Boolean
        Public InvRegStdStockMaterialRcvdNoteRegister_Print As Boolean

        Public InvRegStdPurchaseRegister As Boolean
        Public InvRegStdPurchaseRegister_Email As Boolean
        Public InvRegStdPurchaseRegister_SMS As Boolean
        Public InvRegStdPurchaseRegister_Export As Boolean
        Public InvRegStdPurchaseRegister_Print As Boolean

        Public InvRegStdPurchaseReturnRegister As Boolean
        Public InvRegStdPurchaseReturnRegister_Email As Boolean
        Public InvRegStdPurchaseReturnRegister_SMS As Boolean
        Public InvRegStdPurchaseReturnRegister_Export As Boolean
        Public InvRegStdPurchaseReturnRegister_Print As Boolean


        ''' <summary>
        ''' IndentRegister carries action flags. It is separate from the indent statement reports
        ''' under IndentReports.
        ''' </summary>
        Public IndentRegister As Boolean
        ''' <summary>
        ''' IndentRegister_Email is this register's e-mail flag alone. Each indent statement report
        ''' carries its own _Email flag.
        ''' </summary>
        Public IndentRegister_Email As Boolean
        Public IndentRegister_SMS As Boolean
        Public IndentRegister_Export As Boolean
        Public IndentRegister_Print As Boolean


        ''' <summary>
        ''' InvRegStdStockTransferRegister and InvRegColStockTransferRegister near the end are
        ''' separate registers. PendingStockTransferStatement and PendingOneStockTransferReport are
        ''' two further reports with their own flags.
        ''' </summary>
        Public InvRegStdStockTransferRegister As Boolean
        Public InvRegStdStockTransferRegister_Email As Boolean
        Public InvRegStdStockTransferRegister_SMS As Boolean
        Public InvRegStdStockTransferRegister_Export As Boolean
        Public InvRegStdStockTransferRegister_Print As Boolean

        Public InvRegStdStockJournalRegister As Boolean
        Public InvRegStdStockJournalRegister_Email As Boolean
        Public InvRegStdStockJournalRegister_SMS As Boolean
        Public InvRegStdStockJournalRegister_Export As Boolean
        Public InvRegStdStockJournalRegister_Print As Boolean

        ''' <summary>
        ''' WorkOrderRegister is one of several work-order fields. WorkOrderStatement,
        ''' WorkOrderNoWiseStatement, WorkOrderReport and OneWorkOrderReport each carry five flags,
        ''' and WorkOrderReports is a bare group flag. None of them sets another.
        ''' </summary>
        Public WorkOrderRegister As Boolean
        Public WorkOrderRegister_Email As Boolean
        Public WorkOrderRegister_SMS As Boolean
        Public WorkOrderRegister_Export As Boolean
        Public WorkOrderRegister_Print As Boolean

        ''' <summary>
        ''' InvRegStdJobWorkTransferRegister is separate from Jobworkinreg and Jobworkoutreg near
        ''' the end, which have their own action flags.
        ''' </summary>
        Public InvRegStdJobWorkTransferRegister As Boolean
        Public InvRegStdJobWorkTransferRegister_Email As Boolean
        Public InvRegStdJobWorkTransferRegister_SMS As Boolean
        Public InvRegStdJobWorkTransferRegister_Export As Boolean
        Public InvRegStdJobWorkTransferRegister_Print As Boolean

        ''' <summary>
        ''' InvOpenJobCardRegister does not cover OpenJobCardSatusReport or OpenJobCardDetailed in
        ''' the production block.
        ''' </summary>
        Public InvOpenJobCardRegister As Boolean
        Public InvOpenJobCardRegister_Email As Boolean
        Public InvOpenJobCardRegister_SMS As Boolean
        Public InvOpenJobCardRegister_Export As Boolean
        Public InvOpenJobCardRegister_Print As Boolean

        Public InvRegStdProductionRegister As Boolean
        Public InvRegStdProductionRegister_Email As Boolean
        Public InvRegStdProductionRegister_SMS As Boolean
        Public InvRegStdProductionRegister_Export As Boolean
        Public InvRegStdProductionRegister_Print As Boolean

        ''' <summary>
        ''' InvUnassembleRegister has no counterpart elsewhere in the structure, so its five fields
        ''' are the only place these rights are held.
        ''' </summary>
        Public InvUnassembleRegister As Boolean
        Public InvUnassembleRegister_Email As Boolean
        Public InvUnassembleRegister_SMS As Boolean
        Public InvUnassembleRegister_Export As Boolean
        Public InvUnassembleRegister_Print As Boolean

        ''' <summary>
        ''' InvInternalChallanIssueRegister and InvInternalChallanReceiptRegister below are separate
        ''' from InternalChallanIssueProcessRegister and InternalChallanReceivedProcessregister in
        ''' the internal-challan block.
        ''' </summary>
        Public InvInternalChallanIssueRegister As Boolean
        Public InvInternalChallanIssueRegister_Email As Boolean
        Public InvInternalChallanIssueRegister_SMS As Boolean
        Public InvInternalChallanIssueRegister_Export As Boolean
        Public InvInternalChallanIssueRegister_Print As Boolean

        Public InvInternalChallanReceiptRegister As Boolean
        Public InvInternalChallanReceiptRegister_Email As Boolean
        Public InvInternalChallanReceiptRegister_SMS As Boolean
        Public InvInternalChallanReceiptRegister_Export As Boolean
        Public InvInternalChallanReceiptRegister_Print As Boolean

        ''' <summary>
        ''' PSTRegister is the last report declared after StockRegisters. Counted from
        ''' InvSalesQuotationRegister it is the 24th, so the register block holds 1 + 24 × 5 = 121
        ''' fields.
        ''' </summary>
        Public PSTRegister As Boolean
        Public PSTRegister_Email As Boolean
        Public PSTRegister_SMS As Boolean
        Public PSTRegister_Export As Boolean
        Public PSTRegister_Print As Boolean

        ''' <summary>
        ''' StockSummaries and BatchWiseReport are two group flags on consecutive lines. Neither has
        ''' action flags, and nothing here places one inside the other.
        ''' </summary>
        Public StockSummaries As Boolean
        ''' <summary>
        ''' BatchWiseReport is followed by six batch reports, ItemBatchNoStk through
        ''' SupplierBatchNoStk, which hold 6 × 5 = 30 fields. Setting BatchWiseReport changes none
        ''' of those 30.
        ''' </summary>
        Public BatchWiseReport As Boolean
        ''' <summary>
        ''' ItemBatchNoStk is separate from ParameterItemBatchNoStk further down. It is also
        ''' separate from BatchNoWiseStock near the end, which is a bare flag.
        ''' </summary>
        Public ItemBatchNoStk As Boolean
        Public ItemBatchNoStk_Email As Boolean
        Public ItemBatchNoStk_SMS As Boolean
        Public ItemBatchNoStk_Export As Boolean
        Public ItemBatchNoStk_Print As Boolean

        ''' <summary>
        ''' BatchRefDtl, BatchExp and BatchAgeing each have a Parameter-prefixed counterpart further
        ''' down: ParameterBatchRefDtl, ParameterBatchExp and ParameterBatchAgeing. Those are
        ''' separate fields.
        ''' </summary>
        Public BatchRefDtl As Boolean
        Public BatchRefDtl_Email As Boolean
        Public BatchRefDtl_SMS As Boolean
        Public BatchRefDtl_Export As Boolean
        Public BatchRefDtl_Print As Boolean

        Public BatchExp As Boolean
        Public BatchExp_Email As Boolean
        Public BatchExp_SMS As Boolean
        Public BatchExp_Export As Boolean
        Public BatchExp_Print As Boolean

        Public BatchAgeing As Boolean
        Public BatchAgeing_Email As Boolean
        Public BatchAgeing_SMS As Boolean
        Public BatchAgeing_Export As Boolean
        Public BatchAgeing_Print As Boolean

        ''' <summary>
        ''' OnAccBatchEntry has a parallel report in the serial block, OnAccSrNoEntry, and another
        ''' in the parameter block, OnAccParameterEntry. Each holds its own five flags.
        ''' </summary>
        Public OnAccBatchEntry As Boolean
        Public OnAccBatchEntry_Email As Boolean
        Public OnAccBatchEntry_SMS As Boolean
        Public OnAccBatchEntry_Export As Boolean
        Public OnAccBatchEntry_Print As Boolean

        ''' <summary>
        ''' SupplierBatchNoStk and SupplierSerialNoStk in the serial block have parallel names but
        ''' share no field.
        ''' </summary>
        Public SupplierBatchNoStk As Boolean
        Public SupplierBatchNoStk_Email As Boolean
        Public SupplierBatchNoStk_SMS As Boolean
        Public SupplierBatchNoStk_Export As Boolean
        Public SupplierBatchNoStk_Print As Boolean

        ''' <summary>
        ''' ParameterWiseReports is a group flag with no action flags. ClBalanceOnly, ClDetailed and
        ''' ClAutoconfigured each carry five flags.
        ''' </summary>
        Public ParameterWiseReports As Boolean
        ''' <summary>
        ''' ClBalanceOnly, ClDetailed and ClAutoconfigured are separate from OpBalanceOnly,
        ''' OpAutoconfigured and OpSelfConfigured near the end. The Cl and Op starts are part of
        ''' each name.
        ''' </summary>
        Public ClBalanceOnly As Boolean
        Public ClBalanceOnly_Email As Boolean
        Public ClBalanceOnly_SMS As Boolean
        Public ClBalanceOnly_Export As Boolean
        Public ClBalanceOnly_Print As Boolean

        Public ClDetailed As Boolean
        Public ClDetailed_Email As Boolean
        Public ClDetailed_SMS As Boolean
        Public ClDetailed_Export As Boolean
        Public ClDetailed_Print As Boolean

        ''' <summary>
        ''' ClAutoconfigured has a lower-case c in configured, while ClSelfConfigured has an
        ''' upper-case C. VB treats case as insignificant, so ClAutoConfigured in calling code still
        ''' reaches this field.
        ''' </summary>
        Public ClAutoconfigured As Boolean
        Public ClAutoconfigured_Email As Boolean
        Public ClAutoconfigured_SMS As Boolean
        Public ClAutoconfigured_Export As Boolean
        Public ClAutoconfigured_Print As Boolean


        ''' <summary>
        ''' ParameterizedStockLedger is separate from StockLedger, StockLedgerMaterialCentre, the
        ''' StockLedgerItemWise reports and MRPWiseStockLedger.
        ''' </summary>
        Public ParameterizedStockLedger As Boolean
        Public ParameterizedStockLedger_Email As Boolean
        Public ParameterizedStockLedger_SMS As Boolean
        Public ParameterizedStockLedger_Export As Boolean
        Public ParameterizedStockLedger_Print As Boolean

        ''' <summary>
        ''' ParameterizedAgeing is separate from ParameterBatchAgeing, whose name starts with
        ''' Parameter rather than Parameterized.
        ''' </summary>
        Public ParameterizedAgeing As Boolean
        Public ParameterizedAgeing_Email As Boolean
        Public ParameterizedAgeing_SMS As Boolean
        Public ParameterizedAgeing_Export As Boolean
        Public ParameterizedAgeing_Print As Boolean

        ''' <summary>
        ''' Minimum, Reorder and Maximum are report fields with five flags each. They do not hold
        ''' stock levels.
        ''' </summary>
        Public Minimum As Boolean
        ''' <summary>
        ''' Worked example: a user who may open Reorder but neither Minimum nor Maximum is stored as
        ''' Reorder = True, with Minimum and Maximum left False. These three are also separate from
        ''' ItemCriticalMinimumLevel, ItemCriticalReorderLevel and ItemCriticalMaximumLevel.
        ''' </summary>
        Public Minimum_Email As Boolean
        Public Minimum_SMS As Boolean
        Public Minimum_Export As Boolean
        Public Minimum_Print As Boolean

        Public Reorder As Boolean
        Public Reorder_Email As Boolean
        Public Reorder_SMS As Boolean
        Public Reorder_Export As Boolean
        Public Reorder_Print As Boolean

        Public Maximum As Boolean
        Public Maximum_Email As Boolean
        Public Maximum_SMS As Boolean
        Public Maximum_Export As Boolean
        Public Maximum_Print As Boolean

        ''' <summary>
        ''' ParameterTransactionReport is separate from TransactionSummary in the inventory
        ''' summaries.
        ''' </summary>
        Public ParameterTransactionReport As Boolean
        Public ParameterTransactionReport_Email As Boolean
        Public ParameterTransactionReport_SMS As Boolean
        Public ParameterTransactionReport_Export As Boolean
        Public ParameterTransactionReport_Print As Boolean

        Public OnAccParameterEntry As Boolean
        Public OnAccParameterEntry_Email As Boolean
        Public OnAccParameterEntry_SMS As Boolean
        Public OnAccParameterEntry_Export As Boolean
        Public OnAccParameterEntry_Print As Boolean

        ''' <summary>
        ''' Supplierwiseparameterstock is in lower case after its first letter. Calling code may
        ''' write SupplierWiseParameterStock and reach the same field.
        ''' </summary>
        Public Supplierwiseparameterstock As Boolean
        Public Supplierwiseparameterstock_Email As Boolean
        Public Supplierwiseparameterstock_SMS As Boolean
        Public Supplierwiseparameterstock_Export As Boolean
        Public Supplierwiseparameterstock_Print As Boolean

        ''' <summary>
        ''' LotNoWiseReport has no counterpart elsewhere in the structure. Its five fields are the
        ''' only ones whose names contain Lot.
        ''' </summary>
        Public LotNoWiseReport As Boolean
        Public LotNoWiseReport_Email As Boolean
        Public LotNoWiseReport_SMS As Boolean
        Public LotNoWiseReport_Export As Boolean
        Public LotNoWiseReport_Print As Boolean

        ''' <summary>
        ''' BCNWiseClosingStock is a group flag with no action flags.
        ''' </summary>
        Public BCNWiseClosingStock As Boolean
        ''' <summary>
        ''' BarcodeStock is a prefix of BarcodeStock_Detailed below. Worked example:
        ''' BarcodeStock_Detailed_Print ends in _Print and belongs to BarcodeStock_Detailed. It is
        ''' not the print flag of BarcodeStock, which is BarcodeStock_Print.
        ''' </summary>
        Public BarcodeStock As Boolean
        Public BarcodeStock_Email As Boolean
        Public BarcodeStock_SMS As Boolean
        Public BarcodeStock_Export As Boolean
        Public BarcodeStock_Print As Boolean

        ''' <summary>
        ''' BarcodeStock_Detailed is a separate report, not an action flag of BarcodeStock. Its own
        ''' suffixes follow the full name.
        ''' </summary>
        Public BarcodeStock_Detailed As Boolean
        Public BarcodeStock_Detailed_Email As Boolean
        Public BarcodeStock_Detailed_SMS As Boolean
        Public BarcodeStock_Detailed_Export As Boolean
        Public BarcodeStock_Detailed_Print As Boolean

        ''' <summary>
        ''' BCNWiseOpeningStock is separate from the OpeningStock group flag and from the
        ''' opening-stock reports near the end.
        ''' </summary>
        Public BCNWiseOpeningStock As Boolean
        Public BCNWiseOpeningStock_Email As Boolean
        Public BCNWiseOpeningStock_SMS As Boolean
        Public BCNWiseOpeningStock_Export As Boolean
        Public BCNWiseOpeningStock_Print As Boolean

        Public BarcodeWiseAgeing As Boolean
        Public BarcodeWiseAgeing_Email As Boolean
        Public BarcodeWiseAgeing_SMS As Boolean
        Public BarcodeWiseAgeing_Export As Boolean
        Public BarcodeWiseAgeing_Print As Boolean

        ''' <summary>
        ''' ParameterBcnNoWise writes Bcn where neighbouring names write BCN. Because VB is
        ''' case-insensitive, ParameterBCNNoWise reaches the same field.
        ''' </summary>
        Public ParameterBcnNoWise As Boolean
        Public ParameterBcnNoWise_Email As Boolean
        Public ParameterBcnNoWise_SMS As Boolean
        Public ParameterBcnNoWise_Export As Boolean
        Public ParameterBcnNoWise_Print As Boolean


        ''' <summary>
        ''' ParameterBatchWiseReports is a group flag. The ParameterBatch reports below are separate
        ''' from the plain batch reports above that share the same word endings.
        ''' </summary>
        Public ParameterBatchWiseReports As Boolean
        ''' <summary>
        ''' ParameterItemBatchNoStk is the first of five reports after ParameterBatchWiseReports,
        ''' which together hold 5 × 5 = 25 fields.
        ''' </summary>
        Public ParameterItemBatchNoStk As Boolean
        Public ParameterItemBatchNoStk_Email As Boolean
        Public ParameterItemBatchNoStk_SMS As Boolean
        Public ParameterItemBatchNoStk_Export As Boolean
        Public ParameterItemBatchNoStk_Print As Boolean

        Public ParameterBatchRefDtl As Boolean
        Public ParameterBatchRefDtl_Email As Boolean
        Public ParameterBatchRefDtl_SMS As Boolean
        Public ParameterBatchRefDtl_Export As Boolean
        Public ParameterBatchRefDtl_Print As Boolean

        Public ParameterBatchAgeing As Boolean
        Public ParameterBatchAgeing_Email As Boolean
        Public ParameterBatchAgeing_SMS As Boolean
        Public ParameterBatchAgeing_Export As Boolean
        Public ParameterBatchAgeing_Print As Boolean

        Public ParameterBatchExp As Boolean
        Public ParameterBatchExp_Email As Boolean
        Public ParameterBatchExp_SMS As Boolean
        Public ParameterBatchExp_Export As Boolean
        Public ParameterBatchExp_Print As Boolean

        ''' <summary>
        ''' ParameterBatchNoWise has no counterpart among the plain batch reports above.
        ''' BatchNoWiseStock near the end is a bare flag.
        ''' </summary>
        Public ParameterBatchNoWise As Boolean
        Public ParameterBatchNoWise_Email As Boolean
        Public ParameterBatchNoWise_SMS As Boolean
        Public ParameterBatchNoWise_Export As Boolean
        Public ParameterBatchNoWise_Print As Boolean


        ''' <summary>
        ''' SerialNumberWiseReports is a group flag. The serial-number reports below each carry five
        ''' flags.
        ''' </summary>
        Public SerialNumberWiseReports As Boolean
        ''' <summary>
        ''' The six serial reports after SerialNumberWiseReports hold 6 × 5 = 30 fields, the same as
        ''' the batch block. SerialNoWiseStock near the end is a separate bare flag.
        ''' </summary>
        Public ItemSerialNoStk As Boolean
        Public ItemSerialNoStk_Email As Boolean
        Public ItemSerialNoStk_SMS As Boolean
        Public ItemSerialNoStk_Export As Boolean
        Public ItemSerialNoStk_Print As Boolean

        Public ItemSerialNoHis As Boolean
        Public ItemSerialNoHis_Email As Boolean
        Public ItemSerialNoHis_SMS As Boolean
        Public ItemSerialNoHis_Export As Boolean
        Public ItemSerialNoHis_Print As Boolean

        Public SerialAgeing As Boolean
        Public SerialAgeing_Email As Boolean
        Public SerialAgeing_SMS As Boolean
        Public SerialAgeing_Export As Boolean
        Public SerialAgeing_Print As Boolean

        ''' <summary>
        ''' ItemSerialNoDuplicate is separate from DuplicateVoucherNos under VoucherNumbering.
        ''' </summary>
        Public ItemSerialNoDuplicate As Boolean
        Public ItemSerialNoDuplicate_Email As Boolean
        Public ItemSerialNoDuplicate_SMS As Boolean
        Public ItemSerialNoDuplicate_Export As Boolean
        Public ItemSerialNoDuplicate_Print As Boolean

        Public OnAccSrNoEntry As Boolean
        Public OnAccSrNoEntry_Email As Boolean
        Public OnAccSrNoEntry_SMS As Boolean
        Public OnAccSrNoEntry_Export As Boolean
        Public OnAccSrNoEntry_Print As Boolean

        Public SupplierSerialNoStk As Boolean
        Public SupplierSerialNoStk_Email As Boolean
        Public SupplierSerialNoStk_SMS As Boolean
        Public SupplierSerialNoStk_Export As Boolean
        Public SupplierSerialNoStk_Print As Boolean

        ''' <summary>
        ''' MRPWiseReports is a group flag with no action flags.
        ''' </summary>
        Public MRPWiseReports As Boolean

        ''' <summary>
        ''' MRPBalanceOnly, MRPDetailed and MRPWiseStockLedger are separate from MRPOpeningStock
        ''' near the end, which also carries five flags, and from MRPClosingStock, which carries
        ''' none. RawMaterialPlanningMRP in the planning block is another separate report.
        ''' </summary>
        Public MRPBalanceOnly As Boolean
        Public MRPBalanceOnly_Email As Boolean
        Public MRPBalanceOnly_SMS As Boolean
        Public MRPBalanceOnly_Export As Boolean
        Public MRPBalanceOnly_Print As Boolean

        Public MRPDetailed As Boolean
        Public MRPDetailed_Email As Boolean
        Public MRPDetailed_SMS As Boolean
        Public MRPDetailed_Export As Boolean
        Public MRPDetailed_Print As Boolean

        Public MRPWiseStockLedger As Boolean
        Public MRPWiseStockLedger_Email As Boolean
        Public MRPWiseStockLedger_SMS As Boolean
        Public MRPWiseStockLedger_Export As Boolean
        Public MRPWiseStockLedger_Print As Boolean

        ''' <summary>
        ''' FreeQtyDetails1 is a group flag with no action flags. FreeQtyDetails further down is a
        ''' different field.
        ''' </summary>
        Public FreeQtyDetails1 As Boolean

        ''' <summary>
        ''' FreeQtyDetailsItemWise and FreeQtyDetailsPartyWise below both start with FreeQtyDetails,
        ''' the name of a bare flag near the end. Setting FreeQtyDetails or FreeQtyDetails1 does not
        ''' set either report.
        ''' </summary>
        Public FreeQtyDetailsItemWise As Boolean
        Public FreeQtyDetailsItemWise_Email As Boolean
        Public FreeQtyDetailsItemWise_SMS As Boolean
        Public FreeQtyDetailsItemWise_Export As Boolean
        Public FreeQtyDetailsItemWise_Print As Boolean

        Public FreeQtyDetailsPartyWise As Boolean
        Public FreeQtyDetailsPartyWise_Email As Boolean
        Public FreeQtyDetailsPartyWise_SMS As Boolean
        Public FreeQtyDetailsPartyWise_Export As Boolean
        Public FreeQtyDetailsPartyWise_Print As Boolean

        ''' <summary>
        ''' CriticalLevelReports is a group flag. ItemCriticalLevel and ParameterizedCriticalLevel
        ''' further down are separate fields.
        ''' </summary>
        Public CriticalLevelReports As Boolean

        ''' <summary>
        ''' ItemCriticalMinimumLevel, ItemCriticalReorderLevel and ItemCriticalMaximumLevel start
        ''' with ItemCritical, like the bare flag ItemCriticalLevel near the end. Each carries its
        ''' own five flags.
        ''' </summary>
        Public ItemCriticalMinimumLevel As Boolean
        Public ItemCriticalMinimumLevel_Email As Boolean
        Public ItemCriticalMinimumLevel_SMS As Boolean
        Public ItemCriticalMinimumLevel_Export As Boolean
        Public ItemCriticalMinimumLevel_Print As Boolean

        Public ItemCriticalReorderLevel As Boolean
        Public ItemCriticalReorderLevel_Email As Boolean
        Public ItemCriticalReorderLevel_SMS As Boolean
        Public ItemCriticalReorderLevel_Export As Boolean
        Public ItemCriticalReorderLevel_Print As Boolean

        Public ItemCriticalMaximumLevel As Boolean
        Public ItemCriticalMaximumLevel_Email As Boolean
        Public ItemCriticalMaximumLevel_SMS As Boolean
        Public ItemCriticalMaximumLevel_Export As Boolean
        Public ItemCriticalMaximumLevel_Print As Boolean

        ''' <summary>
        ''' PhysicalStockReports is a group flag, separate from the PSTRegister report above.
        ''' </summary>
        Public PhysicalStockReports As Boolean
        ''' <summary>
        ''' PSTSummaryWithStock and ItemsMissingInPST below are the reports declared after
        ''' PhysicalStockReports. PSTRegister among the stock registers is separate from both.
        ''' </summary>
        Public PSTSummaryWithStock As Boolean
        Public PSTSummaryWithStock_Email As Boolean
        Public PSTSummaryWithStock_SMS As Boolean
        Public PSTSummaryWithStock_Export As Boolean
        Public PSTSummaryWithStock_Print As Boolean

        Public ItemsMissingInPST As Boolean
        Public ItemsMissingInPST_Email As Boolean
        Public ItemsMissingInPST_SMS As Boolean
        Public ItemsMissingInPST_Export As Boolean
        Public ItemsMissingInPST_Print As Boolean

        ''' <summary>
        ''' InvStockSummaryAndRegisters carries five action flags and is not a group flag.
        ''' StockSummaries and StockRegisters, which are bare flags, are separate fields.
        ''' </summary>
        Public InvStockSummaryAndRegisters As Boolean
        Public InvStockSummaryAndRegisters_Email As Boolean
        Public InvStockSummaryAndRegisters_SMS As Boolean
        Public InvStockSummaryAndRegisters_Export As Boolean
        Public InvStockSummaryAndRegisters_Print As Boolean


        'Advance Inventory
        Public AdvanceInventoryReports As Boolean

        ''' <summary>
        ''' QuotationReports is a group flag. SalesQuotation, SaleQuotations, SaleQuotationsOpen and
        ''' OpenSalesQuotation are four different fields.
        ''' </summary>
        Public QuotationReports As Boolean
        ''' <summary>
        ''' SalesQuotation and the quotation reports below are separate from SaleQuotations,
        ''' SaleQuotationsOpen and OpenSalesQuotation near the end. This name begins with Sales,
        ''' while those begin with Sale or Open.
        ''' </summary>
        Public SalesQuotation As Boolean
        Public SalesQuotation_Email As Boolean
        Public SalesQuotation_SMS As Boolean
        Public SalesQuotation_Export As Boolean
        Public SalesQuotation_Print As Boolean

        ''' <summary>
        ''' SaleQuotationsPartyWise begins with SaleQuotations, the name of a bare flag near the
        ''' end. Setting SaleQuotations does not set this report.
        ''' </summary>
        Public SaleQuotationsPartyWise As Boolean
        Public SaleQuotationsPartyWise_Email As Boolean
        Public SaleQuotationsPartyWise_SMS As Boolean
        Public SaleQuotationsPartyWise_Export As Boolean
        Public SaleQuotationsPartyWise_Print As Boolean

        Public SaleQuotationsItemWise As Boolean
        Public SaleQuotationsItemWise_Email As Boolean
        Public SaleQuotationsItemWise_SMS As Boolean
        Public SaleQuotationsItemWise_Export As Boolean
        Public SaleQuotationsItemWise_Print As Boolean

        ''' <summary>
        ''' PurcQuotation uses Purc where the stock register uses Purchase, as in
        ''' InvPurchaseQuotationRegister. Names from the two blocks cannot be matched by a shared
        ''' word.
        ''' </summary>
        Public PurcQuotation As Boolean
        Public PurcQuotation_Email As Boolean
        Public PurcQuotation_SMS As Boolean
        Public PurcQuotation_Export As Boolean
        Public PurcQuotation_Print As Boolean

        Public PurcQuotationsPartyWise As Boolean
        Public PurcQuotationsPartyWise_Email As Boolean
        Public PurcQuotationsPartyWise_SMS As Boolean
        Public PurcQuotationsPartyWise_Export As Boolean
        Public PurcQuotationsPartyWise_Print As Boolean

        Public PurcQuotationsItemWise As Boolean
        Public PurcQuotationsItemWise_Email As Boolean
        Public PurcQuotationsItemWise_SMS As Boolean
        Public PurcQuotationsItemWise_Export As Boolean
        Public PurcQuotationsItemWise_Print As Boolean

        ''' <summary>
        ''' PartyWise and ItemWise are full reports with five flags each, despite their short names.
        ''' They are not group flags.
        ''' </summary>
        Public PartyWise As Boolean
        Public PartyWise_Email As Boolean
        Public PartyWise_SMS As Boolean
        Public PartyWise_Export As Boolean
        Public PartyWise_Print As Boolean

        Public ItemWise As Boolean
        Public ItemWise_Email As Boolean
        Public ItemWise_SMS As Boolean
        Public ItemWise_Export As Boolean
        Public ItemWise_Print As Boolean


        'Orders
        Public OrderReports As Boolean

        ''' <summary>
        ''' SalesOrder, SaleOrdersPartyWise and SaleOrdersItemWise are separate from the open-order
        ''' and SalesOrderWO reports further down.
        ''' </summary>
        Public SalesOrder As Boolean
        Public SalesOrder_Email As Boolean
        Public SalesOrder_SMS As Boolean
        Public SalesOrder_Export As Boolean
        Public SalesOrder_Print As Boolean

        Public SaleOrdersPartyWise As Boolean
        Public SaleOrdersPartyWise_Email As Boolean
        Public SaleOrdersPartyWise_SMS As Boolean
        Public SaleOrdersPartyWise_Export As Boolean
        Public SaleOrdersPartyWise_Print As Boolean

        Public SaleOrdersItemWise As Boolean
        Public SaleOrdersItemWise_Email As Boolean
        Public SaleOrdersItemWise_SMS As Boolean
        Public SaleOrdersItemWise_Export As Boolean
        Public SaleOrdersItemWise_Print As Boolean

        ''' <summary>
        ''' PurcOrder is a prefix of PurcOrdersPartyWise and PurcOrdersItemWise below, and of
        ''' PurcOrderWO and PurcOrderReports further down. Only the exact name PurcOrder refers to
        ''' this report.
        ''' </summary>
        Public PurcOrder As Boolean
        Public PurcOrder_Email As Boolean
        Public PurcOrder_SMS As Boolean
        Public PurcOrder_Export As Boolean
        Public PurcOrder_Print As Boolean

        Public PurcOrdersPartyWise As Boolean
        Public PurcOrdersPartyWise_Email As Boolean
        Public PurcOrdersPartyWise_SMS As Boolean
        Public PurcOrdersPartyWise_Export As Boolean
        Public PurcOrdersPartyWise_Print As Boolean

        Public PurcOrdersItemWise As Boolean
        Public PurcOrdersItemWise_Email As Boolean
        Public PurcOrdersItemWise_SMS As Boolean
        Public PurcOrdersItemWise_Export As Boolean
        Public PurcOrdersItemWise_Print As Boolean

        'challan reports

        Public ChallanReports As Boolean

        ''' <summary>
        ''' Each challan report carries its own five flags under the ChallanReports group flag
        ''' declared above.
        ''' </summary>
        Public DeliveryNoteStatement As Boolean
        ''' <summary>
        ''' DeliveryNoteStatement_Email belongs to the statement only. PendingDeliveryNoteRep,
        ''' DeliveryNoteRegister and InvRegStdStockDeliveryNoteRegister each have their own e-mail
        ''' flag.
        ''' </summary>
        Public DeliveryNoteStatement_Email As Boolean
        Public DeliveryNoteStatement_SMS As Boolean
        Public DeliveryNoteStatement_Export As Boolean
        Public DeliveryNoteStatement_Print As Boolean

        ''' <summary>
        ''' ReturnableMaterialIssue is contained in NonReturnableMaterialIssue below. A search for
        ''' names containing ReturnableMaterialIssue returns both, though they are separate reports.
        ''' </summary>
        Public ReturnableMaterialIssue As Boolean
        Public ReturnableMaterialIssue_Email As Boolean
        Public ReturnableMaterialIssue_SMS As Boolean
        Public ReturnableMaterialIssue_Export As Boolean
        Public ReturnableMaterialIssue_Print As Boolean

        Public PendingDeliveryNoteRep As Boolean
        Public PendingDeliveryNoteRep_Email As Boolean
        Public PendingDeliveryNoteRep_SMS As Boolean
        Public PendingDeliveryNoteRep_Export As Boolean
        Public PendingDeliveryNoteRep_Print As Boolean

        ''' <summary>
        ''' MaterialReceiptNoteStatement and PendingMaterialReceiptNoteRep below are separate from
        ''' MaterialReceiptNoteRegister near the end.
        ''' </summary>
        Public MaterialReceiptNoteStatement As Boolean
        Public MaterialReceiptNoteStatement_Email As Boolean
        Public MaterialReceiptNoteStatement_SMS As Boolean
        Public MaterialReceiptNoteStatement_Export As Boolean
        Public MaterialReceiptNoteStatement_Print As Boolean

        Public ReturnableMaterialRcv As Boolean
        Public ReturnableMaterialRcv_Email As Boolean
        Public ReturnableMaterialRcv_SMS As Boolean
        Public ReturnableMaterialRcv_Export As Boolean
        Public ReturnableMaterialRcv_Print As Boolean

        Public PendingMaterialReceiptNoteRep As Boolean
        Public PendingMaterialReceiptNoteRep_Email As Boolean
        Public PendingMaterialReceiptNoteRep_SMS As Boolean
        Public PendingMaterialReceiptNoteRep_Export As Boolean
        Public PendingMaterialReceiptNoteRep_Print As Boolean

        Public NonReturnableMaterialIssue As Boolean
        Public NonReturnableMaterialIssue_Email As Boolean
        Public NonReturnableMaterialIssue_SMS As Boolean
        Public NonReturnableMaterialIssue_Export As Boolean
        Public NonReturnableMaterialIssue_Print As Boolean

        Public NonReturnableMaterialRcv As Boolean
        Public NonReturnableMaterialRcv_Email As Boolean
        Public NonReturnableMaterialRcv_SMS As Boolean
        Public NonReturnableMaterialRcv_Export As Boolean
        Public NonReturnableMaterialRcv_Print As Boolean

        ''' <summary>
        ''' SaleChallanItemwise and SaleChallanPartywise start with SaleChallan, the report declared
        ''' after them. A starting-text match on SaleChallan returns all three reports and their
        ''' flags.
        ''' </summary>
        Public SaleChallanItemwise As Boolean
        Public SaleChallanItemwise_Email As Boolean
        Public SaleChallanItemwise_SMS As Boolean
        Public SaleChallanItemwise_Export As Boolean
        Public SaleChallanItemwise_Print As Boolean

        Public SaleChallanPartywise As Boolean
        Public SaleChallanPartywise_Email As Boolean
        Public SaleChallanPartywise_SMS As Boolean
        Public SaleChallanPartywise_Export As Boolean
        Public SaleChallanPartywise_Print As Boolean

        ''' <summary>
        ''' SaleChallan carries action flags. SalesChallan near the end is a separate field without
        ''' them.
        ''' </summary>
        Public SaleChallan As Boolean
        Public SaleChallan_Email As Boolean
        Public SaleChallan_SMS As Boolean
        Public SaleChallan_Export As Boolean
        Public SaleChallan_Print As Boolean

        ''' <summary>
        ''' PurcChallanItemwise and PurcChallanPartywise likewise begin with PurcChallan, a separate
        ''' report declared two reports later.
        ''' </summary>
        Public PurcChallanItemwise As Boolean
        Public PurcChallanItemwise_Email As Boolean
        Public PurcChallanItemwise_SMS As Boolean
        Public PurcChallanItemwise_Export As Boolean
        Public PurcChallanItemwise_Print As Boolean

        Public PurcChallanPartywise As Boolean
        Public PurcChallanPartywise_Email As Boolean
        Public PurcChallanPartywise_SMS As Boolean
        Public PurcChallanPartywise_Export As Boolean
        Public PurcChallanPartywise_Print As Boolean

        ''' <summary>
        ''' PurcChallan carries action flags. PurchaseChallan near the end is a separate field
        ''' without them.
        ''' </summary>
        Public PurcChallan As Boolean
        Public PurcChallan_Email As Boolean
        Public PurcChallan_SMS As Boolean
        Public PurcChallan_Export As Boolean
        Public PurcChallan_Print As Boolean


        ''' <summary>
        ''' InternalChallanReports is a group flag. The plain internal-challan reports and the
        ''' Process reports below are independent of each other.
        ''' </summary>
        Public InternalChallanReports As Boolean
        ''' <summary>
        ''' InternalChallanStatement is a prefix of InternalChallanStatementProcess further down.
        ''' The two are separate reports.
        ''' </summary>
        Public InternalChallanStatement As Boolean
        Public InternalChallanStatement_Email As Boolean
        Public InternalChallanStatement_SMS As Boolean
        Public InternalChallanStatement_Export As Boolean
        Public InternalChallanStatement_Print As Boolean

        ''' <summary>
        ''' PendingInternalChallanItemwise and PendingInternalChallanMCwise have Process
        ''' counterparts further down, PendingInternalChallanProcessItemwise and
        ''' PendingInternalChallanProcessMCwise. Each has separate flags.
        ''' </summary>
        Public PendingInternalChallanItemwise As Boolean
        Public PendingInternalChallanItemwise_Email As Boolean
        Public PendingInternalChallanItemwise_SMS As Boolean
        Public PendingInternalChallanItemwise_Export As Boolean
        Public PendingInternalChallanItemwise_Print As Boolean

        Public PendingInternalChallanMCwise As Boolean
        Public PendingInternalChallanMCwise_Email As Boolean
        Public PendingInternalChallanMCwise_SMS As Boolean
        Public PendingInternalChallanMCwise_Export As Boolean
        Public PendingInternalChallanMCwise_Print As Boolean

        Public InternalChallanIssueProcessRegister As Boolean
        Public InternalChallanIssueProcessRegister_Email As Boolean
        Public InternalChallanIssueProcessRegister_SMS As Boolean
        Public InternalChallanIssueProcessRegister_Export As Boolean
        Public InternalChallanIssueProcessRegister_Print As Boolean

        ''' <summary>
        ''' InternalChallanReceivedProcessregister ends in a lower-case r, which VB ignores. Calling
        ''' code may write Register with a capital R and reach this field.
        ''' </summary>
        Public InternalChallanReceivedProcessregister As Boolean
        Public InternalChallanReceivedProcessregister_Email As Boolean
        Public InternalChallanReceivedProcessregister_SMS As Boolean
        Public InternalChallanReceivedProcessregister_Export As Boolean
        Public InternalChallanReceivedProcessregister_Print As Boolean


        Public InternalChallanStatementProcess As Boolean
        Public InternalChallanStatementProcess_Email As Boolean
        Public InternalChallanStatementProcess_SMS As Boolean
        Public InternalChallanStatementProcess_Export As Boolean
        Public InternalChallanStatementProcess_Print As Boolean

        Public PendingInternalChallanProcessItemwise As Boolean
        Public PendingInternalChallanProcessItemwise_Email As Boolean
        Public PendingInternalChallanProcessItemwise_SMS As Boolean
        Public PendingInternalChallanProcessItemwise_Export As Boolean
        Public PendingInternalChallanProcessItemwise_Print As Boolean

        Public PendingInternalChallanProcessMCwise As Boolean
        Public PendingInternalChallanProcessMCwise_Email As Boolean
        Public PendingInternalChallanProcessMCwise_SMS As Boolean
        Public PendingInternalChallanProcessMCwise_Export As Boolean
        Public PendingInternalChallanProcessMCwise_Print As Boolean

        ''' <summary>
        ''' IndentReports is a group flag. The PurReq and PrdOrd variants are separate reports with
        ''' their own flags.
        ''' </summary>
        Public IndentReports As Boolean
        ''' <summary>
        ''' IndentwiseStatementReport is a prefix of IndentwiseStatementReportPurReq and
        ''' IndentwiseStatementReportPrdOrd below. Only the exact name addresses this report alone.
        ''' </summary>
        Public IndentwiseStatementReport As Boolean
        Public IndentwiseStatementReport_Email As Boolean
        Public IndentwiseStatementReport_SMS As Boolean
        Public IndentwiseStatementReport_Export As Boolean
        Public IndentwiseStatementReport_Print As Boolean

        ''' <summary>
        ''' PendingIndentReport is likewise a prefix of PendingIndentReportPurReq and
        ''' PendingIndentReportPrdOrd near the end. Those two are declared after their own bare
        ''' flags, PurchaseRequisitions and ProductionOrder.
        ''' </summary>
        Public PendingIndentReport As Boolean
        Public PendingIndentReport_Email As Boolean
        Public PendingIndentReport_SMS As Boolean
        Public PendingIndentReport_Export As Boolean
        Public PendingIndentReport_Print As Boolean

        Public IndentwiseStatementReportPurReq As Boolean
        Public IndentwiseStatementReportPurReq_Email As Boolean
        Public IndentwiseStatementReportPurReq_SMS As Boolean
        Public IndentwiseStatementReportPurReq_Export As Boolean
        Public IndentwiseStatementReportPurReq_Print As Boolean

        Public IndentwiseStatementReportPrdOrd As Boolean
        Public IndentwiseStatementReportPrdOrd_Email As Boolean
        Public IndentwiseStatementReportPrdOrd_SMS As Boolean
        Public IndentwiseStatementReportPrdOrd_Export As Boolean
        Public IndentwiseStatementReportPrdOrd_Print As Boolean

        ''' <summary>
        ''' JobWorkInReports is a group flag. The reports ending in Order are distinct from those
        ''' without that ending.
        ''' </summary>
        Public JobWorkInReports As Boolean
        ''' <summary>
        ''' JobWorkInStatement is a prefix of JobWorkInStatementOrder further down. The Order report
        ''' has its own five flags.
        ''' </summary>
        Public JobWorkInStatement As Boolean
        Public JobWorkInStatement_Email As Boolean
        Public JobWorkInStatement_SMS As Boolean
        Public JobWorkInStatement_Export As Boolean
        Public JobWorkInStatement_Print As Boolean

        Public PendingJobWorkInItemwise As Boolean
        Public PendingJobWorkInItemwise_Email As Boolean
        Public PendingJobWorkInItemwise_SMS As Boolean
        Public PendingJobWorkInItemwise_Export As Boolean
        Public PendingJobWorkInItemwise_Print As Boolean

        Public PendingJobWorkInPartywise As Boolean
        Public PendingJobWorkInPartywise_Email As Boolean
        Public PendingJobWorkInPartywise_SMS As Boolean
        Public PendingJobWorkInPartywise_Export As Boolean
        Public PendingJobWorkInPartywise_Print As Boolean

        ''' <summary>
        ''' PendingJobChargesChallans, in the job-work-out block, is a prefix of this name. A
        ''' starting-text match on it also returns this report's five fields.
        ''' </summary>
        Public PendingJobChargesChallansSale As Boolean
        Public PendingJobChargesChallansSale_Email As Boolean
        Public PendingJobChargesChallansSale_SMS As Boolean
        Public PendingJobChargesChallansSale_Export As Boolean
        Public PendingJobChargesChallansSale_Print As Boolean

        ''' <summary>
        ''' PendingfinishgoodsItemwise and PendingfinishgoodsPartywise have job-work-out
        ''' counterparts, PendingfinishgoodsoutItemwise and PendingfinishgoodsOutPartywise, which
        ''' write "out" in different case. VB treats both spellings alike, so only the letters
        ''' matter.
        ''' </summary>
        Public PendingfinishgoodsItemwise As Boolean
        Public PendingfinishgoodsItemwise_Email As Boolean
        Public PendingfinishgoodsItemwise_SMS As Boolean
        Public PendingfinishgoodsItemwise_Export As Boolean
        Public PendingfinishgoodsItemwise_Print As Boolean

        Public PendingfinishgoodsPartywise As Boolean
        Public PendingfinishgoodsPartywise_Email As Boolean
        Public PendingfinishgoodsPartywise_SMS As Boolean
        Public PendingfinishgoodsPartywise_Export As Boolean
        Public PendingfinishgoodsPartywise_Print As Boolean

        ''' <summary>
        ''' The three Order reports (JobWorkInStatementOrder, PendingJobWorkInItemwiseOrder,
        ''' PendingJobWorkInPartywiseOrder) bring the job-work-in block to nine reports. That is 9 ×
        ''' 5 = 45 report fields plus the group flag.
        ''' </summary>
        Public JobWorkInStatementOrder As Boolean
        Public JobWorkInStatementOrder_Email As Boolean
        Public JobWorkInStatementOrder_SMS As Boolean
        Public JobWorkInStatementOrder_Export As Boolean
        Public JobWorkInStatementOrder_Print As Boolean

        Public PendingJobWorkInItemwiseOrder As Boolean
        Public PendingJobWorkInItemwiseOrder_Email As Boolean
        Public PendingJobWorkInItemwiseOrder_SMS As Boolean
        Public PendingJobWorkInItemwiseOrder_Export As Boolean
        Public PendingJobWorkInItemwiseOrder_Print As Boolean

        Public PendingJobWorkInPartywiseOrder As Boolean
        Public PendingJobWorkInPartywiseOrder_Email As Boolean
        Public PendingJobWorkInPartywiseOrder_SMS As Boolean
        Public PendingJobWorkInPartywiseOrder_Export As Boolean
        Public PendingJobWorkInPartywiseOrder_Print As Boolean


        ''' <summary>
        ''' JobWorkOutReports mirrors JobWorkInReports, with entirely separate fields.
        ''' </summary>
        Public JobWorkOutReports As Boolean
        ''' <summary>
        ''' The job-work-out block also holds nine reports, JobWorkOutStatement through
        ''' PendingJobWorkOutPartywiseOrder, so it has 1 + 9 × 5 = 46 fields.
        ''' </summary>
        Public JobWorkOutStatement As Boolean
        Public JobWorkOutStatement_Email As Boolean
        Public JobWorkOutStatement_SMS As Boolean
        Public JobWorkOutStatement_Export As Boolean
        Public JobWorkOutStatement_Print As Boolean

        Public PendingJobWorkOutItemwise As Boolean
        Public PendingJobWorkOutItemwise_Email As Boolean
        Public PendingJobWorkOutItemwise_SMS As Boolean
        Public PendingJobWorkOutItemwise_Export As Boolean
        Public PendingJobWorkOutItemwise_Print As Boolean

        Public PendingJobWorkOutPartywise As Boolean
        Public PendingJobWorkOutPartywise_Email As Boolean
        Public PendingJobWorkOutPartywise_SMS As Boolean
        Public PendingJobWorkOutPartywise_Export As Boolean
        Public PendingJobWorkOutPartywise_Print As Boolean


        ''' <summary>
        ''' PendingJobChargesChallans and PendingJobChargesChallansSale are two different reports,
        ''' one in each job-work block.
        ''' </summary>
        Public PendingJobChargesChallans As Boolean
        Public PendingJobChargesChallans_Email As Boolean
        Public PendingJobChargesChallans_SMS As Boolean
        Public PendingJobChargesChallans_Export As Boolean
        Public PendingJobChargesChallans_Print As Boolean

        Public PendingfinishgoodsoutItemwise As Boolean
        Public PendingfinishgoodsoutItemwise_Email As Boolean
        Public PendingfinishgoodsoutItemwise_SMS As Boolean
        Public PendingfinishgoodsoutItemwise_Export As Boolean
        Public PendingfinishgoodsoutItemwise_Print As Boolean

        Public PendingfinishgoodsOutPartywise As Boolean
        Public PendingfinishgoodsOutPartywise_Email As Boolean
        Public PendingfinishgoodsOutPartywise_SMS As Boolean
        Public PendingfinishgoodsOutPartywise_Export As Boolean
        Public PendingfinishgoodsOutPartywise_Print As Boolean

        Public JobWorkOutStatementOrder As Boolean
        Public JobWorkOutStatementOrder_Email As Boolean
        Public JobWorkOutStatementOrder_SMS As Boolean
        Public JobWorkOutStatementOrder_Export As Boolean
        Public JobWorkOutStatementOrder_Print As Boolean

        Public PendingJobWorkOutItemwiseOrder As Boolean
        Public PendingJobWorkOutItemwiseOrder_Email As Boolean
        Public PendingJobWorkOutItemwiseOrder_SMS As Boolean
        Public PendingJobWorkOutItemwiseOrder_Export As Boolean
        Public PendingJobWorkOutItemwiseOrder_Print As Boolean

        Public PendingJobWorkOutPartywiseOrder As Boolean
        Public PendingJobWorkOutPartywiseOrder_Email As Boolean
        Public PendingJobWorkOutPartywiseOrder_SMS As Boolean
        Public PendingJobWorkOutPartywiseOrder_Export As Boolean
        Public PendingJobWorkOutPartywiseOrder_Print As Boolean

        ''' <summary>
        ''' PackingReports is a group flag with no action flags.
        ''' </summary>
        Public PackingReports As Boolean
        ''' <summary>
        ''' VoucherWisePackingStatus and VoucherWisePackingStatement below share the start
        ''' VoucherWisePackingStat. Code must compare whole names to tell them apart.
        ''' </summary>
        Public VoucherWisePackingStatus As Boolean
        Public VoucherWisePackingStatus_Email As Boolean
        Public VoucherWisePackingStatus_SMS As Boolean
        Public VoucherWisePackingStatus_Export As Boolean
        Public VoucherWisePackingStatus_Print As Boolean

        Public VoucherWisePackingStatement As Boolean
        Public VoucherWisePackingStatement_Email As Boolean
        Public VoucherWisePackingStatement_SMS As Boolean
        Public VoucherWisePackingStatement_Export As Boolean
        Public VoucherWisePackingStatement_Print As Boolean

        ''' <summary>
        ''' GatePassReports is a group flag. The pending gate-pass list carries its own five flags.
        ''' </summary>
        Public GatePassReports As Boolean
        ''' <summary>
        ''' PendingGatePasslist is the only report declared between GatePassReports and
        ''' ProductionReports, so that block holds 1 + 5 = 6 fields.
        ''' </summary>
        Public PendingGatePasslist As Boolean
        Public PendingGatePasslist_Email As Boolean
        Public PendingGatePasslist_SMS As Boolean
        Public PendingGatePasslist_Export As Boolean
        Public PendingGatePasslist_Print As Boolean

        ''' <summary>
        ''' ProductionReports and JobCardReports are two group flags on consecutive lines, and
        ''' neither has action flags.
        ''' </summary>
        Public ProductionReports As Boolean
        Public JobCardReports As Boolean
        ''' <summary>
        ''' WorkOrderStatement and WorkOrderNoWiseStatement below are separate reports.
        ''' WorkOrderStatement is declared directly after two bare group flags, ProductionReports
        ''' and JobCardReports.
        ''' </summary>
        Public WorkOrderStatement As Boolean
        Public WorkOrderStatement_Email As Boolean
        Public WorkOrderStatement_SMS As Boolean
        Public WorkOrderStatement_Export As Boolean
        Public WorkOrderStatement_Print As Boolean

        Public WorkOrderNoWiseStatement As Boolean
        Public WorkOrderNoWiseStatement_Email As Boolean
        Public WorkOrderNoWiseStatement_SMS As Boolean
        Public WorkOrderNoWiseStatement_Export As Boolean
        Public WorkOrderNoWiseStatement_Print As Boolean

        ''' <summary>
        ''' TrackingnowiseStatement and TrackingnoParameterwiseStatement below share the Trackingno
        ''' start but no field.
        ''' </summary>
        Public TrackingnowiseStatement As Boolean
        Public TrackingnowiseStatement_Email As Boolean
        Public TrackingnowiseStatement_SMS As Boolean
        Public TrackingnowiseStatement_Export As Boolean
        Public TrackingnowiseStatement_Print As Boolean

        Public TrackingnoParameterwiseStatement As Boolean
        Public TrackingnoParameterwiseStatement_Email As Boolean
        Public TrackingnoParameterwiseStatement_SMS As Boolean
        Public TrackingnoParameterwiseStatement_Export As Boolean
        Public TrackingnoParameterwiseStatement_Print As Boolean

        ''' <summary>
        ''' ProcessWisePendency is a prefix of ProcessWisePendencyInOut below. Granting one leaves
        ''' the other False.
        ''' </summary>
        Public ProcessWisePendency As Boolean
        Public ProcessWisePendency_Email As Boolean
        Public ProcessWisePendency_SMS As Boolean
        Public ProcessWisePendency_Export As Boolean
        Public ProcessWisePendency_Print As Boolean

        Public ProcessWisePendencyInOut As Boolean
        Public ProcessWisePendencyInOut_Email As Boolean
        Public ProcessWisePendencyInOut_SMS As Boolean
        Public ProcessWisePendencyInOut_Export As Boolean
        Public ProcessWisePendencyInOut_Print As Boolean

        Public WorkOrderReport As Boolean
        Public WorkOrderReport_Email As Boolean
        Public WorkOrderReport_SMS As Boolean
        Public WorkOrderReport_Export As Boolean
        Public WorkOrderReport_Print As Boolean

        Public PendingStockTransferStatement As Boolean
        Public PendingStockTransferStatement_Email As Boolean
        Public PendingStockTransferStatement_SMS As Boolean
        Public PendingStockTransferStatement_Export As Boolean
        Public PendingStockTransferStatement_Print As Boolean

        ''' <summary>
        ''' LabourChargesReport is contained in VoucherLabourChargesReport below, so a
        ''' contains-style search for the shorter name returns both.
        ''' </summary>
        Public LabourChargesReport As Boolean
        Public LabourChargesReport_Email As Boolean
        Public LabourChargesReport_SMS As Boolean
        Public LabourChargesReport_Export As Boolean
        Public LabourChargesReport_Print As Boolean


        Public VoucherLabourChargesReport As Boolean
        Public VoucherLabourChargesReport_Email As Boolean
        Public VoucherLabourChargesReport_SMS As Boolean
        Public VoucherLabourChargesReport_Export As Boolean
        Public VoucherLabourChargesReport_Print As Boolean

        ''' <summary>
        ''' OpenJobCardReports is a group flag, separate from the InvOpenJobCardRegister report
        ''' above.
        ''' </summary>
        Public OpenJobCardReports As Boolean
        ''' <summary>
        ''' OpenJobCardSatusReport must be written with these exact letters. Any other spelling
        ''' names no field.
        ''' </summary>
        Public OpenJobCardSatusReport As Boolean
        Public OpenJobCardSatusReport_Email As Boolean
        Public OpenJobCardSatusReport_SMS As Boolean
        Public OpenJobCardSatusReport_Export As Boolean
        Public OpenJobCardSatusReport_Print As Boolean

        Public OpenJobCardDetailed As Boolean
        Public OpenJobCardDetailed_Email As Boolean
        Public OpenJobCardDetailed_SMS As Boolean
        Public OpenJobCardDetailed_Export As Boolean
        Public OpenJobCardDetailed_Print As Boolean

        ''' <summary>
        ''' InventorySummary is a group flag, separate from InventorySummaryVertical and
        ''' InventorySummaryVendorItemWiseStock, which carry action flags.
        ''' </summary>
        Public InventorySummary As Boolean
        ''' <summary>
        ''' ItemDailyBalances is the first report declared after InventorySummary. That bare flag's
        ''' name is a prefix of InventorySummaryVertical and InventorySummaryVendorItemWiseStock.
        ''' </summary>
        Public ItemDailyBalances As Boolean
        Public ItemDailyBalances_Email As Boolean
        Public ItemDailyBalances_SMS As Boolean
        Public ItemDailyBalances_Export As Boolean
        Public ItemDailyBalances_Print As Boolean

        Public DailySummary As Boolean
        Public DailySummary_Email As Boolean
        Public DailySummary_SMS As Boolean
        Public DailySummary_Export As Boolean
        Public DailySummary_Print As Boolean

        Public InventorySummaryVertical As Boolean
        Public InventorySummaryVertical_Email As Boolean
        Public InventorySummaryVertical_SMS As Boolean
        Public InventorySummaryVertical_Export As Boolean
        Public InventorySummaryVertical_Print As Boolean

        ''' <summary>
        ''' MonthlySummaryHorizontal begins with MonthlySummary, a bare flag near the end. Setting
        ''' MonthlySummary does not grant this report.
        ''' </summary>
        Public MonthlySummaryHorizontal As Boolean
        Public MonthlySummaryHorizontal_Email As Boolean
        Public MonthlySummaryHorizontal_SMS As Boolean
        Public MonthlySummaryHorizontal_Export As Boolean
        Public MonthlySummaryHorizontal_Print As Boolean

        ''' <summary>
        ''' ConsolidatedSummaryItemWise begins with ConsolidatedSummary, another bare flag near the
        ''' end. Setting that flag does not grant this report either.
        ''' </summary>
        Public ConsolidatedSummaryItemWise As Boolean
        Public ConsolidatedSummaryItemWise_Email As Boolean
        Public ConsolidatedSummaryItemWise_SMS As Boolean
        Public ConsolidatedSummaryItemWise_Export As Boolean
        Public ConsolidatedSummaryItemWise_Print As Boolean

        ''' <summary>
        ''' ItemGroupWise appears inside several sales and purchase analysis names, such as
        ''' SalesItemGroupWiseStandardMonthly. Only this exact field is the ItemGroupWise report.
        ''' </summary>
        Public ItemGroupWise As Boolean
        Public ItemGroupWise_Email As Boolean
        Public ItemGroupWise_SMS As Boolean
        Public ItemGroupWise_Export As Boolean
        Public ItemGroupWise_Print As Boolean

        Public TransactionSummary As Boolean
        Public TransactionSummary_Email As Boolean
        Public TransactionSummary_SMS As Boolean
        Public TransactionSummary_Export As Boolean
        Public TransactionSummary_Print As Boolean

        Public MinMaxBalances As Boolean
        Public MinMaxBalances_Email As Boolean
        Public MinMaxBalances_SMS As Boolean
        Public MinMaxBalances_Export As Boolean
        Public MinMaxBalances_Print As Boolean

        ''' <summary>
        ''' CheckNegativeStock and UnmovedItems below have no counterparts elsewhere in the
        ''' structure.
        ''' </summary>
        Public CheckNegativeStock As Boolean
        Public CheckNegativeStock_Email As Boolean
        Public CheckNegativeStock_SMS As Boolean
        Public CheckNegativeStock_Export As Boolean
        Public CheckNegativeStock_Print As Boolean

        Public UnmovedItems As Boolean
        Public UnmovedItems_Email As Boolean
        Public UnmovedItems_SMS As Boolean
        Public UnmovedItems_Export As Boolean
        Public UnmovedItems_Print As Boolean

        Public ItemWiseDiscount As Boolean
        Public ItemWiseDiscount_Email As Boolean
        Public ItemWiseDiscount_SMS As Boolean
        Public ItemWiseDiscount_Export As Boolean
        Public ItemWiseDiscount_Print As Boolean

        ''' <summary>
        ''' StockAgeingFIFOBasis is the last report before AuditApprovalReports. Counting
        ''' ItemDailyBalances through it gives 12 reports, so the InventorySummary block holds 1 +
        ''' 12 × 5 = 61 fields.
        ''' </summary>
        Public StockAgeingFIFOBasis As Boolean
        Public StockAgeingFIFOBasis_Email As Boolean
        Public StockAgeingFIFOBasis_SMS As Boolean
        Public StockAgeingFIFOBasis_Export As Boolean
        Public StockAgeingFIFOBasis_Print As Boolean

        'Audit and Approval

        Public AuditApprovalReports As Boolean

        ''' <summary>
        ''' AuditTrail is a group flag. AuditTrailRep and AuditTrailRep1 further down are two
        ''' separate reports.
        ''' </summary>
        Public AuditTrail As Boolean

        ''' <summary>
        ''' ListofMasters shares its Listof start with ListofBlockedMasters and
        ''' ListofDeActivatedMasters under Statitics. The three are separate reports.
        ''' </summary>
        Public ListofMasters As Boolean
        Public ListofMasters_Email As Boolean
        Public ListofMasters_SMS As Boolean
        Public ListofMasters_Export As Boolean
        Public ListofMasters_Print As Boolean

        ''' <summary>
        ''' AuditTrailRep is a prefix of AuditTrailRep1 near the end. Only the exact name addresses
        ''' this report.
        ''' </summary>
        Public AuditTrailRep As Boolean
        Public AuditTrailRep_Email As Boolean
        Public AuditTrailRep_SMS As Boolean
        Public AuditTrailRep_Export As Boolean
        Public AuditTrailRep_Print As Boolean

        'approvals
        Public Approvals As Boolean

        ''' <summary>
        ''' MasterApproval is separate from MasterApproval1 through MasterApproval5 and from
        ''' AuditMasterApproval. Each of those is its own report with five flags.
        ''' </summary>
        Public MasterApproval As Boolean
        Public MasterApproval_Email As Boolean
        Public MasterApproval_SMS As Boolean
        Public MasterApproval_Export As Boolean
        Public MasterApproval_Print As Boolean

        'Statitics
        Public Statitics As Boolean

        ''' <summary>
        ''' MasterStatistic and VouchersStatistics end differently, one in Statistic and one in
        ''' Statistics, and the group flag above is spelled Statitics. Each must be used exactly as
        ''' declared.
        ''' </summary>
        Public MasterStatistic As Boolean
        Public MasterStatistic_Email As Boolean
        Public MasterStatistic_SMS As Boolean
        Public MasterStatistic_Export As Boolean
        Public MasterStatistic_Print As Boolean

        Public VouchersStatistics As Boolean
        Public VouchersStatistics_Email As Boolean
        Public VouchersStatistics_SMS As Boolean
        Public VouchersStatistics_Export As Boolean
        Public VouchersStatistics_Print As Boolean

        Public ListofBlockedMasters As Boolean
        Public ListofBlockedMasters_Email As Boolean
        Public ListofBlockedMasters_SMS As Boolean
        Public ListofBlockedMasters_Export As Boolean
        Public ListofBlockedMasters_Print As Boolean

        ''' <summary>
        ''' ListofDeActivatedMasters has a capital A inside its name, which VB ignores.
        ''' ListofDeactivatedMasters reaches the same field.
        ''' </summary>
        Public ListofDeActivatedMasters As Boolean
        Public ListofDeActivatedMasters_Email As Boolean
        Public ListofDeActivatedMasters_SMS As Boolean
        Public ListofDeActivatedMasters_Export As Boolean
        Public ListofDeActivatedMasters_Print As Boolean

        ''' <summary>
        ''' VoucherNumbering is a group flag. VoucherNumberingReports near the end is a different
        ''' field.
        ''' </summary>
        Public VoucherNumbering As Boolean

        ''' <summary>
        ''' The five voucher-number reports, BlankVoucherNos through UnsequencedVoucherNos, hold 5 ×
        ''' 5 = 25 fields. VoucherNumbering and VoucherNumberingReports are bare flags and set none
        ''' of them.
        ''' </summary>
        Public BlankVoucherNos As Boolean
        Public BlankVoucherNos_Email As Boolean
        Public BlankVoucherNos_SMS As Boolean
        Public BlankVoucherNos_Export As Boolean
        Public BlankVoucherNos_Print As Boolean

        Public DuplicateVoucherNos As Boolean
        Public DuplicateVoucherNos_Email As Boolean
        Public DuplicateVoucherNos_SMS As Boolean
        Public DuplicateVoucherNos_Export As Boolean
        Public DuplicateVoucherNos_Print As Boolean

        Public MissingVoucherNos As Boolean
        Public MissingVoucherNos_Email As Boolean
        Public MissingVoucherNos_SMS As Boolean
        Public MissingVoucherNos_Export As Boolean
        Public MissingVoucherNos_Print As Boolean

        Public CancelledVoucherNos As Boolean
        Public CancelledVoucherNos_Email As Boolean
        Public CancelledVoucherNos_SMS As Boolean
        Public CancelledVoucherNos_Export As Boolean
        Public CancelledVoucherNos_Print As Boolean

        Public UnsequencedVoucherNos As Boolean
        Public UnsequencedVoucherNos_Email As Boolean
        Public UnsequencedVoucherNos_SMS As Boolean
        Public UnsequencedVoucherNos_Export As Boolean
        Public UnsequencedVoucherNos_Print As Boolean

        ''' <summary>
        ''' MISPlanningReports and MISReports are two group flags on consecutive lines, with no
        ''' action flags.
        ''' </summary>
        Public MISPlanningReports As Boolean
        Public MISReports As Boolean
        ''' <summary>
        ''' CashFlow and FundsFlow below are separate reports. CashFlow is declared directly after
        ''' two bare group flags, MISPlanningReports and MISReports.
        ''' </summary>
        Public CashFlow As Boolean
        Public CashFlow_Email As Boolean
        Public CashFlow_SMS As Boolean
        Public CashFlow_Export As Boolean
        Public CashFlow_Print As Boolean

        Public FundsFlow As Boolean
        Public FundsFlow_Email As Boolean
        Public FundsFlow_SMS As Boolean
        Public FundsFlow_Export As Boolean
        Public FundsFlow_Print As Boolean

        Public RatioAnalysis As Boolean
        Public RatioAnalysis_Email As Boolean
        Public RatioAnalysis_SMS As Boolean
        Public RatioAnalysis_Export As Boolean
        Public RatioAnalysis_Print As Boolean

        ''' <summary>
        ''' Budgetvariance and Targetvariance below share an ending but no field. Their lower-case v
        ''' does not matter in VB.
        ''' </summary>
        Public Budgetvariance As Boolean
        Public Budgetvariance_Email As Boolean
        Public Budgetvariance_SMS As Boolean
        Public Budgetvariance_Export As Boolean
        Public Budgetvariance_Print As Boolean

        Public Targetvariance As Boolean
        Public Targetvariance_Email As Boolean
        Public Targetvariance_SMS As Boolean
        Public Targetvariance_Export As Boolean
        Public Targetvariance_Print As Boolean

        Public PartyAbstract As Boolean
        Public PartyAbstract_Email As Boolean
        Public PartyAbstract_SMS As Boolean
        Public PartyAbstract_Export As Boolean
        Public PartyAbstract_Print As Boolean

        'INVENTORY
        Public InventorySummaryVendorItemWiseStock As Boolean
        Public InventorySummaryVendorItemWiseStock_Email As Boolean
        Public InventorySummaryVendorItemWiseStock_SMS As Boolean
        Public InventorySummaryVendorItemWiseStock_Export As Boolean
        Public InventorySummaryVendorItemWiseStock_Print As Boolean

        ''' <summary>
        ''' partydetails is all lower case, so PartyDetails in calling code reaches the same field.
        ''' It has no link to PartyAbstract or PartyWise.
        ''' </summary>
        Public partydetails As Boolean
        Public partydetails_Email As Boolean
        Public partydetails_SMS As Boolean
        Public partydetails_Export As Boolean
        Public partydetails_Print As Boolean

        'MULTI COMPANY REPORT

        Public MultiCompanyResults As Boolean
        ''' <summary>
        ''' MultiCompanyResults has no group flag declared before it, unlike most blocks. Its five
        ''' fields stand alone.
        ''' </summary>
        Public MultiCompanyResults_Email As Boolean
        Public MultiCompanyResults_SMS As Boolean
        Public MultiCompanyResults_Export As Boolean
        Public MultiCompanyResults_Print As Boolean

        'PROFITABILITY REPORTS
        Public ProfitbilityReports As Boolean
        ''' <summary>
        ''' This block's group flag is ProfitbilityReports. ProfitabilityReport further down is
        ''' another field without action flags.
        ''' </summary>
        Public ProfitabilityBillWise As Boolean
        ''' <summary>
        ''' The eight Profitability reports, ProfitabilityBillWise through ProfitabilityBCNWise,
        ''' hold 8 × 5 = 40 fields. The group flag above them is spelled ProfitbilityReports, so a
        ''' search for "Profitability" does not find it.
        ''' </summary>
        Public ProfitabilityBillWise_Email As Boolean
        Public ProfitabilityBillWise_SMS As Boolean
        Public ProfitabilityBillWise_Export As Boolean
        Public ProfitabilityBillWise_Print As Boolean

        ''' <summary>
        ''' ProfitabilityPartyWise and ProfitabilityItemWise below are separate from the PartyWise
        ''' and ItemWise quotation reports.
        ''' </summary>
        Public ProfitabilityPartyWise As Boolean
        Public ProfitabilityPartyWise_Email As Boolean
        Public ProfitabilityPartyWise_SMS As Boolean
        Public ProfitabilityPartyWise_Export As Boolean
        Public ProfitabilityPartyWise_Print As Boolean

        Public ProfitabilityMCWise As Boolean
        Public ProfitabilityMCWise_Email As Boolean
        Public ProfitabilityMCWise_SMS As Boolean
        Public ProfitabilityMCWise_Export As Boolean
        Public ProfitabilityMCWise_Print As Boolean

        Public ProfitabilityItemWise As Boolean
        Public ProfitabilityItemWise_Email As Boolean
        Public ProfitabilityItemWise_SMS As Boolean
        Public ProfitabilityItemWise_Export As Boolean
        Public ProfitabilityItemWise_Print As Boolean

        ''' <summary>
        ''' ProfitabilityParameterWise, ProfitabilityBatchWise and ProfitabilitySerialWise below
        ''' resemble the parameter, batch and serial inventory blocks in name only. They share no
        ''' field with them.
        ''' </summary>
        Public ProfitabilityParameterWise As Boolean
        Public ProfitabilityParameterWise_Email As Boolean
        Public ProfitabilityParameterWise_SMS As Boolean
        Public ProfitabilityParameterWise_Export As Boolean
        Public ProfitabilityParameterWise_Print As Boolean

        Public ProfitabilityBatchWise As Boolean
        Public ProfitabilityBatchWise_Email As Boolean
        Public ProfitabilityBatchWise_SMS As Boolean
        Public ProfitabilityBatchWise_Export As Boolean
        Public ProfitabilityBatchWise_Print As Boolean

        Public ProfitabilitySerialWise As Boolean
        Public ProfitabilitySerialWise_Email As Boolean
        Public ProfitabilitySerialWise_SMS As Boolean
        Public ProfitabilitySerialWise_Export As Boolean
        Public ProfitabilitySerialWise_Print As Boolean

        ''' <summary>
        ''' ProfitabilityBCNWise and ProfitbilityReportBCNWise further down are two separate
        ''' reports. Granting one does not grant the other.
        ''' </summary>
        Public ProfitabilityBCNWise As Boolean
        Public ProfitabilityBCNWise_Email As Boolean
        Public ProfitabilityBCNWise_SMS As Boolean
        Public ProfitabilityBCNWise_Export As Boolean
        Public ProfitabilityBCNWise_Print As Boolean

        'PLANNING
        Public PurchasePlanning2 As Boolean
        ''' <summary>
        ''' PurchasePlanning2, declared above, is a group flag. PurchasePlanning below is a
        ''' different field that carries action flags.
        ''' </summary>
        Public CriticalLevelBasedItemWise As Boolean
        ''' <summary>
        ''' CriticalLevelBasedItemWise and CriticalLevelBasedParamWise below carry five flags each.
        ''' ItemCriticalLevel and ParameterizedCriticalLevel near the end are bare flags and grant
        ''' neither.
        ''' </summary>
        Public CriticalLevelBasedItemWise_Email As Boolean
        Public CriticalLevelBasedItemWise_SMS As Boolean
        Public CriticalLevelBasedItemWise_Export As Boolean
        Public CriticalLevelBasedItemWise_Print As Boolean

        Public CriticalLevelBasedParamWise As Boolean
        Public CriticalLevelBasedParamWise_Email As Boolean
        Public CriticalLevelBasedParamWise_SMS As Boolean
        Public CriticalLevelBasedParamWise_Export As Boolean
        Public CriticalLevelBasedParamWise_Print As Boolean

        Public PurchasePlanning As Boolean
        Public PurchasePlanning_Email As Boolean
        Public PurchasePlanning_SMS As Boolean
        Public PurchasePlanning_Export As Boolean
        Public PurchasePlanning_Print As Boolean

        ''' <summary>
        ''' ProductionPlanning is a group flag with no action flags. SaleOrderDPlann follows it
        ''' directly.
        ''' </summary>
        Public ProductionPlanning As Boolean
        ''' <summary>
        ''' SaleOrderDPlann must be used with these exact letters. It has no link to SalesOrder,
        ''' SalesOrderBased or OpenSalesOrder.
        ''' </summary>
        Public SaleOrderDPlann As Boolean
        Public SaleOrderDPlann_Email As Boolean
        Public SaleOrderDPlann_SMS As Boolean
        Public SaleOrderDPlann_Export As Boolean
        Public SaleOrderDPlann_Print As Boolean

        ''' <summary>
        ''' MaketoStockItemWise and MaketoStockParamWise below differ only in their last word. Each
        ''' has five separate flags.
        ''' </summary>
        Public MaketoStockItemWise As Boolean
        Public MaketoStockItemWise_Email As Boolean
        Public MaketoStockItemWise_SMS As Boolean
        Public MaketoStockItemWise_Export As Boolean
        Public MaketoStockItemWise_Print As Boolean

        Public MaketoStockParamWise As Boolean
        Public MaketoStockParamWise_Email As Boolean
        Public MaketoStockParamWise_SMS As Boolean
        Public MaketoStockParamWise_Export As Boolean
        Public MaketoStockParamWise_Print As Boolean

        ''' <summary>
        ''' RawMaterialPlanningMRP ends in MRP but has no tie to the MRPWiseReports block.
        ''' </summary>
        Public RawMaterialPlanningMRP As Boolean
        Public RawMaterialPlanningMRP_Email As Boolean
        Public RawMaterialPlanningMRP_SMS As Boolean
        Public RawMaterialPlanningMRP_Export As Boolean
        Public RawMaterialPlanningMRP_Print As Boolean

        ''' <summary>
        ''' DispatchPlanning is a group flag. SalesOrderBased carries the five flags.
        ''' </summary>
        Public DispatchPlanning As Boolean
        ''' <summary>
        ''' SalesOrderBased is the only report declared between DispatchPlanning and SalesAnalysis,
        ''' so that block holds 1 + 5 = 6 fields.
        ''' </summary>
        Public SalesOrderBased As Boolean
        Public SalesOrderBased_Email As Boolean
        Public SalesOrderBased_SMS As Boolean
        Public SalesOrderBased_Export As Boolean
        Public SalesOrderBased_Print As Boolean

        'SALES ANALYSIS
        Public SalesAnalysis As Boolean
        ''' <summary>
        ''' ItemWiseSalesAnalysis is a group flag. SalesAnalysisItemWise further down is a different
        ''' group flag for the columnar reports.
        ''' </summary>
        Public ItemWiseSalesAnalysis As Boolean
        ''' <summary>
        ''' The standard item-wise reports end in DateVoucherWise, while the item-group ones below
        ''' end in DateRange. Code that swaps ItemWise for ItemGroupWise gets
        ''' SalesItemGroupWiseStandardDateVoucherWise, which is no field.
        ''' </summary>
        Public SalesItemWiseStandardDateVoucherWise As Boolean
        Public SalesItemWiseStandardDateVoucherWise_Email As Boolean
        Public SalesItemWiseStandardDateVoucherWise_SMS As Boolean
        Public SalesItemWiseStandardDateVoucherWise_Export As Boolean
        Public SalesItemWiseStandardDateVoucherWise_Print As Boolean

        Public SalesItemWiseStandardMonthly As Boolean
        Public SalesItemWiseStandardMonthly_Email As Boolean
        Public SalesItemWiseStandardMonthly_SMS As Boolean
        Public SalesItemWiseStandardMonthly_Export As Boolean
        Public SalesItemWiseStandardMonthly_Print As Boolean

        Public SalesItemWiseStandardQuarterly As Boolean
        Public SalesItemWiseStandardQuarterly_Email As Boolean
        Public SalesItemWiseStandardQuarterly_SMS As Boolean
        Public SalesItemWiseStandardQuarterly_Export As Boolean
        Public SalesItemWiseStandardQuarterly_Print As Boolean


        ''' <summary>
        ''' The three item-group standard reports (DateRange, Monthly and Quarterly) parallel the
        ''' three item-wise ones above but have separate fields. For example,
        ''' SalesItemWiseStandardMonthly_Export = True grants nothing on
        ''' SalesItemGroupWiseStandardMonthly.
        ''' </summary>
        Public SalesItemGroupWiseStandardDateRange As Boolean
        Public SalesItemGroupWiseStandardDateRange_Email As Boolean
        Public SalesItemGroupWiseStandardDateRange_SMS As Boolean
        Public SalesItemGroupWiseStandardDateRange_Export As Boolean
        Public SalesItemGroupWiseStandardDateRange_Print As Boolean

        Public SalesItemGroupWiseStandardMonthly As Boolean
        Public SalesItemGroupWiseStandardMonthly_Email As Boolean
        Public SalesItemGroupWiseStandardMonthly_SMS As Boolean
        Public SalesItemGroupWiseStandardMonthly_Export As Boolean
        Public SalesItemGroupWiseStandardMonthly_Print As Boolean

        Public SalesItemGroupWiseStandardQuarterly As Boolean
        Public SalesItemGroupWiseStandardQuarterly_Email As Boolean
        Public SalesItemGroupWiseStandardQuarterly_SMS As Boolean
        Public SalesItemGroupWiseStandardQuarterly_Export As Boolean
        Public SalesItemGroupWiseStandardQuarterly_Print As Boolean

        ''' <summary>
        ''' PartyWiseSalesAnalysis has no action flags. The six party and party-group standard
        ''' reports after it hold 6 × 5 = 30 fields.
        ''' </summary>
        Public PartyWiseSalesAnalysis As Boolean
        Public SalesPartyWiseStandardDateVoucherWise As Boolean
        Public SalesPartyWiseStandardDateVoucherWise_Email As Boolean
        Public SalesPartyWiseStandardDateVoucherWise_SMS As Boolean
        Public SalesPartyWiseStandardDateVoucherWise_Export As Boolean
        Public SalesPartyWiseStandardDateVoucherWise_Print As Boolean

        Public SalesPartyWiseStandardMonthly As Boolean
        Public SalesPartyWiseStandardMonthly_Email As Boolean
        Public SalesPartyWiseStandardMonthly_SMS As Boolean
        Public SalesPartyWiseStandardMonthly_Export As Boolean
        Public SalesPartyWiseStandardMonthly_Print As Boolean

        Public SalesPartyWiseStandardQuarterly As Boolean
        Public SalesPartyWiseStandardQuarterly_Email As Boolean
        Public SalesPartyWiseStandardQuarterly_SMS As Boolean
        Public SalesPartyWiseStandardQuarterly_Export As Boolean
        Public SalesPartyWiseStandardQuarterly_Print As Boolean

        Public SalesPartyGroupWiseStandardDateRange As Boolean
        Public SalesPartyGroupWiseStandardDateRange_Email As Boolean
        Public SalesPartyGroupWiseStandardDateRange_SMS As Boolean
        Public SalesPartyGroupWiseStandardDateRange_Export As Boolean
        Public SalesPartyGroupWiseStandardDateRange_Print As Boolean

        Public SalesPartyGroupWiseStandardMonthly As Boolean
        Public SalesPartyGroupWiseStandardMonthly_Email As Boolean
        Public SalesPartyGroupWiseStandardMonthly_SMS As Boolean
        Public SalesPartyGroupWiseStandardMonthly_Export As Boolean
        Public SalesPartyGroupWiseStandardMonthly_Print As Boolean

        Public SalesPartyGroupWiseStandardQuarterly As Boolean
        Public SalesPartyGroupWiseStandardQuarterly_Email As Boolean
        Public SalesPartyGroupWiseStandardQuarterly_SMS As Boolean
        Public SalesPartyGroupWiseStandardQuarterly_Export As Boolean
        Public SalesPartyGroupWiseStandardQuarterly_Print As Boolean

        ''' <summary>
        ''' ItemPartySalesAnalysis is a group flag. The SalesOne reports further down complete the
        ''' set, but they are separate fields.
        ''' </summary>
        Public ItemPartySalesAnalysis As Boolean
        ''' <summary>
        ''' SalesItemWisePartyWise and SalesPartyWiseItemWise further down contain the same two
        ''' words in reverse order and are separate reports.
        ''' </summary>
        Public SalesItemWisePartyWise As Boolean
        Public SalesItemWisePartyWise_Email As Boolean
        Public SalesItemWisePartyWise_SMS As Boolean
        Public SalesItemWisePartyWise_Export As Boolean
        Public SalesItemWisePartyWise_Print As Boolean

        ''' <summary>
        ''' SalesOneItemGroupofParties and SalesOneItemGroupGroupParties below differ by "of" versus
        ''' "Group". Each has five flags, and the other SalesOne reports near the end are further
        ''' separate fields.
        ''' </summary>
        Public SalesOneItemGroupofParties As Boolean
        Public SalesOneItemGroupofParties_Email As Boolean
        Public SalesOneItemGroupofParties_SMS As Boolean
        Public SalesOneItemGroupofParties_Export As Boolean
        Public SalesOneItemGroupofParties_Print As Boolean

        Public SalesOneItemGroupGroupParties As Boolean
        Public SalesOneItemGroupGroupParties_Email As Boolean
        Public SalesOneItemGroupGroupParties_SMS As Boolean
        Public SalesOneItemGroupGroupParties_Export As Boolean
        Public SalesOneItemGroupGroupParties_Print As Boolean

        Public SalesPartyWiseItemWise As Boolean
        Public SalesPartyWiseItemWise_Email As Boolean
        Public SalesPartyWiseItemWise_SMS As Boolean
        Public SalesPartyWiseItemWise_Export As Boolean
        Public SalesPartyWiseItemWise_Print As Boolean

        Public SalesOnePartyGroupofItems As Boolean
        Public SalesOnePartyGroupofItems_Email As Boolean
        Public SalesOnePartyGroupofItems_SMS As Boolean
        Public SalesOnePartyGroupofItems_Export As Boolean
        Public SalesOnePartyGroupofItems_Print As Boolean

        Public SalesOnePartyGroupGroupItems As Boolean
        Public SalesOnePartyGroupGroupItems_Email As Boolean
        Public SalesOnePartyGroupGroupItems_SMS As Boolean
        Public SalesOnePartyGroupGroupItems_Export As Boolean
        Public SalesOnePartyGroupGroupItems_Print As Boolean

        'purchase analysis
        Public PurchaseAnalysis As Boolean
        ''' <summary>
        ''' ItemWisePurchaseAnalysis is a group flag, separate from PurchaseAnalysisItemWise further
        ''' down.
        ''' </summary>
        Public ItemWisePurchaseAnalysis As Boolean
        ''' <summary>
        ''' The purchase standard reports use the same DateVoucherWise and DateRange endings as the
        ''' sales ones. No purchase field is shared with a sales field.
        ''' </summary>
        Public PurchaseItemWiseStandardDateVoucherWise As Boolean
        Public PurchaseItemWiseStandardDateVoucherWise_Email As Boolean
        Public PurchaseItemWiseStandardDateVoucherWise_SMS As Boolean
        Public PurchaseItemWiseStandardDateVoucherWise_Export As Boolean
        Public PurchaseItemWiseStandardDateVoucherWise_Print As Boolean

        Public PurchaseItemWiseStandardMonthly As Boolean
        Public PurchaseItemWiseStandardMonthly_Email As Boolean
        Public PurchaseItemWiseStandardMonthly_SMS As Boolean
        Public PurchaseItemWiseStandardMonthly_Export As Boolean
        Public PurchaseItemWiseStandardMonthly_Print As Boolean

        Public PurchaseItemWiseStandardQuarterly As Boolean
        Public PurchaseItemWiseStandardQuarterly_Email As Boolean
        Public PurchaseItemWiseStandardQuarterly_SMS As Boolean
        Public PurchaseItemWiseStandardQuarterly_Export As Boolean
        Public PurchaseItemWiseStandardQuarterly_Print As Boolean


        Public PurchaseItemGroupWiseStandardDateRange As Boolean
        Public PurchaseItemGroupWiseStandardDateRange_Email As Boolean
        Public PurchaseItemGroupWiseStandardDateRange_SMS As Boolean
        Public PurchaseItemGroupWiseStandardDateRange_Export As Boolean
        Public PurchaseItemGroupWiseStandardDateRange_Print As Boolean

        Public PurchaseItemGroupWiseStandardMonthly As Boolean
        Public PurchaseItemGroupWiseStandardMonthly_Email As Boolean
        Public PurchaseItemGroupWiseStandardMonthly_SMS As Boolean
        Public PurchaseItemGroupWiseStandardMonthly_Export As Boolean
        Public PurchaseItemGroupWiseStandardMonthly_Print As Boolean

        Public PurchaseItemGroupWiseStandardQuarterly As Boolean
        Public PurchaseItemGroupWiseStandardQuarterly_Email As Boolean
        Public PurchaseItemGroupWiseStandardQuarterly_SMS As Boolean
        Public PurchaseItemGroupWiseStandardQuarterly_Export As Boolean
        Public PurchaseItemGroupWiseStandardQuarterly_Print As Boolean

        ''' <summary>
        ''' PartyWisePurchaseAnalysis is a bare flag. Like PartyWiseSalesAnalysis, it is followed by
        ''' six party and party-group standard reports.
        ''' </summary>
        Public PartyWisePurchaseAnalysis As Boolean
        Public PurchasePartyWiseStandardDateVoucherWise As Boolean
        Public PurchasePartyWiseStandardDateVoucherWise_Email As Boolean
        Public PurchasePartyWiseStandardDateVoucherWise_SMS As Boolean
        Public PurchasePartyWiseStandardDateVoucherWise_Export As Boolean
        Public PurchasePartyWiseStandardDateVoucherWise_Print As Boolean

        Public PurchasePartyWiseStandardMonthly As Boolean
        Public PurchasePartyWiseStandardMonthly_Email As Boolean
        Public PurchasePartyWiseStandardMonthly_SMS As Boolean
        Public PurchasePartyWiseStandardMonthly_Export As Boolean
        Public PurchasePartyWiseStandardMonthly_Print As Boolean

        Public PurchasePartyWiseStandardQuarterly As Boolean
        Public PurchasePartyWiseStandardQuarterly_Email As Boolean
        Public PurchasePartyWiseStandardQuarterly_SMS As Boolean
        Public PurchasePartyWiseStandardQuarterly_Export As Boolean
        Public PurchasePartyWiseStandardQuarterly_Print As Boolean

        Public PurchasePartyGroupWiseStandardDateRange As Boolean
        Public PurchasePartyGroupWiseStandardDateRange_Email As Boolean
        Public PurchasePartyGroupWiseStandardDateRange_SMS As Boolean
        Public PurchasePartyGroupWiseStandardDateRange_Export As Boolean
        Public PurchasePartyGroupWiseStandardDateRange_Print As Boolean

        Public PurchasePartyGroupWiseStandardMonthly As Boolean
        Public PurchasePartyGroupWiseStandardMonthly_Email As Boolean
        Public PurchasePartyGroupWiseStandardMonthly_SMS As Boolean
        Public PurchasePartyGroupWiseStandardMonthly_Export As Boolean
        Public PurchasePartyGroupWiseStandardMonthly_Print As Boolean

        Public PurchasePartyGroupWiseStandardQuarterly As Boolean
        Public PurchasePartyGroupWiseStandardQuarterly_Email As Boolean
        Public PurchasePartyGroupWiseStandardQuarterly_SMS As Boolean
        Public PurchasePartyGroupWiseStandardQuarterly_Export As Boolean
        Public PurchasePartyGroupWiseStandardQuarterly_Print As Boolean

        ''' <summary>
        ''' ItemPartyPurchaseAnalysis is a bare flag followed directly by PurchaseOneItemAllParties.
        ''' The sales field with the same ending, SalesOneItemAllParties, is declared near the end
        ''' rather than in the sales block.
        ''' </summary>
        Public ItemPartyPurchaseAnalysis As Boolean
        Public PurchaseOneItemAllParties As Boolean
        Public PurchaseOneItemAllParties_Email As Boolean
        Public PurchaseOneItemAllParties_SMS As Boolean
        Public PurchaseOneItemAllParties_Export As Boolean
        Public PurchaseOneItemAllParties_Print As Boolean

        Public PurchaseOneItemGroupofParties As Boolean
        Public PurchaseOneItemGroupofParties_Email As Boolean
        Public PurchaseOneItemGroupofParties_SMS As Boolean
        Public PurchaseOneItemGroupofParties_Export As Boolean
        Public PurchaseOneItemGroupofParties_Print As Boolean

        Public PurchaseOneItemGroupAllParties As Boolean
        Public PurchaseOneItemGroupAllParties_Email As Boolean
        Public PurchaseOneItemGroupAllParties_SMS As Boolean
        Public PurchaseOneItemGroupAllParties_Export As Boolean
        Public PurchaseOneItemGroupAllParties_Print As Boolean

        ''' <summary>
        ''' PurchaseOnePartyAllItems and the variants below parallel SalesOnePartyAllItems and its
        ''' variants. The purchase and sales fields are separate even where only the first word
        ''' differs.
        ''' </summary>
        Public PurchaseOnePartyAllItems As Boolean
        Public PurchaseOnePartyAllItems_Email As Boolean
        Public PurchaseOnePartyAllItems_SMS As Boolean
        Public PurchaseOnePartyAllItems_Export As Boolean
        Public PurchaseOnePartyAllItems_Print As Boolean

        Public PurchaseOnePartyGroupofItems As Boolean
        Public PurchaseOnePartyGroupofItems_Email As Boolean
        Public PurchaseOnePartyGroupofItems_SMS As Boolean
        Public PurchaseOnePartyGroupofItems_Export As Boolean
        Public PurchaseOnePartyGroupofItems_Print As Boolean

        Public PurchaseOnePartyGroupAllItems As Boolean
        Public PurchaseOnePartyGroupAllItems_Email As Boolean
        Public PurchaseOnePartyGroupAllItems_SMS As Boolean
        Public PurchaseOnePartyGroupAllItems_Export As Boolean
        Public PurchaseOnePartyGroupAllItems_Print As Boolean


        'custom report
        Public CustomReport As Boolean
        ''' <summary>
        ''' PurcColumner is the first report declared after CustomReport. It must be written with
        ''' these exact letters.
        ''' </summary>
        Public PurcColumner As Boolean
        Public PurcColumner_Email As Boolean
        Public PurcColumner_SMS As Boolean
        Public PurcColumner_Export As Boolean
        Public PurcColumner_Print As Boolean

        ''' <summary>
        ''' ProfitbilityReportBCNWise is not the same field as ProfitabilityBCNWise.
        ''' </summary>
        Public ProfitbilityReportBCNWise As Boolean
        Public ProfitbilityReportBCNWise_Email As Boolean
        Public ProfitbilityReportBCNWise_SMS As Boolean
        Public ProfitbilityReportBCNWise_Export As Boolean
        Public ProfitbilityReportBCNWise_Print As Boolean

        ''' <summary>
        ''' StockJournalParm and StockJobCardParm below share the Parm ending but no field.
        ''' StockJournalParm also has no link to InvRegStdStockJournalRegister.
        ''' </summary>
        Public StockJournalParm As Boolean
        Public StockJournalParm_Email As Boolean
        Public StockJournalParm_SMS As Boolean
        Public StockJournalParm_Export As Boolean
        Public StockJournalParm_Print As Boolean

        Public StockJobCardParm As Boolean
        Public StockJobCardParm_Email As Boolean
        Public StockJobCardParm_SMS As Boolean
        Public StockJobCardParm_Export As Boolean
        Public StockJobCardParm_Print As Boolean

        ''' <summary>
        ''' GDeliverynote is a prefix of GDeliverynote_Pending below. Worked example:
        ''' GDeliverynote_Pending_Email belongs to GDeliverynote_Pending. Removing only the last
        ''' segment recovers that report, while cutting at the first underscore wrongly gives
        ''' GDeliverynote.
        ''' </summary>
        Public GDeliverynote As Boolean
        Public GDeliverynote_Email As Boolean
        Public GDeliverynote_SMS As Boolean
        Public GDeliverynote_Export As Boolean
        Public GDeliverynote_Print As Boolean

        ''' <summary>
        ''' GDeliverynote_Pending is a separate report from GDeliverynote. Its suffixes follow the
        ''' full name.
        ''' </summary>
        Public GDeliverynote_Pending As Boolean
        Public GDeliverynote_Pending_Email As Boolean
        Public GDeliverynote_Pending_SMS As Boolean
        Public GDeliverynote_Pending_Export As Boolean
        Public GDeliverynote_Pending_Print As Boolean

        'other  report
        Public MasterApproval1 As Boolean
        Public MasterApproval1_Email As Boolean
        Public MasterApproval1_SMS As Boolean
        Public MasterApproval1_Export As Boolean
        Public MasterApproval1_Print As Boolean

        ''' <summary>
        ''' MasterApproval1 through MasterApproval5 are five independent reports. Their numbers are
        ''' part of the names and do not imply any order among them.
        ''' </summary>
        Public MasterApproval2 As Boolean
        Public MasterApproval2_Email As Boolean
        Public MasterApproval2_SMS As Boolean
        Public MasterApproval2_Export As Boolean
        Public MasterApproval2_Print As Boolean

        Public MasterApproval3 As Boolean
        Public MasterApproval3_Email As Boolean
        Public MasterApproval3_SMS As Boolean
        Public MasterApproval3_Export As Boolean
        Public MasterApproval3_Print As Boolean

        Public MasterApproval4 As Boolean
        Public MasterApproval4_Email As Boolean
        Public MasterApproval4_SMS As Boolean
        Public MasterApproval4_Export As Boolean
        Public MasterApproval4_Print As Boolean

        Public MasterApproval5 As Boolean
        Public MasterApproval5_Email As Boolean
        Public MasterApproval5_SMS As Boolean
        Public MasterApproval5_Export As Boolean
        Public MasterApproval5_Print As Boolean

        ''' <summary>
        ''' AuditMasterApproval contains MasterApproval after the word Audit. A contains-style
        ''' search for MasterApproval returns it along with the six reports whose names start with
        ''' MasterApproval.
        ''' </summary>
        Public AuditMasterApproval As Boolean
        Public AuditMasterApproval_Email As Boolean
        Public AuditMasterApproval_SMS As Boolean
        Public AuditMasterApproval_Export As Boolean
        Public AuditMasterApproval_Print As Boolean

        ''' <summary>
        ''' AuditTrailRep1 is declared here, apart from AuditTrailRep in the audit block. The digit
        ''' makes it a distinct field with its own five flags.
        ''' </summary>
        Public AuditTrailRep1 As Boolean
        Public AuditTrailRep1_Email As Boolean
        Public AuditTrailRep1_SMS As Boolean
        Public AuditTrailRep1_Export As Boolean
        Public AuditTrailRep1_Print As Boolean

        ''' <summary>
        ''' CustomerRelationManagement and CustomerLoyaltyManagement are group flags without action
        ''' flags.
        ''' </summary>
        Public CustomerRelationManagement As Boolean

        ''' <summary>
        ''' CustomerLoyaltyManagement is a bare flag declared directly before PointLedger and
        ''' PointSummary, the two reports in this block that carry action flags.
        ''' </summary>
        Public CustomerLoyaltyManagement As Boolean

        Public PointLedger As Boolean
        Public PointLedger_Email As Boolean
        Public PointLedger_SMS As Boolean
        Public PointLedger_Export As Boolean
        Public PointLedger_Print As Boolean

        Public PointSummary As Boolean
        Public PointSummary_Email As Boolean
        Public PointSummary_SMS As Boolean
        Public PointSummary_Export As Boolean
        Public PointSummary_Print As Boolean

        ''' <summary>
        ''' TrailBalance is not TrialBalance. They are two fields, and setting one does not change
        ''' the other.
        ''' </summary>
        Public TrailBalance As Boolean

        ''' <summary>
        ''' OpeningTrialBalances is a bare flag followed by three opening trial reports:
        ''' OpnTrialAlphabetical, OpnTrialGrouped and OpnTrialHierarchical. Their names begin with
        ''' Opn, not Opening.
        ''' </summary>
        Public OpeningTrialBalances As Boolean
        Public OpnTrialAlphabetical As Boolean
        Public OpnTrialAlphabetical_Email As Boolean
        Public OpnTrialAlphabetical_SMS As Boolean
        Public OpnTrialAlphabetical_Export As Boolean
        Public OpnTrialAlphabetical_Print As Boolean

        Public OpnTrialGrouped As Boolean
        Public OpnTrialGrouped_Email As Boolean
        Public OpnTrialGrouped_SMS As Boolean
        Public OpnTrialGrouped_Export As Boolean
        Public OpnTrialGrouped_Print As Boolean

        Public OpnTrialHierarchical As Boolean
        Public OpnTrialHierarchical_Email As Boolean
        Public OpnTrialHierarchical_SMS As Boolean
        Public OpnTrialHierarchical_Export As Boolean
        Public OpnTrialHierarchical_Print As Boolean

        ''' <summary>
        ''' ClosingTrialBalances and the six bare flags after it have no action fields. The closing
        ''' trial reports that do have them are declared in the trial-balance block near the top.
        ''' </summary>
        Public ClosingTrialBalances As Boolean
        ''' <summary>
        ''' These group flags have no action flags. ClosingTrialAlphabetical1 differs from
        ''' ClosingTrialAlphabetical, which carries five flags.
        ''' </summary>
        Public ClosingTrialAlphabetical1 As Boolean
        Public ClosingTrialGrouped As Boolean
        ''' <summary>
        ''' ClosingTrialHierarchical is a prefix of ClosingTrialHierarchicalBalanceOnly and
        ''' ClosingTrialHierarchicalDetailed but has no action flags of its own. Appending _Print to
        ''' it names no field here.
        ''' </summary>
        Public ClosingTrialHierarchical As Boolean
        Public OutstandingAnalysis As Boolean
        Public CreditLimit As Boolean
        Public InterestCalculation As Boolean

        ''' <summary>
        ''' OpeningStock is a group flag. OpeningStockAlphabetical further down is another group
        ''' flag inside the same block.
        ''' </summary>
        Public OpeningStock As Boolean

        ''' <summary>
        ''' OpeningStockGrouped and OpeningStockHierarchical below carry five flags each.
        ''' OpeningStock above and OpeningStockAlphabetical further down are bare flags whose names
        ''' are prefixes of these report names.
        ''' </summary>
        Public OpeningStockGrouped As Boolean
        Public OpeningStockGrouped_Email As Boolean
        Public OpeningStockGrouped_SMS As Boolean
        Public OpeningStockGrouped_Export As Boolean
        Public OpeningStockGrouped_Print As Boolean

        Public OpeningStockHierarchical As Boolean
        Public OpeningStockHierarchical_Email As Boolean
        Public OpeningStockHierarchical_SMS As Boolean
        Public OpeningStockHierarchical_Export As Boolean
        Public OpeningStockHierarchical_Print As Boolean

        Public OpeningStockAlphabetical As Boolean

        ''' <summary>
        ''' OpeningStockAlphabeticalBalancesOnly parallels ClosingStockAlphabeticalBalancesOnly in
        ''' the inventory block. The opening and closing sets share no field.
        ''' </summary>
        Public OpeningStockAlphabeticalBalancesOnly As Boolean
        Public OpeningStockAlphabeticalBalancesOnly_Email As Boolean
        Public OpeningStockAlphabeticalBalancesOnly_SMS As Boolean
        Public OpeningStockAlphabeticalBalancesOnly_Export As Boolean
        Public OpeningStockAlphabeticalBalancesOnly_Print As Boolean

        Public OpeningStockAlphabeticalColumnar As Boolean
        Public OpeningStockAlphabeticalColumnar_Email As Boolean
        Public OpeningStockAlphabeticalColumnar_SMS As Boolean
        Public OpeningStockAlphabeticalColumnar_Export As Boolean
        Public OpeningStockAlphabeticalColumnar_Print As Boolean

        ''' <summary>
        ''' ClosingStock, ClosingStockAlphabetical and ClosingStockHierarchical have no action
        ''' flags. The ClosingStock reports above that carry actions are separate fields.
        ''' </summary>
        Public ClosingStock As Boolean
        ''' <summary>
        ''' ClosingStockAlphabetical is a prefix of the four ClosingStockAlphabetical reports
        ''' declared earlier, yet setting it sets none of their twenty fields.
        ''' </summary>
        Public ClosingStockAlphabetical As Boolean
        Public ClosingStockHierarchical As Boolean

        ''' <summary>
        ''' OtherStock is a bare flag declared before StockStatusHSNCodeWise and BinStock. No code
        ''' here links it to either.
        ''' </summary>
        Public OtherStock As Boolean
        ''' <summary>
        ''' StockStatusHSNCodeWise is a different field from StockStatusHSNCode_Wise. Both carry
        ''' full sets of action flags.
        ''' </summary>
        Public StockStatusHSNCodeWise As Boolean
        Public StockStatusHSNCodeWise_Email As Boolean
        Public StockStatusHSNCodeWise_SMS As Boolean
        Public StockStatusHSNCodeWise_Export As Boolean
        Public StockStatusHSNCodeWise_Print As Boolean

        ''' <summary>
        ''' BinStock has no action flags and no link to ItemWiseBinWise, BinWiseItemWise or the
        ''' StockLedger bin reports.
        ''' </summary>
        Public BinStock As Boolean
        ''' <summary>
        ''' Costcentrereports differs from CostCenterReports in its letters, not only in case. That
        ''' is what lets both names exist in VB.
        ''' </summary>
        Public Costcentrereports As Boolean
        ''' <summary>
        ''' costcentretrial is a prefix of costcentretrialalpha and costcentretrialdet. A
        ''' starting-text match on it also returns those two reports, ten fields, eight of them
        ''' action flags.
        ''' </summary>
        Public costcentretrial As Boolean
        Public costcentresummaries As Boolean

        ''' <summary>
        ''' SerialNoWiseStock and BatchNoWiseStock are bare flags. The serial and batch reports with
        ''' action flags are declared in their own blocks further up.
        ''' </summary>
        Public SerialNoWiseStock As Boolean
        Public BatchNoWiseStock As Boolean

        ''' <summary>
        ''' Parameterizedclosingstock and ClStkColumnar are group flags without action flags.
        ''' </summary>
        Public Parameterizedclosingstock As Boolean
        ''' <summary>
        ''' ClStkColumnar is a bare flag, like OpnStkColumnar further down.
        ''' ClosingStockAlphabeticalColumnar and OpeningStockAlphabeticalColumnar are the columnar
        ''' reports that carry action flags.
        ''' </summary>
        Public ClStkColumnar As Boolean


        ''' <summary>
        ''' ClSelfConfigured is separate from ClAutoconfigured, and each carries five flags.
        ''' </summary>
        Public ClSelfConfigured As Boolean
        Public ClSelfConfigured_Email As Boolean
        Public ClSelfConfigured_SMS As Boolean
        Public ClSelfConfigured_Export As Boolean
        Public ClSelfConfigured_Print As Boolean

        ''' <summary>
        ''' Parameterizedopeningstock is a group flag. OpnStkColumnar below has no action flags
        ''' either.
        ''' </summary>
        Public Parameterizedopeningstock As Boolean

        ''' <summary>
        ''' OpBalanceOnly, OpAutoconfigured and OpSelfConfigured below are the three Op reports with
        ''' action flags. OpnStkColumnar between them has none, so the block from
        ''' Parameterizedopeningstock holds 2 + 3 × 5 = 17 fields.
        ''' </summary>
        Public OpBalanceOnly As Boolean
        Public OpBalanceOnly_Email As Boolean
        Public OpBalanceOnly_SMS As Boolean
        Public OpBalanceOnly_Export As Boolean
        Public OpBalanceOnly_Print As Boolean

        Public OpnStkColumnar As Boolean

        Public OpAutoconfigured As Boolean
        Public OpAutoconfigured_Email As Boolean
        Public OpAutoconfigured_SMS As Boolean
        Public OpAutoconfigured_Export As Boolean
        Public OpAutoconfigured_Print As Boolean


        Public OpSelfConfigured As Boolean
        Public OpSelfConfigured_Email As Boolean
        Public OpSelfConfigured_SMS As Boolean
        Public OpSelfConfigured_Export As Boolean
        Public OpSelfConfigured_Print As Boolean

        ''' <summary>
        ''' ParameterizedCriticalLevel is a bare flag. CriticalLevelBasedParamWise in the planning
        ''' block carries its own five flags and is not set by this one.
        ''' </summary>
        Public ParameterizedCriticalLevel As Boolean

        ''' <summary>
        ''' InventoryBooks and StockLedger are group flags. StockLedgerMaterialCentre carries the
        ''' action flags.
        ''' </summary>
        Public InventoryBooks As Boolean
        Public StockLedger As Boolean
        ''' <summary>
        ''' StockLedgerMaterialCentre starts with StockLedger, the bare flag on the line above, as
        ''' do the three StockLedgerItemWise and bin reports declared earlier. Setting StockLedger
        ''' grants none of them.
        ''' </summary>
        Public StockLedgerMaterialCentre As Boolean
        Public StockLedgerMaterialCentre_Email As Boolean
        Public StockLedgerMaterialCentre_SMS As Boolean
        Public StockLedgerMaterialCentre_Export As Boolean
        Public StockLedgerMaterialCentre_Print As Boolean


        ''' <summary>
        ''' InventoryRegisters_Standard is a group flag. The underscore is part of its name.
        ''' </summary>
        Public InventoryRegisters_Standard As Boolean

        ''' <summary>
        ''' Jobworkoutreg and Jobworkinreg are separate from the Jobworkin and JobworkOut flags
        ''' further down.
        ''' </summary>
        Public Jobworkoutreg As Boolean
        ''' <summary>
        ''' Jobworkoutreg is in lower case after its first letter, so JobWorkOutReg in calling code
        ''' reaches this field. It has no link to JobWorkOutReports or the JobWorkOut reports.
        ''' </summary>
        Public Jobworkoutreg_Email As Boolean
        Public Jobworkoutreg_SMS As Boolean
        Public Jobworkoutreg_Export As Boolean
        Public Jobworkoutreg_Print As Boolean

        ''' <summary>
        ''' Jobworkinreg begins with Jobworkin, a bare flag near the end. A starting-text match on
        ''' Jobworkin returns both that flag and this report's five fields.
        ''' </summary>
        Public Jobworkinreg As Boolean
        Public Jobworkinreg_Email As Boolean
        Public Jobworkinreg_SMS As Boolean
        Public Jobworkinreg_Export As Boolean
        Public Jobworkinreg_Print As Boolean

        ''' <summary>
        ''' InventoryRegisters_Columnar is a group flag. The InvRegCol registers below are separate
        ''' from the InvRegStd registers above.
        ''' </summary>
        Public InventoryRegisters_Columnar As Boolean
        ''' <summary>
        ''' The seven InvRegCol registers, InvRegColSalesRegister through
        ''' InvRegColStockTransferRegister, hold 7 × 5 = 35 fields. InventoryRegisters_Columnar sets
        ''' none of them.
        ''' </summary>
        Public InvRegColSalesRegister As Boolean
        Public InvRegColSalesRegister_Email As Boolean
        Public InvRegColSalesRegister_SMS As Boolean
        Public InvRegColSalesRegister_Export As Boolean
        Public InvRegColSalesRegister_Print As Boolean

        Public InvRegColPurchaseRegister As Boolean
        Public InvRegColPurchaseRegister_Email As Boolean
        Public InvRegColPurchaseRegister_SMS As Boolean
        Public InvRegColPurchaseRegister_Export As Boolean
        Public InvRegColPurchaseRegister_Print As Boolean

        Public InvRegColSalesReturnRegister As Boolean
        Public InvRegColSalesReturnRegister_Email As Boolean
        Public InvRegColSalesReturnRegister_SMS As Boolean
        Public InvRegColSalesReturnRegister_Export As Boolean
        Public InvRegColSalesReturnRegister_Print As Boolean

        Public InvRegColPurchaseReturnRegister As Boolean
        Public InvRegColPurchaseReturnRegister_Email As Boolean
        Public InvRegColPurchaseReturnRegister_SMS As Boolean
        Public InvRegColPurchaseReturnRegister_Export As Boolean
        Public InvRegColPurchaseReturnRegister_Print As Boolean


        ''' <summary>
        ''' No InvRegStd register name ends in MaterialIssueRegister. Pairing InvRegCol names with
        ''' InvRegStd names by their endings fails for this register and for
        ''' InvRegColMaterialReceiptRegister.
        ''' </summary>
        Public InvRegColMaterialIssueRegister As Boolean
        Public InvRegColMaterialIssueRegister_Email As Boolean
        Public InvRegColMaterialIssueRegister_SMS As Boolean
        Public InvRegColMaterialIssueRegister_Export As Boolean
        Public InvRegColMaterialIssueRegister_Print As Boolean


        Public InvRegColMaterialReceiptRegister As Boolean
        Public InvRegColMaterialReceiptRegister_Email As Boolean
        Public InvRegColMaterialReceiptRegister_SMS As Boolean
        Public InvRegColMaterialReceiptRegister_Export As Boolean
        Public InvRegColMaterialReceiptRegister_Print As Boolean


        Public InvRegColStockTransferRegister As Boolean
        Public InvRegColStockTransferRegister_Email As Boolean
        Public InvRegColStockTransferRegister_SMS As Boolean
        Public InvRegColStockTransferRegister_Export As Boolean
        Public InvRegColStockTransferRegister_Print As Boolean

        ''' <summary>
        ''' These five fields are group flags with no action flags.
        ''' </summary>
        Public MonthlySummary As Boolean
        Public ConsolidatedSummary As Boolean
        Public ItemCriticalLevel As Boolean
        Public VendorStockDetails As Boolean
        Public MRPClosingStock As Boolean

        ''' <summary>
        ''' MRPOpeningStock carries action flags. MRPClosingStock above has none.
        ''' </summary>
        Public MRPOpeningStock As Boolean
        Public MRPOpeningStock_Email As Boolean
        Public MRPOpeningStock_SMS As Boolean
        Public MRPOpeningStock_Export As Boolean
        Public MRPOpeningStock_Print As Boolean

        ''' <summary>
        ''' ProfitabilityReport, FreeQtyDetails and QuotationProcessing are group flags without
        ''' action flags.
        ''' </summary>
        Public ProfitabilityReport As Boolean
        Public FreeQtyDetails As Boolean
        Public QuotationProcessing As Boolean

        ''' <summary>
        ''' SaleQuotations is a bare flag and a prefix of SaleQuotationsPartyWise,
        ''' SaleQuotationsItemWise and SaleQuotationsOpen. Setting it sets none of these.
        ''' </summary>
        Public SaleQuotations As Boolean

        Public PurcQuotations As Boolean
        ''' <summary>
        ''' SaleQuotationsOpen has no action flags. The three sale reports after it,
        ''' SaleQuotationItemWiseOpen, SaleQuotationPartyWiseOpen and OpenSalesQuotation, carry five
        ''' each.
        ''' </summary>
        Public SaleQuotationsOpen As Boolean

        ''' <summary>
        ''' SaleQuotationItemWiseOpen uses "Quotation" without an s, while SaleQuotationsItemWise in
        ''' the quotation block uses "Quotations". The two are separate reports, and the names
        ''' differ by that one letter.
        ''' </summary>
        Public SaleQuotationItemWiseOpen As Boolean
        Public SaleQuotationItemWiseOpen_Email As Boolean
        Public SaleQuotationItemWiseOpen_SMS As Boolean
        Public SaleQuotationItemWiseOpen_Export As Boolean
        Public SaleQuotationItemWiseOpen_Print As Boolean

        Public SaleQuotationPartyWiseOpen As Boolean
        Public SaleQuotationPartyWiseOpen_Email As Boolean
        Public SaleQuotationPartyWiseOpen_SMS As Boolean
        Public SaleQuotationPartyWiseOpen_Export As Boolean
        Public SaleQuotationPartyWiseOpen_Print As Boolean

        ''' <summary>
        ''' OpenSalesQuotation puts Open at the start, unlike the two reports above, which end in
        ''' Open. All three are separate, and OpenSalesQuotation is also separate from
        ''' SalesQuotation.
        ''' </summary>
        Public OpenSalesQuotation As Boolean
        Public OpenSalesQuotation_Email As Boolean
        Public OpenSalesQuotation_SMS As Boolean
        Public OpenSalesQuotation_Export As Boolean
        Public OpenSalesQuotation_Print As Boolean

        ''' <summary>
        ''' PurcQuotationsOpen is the bare flag before the three open purchase-quotation reports.
        ''' With them, this purchase set holds 1 + 3 × 5 = 16 fields.
        ''' </summary>
        Public PurcQuotationsOpen As Boolean
        Public PurcQuotationItemWiseOpen As Boolean
        Public PurcQuotationItemWiseOpen_Email As Boolean
        Public PurcQuotationItemWiseOpen_SMS As Boolean
        Public PurcQuotationItemWiseOpen_Export As Boolean
        Public PurcQuotationItemWiseOpen_Print As Boolean

        Public PurcQuotationPartyWiseOpen As Boolean
        Public PurcQuotationPartyWiseOpen_Email As Boolean
        Public PurcQuotationPartyWiseOpen_SMS As Boolean
        Public PurcQuotationPartyWiseOpen_Export As Boolean
        Public PurcQuotationPartyWiseOpen_Print As Boolean

        ''' <summary>
        ''' OpenPurcQuotation is separate from PurcQuotation in the quotation block and from
        ''' ComparePurcQuotation below, which has no action flags.
        ''' </summary>
        Public OpenPurcQuotation As Boolean
        Public OpenPurcQuotation_Email As Boolean
        Public OpenPurcQuotation_SMS As Boolean
        Public OpenPurcQuotation_Export As Boolean
        Public OpenPurcQuotation_Print As Boolean

        ''' <summary>
        ''' ComparePurcQuotation has no action flags.
        ''' </summary>
        Public ComparePurcQuotation As Boolean

        'Order Processing

        Public OrderProcessing As Boolean
        ''' <summary>
        ''' SaleOrderReports is a group flag. OpenSalesOrder carries the five flags.
        ''' </summary>
        Public SaleOrderReports As Boolean
        ''' <summary>
        ''' OpenSalesOrder is separate from SalesOrder and InvSalesOrderRegister. Its name puts Open
        ''' at the start, while SaleOrdersItemWiseOpen and SaleOrdersPartyWiseOpen below put it at
        ''' the end.
        ''' </summary>
        Public OpenSalesOrder As Boolean
        Public OpenSalesOrder_Email As Boolean
        Public OpenSalesOrder_SMS As Boolean
        Public OpenSalesOrder_Export As Boolean
        Public OpenSalesOrder_Print As Boolean

        Public SaleOrdersItemWiseOpen As Boolean
        Public SaleOrdersItemWiseOpen_Email As Boolean
        Public SaleOrdersItemWiseOpen_SMS As Boolean
        Public SaleOrdersItemWiseOpen_Export As Boolean
        Public SaleOrdersItemWiseOpen_Print As Boolean

        Public SaleOrdersPartyWiseOpen As Boolean
        Public SaleOrdersPartyWiseOpen_Email As Boolean
        Public SaleOrdersPartyWiseOpen_SMS As Boolean
        Public SaleOrdersPartyWiseOpen_Export As Boolean
        Public SaleOrdersPartyWiseOpen_Print As Boolean

        ''' <summary>
        ''' PurcOrderReports is a bare flag between the sale and purchase open-order reports. The
        ''' three reports after it carry five flags each.
        ''' </summary>
        Public PurcOrderReports As Boolean
        Public OpenPurcOrder As Boolean
        Public OpenPurcOrder_Email As Boolean
        Public OpenPurcOrder_SMS As Boolean
        Public OpenPurcOrder_Export As Boolean
        Public OpenPurcOrder_Print As Boolean

        Public PurcOrdersItemWiseOpen As Boolean
        Public PurcOrdersItemWiseOpen_Email As Boolean
        Public PurcOrdersItemWiseOpen_SMS As Boolean
        Public PurcOrdersItemWiseOpen_Export As Boolean
        Public PurcOrdersItemWiseOpen_Print As Boolean

        Public PurcOrdersPartyWiseOpen As Boolean
        Public PurcOrdersPartyWiseOpen_Email As Boolean
        Public PurcOrdersPartyWiseOpen_SMS As Boolean
        Public PurcOrdersPartyWiseOpen_Export As Boolean
        Public PurcOrdersPartyWiseOpen_Print As Boolean

        ''' <summary>
        ''' SalesOrderWO and PurcOrderWO are separate from SalesOrder and PurcOrder above.
        ''' </summary>
        Public SalesOrderWO As Boolean
        Public SalesOrderWO_Email As Boolean
        Public SalesOrderWO_SMS As Boolean
        Public SalesOrderWO_Export As Boolean
        Public SalesOrderWO_Print As Boolean

        Public PurcOrderWO As Boolean
        Public PurcOrderWO_Email As Boolean
        Public PurcOrderWO_SMS As Boolean
        Public PurcOrderWO_Export As Boolean
        Public PurcOrderWO_Print As Boolean


        ''' <summary>
        ''' Jobworkreports is a group flag, separate from JobWorkInReports and JobWorkOutReports.
        ''' </summary>
        Public Jobworkreports As Boolean

        ''' <summary>
        ''' Jobworkin and JobworkOut have no action flags. They are separate from Jobworkinreg and
        ''' Jobworkoutreg.
        ''' </summary>
        Public Jobworkin As Boolean 'MULTIWISE
        ''' <summary>
        ''' JobworkOut and Jobworkoutreg differ only in the reg ending and in letter case. VB
        ''' ignores case, so the reg ending is the only thing that separates them.
        ''' </summary>
        Public JobworkOut As Boolean 'MULTIWISE

        ''' <summary>
        ''' WorkOrderReports is a group flag, separate from the WorkOrderReport report above.
        ''' </summary>
        Public WorkOrderReports As Boolean
        ''' <summary>
        ''' OneWorkOrderReport contains WorkOrderReport, so a contains-style search returns both.
        ''' The two are separate five-flag reports, and WorkOrderReports is a third, bare field.
        ''' </summary>
        Public OneWorkOrderReport As Boolean
        Public OneWorkOrderReport_Email As Boolean
        Public OneWorkOrderReport_SMS As Boolean
        Public OneWorkOrderReport_Export As Boolean
        Public OneWorkOrderReport_Print As Boolean

        ''' <summary>
        ''' PendingOneStockTransferReport and PendingStockTransferStatement are separate reports
        ''' with separate flags.
        ''' </summary>
        Public PendingOneStockTransferReport As Boolean
        Public PendingOneStockTransferReport_Email As Boolean
        Public PendingOneStockTransferReport_SMS As Boolean
        Public PendingOneStockTransferReport_Export As Boolean
        Public PendingOneStockTransferReport_Print As Boolean

        ''' <summary>
        ''' InHouseRequisitions, PurchaseRequisitions and ProductionOrder are group flags. Each
        ''' heads one pending-indent report.
        ''' </summary>
        Public InHouseRequisitions As Boolean

        Public PurchaseRequisitions As Boolean
        ''' <summary>
        ''' PendingIndentReportPurReq is declared right after PurchaseRequisitions, and
        ''' PendingIndentReportPrdOrd right after ProductionOrder below. InHouseRequisitions above
        ''' is a bare flag, and no report is declared between it and PurchaseRequisitions.
        ''' </summary>
        Public PendingIndentReportPurReq As Boolean
        Public PendingIndentReportPurReq_Email As Boolean
        Public PendingIndentReportPurReq_SMS As Boolean
        Public PendingIndentReportPurReq_Export As Boolean
        Public PendingIndentReportPurReq_Print As Boolean

        Public ProductionOrder As Boolean
        Public PendingIndentReportPrdOrd As Boolean
        Public PendingIndentReportPrdOrd_Email As Boolean
        Public PendingIndentReportPrdOrd_SMS As Boolean
        Public PendingIndentReportPrdOrd_Export As Boolean
        Public PendingIndentReportPrdOrd_Print As Boolean


        ''' <summary>
        ''' DeliveryNoteRegister is separate from InvRegStdStockDeliveryNoteRegister, and
        ''' MaterialReceiptNoteRegister from its InvRegStd counterpart.
        ''' </summary>
        Public DeliveryNoteRegister As Boolean
        Public DeliveryNoteRegister_Email As Boolean
        Public DeliveryNoteRegister_SMS As Boolean
        Public DeliveryNoteRegister_Export As Boolean
        Public DeliveryNoteRegister_Print As Boolean

        Public MaterialReceiptNoteRegister As Boolean
        Public MaterialReceiptNoteRegister_Email As Boolean
        Public MaterialReceiptNoteRegister_SMS As Boolean
        Public MaterialReceiptNoteRegister_Export As Boolean
        Public MaterialReceiptNoteRegister_Print As Boolean

        ''' <summary>
        ''' These four group flags have no action flags.
        ''' </summary>
        Public ReturnableMaterial As Boolean
        Public NonReturnableMaterial As Boolean
        ''' <summary>
        ''' SalesChallan and PurchaseChallan are bare flags. SaleChallan and PurcChallan in the
        ''' challan block are the five-flag reports, and their names differ from these by more than
        ''' case.
        ''' </summary>
        Public SalesChallan As Boolean
        Public PurchaseChallan As Boolean


        ''' <summary>
        ''' AuditReports and VoucherNumberingReports are group flags, separate from AuditReport and
        ''' VoucherNumbering.
        ''' </summary>
        Public AuditReports As Boolean
        Public VoucherNumberingReports As Boolean
        ''' <summary>
        ''' SalesOnePartyAllItems has the same name as PurchaseOnePartyAllItems apart from its first
        ''' word. The six SalesOne reports declared from here hold 6 × 5 = 30 fields, in addition to
        ''' the four SalesOne reports in the item-party block above.
        ''' </summary>
        Public SalesOnePartyAllItems As Boolean
        Public SalesOnePartyAllItems_Email As Boolean
        Public SalesOnePartyAllItems_SMS As Boolean
        Public SalesOnePartyAllItems_Export As Boolean
        Public SalesOnePartyAllItems_Print As Boolean

        ''' <summary>
        ''' SalesOnePartyAllItemGroups starts with SalesOnePartyAllItems above. A starting-text
        ''' match on that name returns this report's five fields as well.
        ''' </summary>
        Public SalesOnePartyAllItemGroups As Boolean
        Public SalesOnePartyAllItemGroups_Email As Boolean
        Public SalesOnePartyAllItemGroups_SMS As Boolean
        Public SalesOnePartyAllItemGroups_Export As Boolean
        Public SalesOnePartyAllItemGroups_Print As Boolean


        Public SalesOnePartyGroupAllItems As Boolean
        Public SalesOnePartyGroupAllItems_Email As Boolean
        Public SalesOnePartyGroupAllItems_SMS As Boolean
        Public SalesOnePartyGroupAllItems_Export As Boolean
        Public SalesOnePartyGroupAllItems_Print As Boolean


        ''' <summary>
        ''' SalesOneItemAllParties and SalesOneItemAllPartyGroups below diverge at Parties versus
        ''' PartyGroups, so neither name is a prefix of the other.
        ''' </summary>
        Public SalesOneItemAllParties As Boolean
        Public SalesOneItemAllParties_Email As Boolean
        Public SalesOneItemAllParties_SMS As Boolean
        Public SalesOneItemAllParties_Export As Boolean
        Public SalesOneItemAllParties_Print As Boolean

        Public SalesOneItemAllPartyGroups As Boolean
        Public SalesOneItemAllPartyGroups_Email As Boolean
        Public SalesOneItemAllPartyGroups_SMS As Boolean
        Public SalesOneItemAllPartyGroups_Export As Boolean
        Public SalesOneItemAllPartyGroups_Print As Boolean

        Public SalesOneItemGroupAllParties As Boolean
        Public SalesOneItemGroupAllParties_Email As Boolean
        Public SalesOneItemGroupAllParties_SMS As Boolean
        Public SalesOneItemGroupAllParties_Export As Boolean
        Public SalesOneItemGroupAllParties_Print As Boolean


        ''' <summary>
        ''' SalesAnalysisItemWise is a group flag for the columnar reports. SelfConfigured and
        ''' Autoconfigured are two separate reports under it.
        ''' </summary>
        Public SalesAnalysisItemWise As Boolean
        ''' <summary>
        ''' The eight columnar sales reports from here to SalesPartyGroupWiseColumnarAutoconfigured
        ''' hold 8 × 5 = 40 fields. They sit under four bare group flags: SalesAnalysisItemWise,
        ''' SalesAnalysisPartyWise, SalesAnalysisItemGroupWise and SalesAnalysisPartyGroupWise.
        ''' </summary>
        Public SalesItemWiseColumnarSelfConfigured As Boolean
        Public SalesItemWiseColumnarSelfConfigured_Email As Boolean
        Public SalesItemWiseColumnarSelfConfigured_SMS As Boolean
        Public SalesItemWiseColumnarSelfConfigured_Export As Boolean
        Public SalesItemWiseColumnarSelfConfigured_Print As Boolean

        ''' <summary>
        ''' SalesItemWiseColumnarAutoconfigured writes configured in lower case, while its
        ''' SelfConfigured neighbour uses upper case. VB treats both alike, so only Self versus Auto
        ''' distinguishes the two names.
        ''' </summary>
        Public SalesItemWiseColumnarAutoconfigured As Boolean
        Public SalesItemWiseColumnarAutoconfigured_Email As Boolean
        Public SalesItemWiseColumnarAutoconfigured_SMS As Boolean
        Public SalesItemWiseColumnarAutoconfigured_Export As Boolean
        Public SalesItemWiseColumnarAutoconfigured_Print As Boolean

        Public SalesAnalysisPartyWise As Boolean
        Public SalesPartyWiseColumnarSelfConfigured As Boolean
        Public SalesPartyWiseColumnarSelfConfigured_Email As Boolean
        Public SalesPartyWiseColumnarSelfConfigured_SMS As Boolean
        Public SalesPartyWiseColumnarSelfConfigured_Export As Boolean
        Public SalesPartyWiseColumnarSelfConfigured_Print As Boolean

        Public SalesPartyWiseColumnarAutoconfigured As Boolean
        Public SalesPartyWiseColumnarAutoconfigured_Email As Boolean
        Public SalesPartyWiseColumnarAutoconfigured_SMS As Boolean
        Public SalesPartyWiseColumnarAutoconfigured_Export As Boolean
        Public SalesPartyWiseColumnarAutoconfigured_Print As Boolean


        Public SalesAnalysisItemGroupWise As Boolean
        Public SalesItemGroupWiseColumnarSelfConfigured As Boolean
        Public SalesItemGroupWiseColumnarSelfConfigured_Email As Boolean
        Public SalesItemGroupWiseColumnarSelfConfigured_SMS As Boolean
        Public SalesItemGroupWiseColumnarSelfConfigured_Export As Boolean
        Public SalesItemGroupWiseColumnarSelfConfigured_Print As Boolean

        Public SalesItemGroupWiseColumnarAutoconfigured As Boolean
        Public SalesItemGroupWiseColumnarAutoconfigured_Email As Boolean
        Public SalesItemGroupWiseColumnarAutoconfigured_SMS As Boolean
        Public SalesItemGroupWiseColumnarAutoconfigured_Export As Boolean
        Public SalesItemGroupWiseColumnarAutoconfigured_Print As Boolean

        Public SalesAnalysisPartyGroupWise As Boolean
        Public SalesPartyGroupWiseColumnarSelfConfigured As Boolean
        Public SalesPartyGroupWiseColumnarSelfConfigured_Email As Boolean
        Public SalesPartyGroupWiseColumnarSelfConfigured_SMS As Boolean
        Public SalesPartyGroupWiseColumnarSelfConfigured_Export As Boolean
        Public SalesPartyGroupWiseColumnarSelfConfigured_Print As Boolean

        Public SalesPartyGroupWiseColumnarAutoconfigured As Boolean
        Public SalesPartyGroupWiseColumnarAutoconfigured_Email As Boolean
        Public SalesPartyGroupWiseColumnarAutoconfigured_SMS As Boolean
        Public SalesPartyGroupWiseColumnarAutoconfigured_Export As Boolean
        Public SalesPartyGroupWiseColumnarAutoconfigured_Print As Boolean

        ''' <summary>
        ''' PurchaseOnePartyAllItemGroups and PurchaseOneItemAllPartyGroups complete the purchase
        ''' set above, but they are independent fields.
        ''' </summary>
        Public PurchaseOnePartyAllItemGroups As Boolean
        ''' <summary>
        ''' PurchaseOnePartyAllItemGroups starts with PurchaseOnePartyAllItems. A prefix match on
        ''' that name returns both reports, ten fields in all.
        ''' </summary>
        Public PurchaseOnePartyAllItemGroups_Email As Boolean
        Public PurchaseOnePartyAllItemGroups_SMS As Boolean
        Public PurchaseOnePartyAllItemGroups_Export As Boolean
        Public PurchaseOnePartyAllItemGroups_Print As Boolean

        Public PurchaseOneItemAllPartyGroups As Boolean
        Public PurchaseOneItemAllPartyGroups_Email As Boolean
        Public PurchaseOneItemAllPartyGroups_SMS As Boolean
        Public PurchaseOneItemAllPartyGroups_Export As Boolean
        Public PurchaseOneItemAllPartyGroups_Print As Boolean

        Public PurchaseAnalysisItemWise As Boolean
        ''' <summary>
        ''' The eight columnar purchase reports from here to
        ''' PurchasePartyGroupWiseColumnarAutoconfigured parallel the sales ones: again 8 × 5 = 40
        ''' fields under four bare group flags. No field is shared between the sales and purchase
        ''' sets.
        ''' </summary>
        Public PurchaseItemWiseColumnarSelfConfigured As Boolean
        Public PurchaseItemWiseColumnarSelfConfigured_Email As Boolean
        Public PurchaseItemWiseColumnarSelfConfigured_SMS As Boolean
        Public PurchaseItemWiseColumnarSelfConfigured_Export As Boolean
        Public PurchaseItemWiseColumnarSelfConfigured_Print As Boolean

        Public PurchaseItemWiseColumnarAutoconfigured As Boolean
        Public PurchaseItemWiseColumnarAutoconfigured_Email As Boolean
        Public PurchaseItemWiseColumnarAutoconfigured_SMS As Boolean
        Public PurchaseItemWiseColumnarAutoconfigured_Export As Boolean
        Public PurchaseItemWiseColumnarAutoconfigured_Print As Boolean

        Public PurchaseAnalysisPartyWise As Boolean
        Public PurchasePartyWiseColumnarSelfConfigured As Boolean
        Public PurchasePartyWiseColumnarSelfConfigured_Email As Boolean
        Public PurchasePartyWiseColumnarSelfConfigured_SMS As Boolean
        Public PurchasePartyWiseColumnarSelfConfigured_Export As Boolean
        Public PurchasePartyWiseColumnarSelfConfigured_Print As Boolean

        Public PurchasePartyWiseColumnarAutoconfigured As Boolean
        Public PurchasePartyWiseColumnarAutoconfigured_Email As Boolean
        Public PurchasePartyWiseColumnarAutoconfigured_SMS As Boolean
        Public PurchasePartyWiseColumnarAutoconfigured_Export As Boolean
        Public PurchasePartyWiseColumnarAutoconfigured_Print As Boolean


        Public PurchaseAnalysisItemGroupWise As Boolean
        Public PurchaseItemGroupWiseColumnarSelfConfigured As Boolean
        Public PurchaseItemGroupWiseColumnarSelfConfigured_Email As Boolean
        Public PurchaseItemGroupWiseColumnarSelfConfigured_SMS As Boolean
        Public PurchaseItemGroupWiseColumnarSelfConfigured_Export As Boolean
        Public PurchaseItemGroupWiseColumnarSelfConfigured_Print As Boolean

        Public PurchaseItemGroupWiseColumnarAutoconfigured As Boolean
        Public PurchaseItemGroupWiseColumnarAutoconfigured_Email As Boolean
        Public PurchaseItemGroupWiseColumnarAutoconfigured_SMS As Boolean
        Public PurchaseItemGroupWiseColumnarAutoconfigured_Export As Boolean
        Public PurchaseItemGroupWiseColumnarAutoconfigured_Print As Boolean


        Public PurchaseAnalysisPartyGroupWise As Boolean
        Public PurchasePartyGroupWiseColumnarSelfConfigured As Boolean
        Public PurchasePartyGroupWiseColumnarSelfConfigured_Email As Boolean
        Public PurchasePartyGroupWiseColumnarSelfConfigured_SMS As Boolean
        Public PurchasePartyGroupWiseColumnarSelfConfigured_Export As Boolean
        Public PurchasePartyGroupWiseColumnarSelfConfigured_Print As Boolean


        Public PurchasePartyGroupWiseColumnarAutoconfigured As Boolean
        Public PurchasePartyGroupWiseColumnarAutoconfigured_Email As Boolean
        Public PurchasePartyGroupWiseColumnarAutoconfigured_SMS As Boolean
        Public PurchasePartyGroupWiseColumnarAutoconfigured_Export As Boolean
        Public PurchasePartyGroupWiseColumnarAutoconfigured_Print As Boolean


        ''' <summary>
        ''' GSTReportsGSTSummeries is a group flag. GSTTaxCal carries five flags.
        ''' </summary>
        Public GSTReportsGSTSummeries As Boolean
        ''' <summary>
        ''' GSTTaxCal is the only report declared after GSTReportsGSTSummeries. Its five fields are
        ''' separate from GSTSummary and the other GST summary reports.
        ''' </summary>
        Public GSTTaxCal As Boolean
        Public GSTTaxCal_Email As Boolean
        Public GSTTaxCal_SMS As Boolean
        Public GSTTaxCal_Export As Boolean
        Public GSTTaxCal_Print As Boolean

        ''' <summary>
        ''' GSTRegister has no action flags and is separate from GSTRegisters.
        ''' </summary>
        Public GSTRegister As Boolean

        ''' <summary>
        ''' GSTReportsGSTReturns is separate from GSTReturns.
        ''' </summary>
        Public GSTReportsGSTReturns As Boolean

        'standard and advance report

        Public BankReconciliation As Boolean


        ''' <summary>
        ''' CommissionReport is separate from CommissionReports.
        ''' </summary>
        Public CommissionReport As Boolean
        ''' <summary>
        ''' SalemanItemWise is separate from salesmanitemwisedetails, and SalemanVchItemWise below
        ''' is separate from SalemanVoucherWise.
        ''' </summary>
        Public SalemanItemWise As Boolean
        Public SalemanItemWise_Email As Boolean
        Public SalemanItemWise_SMS As Boolean
        Public SalemanItemWise_Export As Boolean
        Public SalemanItemWise_Print As Boolean

        ''' <summary>
        ''' SalemanVchItemWise and SalemanVoucherWise both begin with SalemanV, so code must compare
        ''' whole names to address one without the other.
        ''' </summary>
        Public SalemanVchItemWise As Boolean ''05-02-2025
        Public SalemanVchItemWise_Email As Boolean
        Public SalemanVchItemWise_SMS As Boolean
        Public SalemanVchItemWise_Export As Boolean
        Public SalemanVchItemWise_Print As Boolean

    End Structure
End Class
