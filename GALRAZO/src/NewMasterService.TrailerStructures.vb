' Declares the in-memory record types used by NewMasterService for pricing settings, tax setup,
' salesman data, voucher series configuration, opening stock and previous voucher headers; this
' part of the class holds only type declarations and no methods. Every type here is a Structure,
' so assigning one variable to another copies its fields. Any array field inside is copied only as
' a reference, so that array stays shared between the copies. Array fields are Nothing until
' ReDim'd or assigned. Several records nest others: a sale/purchase type carries its multi-tax
' rows, a voucher series carries optional-field rows and three sideways lists, and an opening item
' carries bin rows that repeat the item's own detail arrays.
Imports System.Data.SqlClient

Partial Public Class NewMasterService
#Region "Master Trailer Structure"
    ''' <summary>
    ''' Pricing calculation settings held as three formula strings, three Double values and Integer
    ''' mode fields. RoundOffNear is Long, so the nearest-value it holds is a whole number, unlike
    ''' RoundedNearest in udtMasterVchSeries, which is Double.
    ''' </summary>
    Public Structure udtMasterSPCalConfig
        Dim Formula1 As String
        Dim Formula2 As String
        Dim Formula3 As String
        Dim CalcuationType As Integer
        Dim ProfitBasis As Integer
        Dim Values As Double
        Dim Values1 As Double
        Dim Values2 As Double
        Dim PurchasePriceBasis As Integer
        Dim RoundOff As Integer
        Dim RoundOffNear As Long

    End Structure

#End Region

#Region "Transporter Trailer Structure"

    ''' <summary>
    ''' One row of a multi-rate tax table; rows of this type are stored in
    ''' udtMasterSalePurchaseType.stptMultitax. Each row carries its own SrNo and MasterCode, and
    ''' nothing in the declaration keeps them in step with the parent record or with the row's array
    ''' index.
    ''' </summary>
    Structure udtMasterSTPTMultiTax
        Dim SrNo As Integer
        Dim MasterCode As Long
        Dim Taxtype As Long
        ''' <summary>
        ''' The three GST percentages are Double, so fractional rates such as 2.5 fit, and each has
        ''' a matching Long account field further down.
        ''' </summary>
        Dim CGSTPer As Double
        Dim SGSTPer As Double
        Dim IGSTPer As Double
        Dim Type As Long
        Dim SaleAcc As Long
        Dim CGSTAcc As Long
        Dim SGSTAcc As Long
        Dim IGSTAcc As Long
    End Structure

    ''' <summary>
    ''' Sale or purchase type master record. TaxRate is Long and holds whole numbers only, while
    ''' CGST, SGST, IGST, Cess and AdCess are Double, so a fractional rate such as 2.5 can only be
    ''' kept in the Double fields.
    ''' </summary>
    Structure udtMasterSalePurchaseType
        Dim MasterCode As Long
        Dim Name As String
        Dim AccInfo As Long
        Dim GoodsAcc As Long
        Dim ServiceAcc As Long
        Dim TaxType As Long
        Dim Region As Long
        Dim TypeTrans As Long
        Dim TaxRate As Long
        Dim CGST As Double
        Dim SGST As Double
        Dim IGST As Double
        Dim Cess As Double
        Dim AdCess As Double
        Dim SaleECom As Boolean
        Dim PortalName As Long
        Dim CalMRP As Boolean
        Dim CalTaxOn As Double
        Dim TaxMRPMode As Long
        Dim TaxInclu As Boolean
        Dim HideTaxRate As Boolean
        Dim AdjTaxInSale As Boolean
        '-----------------Setting--------
        Dim TaxAccCGST As Long
        ''' <summary>
        ''' These Long fields give one entry per tax component, matching the five Double rate fields
        ''' above (CGST, SGST, IGST, Cess, AdCess); they are set independently of those rates.
        ''' </summary>
        Dim TaxAccSGST As Long
        Dim TaxAccIGST As Long
        Dim TaxAccCess As Long
        Dim TaxAccAddcess As Long
        Dim SkipGST As Boolean
        Dim InvHeading As String
        Dim InvDescription As String

        ''' <summary>
        ''' This array is Nothing until it is ReDim'd, so check it before calling UBound or looping
        ''' over it. Copying a udtMasterSalePurchaseType copies only the array reference, so both
        ''' copies share the same tax rows.
        ''' </summary>
        Dim stptMultitax() As udtMasterSTPTMultiTax
    End Structure
#End Region

#Region "TaxCategory Master"

    ''' <summary>
    ''' Tax category master. The four Basis fields appear twice, plain and with a _ForVch suffix;
    ''' they are separate fields, so setting one set leaves the other unchanged.
    ''' </summary>
    Structure udtMasterTaxCategory
        Dim MasterCode As Long
        Dim Name As String        '1 Percentage        '2 Inclusive        '3 Card
        Dim Type As Long
        Dim TaxIGST As Double
        Dim TaxCGST As Double
        Dim TaxSGST As Double
        Dim ZeroTaxType As Long
        Dim TaxOnMRP As Boolean
        Dim TaxChange As Boolean
        Dim TaxMRPName As String
        Dim BasisAmt As Double
        Dim BasisIGST As Double
        Dim BasisCGST As Double
        Dim BasisSGST As Double
        Dim CessPer As Double
        Dim ACessPer As Double
        Dim CessAccPost As Long
        Dim ACessAccPost As Long
        Dim BasisAmt_ForVch As Double
        Dim BasisIGST_ForVch As Double
        Dim BasisCGST_ForVch As Double
        Dim BasisSGST_ForVch As Double

        Dim CalTaxOn As Double
        Dim ZeroTax As Long
        Dim BasisAppOn As Long
        Dim BasisCondition As Long
        Dim StockAccount As Long

        ''' <summary>
        ''' Info is Nothing until ReDim'd, and copying the category copies only the array reference,
        ''' so edits made to its rows through either copy are seen by both.
        ''' </summary>
        Dim Info() As udtMasterCateTaxChange
        Dim EnableGrid As Boolean

    End Structure
#End Region

    ''' <summary>
    ''' Salesman master record. SalesManDebitSaleAmt and SalesManDebitPurAmt are Long, unlike the
    ''' Double Commision, so they hold whole numbers only.
    ''' </summary>
    Public Structure udtMasterSalesMan
        Dim MasterCode As Long
        Dim Name As String
        Dim AliasName As String
        Dim PrintName As String
        Dim Add1 As String
        Dim Add2 As String
        Dim Add3 As String
        Dim Add4 As String
        Dim Telno As String
        Dim MobNo As String
        Dim Email As String
        Dim CommDetails As Boolean
        Dim CommMode As Long
        Dim Commision As Double
        Dim CommFrz As Boolean
        Dim SalesManCreditAcc As Long
        Dim SalesManDebitSaleAcc As Long
        Dim SalesManDebitSaleAmt As Long
        Dim SalesManAppliedOn As Integer
        Dim SalesManDebitPurAcc As Long
        Dim SalesManDebitPurAmt As Long
        Dim SalesManType As Integer
        Dim SalesManDebitReceiptMode As Long
        Dim SalesManDebitReceiptAcc As Long
        Dim SalesManDebitPaymentMode As Long
        Dim SalesManDebitPaymentAcc As Long
    End Structure

#Region "Production "
    ''' <summary>
    ''' Purchase voucher summary row. SGSTAmt is a String while IGSTAmt and CGSTAmt are Double, so
    ''' adding the three tax amounts needs SGSTAmt converted first, and CDbl on a blank or
    ''' non-numeric value throws.
    ''' </summary>
    Structure udtPurchaseVch_Details
        Dim VchCode As Long
        Dim VchDate As Date
        Dim VchTaxableAmt As Double
        Dim IGSTAmt As Double
        Dim CGSTAmt As Double
        Dim SGSTAmt As String
        Dim Response As String
        ''' <summary>
        ''' VchDate and DateString are separate fields; nothing here keeps the text in step with the
        ''' Date value.
        ''' </summary>
        Dim DateString As String
        Dim STPTType As String
        Dim CurrencyCode As Long
        Dim CurrencyRate As Double

    End Structure

    ''' <summary>
    ''' Header values of a previous voucher. Most references come as a pair of a Long code and a
    ''' String name (Party/PartyName, MatCent/MatCentName, CurrencyCode/CurrencyName); the pair is
    ''' two independent fields, so changing a code does not change its name.
    ''' </summary>
    Structure udtTran_PreviousVchHeaderDetails
        Dim Response As String       'Rep               

        Dim ITCEligility As String

        Dim Party As Long
        Dim PartyName As String
        Dim Party2 As Long
        Dim PartyName2 As String
        Dim MatCent As Long
        Dim MatCentName As String
        Dim SalePurType As Long
        Dim SalePurTypeName As String
        Dim STPTSaleAccount As Long
        Dim CurrencyCode As Long
        Dim CurrencyName As String
        Dim CurrencyRate As Double

        ''' <summary>
        ''' These five Integer price-list fields are independent of each other; the structure does
        ''' not stop more than one from being set.
        ''' </summary>
        Dim ItemMultiPriceLst As Integer     'Mul
        Dim ParameterPriceLst As Integer     'Parameter
        Dim ItemSrnoPriceLst As Integer     'Serial No
        Dim BatchPriceLst As Integer         'Batch
        Dim MRPWisePriceLst As Integer       'MRP
        Dim MatIssRecType As Integer
        Dim Type As Integer
        Dim Rectype As Integer
        Dim RectypeAdjustID As Integer
        Dim BOMCode As Long
        Dim BOMQty As Double
        Dim BomUnitCode As Long
        ''' <summary>
        ''' JobworkDate is a Date value type, so an unset field reads as Date.MinValue, not Nothing.
        ''' </summary>
        Dim JobworkDate As Date
        Dim JobworkProcess As Long
        Dim JobworkProcessName As String

    End Structure
#End Region

#Region "Retail Trailer"
    ''' <summary>
    ''' The three sideways structures declare the same five fields but are distinct types, so an
    ''' array of one cannot be assigned to a field typed as another; moving rows between them means
    ''' copying field by field.
    ''' </summary>
    Structure udtSideWaysPrvBill
        Dim Srno As Integer
        Dim Caption As String
        Dim FeildTagNameID As String
        Dim SeriesCode As Long
        Dim Type As Integer
    End Structure
    Structure udtSideWaysGridParty
        Dim Srno As Integer
        Dim Caption As String
        Dim FeildTagNameID As String
        Dim SeriesCode As Long
        Dim Type As Integer
    End Structure
    Structure udtSideWaysGridItem
        Dim Srno As Integer
        Dim Caption As String
        Dim FeildTagNameID As String
        Dim SeriesCode As Long
        Dim Type As Integer
    End Structure

#End Region

#Region "POS Trailer"
    Structure udtPosGrid
        Dim SrNo As Integer
        Dim BSType As String
        Dim BSCode As Long
        Dim BSAppliedOn As String

    End Structure
#End Region

#Region "Master Trailer Structure"
    ''' <summary>
    ''' Voucher series configuration. Plain fields are copied with the structure, but
    ''' udtMasterOptionalFld and the three udtSideWays...details arrays are shared by reference
    ''' between copies and are Nothing until ReDim'd, so UBound or For Each on them throws until
    ''' then.
    ''' </summary>
    Structure udtMasterVchSeries

        Dim MasterCode As Long
        Dim Name As String
        Dim AliasName As String
        Dim PrintName As String
        Dim SeriesID As Integer
        Dim Vchtype As Long
        Dim NumberType As Long
        Dim DuplicateVch As Long
        Dim BlankVch As Long
        Dim RenumFrequency As Long
        Dim EmbYear As Long
        Dim AsPrefix As Long
        Dim Separator As String
        Dim Prefix As String
        Dim Suffix As String
        Dim StartingNo As Long
        Dim SpcEndNo As Boolean
        Dim EndingNo As Long
        Dim WarningBefore As Long
        Dim WarningMsg As String
        '--
        Dim MaintainBook As Boolean
        Dim BookSize As Long
        ''' <summary>
        ''' PaddingChr is a String, so it can hold more than one character or none; padding to
        ''' TotalLen with it cannot assume exactly one character.
        ''' </summary>
        Dim Fixlen As Boolean
        Dim TotalLen As Long
        Dim PaddingChr As String
        Dim ItmDiscMaster As Long
        Dim ItmMarkMaster As Long
        Dim EnableImage As Boolean
        Dim EnableNotes As Boolean
        '--
        Dim ItemDescFld As Integer
        Dim ItemAddFldName As String
        Dim ItemDesFldChar As Integer
        '--
        Dim ListItemSorting As Integer
        Dim RowsShowItem As Integer
        Dim RowsShowBSun As Integer
        '--
        Dim OptFld As Long
        '--------
        Dim ItmDescription As Boolean
        Dim AddFld As Boolean
        Dim ItmDiscount As Boolean
        Dim ItmMarkup As Boolean
        '--------
        Dim SetDefDate As Long
        Dim SepBillingDet As Long

        Dim ZeroValue As Boolean
        Dim InputItmMRP As Boolean
        Dim SendSMS As Boolean
        Dim SendEMail As Boolean
        Dim InputTrans As Boolean
        Dim ItmSorting As Boolean
        Dim SkipItmQty As Boolean
        Dim AutoRound As Boolean

        Dim PrintAccVch As Boolean
        Dim PrintInventVch As Boolean
        Dim PrintSaleInvVch As Boolean
        Dim VchAfterSave As Boolean
        Dim PrintBarcode As Boolean

        'Enable disable 
        Dim EnableSettlement As Boolean
        Dim PromptCopyVch As Boolean        'Prompt before copy Vehile
        Dim EnablePOS As Boolean            'enable disable POS in voucher Entry screen
        Dim ShowRefWindow As Boolean        'Show /hide Ref window we open Hit ENter KEy in voucher entry screen
        Dim AutoCalculateQty As Boolean     'auto calculate in voucher entry screen Cal Qty depend PONO in item detail Grid
        Dim AskSaveVch As Boolean           'Auto Save Voucher
        Dim EnableCashDef As Boolean        'Enable Disable Cahs Denomination
        Dim EnableTransport As Boolean      'Enable Disable transport in Voucher entry
        Dim EnableItemSorting As Boolean    'enable disable item sorting in Voucher entry item setting
        Dim EnableCashTender As Boolean     'Enable  EnableCashTender Details 

        'SIdeways Legder Validation
        Dim VchDateSetting As Integer
        Dim ShowSideWayPreBill As Boolean
        Dim ShowSideWayParty As Boolean
        Dim ShowSideWayItem As Boolean
        Dim ShowSideWaySubDetails As Boolean
        Dim ShowSideWayTaxSumm As Boolean

        ''' <summary>
        ''' RoundedNearest is Double, so fractional rounding steps fit, while the two Rounded
        ''' account fields beside it are Long.
        ''' </summary>
        Dim RoundedMode As Integer
        Dim RoundedUpperAcc As Long
        Dim RoundedLowerAcc As Long
        Dim RoundedNearest As Double
        Dim RoundedAskBefore As Boolean

        Dim EnableSettlementPartyAccount As Boolean
        Dim EnableAccountPostForLabourCharge As Boolean
        Dim EnableEInvoice As Boolean
        Dim EnableEWayBill As Boolean

        Dim EnableQC As Boolean
        Dim ConsolidateItemPendingRef As Boolean

        Dim EnableJobCardNo As Boolean    'ENH0113

        Dim udtConfigSepBills As udtConfigEnableSeparateBilling
        '----------
        Dim udtConfigEnaSettle As udtConfigEnableSettlement
        Dim SeriesConfig_Misc As MasterSeriesConfig_Misc
        Dim VoucherCaption As String
        Dim VoucherEdition As Long
        Dim ShowItemGrp As Boolean
        '-----------
        ' Need to add Item mc,AltQty, AltUnit, AltPrice in PurchaseOrder,SaleOrder,PurchaseChallan, SaleChallan,PurchaseCN
        Dim CheckBox_ItmMC As Boolean
        Dim CheckBox_AltQty As Boolean
        Dim CheckBox_AltUnit As Boolean
        Dim CheckBox_AltPrice As Boolean
        Dim CheckBox_ItmDisc As Boolean
        Dim CheckItemDescription As Boolean
        Dim CheckBox_SubQty As Boolean
        Dim CheckBox_SubUnit As Boolean
        Dim CheckBox_SubPrice As Boolean
        Dim CheckBox_ItmMark As Boolean
        Dim CheckBox_Parameter As Boolean
        Dim CheckBox_ItemMRP As Boolean
        Dim CheckBox_ItemGrp As Boolean
        '-----------
        Dim EnableShortcutAccCreation As Boolean
        ''' <summary>
        ''' udtEnableCashTender and EnableCashTender above are two separate Boolean fields; setting
        ''' one does not change the other.
        ''' </summary>
        Dim udtEnableCashTender As Boolean
        Dim udtMConfigAccCreationFld As udtMConfigAccCreation
        Dim udtMasterOptionalFld() As udtMasterOptFld
        Dim udtConfigVchQCDet As udtConfigVchQC

        Dim udtPOSSetting As udtConfigPOSData
        Dim udtConfigZeroValid As udtConfigZeroValidation
        Dim udtConfigPrintOpt As udtConfigPrintOption
        Dim udtConfigPrtAcc As udtConfigPrintAcc
        Dim udtConfigPrtInv As udtConfigPrintInv

        Dim udtMasterConfigAddFld As udtMConfigAddFld
        Dim udtMasterConfigDesFld As udtMConfigDesFld
        ''' <summary>
        ''' udtConfigNotationals and udtConfigNotationalDetails share one type but are separate
        ''' fields, each holding its own values.
        ''' </summary>
        Dim udtConfigNotationals As udtConfigNotational
        Dim udtConfigNotationalDetails As udtConfigNotational

        Dim udtSideWaysPrvBilldetails() As udtSideWaysPrvBill
        Dim udtSideWaysGridPartydetails() As udtSideWaysGridParty
        Dim udtSideWaysGridItemdetails() As udtSideWaysGridItem

    End Structure

    ''' <summary>
    ''' One optional-field row, held in udtMasterVchSeries.udtMasterOptionalFld. Decimals is a
    ''' String, so a numeric decimal count must be parsed from it before use.
    ''' </summary>
    Public Structure udtMasterOptFld
        Dim SrNo As Integer
        Dim Caption As String
        Dim MasterCode As Long
        Dim Type As Long
        Dim Decimals As String 'B-85 Addd For OptField
        Dim MaintainDatabase As Boolean
        Dim MasterTypecode As Long 'B-105
    End Structure

#End Region

#Region "Commn Trailer Structure"

    ''' <summary>
    ''' Opening stock row for an item. Its detail arrays are Nothing until ReDim'd and shared by
    ''' reference on copy; EnableBin is a separate flag, and nothing in the declaration keeps it in
    ''' step with whether udtItemBinRef holds rows.
    ''' </summary>
    Public Structure udtMasterOpnItem

        Dim SrNo As Integer
        Dim MasterCode As Long
        Dim MC As Long
        Dim MainQty As Double
        Dim AltQty As Double
        Dim SubQty As Double
        Dim Amt As Double
        Dim EnableBin As Boolean
        '----------
        Dim udtItemBinRef() As udtMasterOpnItemMCBin
        Dim udtItemSerialNo As udtItemSerialNoSetting
        Dim udtItemSRNoRef() As udtItemSRNo
        Dim udtItemBatchRef() As udtItmBatchDetails
        Dim udtItmParameterRef() As udtItmParameterDetails
        Dim udtItmMRPWiseRef() As udtItmMRPWiseDetails
        '-----------
    End Structure

    ''' <summary>
    ''' Per-bin opening row. It repeats the serial, batch, parameter and MRP-wise detail arrays of
    ''' udtMasterOpnItem, so details can sit on the item or on each bin row, and the two sets are
    ''' independent arrays.
    ''' </summary>
    Public Structure udtMasterOpnItemMCBin
        Dim SrNo As Integer
        Dim MCSrNo As Integer
        Dim MasterCode As Long
        Dim MCCode As Long
        Dim Bin As Long
        Dim MainQty As Double
        Dim AltQty As Double
        Dim SubQty As Double
        Dim Amount As Double
        Dim Discount As Double
        Dim NetAmt As Double
        Dim GridSrNo As Integer
        Dim TargetBin As Long
        '------------
        Dim udtItemSerialNo As udtItemSerialNoSetting
        Dim udtItemSRNoRef() As udtItemSRNo
        '---------
        Dim udtItemBatchRef() As udtItmBatchDetails
        Dim udtItmParameterRef() As udtItmParameterDetails
        Dim udtItmMRPWiseRef() As udtItmMRPWiseDetails
    End Structure
#End Region

#Region "Voucher Trailer "
    ''' <summary>
    ''' Up to three salesmen per voucher, held as three numbered groups of fields rather than an
    ''' array, so code reaches each slot by its suffix 1, 2 or 3, and a fourth slot would need new
    ''' fields. SalesmanName1 to SalesmanName3 are Long, not String.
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
#End Region

End Class
