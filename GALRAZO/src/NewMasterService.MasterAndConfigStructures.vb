Imports ADODB
Partial Public Class NewMasterService

#Region "Master Series Config Misc"

    ''' <summary>
    ''' A plain value type with no array fields, so assigning it to another variable gives a fully
    ''' separate copy. Its default is SeriesCode 0 with both flags False.
    ''' </summary>
    Public Structure MasterSeriesConfig_Misc
        Dim SeriesCode As Long
        Dim EnableNotes As Boolean
        Dim EnableBankInstrument As Boolean
    End Structure

#End Region

#Region "Account Saleman"

    ''' <summary>
    ''' Holds three salesman slots, each with the same five fields in the same order: specify flag,
    ''' salesman, mode, commission and applied-on. The slots are separate numbered fields, not an
    ''' array, so code that handles all three must name each field. udtMasterAcc and udtMasterItem
    ''' both embed this structure as udtSalemanDetails, so a field added here appears in both.
    ''' </summary>
    Public Structure udtAccountSaleman
        Dim SpecifySalesman1 As Boolean
        ''' <summary>
        ''' SalesmanName1 holds a Long, not text, so it stores a numeric code. A salesman's name
        ''' must be turned into its code before it is assigned here.
        ''' </summary>
        Dim SalesmanName1 As Long
        Dim Mode1 As Long
        Dim Commission1 As Double
        ''' <summary>
        ''' SalesManAppliedOn1 is an Integer while Mode1 is a Long. Each slot's number fields have
        ''' different widths and are not interchangeable.
        ''' </summary>
        Dim SalesManAppliedOn1 As Integer
        Dim SpecifySalesman2 As Boolean
        Dim SalesmanName2 As Long
        Dim Mode2 As Long
        Dim Commission2 As Double
        Dim SalesManAppliedOn2 As Integer
        Dim SpecifySalesman3 As Boolean
        Dim SalesmanName3 As Long
        Dim Mode3 As Long
        Dim Commission3 As Double
        Dim SalesManAppliedOn3 As Integer
    End Structure

#End Region

#Region "Master Acc"

    ''' <summary>
    ''' Holds one account master record. It is a value type, so assigning it copies the plain
    ''' fields, but the array fields are shared between copies until one copy re-creates its array
    ''' with ReDim.
    ''' </summary>
    Public Structure udtMasterAcc
        ''' <summary>
        ''' udtMasterOpn, udtMasterMultiCurrOp, udtMasterMultiContact and udtMasterCategory each
        ''' carry their own MasterCode. Nothing in these structures keeps those copies equal to this
        ''' one, so code that fills the child arrays has to set each one.
        ''' </summary>
        Dim MasterCode As Long
        Dim Name As String
        Dim AliasName As String
        Dim PrintName As String
        Dim UnderGrp As Long
        ''' <summary>
        ''' The debit or credit side of each balance is held apart, in OpnBalDRCR and PrvBalDRCR. An
        ''' amount read on its own does not tell which side it is on.
        ''' </summary>
        Dim OpnBal As Double
        Dim PrvBal As Double
        ''' <summary>
        ''' The "Orginal" pair is stored beside OpnBal and PrvBal as separate Doubles. Nothing in
        ''' the structure derives one pair from the other.
        ''' </summary>
        Dim OpnBalOrginal As Double
        Dim PrvBalOrginal As Double
        ''' <summary>
        ''' OpnBalDRCR is a Long, while udtMasterMultiCurrOp.DC and udtMasterOpn.DC_Nature are
        ''' Integers. Moving a side indicator between these structures crosses integer widths.
        ''' </summary>
        Dim OpnBalDRCR As Long
        Dim PrvBalDRCR As Long
        Dim BillByBill As Boolean
        Dim AccCategory1 As Long
        Dim AccCategory2 As Long
        Dim CreditDaySale As Long
        Dim CreditDayPur As Long
        Dim TagSalesPList As Long
        Dim TagPurPList As Long
        Dim AutoAliasSrNo As Long
        Dim TDSTCSAccount As Long
        Dim TypeDealer As Long
        Dim Transport As String
        Dim Station As String
        ''' <summary>
        ''' Each default type is kept as a flag, a code and a display name. The code and the name
        ''' are separate fields, so changing one does not update the other.
        ''' </summary>
        Dim SpcDefSaleType As Boolean
        Dim DefaultSaleType As Long
        Dim DefaultSaleTypeName As String
        Dim SpcDefPurType As Boolean
        Dim DefaultPurcType As Long
        Dim DefaultPurcTypeName As String
        Dim SpcContact As Boolean
        Dim Contact As Long
        Dim ChequeFormatName As Long
        Dim TDSApplicable As Boolean
        Dim TCSApplicable As Boolean
        Dim PartyPayee As Long

        ''' <summary>
        ''' The freeze flags are stored apart from SpcDefSaleType and SpcDefPurType. The structure
        ''' does not tie a freeze to a default being specified.
        ''' </summary>
        Dim FreezeSaleType As Boolean
        Dim FreezePurType As Boolean

        Dim SpcContactLedger As Boolean
        Dim SpcDateofBirth As Boolean
        Dim SpcDateOfAnniversry As Boolean

        ''' <summary>
        ''' A Date field left unset holds Date.MinValue (1 January of year 1), not Nothing. Code
        ''' that checks whether a date was entered must compare against that value.
        ''' </summary>
        Dim DrugExpiryDate1 As Date
        Dim DrugExpiryDate2 As Date

        Dim Parameter_SalePrice As Integer
        Dim Batch_SalePrice As Integer
        Dim ItemSRNo_SalePrice As Integer
        Dim MRP_SalePrice As Integer
        Dim Bundle_SalePrice As Integer

        Dim TradeType As Long
        Dim Department As Long
        Dim ContactLedger As Long
        ''' <summary>
        ''' DateofBirth and DateOfAnniversary are text, unlike the Date fields above. They must be
        ''' parsed before any date arithmetic or comparison.
        ''' </summary>
        Dim DateofBirth As String
        Dim DateOfAnniversary As String

        Dim Organisation As String
        Dim Add1 As String
        Dim Add2 As String
        Dim Add3 As String
        Dim Add4 As String
        ''' <summary>
        ''' City, StateName and CountryName hold numeric codes, while the address lines are text.
        ''' StateNameString keeps a text form of the state separately from the StateName code.
        ''' </summary>
        Dim City As Long
        Dim StateName As Long
        Dim StateNameString As String
        Dim CountryName As Long
        Dim TelNo As String
        Dim ContactPerson As String
        Dim MobileNo As String
        Dim EMAil As String
        Dim Skype As String
        Dim Website As String
        ''' <summary>
        ''' The alternate address mirrors the main one field for field. It has no text state-name
        ''' field and no Fax field, so copying between the two sets cannot be a straight one-to-one
        ''' map.
        ''' </summary>
        Dim AddAlt1 As String
        Dim AddAlt2 As String
        Dim AddAlt3 As String
        Dim AddAlt4 As String
        Dim CityAlt As Long
        Dim StateNameAlt As Long
        Dim CountryNameAlt As Long
        Dim TelNoAlt As String
        Dim ContactPersonAlt As String
        Dim MobileNoAlt As String
        Dim EMAilAlt As String
        Dim SkypeAlt As String
        Dim WebsiteAlt As String
        Dim Fax As String

        ''' <summary>
        ''' These enable settings are held as String rather than Boolean. Code has to test their
        ''' text content instead of using them directly as conditions.
        ''' </summary>
        Dim EnableEmailQuery As String
        Dim EnableSMSQuery As String

        Dim ITPan As String
        Dim AadhaarNo As String
        Dim Ward As String
        Dim LSTNo As String
        Dim CSTNo As String
        Dim TIN As String
        Dim LBTNo As String
        Dim GSTIN As String
        Dim ServiceTaxNo As String
        Dim IECode As String

        ''' <summary>
        ''' MultiCurrency is only a flag. The per-currency opening figures live in the
        ''' OpnInfoMultiCurr array, which stays Nothing until it is sized.
        ''' </summary>
        Dim MultiCurrency As Boolean
        Dim MultiOpDefCurr As Double
        Dim MultiDefCurr As Integer

        Dim DrugLic1 As String
        Dim DrugLic2 As String
        Dim ChequeName As String
        ''' <summary>
        ''' BankName is a Long code, while BankAccNo, BranchName and IFSCCode are text.
        ''' </summary>
        Dim BankName As Long '27-04-2020
        Dim BankAccNo As String
        Dim BranchName As String
        Dim IFSCCode As String
        Dim MaxCrLmt As Double

        ''' <summary>
        ''' Notes1 to Notes10 and OptFld1 to OptFld20 are fixed numbered fields, not arrays. Adding
        ''' a slot means a new field here and an update at each place that reads or writes these
        ''' slots.
        ''' </summary>
        Dim Notes1 As String
        Dim Notes2 As String
        Dim Notes3 As String
        Dim Notes4 As String
        Dim Notes5 As String
        Dim Notes6 As String
        Dim Notes7 As String
        Dim Notes8 As String
        Dim Notes9 As String
        Dim Notes10 As String
        Dim OptFld1 As String
        Dim OptFld2 As String
        Dim OptFld3 As String
        Dim OptFld4 As String
        Dim OptFld5 As String
        Dim OptFld6 As String
        Dim OptFld7 As String
        Dim OptFld8 As String
        Dim OptFld9 As String
        Dim OptFld10 As String
        Dim OptFld11 As String
        Dim OptFld12 As String
        Dim OptFld13 As String
        Dim OptFld14 As String
        Dim OptFld15 As String
        Dim OptFld16 As String
        Dim OptFld17 As String
        Dim OptFld18 As String
        Dim OptFld19 As String
        Dim OptFld20 As String

        Dim EnableTagItemCategory As Boolean
        Dim TagItemCategory As Long

        Dim TDSTCSApplicable As Boolean
        Dim TDS194Q As Integer
        Dim TCS206C As Integer

        ''' <summary>
        ''' These arrays are Nothing until sized, so UBound or indexing on an unsized one raises an
        ''' error.
        ''' </summary>
        Dim udtMasterMultiContactDetails() As udtMasterMultiContact
        ''' <summary>
        ''' Each element is a udtMasterOpn reference row. That row's own MasterCode and SrNo are
        ''' independent of this record's MasterCode.
        ''' </summary>
        Dim OpnInfo() As udtMasterOpn
        Dim OpnInfoMultiCurr() As udtMasterMultiCurrOp
        ''' <summary>
        ''' OpnInfohh is two-dimensional. ReDim Preserve can change only its last dimension, so
        ''' growing the first dimension loses the existing rows.
        ''' </summary>
        Dim OpnInfohh(,) As udtMasterOpn
        ''' <summary>
        ''' udtSalemanDetails is a structure, not an array. Unlike the arrays around it, it always
        ''' exists, with all flags False and all numbers 0 until it is filled.
        ''' </summary>
        Dim udtSalemanDetails As udtAccountSaleman
        ''' <summary>
        ''' This uses the same udtMasterCategory type as udtMasterItem.udtMasterCategoryDetail, so
        ''' category rows can be moved between an account and an item without conversion.
        ''' </summary>
        Dim udtMasterCategoryDetail() As udtMasterCategory

        Dim TaxType As Long
        Dim AnnualDepRate As Double
        Dim HalfDepRate As Double
        Dim BalanceCompAct As Double

        ''' <summary>
        ''' The name GSTApplicaple is used as it stands, so any code that reads this field must
        ''' match its spelling exactly.
        ''' </summary>
        Dim GSTApplicaple As Boolean
        Dim ITCEligibilty As Long
        Dim GSTCate As Long
        Dim HSNCode As String
        Dim ReverseCharge As String
        Dim PinCode As String
        ''' <summary>
        ''' Distance and PinCode are held as text. Distance must be converted, for example with
        ''' KP_DoubleValue, before it is used in arithmetic.
        ''' </summary>
        Dim Distance As String
        Dim Mode As Long
        Dim MaintainCr As Boolean
        Dim AllocateItemCost As Boolean

        Dim SpcSalesman As Boolean
    End Structure

#End Region

#Region "Master Opn "

    ''' <summary>
    ''' One opening-balance reference row. udtMasterAcc.OpnInfo, udtMasterAcc.OpnInfohh and
    ''' udtMasterItem.OpnInfo all use it, so a field added here appears in each of them.
    ''' </summary>
    Public Structure udtMasterOpn
        ''' <summary>
        ''' SrNo is a 32-bit Integer, while MasterCode is a 64-bit Long.
        ''' </summary>
        Dim SrNo As Integer
        ''' <summary>
        ''' Method is free text. Nothing in this structure restricts which values it may hold.
        ''' </summary>
        Dim Method As String
        Dim MasterCode As Long
        Dim RefNo As String
        Dim Dated As Date
        ''' <summary>
        ''' DebitAmt, CreditAmt, Amount and DC_Nature are stored independently. The structure does
        ''' not compute Amount or the side from the debit and credit figures.
        ''' </summary>
        Dim DebitAmt As Double
        Dim CreditAmt As Double
        Dim Amount As Double
        Dim DC_Nature As Integer
        ''' <summary>
        ''' DueDate defaults to Date.MinValue when no due date has been set.
        ''' </summary>
        Dim DueDate As Date

        Dim MultiCur As Long
        ''' <summary>
        ''' MiltiCurrAmt is used with that spelling, so any code that reads it must match the name
        ''' as written.
        ''' </summary>
        Dim MiltiCurrAmt As Double
        Dim OrgnalBillAmt As Double

        Dim RefGrp As Long
        Dim Narration As String
        Dim RefCode As String

        ''' <summary>
        ''' AccountRow and MultiCurrSrno are plain Integers. Nothing here checks them against the
        ''' size of any array.
        ''' </summary>
        Dim AccountRow As Integer
        Dim MultiCurrSrno As Integer
        Dim DefaultAmtRS As Double
        Dim CurrencyCode As Long
        Dim CurrencyRate As Double
        Dim DefCurrencyAmt As Double
        ''' <summary>
        ''' The three salesman codes and their enable flags sit beside udtSalemanDetail, whose type
        ''' is udtVchSaleman rather than udtAccountSaleman. Values therefore cannot be assigned
        ''' between this row's salesman block and the master's udtSalemanDetails without copying
        ''' field by field.
        ''' </summary>
        Dim SaleMan1 As Long
        Dim SaleMan2 As Long
        Dim SaleMan3 As Long
        Dim SaleManEnable1 As Boolean
        Dim SaleManEnable2 As Boolean
        Dim SaleManEnable3 As Boolean
        Dim udtSalemanDetail As udtVchSaleman
    End Structure

#End Region

#Region "Master Opn Multi Currency"

    ''' <summary>
    ''' Opening balance in one currency. Its reference rows sit in AccRef, which copies of this
    ''' structure share.
    ''' </summary>
    Public Structure udtMasterMultiCurrOp
        ''' <summary>
        ''' One row per currency. SrNo and MasterCode identify the row and are not linked to the
        ''' parent record's fields.
        ''' </summary>
        Dim SrNo As Integer
        Dim MasterCode As Long
        Dim Currency As Long
        Dim OpBalCurr As Double
        ''' <summary>
        ''' DC is an Integer, so copying udtMasterAcc.OpnBalDRCR, which is a Long, into it narrows
        ''' the value.
        ''' </summary>
        Dim DC As Integer
        ''' <summary>
        ''' OpBalCurr, OpBalRs, CurrencyRate and AccOpnTotal are each stored as given. None of them
        ''' is derived from the others inside this structure.
        ''' </summary>
        Dim OpBalRs As Double
        Dim CurrencyRate As Double
        Dim AccOpnTotal As Double
        Dim SaleMan1 As Long
        Dim SaleMan2 As Long
        Dim SaleMan3 As Long
        Dim SaleManEnable1 As Boolean
        Dim SaleManEnable2 As Boolean
        Dim SaleManEnable3 As Boolean
        ''' <summary>
        ''' AccRef is declared with the AccountingVoucherUDT-qualified udtMasterOpn, whereas
        ''' udtMasterAcc.OpnInfo uses this class's own udtMasterOpn.
        ''' </summary>
        Dim AccRef() As AccountingVoucherUDT.udtMasterOpn
    End Structure

#End Region

#Region "Master Item"

    ''' <summary>
    ''' Holds one item master record. The same copy rule as udtMasterAcc applies: arrays such as
    ''' OpnInfo, OpnItm and udtMasterMultiAliasDetails are shared between copies.
    ''' </summary>
    Public Structure udtMasterItem
        ''' <summary>
        ''' MasterCode is the item's Long code. Item codes in udtItemSerialNoSetting are Doubles, so
        ''' comparing the two needs an explicit conversion.
        ''' </summary>
        Dim MasterCode As Long
        Dim Name As String
        Dim AliasName As String
        Dim PrintName As String
        Dim UnderGrp As Long
        Dim UnderGrpName As String
        Dim ItmCategory1 As Long
        Dim ItmCategory2 As Long
        ''' <summary>
        ''' Stock is tracked in three unit levels, Main, Alt and Sub. Each level has a unit code,
        ''' its name, an opening quantity and an opening stock value.
        ''' </summary>
        Dim MainUnit As Long
        Dim MainUnitName As String
        Dim MainOpnBal As Double
        Dim MainOpnStkValue As Double
        Dim RefGrpCode As Long
        Dim CreditDaysLimit As Long
        Dim SaleNotionalValue As Double
        Dim PurNotionalValue As Double
        Dim AutoAliasSrNo As Long
        Dim AltUnit As Long
        Dim AltUnitName As String
        ''' <summary>
        ''' The Alt and Sub levels each add a conversion factor and a conversion type. The Main
        ''' level has neither, because the other levels are expressed against it.
        ''' </summary>
        Dim AltConFact As Double
        Dim AltConType As Long
        Dim AltOpnBal As Double
        Dim AltOpnStkValue As Double
        Dim EnableTagBomProcessBOM As Boolean
        Dim TagBomProcessBOM As Long
        Dim EnableSPCalConfig As Boolean
        Dim SubUnit As Long
        Dim SubUnitName As String
        Dim SubConFact As Double
        Dim subConType As Long
        Dim SubOpnBal As Double
        Dim SubOpnStkValue As Double
        ''' <summary>
        ''' These applied-on settings are Long codes for Sale, Pur and Sub. The structure does not
        ''' restrict their values.
        ''' </summary>
        Dim SalePriceAppON As Long
        Dim PurPriceAppON As Long
        Dim SubPriceAppON As Long
        Dim SaleSpcDiscount As Long
        Dim PurSpcDiscount As Long
        Dim SaleSpcMarkup As Long
        Dim PurSpcMarkup As Long
        Dim SalemanMode As Long
        Dim SalemanCommission As Double
        Dim PickItemInfo As Integer
        Dim StkValuation As Integer
        Dim StkValueMethod As Boolean  'LIFO TRUE/FIFO False
        ''' <summary>
        ''' Prices form a grid of five kinds (Sale, Pur, MRP, Min and Self), each given for the
        ''' Main, Alt and Sub units, for fifteen fields in all.
        ''' </summary>
        Dim MainSalePrice As Double
        Dim AltSalePrice As Double
        Dim SubSalePrice As Double
        Dim MainPurPrice As Double
        Dim AltPurPrice As Double
        Dim SubPurPrice As Double
        Dim MainMRPPrice As Double
        Dim AltMRPPrice As Double
        Dim SubMRPPrice As Double
        Dim NotionalPer As Double
        Dim MultiItemQty As Double
        Dim MainMinPrice As Double
        Dim AltMinPrice As Double
        Dim SubMinPrice As Double
        Dim MainSelfPrice As Double
        Dim AltSelfPrice As Double
        Dim SubSelfPrice As Double
        ''' <summary>
        ''' The packing fields are all Doubles, including PackingUnit, which unlike MainUnit,
        ''' AltUnit and SubUnit holds a number rather than a Long unit code.
        ''' </summary>
        Dim PackingUnit As Double
        Dim PackingSalePrice As Double
        Dim PackingConFactor As Double
        Dim PackingPurPrice As Double
        Dim DefUnitSale As Long
        Dim DefUnitPur As Long
        Dim TaxCategory As Long
        Dim HSNCodeGST As String
        Dim TaxGoods_Service As String
        ''' <summary>
        ''' Discount and markup each come as a Double value, a text compound form such as
        ''' SaleCompDis, and a Boolean for a specific structure. The three are stored independently,
        ''' so nothing keeps the value and its text form in step.
        ''' </summary>
        Dim SaleDisount As Double
        Dim SaleCompDis As String
        Dim SpcSalesDisStru As Boolean
        Dim PurDiscount As Double
        Dim PurCompDis As String
        Dim SpcPurDisStru As Boolean
        ''' <summary>
        ''' The salesman commissions here are text, while SalemanCommission above is a Double.
        ''' </summary>
        Dim SaleSaleManCommison As String
        Dim PurSaleManCommison As String
        Dim TaxInclusiveSale As Boolean
        Dim TaxInclusivePur As Boolean
        ''' <summary>
        ''' These enable flags are stored apart from DefaultSaleMultiPriceList and
        ''' DefaultPurchaseMultiPriceList, so a default list number can be present while its flag is
        ''' False.
        ''' </summary>
        Dim EnableDefaultSaleMultiPriceList As Boolean
        Dim EnableDefaultPurchaseMultiPriceList As Boolean
        Dim SaleMarkup As Double
        Dim SaleCompMarkup As String
        Dim SpcSalesMarkStru As Boolean
        Dim PurMarkup As Double
        Dim PurCompMarkup As String
        Dim SpcPurMarkStru As Boolean
        Dim ItmDesc1 As String
        Dim ItmDesc2 As String
        Dim ItmDesc3 As String
        Dim ItmDesc4 As String
        Dim ItmDesc5 As String
        Dim ItmDesc6 As String
        Dim ItmDesc7 As String
        Dim ItmDesc8 As String
        Dim ItmDesc9 As String
        Dim ItmDesc10 As String
        Dim DefaultSaleMultiPriceList As Integer
        Dim DefaultPurchaseMultiPriceList As Integer
        Dim TaxTypeName As String
        Dim SetCritical As Boolean
        Dim MaintainRG23 As Boolean
        Dim TariffHeading As String
        ''' <summary>
        ''' These tracking flags are independent Booleans. No field here makes, for example,
        ''' ExpMfgDate depend on BatchWise.
        ''' </summary>
        Dim SerialNoWise As Boolean
        Dim ParameterDet As Boolean
        Dim MRPWise As Boolean
        Dim BatchWise As Boolean
        Dim ExpMfgDate As Boolean
        Dim ExpiryDays As Double
        Dim SerialNoTrackSaleWaranty As Boolean
        Dim SerialNoTrackPurWaranty As Boolean
        Dim SerialNoTrackInstallWaranty As Boolean
        ''' <summary>
        ''' Warranty periods are Doubles, while udtItemSRNo.WarrantyMonth is an Integer, so
        ''' assigning one to the other rounds the value.
        ''' </summary>
        Dim SerialNoSaleWarantyMonth As Double
        Dim SerialNoPurWarantyMonth As Double
        Dim SerialNoInstallWarantyMonth As Double
        ''' <summary>
        ''' Each pair, such as SpcSalesAccYesNo and SpcSalesAcc, consists of two separate Booleans.
        ''' Nothing in the structure keeps the two in agreement.
        ''' </summary>
        Dim SpcSalesAccYesNo As Boolean
        Dim SpcSalesAcc As Boolean
        ''' <summary>
        ''' SalesAccName is a Long code and SalesAccountName is the text beside it. The same
        ''' code-and-text split applies to PurAccName and PurAccountName.
        ''' </summary>
        Dim SalesAccName As Long
        Dim SalesAccountName As String
        Dim SpcPurcAccYesNo As Boolean
        Dim SpcPurcAcc As Boolean
        Dim PurAccName As Long
        Dim PurAccountName As String
        Dim SpcDefVenderYesNo As Boolean
        Dim SpcDefVender As Boolean
        Dim VenderName As Long
        Dim SpcDefMC As Boolean
        Dim MCName As Long
        Dim MatCentreName As String

        ''' <summary>
        ''' FreezeMC is paired with the text FreezeMCName, but there is no matching code field.
        ''' MCName holds the material-centre code used for the default.
        ''' </summary>
        Dim FreezeMC As Boolean
        Dim FreezeMCName As String
        Dim AuthorsNo As Double
        Dim MaintainStk As Boolean
        Dim MultiPriceSale As Boolean
        Dim MultiPricePur As Boolean
        Dim TypeOfItem As Integer
        ''' <summary>
        ''' OpnInfo holds this class's udtMasterOpn rows, the same type that udtMasterAcc.OpnInfo
        ''' uses.
        ''' </summary>
        Dim OpnInfo() As udtMasterOpn
        Dim OpnItm() As udtMasterOpnItem
        ''' <summary>
        ''' udtItemSPCalConfigDetails is an embedded structure, not an array, so it exists with
        ''' default values even when EnableSPCalConfig is False.
        ''' </summary>
        Dim udtItemSPCalConfigDetails As udtMasterSPCalConfig
        Dim udtMasterMultiAliasDetails() As udtMasterMultiAlias
        Dim udtMasterCategoryDetail() As udtMasterCategory
        Dim udtMasterItemCriticalInfo() As udtMasterItemCritical
        ''' <summary>
        ''' Each price-list row keeps its numbers as text; see udtMasterItemMultiPriceList before
        ''' doing any arithmetic on them.
        ''' </summary>
        Dim udtMasterItemMultiPriceList() As udtMasterItemMultiPriceList
        Dim Notes1 As String
        Dim Notes2 As String
        Dim Notes3 As String
        Dim Notes4 As String
        Dim Notes5 As String
        Dim Notes6 As String
        Dim Notes7 As String
        Dim Notes8 As String
        Dim Notes9 As String
        Dim Notes10 As String
        Dim OptFld1 As String
        Dim OptFld2 As String
        Dim OptFld3 As String
        Dim OptFld4 As String
        Dim OptFld5 As String
        Dim OptFld6 As String
        Dim OptFld7 As String
        Dim OptFld8 As String
        Dim OptFld9 As String
        Dim OptFld10 As String
        Dim OptFld11 As String
        Dim OptFld12 As String
        Dim OptFld13 As String
        Dim OptFld14 As String
        Dim OptFld15 As String
        Dim OptFld16 As String
        Dim OptFld17 As String
        Dim OptFld18 As String
        Dim OptFld19 As String
        Dim OptFld20 As String

        ''' <summary>
        ''' This is the same udtAccountSaleman type that account masters use, so an item carries its
        ''' own independent three-slot salesman block.
        ''' </summary>
        Dim udtSalemanDetails As udtAccountSaleman

        ''' <summary>
        ''' spcSaleDiscount and SaleSpcDiscount are different fields (as are the markup pairs). Both
        ''' are Longs, and nothing here copies one into the other.
        ''' </summary>
        Dim spcSaleDiscount As Long
        Dim spcPurDiscount As Long
        Dim spcPurMarkup As Long
        Dim spcSaleMarkup As Long
        ''' <summary>
        ''' EnableSalemanCommision is stored apart from SalemanMode and SalemanCommission, so those
        ''' can hold values while commission is disabled.
        ''' </summary>
        Dim EnableSalemanCommision As Boolean
    End Structure

#End Region

#Region "Master Categories Tax Change Details"

    ''' <summary>
    ''' One row per effective date for a category. The CGST, SGST and IGST percentages are stored
    ''' separately, and nothing here adds them up or checks them against TaxType.
    ''' </summary>
    Public Structure udtMasterCateTaxChange
        Dim SrNo As Integer
        Dim MasterCode As Long
        ''' <summary>
        ''' WEF is the date the rates take effect. When it is unset it holds Date.MinValue, which
        ''' sorts before every real date.
        ''' </summary>
        Dim WEF As Date
        Dim CGSTPer As Double
        Dim SGSTPer As Double
        Dim IGSTPer As Double
        Dim TaxType As Long
        Dim PriceBaseTaxBasis As Double
    End Structure

#End Region

#Region "Item SR No. "

    ''' <summary>
    ''' One serial-number line, tied to a voucher line through VchCode, VchType, VchNo and
    ''' VchItemSN, and to an item, material centre and bin through their codes.
    ''' </summary>
    Public Structure udtItemSRNo

        Dim VchCode As Long
        Dim VchType As Integer
        Dim VchNo As String
        Dim VchItemSN As Integer
        Dim Dated As Date

        Dim ItemCode As Long
        Dim MCCode As Long
        Dim BINCode As Long

        ''' <summary>
        ''' GridSN and AutoSrNo are separate counters, and both are Integers.
        ''' </summary>
        Dim GridSN As Integer
        Dim AutoSrNo As Integer
        Dim MonthVal As Integer
        Dim WarrantyMonth As Integer
        Dim SerialNum As String
        Dim SerialDate As Date

        ''' <summary>
        ''' Here MainUnit, AltUnit and SubUnit are Double quantities. In udtMasterItem the same
        ''' names are Long unit codes, so values must not be copied between them by name.
        ''' </summary>
        Dim MainUnit As Double
        Dim AltUnit As Double
        Dim SubUnit As Double
        Dim MRP As Double
        Dim SalePrice1 As Double
        Dim SalePrice2 As Double
        Dim SalePrice3 As Double
        ''' <summary>
        ''' MainAmount, MainAfterDiscount and MainRsCosting are stored figures. The structure does
        ''' not work them out from the prices.
        ''' </summary>
        Dim MainAmount As Double
        Dim MainAfterDiscount As Double
        Dim MainRsCosting As Double
        Dim MainPrice As Double
        Dim AltPrice As Double
        Dim SubPrice As Double
        Dim V1 As Double
        Dim V5 As Double


        ''' <summary>
        ''' The twenty description fields are numbered text slots, not an array.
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
        Dim Desc11 As String
        Dim Desc12 As String
        Dim Desc13 As String
        Dim Desc14 As String
        Dim Desc15 As String
        Dim Desc16 As String
        Dim Desc17 As String
        Dim Desc18 As String
        Dim Desc19 As String
        Dim Desc20 As String

        ''' <summary>
        ''' Supplier is a Long code, like SupplierName in the batch and parameter structures.
        ''' </summary>
        Dim Supplier As Long

    End Structure

#End Region

#Region "PRINT INVOICE CONFIGURATION "

    ''' <summary>
    ''' Has the same fields as udtConfigPrintAcc, but the two are separate types, so a value of one
    ''' cannot be assigned to the other.
    ''' </summary>
    Public Structure udtConfigPrintInv
        ''' <summary>
        ''' FormatName is a Long code, not text. NoOfFormat is a separate count, and this structure
        ''' holds a single format entry.
        ''' </summary>
        Dim NoOfFormat As Integer
        Dim FormatName As Long
        Dim PromptAftSave As Boolean
        Dim ShowPrintOption As Boolean
        ''' <summary>
        ''' NumberCopies sits apart from the SpcDefNoofCopies flag, so it can hold a value while the
        ''' flag is False.
        ''' </summary>
        Dim SpcDefNoofCopies As Boolean
        Dim NumberCopies As Integer
        Dim CanChangeCopies As Boolean
    End Structure

#End Region

#Region "PRINT ACCOUNTS CONFIGURATION "

    ''' <summary>
    ''' Field for field this matches udtConfigPrintInv. A field added to one does not appear in the
    ''' other, so the two must be changed together.
    ''' </summary>
    Public Structure udtConfigPrintAcc
        Dim NoOfFormat As Integer
        Dim FormatName As Long
        Dim PromptAftSave As Boolean
        Dim ShowPrintOption As Boolean
        Dim SpcDefNoofCopies As Boolean
        Dim NumberCopies As Integer
        Dim CanChangeCopies As Boolean
    End Structure

#End Region
#Region "VCH QUALITY CONTROL"
    ''' <summary>
    ''' Two parallel settings of action, material centre and series, one for rejected quantities and
    ''' one for shorted quantities, all held as Long codes.
    ''' </summary>
    Public Structure udtConfigVchQC
        Dim ActionForRejected As Long
        Dim MCForRejected As Long
        Dim SeriesForRejected As Long
        Dim ActionForShorted As Long
        Dim MCForShorted As Long
        Dim SeriesForShorted As Long
    End Structure

#End Region
#Region "PRINT OPTION CONFIGURATION"

    ''' <summary>
    ''' Settings for up to five print formats, with one numbered field per format in each group of
    ''' fields.
    ''' </summary>
    Public Structure udtConfigPrintOption

        ''' <summary>
        ''' NoOfFormat is an Integer with no limit of its own, while only five numbered slots exist.
        ''' A count above 5 has no fields to match it.
        ''' </summary>
        Dim NoOfFormat As Integer
        Dim FormatName1 As Long
        Dim FormatName2 As Long
        Dim FormatName3 As Long
        Dim FormatName4 As Long
        Dim FormatName5 As Long

        Dim PromptAftSave1 As Boolean
        Dim PromptAftSave2 As Boolean
        Dim PromptAftSave3 As Boolean
        Dim PromptAftSave4 As Boolean
        Dim PromptAftSave5 As Boolean

        Dim ShowPrintOption1 As Boolean
        Dim ShowPrintOption2 As Boolean
        Dim ShowPrintOption3 As Boolean
        Dim ShowPrintOption4 As Boolean
        Dim ShowPrintOption5 As Boolean

        Dim SpcDefNoofCopies1 As Boolean
        Dim SpcDefNoofCopies2 As Boolean
        Dim SpcDefNoofCopies3 As Boolean
        Dim SpcDefNoofCopies4 As Boolean
        Dim SpcDefNoofCopies5 As Boolean

        Dim NumberCopies1 As Integer
        Dim NumberCopies2 As Integer
        Dim NumberCopies3 As Integer
        Dim NumberCopies4 As Integer
        Dim NumberCopies5 As Integer

        Dim CanChangeCopies1 As Boolean
        Dim CanChangeCopies2 As Boolean
        Dim CanChangeCopies3 As Boolean
        Dim CanChangeCopies4 As Boolean
        Dim CanChangeCopies5 As Boolean

    End Structure

#End Region

#Region "CONFIGURATION NOTATIONAL INCOME"

    ''' <summary>
    ''' A flag, caption text and two Integer settings for notional values, plus a flag for whether
    ''' cost affects the voucher.
    ''' </summary>
    Public Structure udtConfigNotational

        Dim NotionalEnable As Boolean
        Dim NotionalCaption As String
        Dim NotionalNature As Integer
        Dim NotionalCalOn As Integer
        Dim EffectOfCostInVch As Boolean

    End Structure

#End Region

#Region "POS UPDATE ON VOUCHER DETAILS "

    ''' <summary>
    ''' Most voucher fields come as a pair: an Integer field type and a Long default. TargetMCType
    ''' drops "Fld" from the pattern, and NarrationFldType2 has no default partner.
    ''' </summary>
    Public Structure udtConfigPOSData

        Dim DateFldType As Integer
        Dim DateDefType As Long

        Dim MCFldType As Integer
        Dim MCDefType As Long

        Dim TargetMCType As Integer
        Dim TargetMCDefType As Long


        Dim ProcessFldType As Integer
        Dim ProcessDefType As Long

        Dim PartyFldType As Integer
        Dim PartyDefType As Long

        Dim SaleFldType As Integer
        Dim SaleDefType As Long

        Dim TranFldType As Integer
        Dim TranDefType As Long

        Dim VchModeFldType As Integer
        Dim VchModeDefType As Long

        Dim CashFldType As Integer
        Dim CashDefType As Long

        ''' <summary>
        ''' The three salesman pairs are numbered fields rather than an array, matching the three
        ''' slots in udtAccountSaleman.
        ''' </summary>
        Dim SalesManFldType1 As Integer
        Dim SalesManDefType1 As Long

        Dim SalesManFldType2 As Integer
        Dim SalesManDefType2 As Long

        Dim SalesManFldType3 As Integer
        Dim SalesManDefType3 As Long

        Dim NarrationFldType As Integer
        Dim NarrationDefType As Long

        Dim NarrationFldType2 As Integer

        ''' <summary>
        ''' NarrationRequire and NarrationRequire2 belong to the first and second narration fields
        ''' respectively.
        ''' </summary>
        Dim NarrationRequire As Boolean
        Dim NarrationRequire2 As Boolean

        Dim PickBarcode As Boolean
        Dim PickBatch As Boolean
        Dim PickSerial As Boolean
        Dim PickParameter As Boolean
        Dim PickSalesMan As Boolean

        ''' <summary>
        ''' ConsolidateItem and DefaultQty are stored apart from the pick flags above.
        ''' </summary>
        Dim ConsolidateItem As Boolean
        Dim DefaultQty As Integer

        ''' <summary>
        ''' Priority1 to Priority5 are plain Integers. Nothing here requires them to be distinct or
        ''' within any range.
        ''' </summary>
        Dim Priority1 As Integer
        Dim Priority2 As Integer
        Dim Priority3 As Integer
        Dim Priority4 As Integer
        Dim Priority5 As Integer

        Dim AutoInsertBSun As Boolean
        Dim DisableBillSundry As Boolean

        ''' <summary>
        ''' udtBSundry is Nothing until it is sized with ReDim, so UBound on an unsized value raises
        ''' an error.
        ''' </summary>
        Dim udtBSundry() As udtPosGrid

    End Structure

#End Region

#Region "Item Alias "

    ''' <summary>
    ''' One alias row for an item. It carries its own quantity, unit code and prices for that alias.
    ''' </summary>
    Public Structure udtMasterMultiAlias
        Dim SrNo As Integer
        Dim MasterCode As Long
        Dim ItemAlias As String
        Dim Qty As Double
        Dim Unit As Long
        Dim SalePrice As Double
        Dim PurcPrice As Double
        Dim MRPPrice As Double
        ''' <summary>
        ''' MinSalePrice is an Integer, while the other prices are Doubles. Assigning a Double here
        ''' rounds it, with ties going to the even number, so 9.5 becomes 10 and 8.5 becomes 8.
        ''' </summary>
        Dim MinSalePrice As Integer
    End Structure

#End Region

#Region "Master Multi Contact Details "

    ''' <summary>
    ''' ContactName holds a Long code, not text.
    ''' </summary>
    Public Structure udtMasterMultiContact
        Dim SrNo As Integer
        Dim MasterCode As Long
        Dim ContactName As Long
    End Structure

#End Region

#Region "Master Item Critical Details"

    ''' <summary>
    ''' One row of stock limits per material centre. Each limit comes as both a quantity (Double)
    ''' and a number of days (Integer).
    ''' </summary>
    Public Structure udtMasterItemCritical
        Dim SrNo As Integer
        Dim MasterCode As Long
        Dim MCCode As Long
        Dim MinQty As Double
        Dim MinDays As Integer
        Dim MaxQty As Double
        Dim MaxDays As Integer
        Dim ReOrdQty As Double
        Dim ReOrdDays As Integer
    End Structure

#End Region

#Region "Master Item Multi Price List Details "

    ''' <summary>
    ''' Price, MRP, CompDis, CompMark and Notional are held as text, so they must be converted, for
    ''' example with KP_DoubleValue, before any arithmetic.
    ''' </summary>
    Public Structure udtMasterItemMultiPriceList
        Dim MasterCode As Long
        ''' <summary>
        ''' GrdID is the row's grid position. PriceListCode is text, unlike the Long codes used
        ''' elsewhere.
        ''' </summary>
        Dim GrdID As Integer
        Dim AppDate As Date
        ''' <summary>
        ''' SalePurType is an Integer that tells whether the row is for sale or purchase. The
        ''' structure does not restrict its values.
        ''' </summary>
        Dim SalePurType As Integer
        Dim PriceListCode As String
        Dim Price As String
        Dim MRP As String
        Dim CompDis As String
        Dim CompMark As String
        Dim Notional As String
    End Structure

#End Region

#Region "Master Categories "

    ''' <summary>
    ''' A link row from a master to one category. SrNo orders the rows, and CateCode is the
    ''' category's Long code.
    ''' </summary>
    Public Structure udtMasterCategory
        Dim MasterCode As Long
        Dim SrNo As Integer
        Dim CateCode As Long
    End Structure

#End Region

#Region "Item Serial No Tracking Config"

    ''' <summary>
    ''' Every numeric field here, including ItemCode, is a Double, while item codes in the other
    ''' structures are Long. Convert explicitly when comparing or assigning between them.
    ''' </summary>
    Public Structure udtItemSerialNoSetting
        Dim ItemCode As Double
        Dim ItemSerialType As Double
        Dim startingNumber As Double
        Dim RenumberFrequency As Double
        ''' <summary>
        ''' structureName is a Double despite its name, so it holds a number, not text.
        ''' </summary>
        Dim structureName As Double
        Dim PurchaseMonth As Double
        Dim SaleMonth As Double
        Dim InstallationMonth As Double
        Dim TrackPurchase As Boolean
        Dim TrackSale As Boolean
        Dim TrackInstallation As Boolean
    End Structure

#End Region

#Region "Master Accounts Creation Configuration "

    ''' <summary>
    ''' A header record whose field rows are held in AccCreationFields. NumberOtherFields is stored
    ''' separately, so nothing keeps it equal to the size of that array.
    ''' </summary>
    Public Structure udtMConfigAccCreation

        Dim MasterCreated As Integer
        Dim MasterCode As Long
        Dim MasterGroup As Long
        Dim KeyField As Integer
        Dim FormCreation As Integer

        Dim NumberOtherFields As Integer
        Dim NumberOfCharInLine As Integer
        ''' <summary>
        ''' The formulas for the name, alias and print name are kept as text, and Seprater holds the
        ''' separator text.
        ''' </summary>
        Dim FormulaString As String
        Dim AliasFormulaString As String
        Dim PrintFormulaString As String
        Dim Seprater As String
        Dim EnableSettlementInfo As Boolean
        Dim EnableCopyAliasMob As Boolean

        ''' <summary>
        ''' AccCreationFields is Nothing until it is sized with ReDim.
        ''' </summary>
        Dim AccCreationFields() As udtMasConfigAccCreation

    End Structure

    ''' <summary>
    ''' One field definition used by account creation. NatureValue and MapWith are free text, and
    ''' MasterType is a Long code.
    ''' </summary>
    Public Structure udtMasConfigAccCreation
        Dim SrNo As Integer
        Dim Caption As String
        Dim MasterCode As Long
        Dim CharSize As Integer
        Dim NatureValue As String
        Dim MapWith As String
        Dim MasterType As Long
    End Structure

#End Region

#Region "Master Additional Configuration "

    ''' <summary>
    ''' Three formula strings, each paired with its "Through" string, plus counts and defaults.
    ''' NoofAddFld and NoofFormula are stored apart from the size of AFields.
    ''' </summary>
    Public Structure udtMConfigAddFld

        Dim SpcFormula As Boolean
        Dim FormulaString As String
        Dim FormulaString2 As String
        Dim FormulaString3 As String
        Dim FormulaStringThrough As String
        Dim FormulaStringThrough2 As String
        Dim FormulaStringThrough3 As String
        Dim ShowInItmMaster As Boolean
        Dim ShowInItmMasterAddField As Boolean
        Dim MasterCode As Long

        Dim NoofAddFld As Integer
        Dim NoofFormula As Integer

        ''' <summary>
        ''' BlankDefValue is a Double, so it can only stand for a numeric default.
        ''' </summary>
        Dim BlankDefValue As Double
        ''' <summary>
        ''' EnableMultiline, DefOperatorValue and SetCountSrNo exist only here. udtMConfigDesFld has
        ''' none of them.
        ''' </summary>
        Dim EnableMultiline As Boolean
        Dim DefOperatorValue As String
        Dim SetCountSrNo As String

        ''' <summary>
        ''' AFields is Nothing until it is sized, and it holds the same row type as
        ''' udtMConfigDesFld.AFields.
        ''' </summary>
        Dim AFields() As udtMasConfigAddFld

    End Structure

    ''' <summary>
    ''' Used by both udtMConfigAddFld and udtMConfigDesFld through their AFields arrays, so a change
    ''' here affects both.
    ''' </summary>
    Public Structure udtMasConfigAddFld

        Dim SrNo As Integer
        Dim Caption As String
        Dim MasterCode As Long
        Dim CharSize As Integer
        Dim PickItemInfo As Boolean
        ''' <summary>
        ''' AddDesType is an Integer with no range enforced here. ValueThrough is free text.
        ''' </summary>
        Dim AddDesType As Integer
        Dim ValueThrough As String

    End Structure

#End Region

#Region "Master Accounts Description Configuration "

    ''' <summary>
    ''' It holds the same formula pairs, counts, default and AFields as udtMConfigAddFld, without
    ''' that structure's three extra fields. Being a separate type, a value of one cannot be
    ''' assigned to the other.
    ''' </summary>
    Public Structure udtMConfigDesFld

        Dim SpcFormula As Boolean
        Dim FormulaString As String
        Dim FormulaStringThrough As String
        Dim ShowInItmMaster As Boolean
        Dim ShowInItmMasterAddField As Boolean

        Dim FormulaString2 As String
        Dim FormulaStringThrough2 As String

        Dim FormulaString3 As String
        Dim FormulaStringThrough3 As String

        Dim MasterCode As Long
        Dim NoofAddFld As Integer
        Dim NoofFormula As Integer

        Dim BlankDefValue As Double

        Dim AFields() As udtMasConfigAddFld

    End Structure

#End Region

#Region "ITEM CONFIG DETAILS "

    ''' <summary>
    ''' One batch line from a voucher. It carries voucher identity, batch dates, the batch number,
    ''' quantities and prices per unit level, and description slots.
    ''' </summary>
    Public Structure udtItmBatchDetails
        Dim Vchcode As Long
        Dim Vchtype As Integer
        Dim Method As String    ' Add/Modify/Delete
        Dim VchNo As String
        Dim Dated As Date
        ''' <summary>
        ''' ExpDated and MfgDated default to Date.MinValue when the item has no expiry or
        ''' manufacturing date.
        ''' </summary>
        Dim ExpDated As Date
        Dim MfgDated As Date

        Dim BatchNo As String

        ''' <summary>
        ''' MasterCode1 and MasterCode2 are two separate Long codes. This structure has no ItemCode
        ''' field, unlike the MRP-wise and parameter structures.
        ''' </summary>
        Dim MasterCode1 As Long
        Dim MasterCode2 As Long

        Dim BinCode As Long

        ''' <summary>
        ''' ItemSrno and Srno are separate Integer positions.
        ''' </summary>
        Dim ItemSrno As Integer
        Dim Srno As Integer     'GridSn
        Dim MainQty As Double
        Dim MainPrice As Double
        Dim AltQty As Double
        Dim AltPrice As Double
        Dim SubQty As Double
        Dim SubPrice As Double
        Dim MRP As Double
        Dim SalePrice1 As Double
        Dim SalePrice2 As Double
        Dim SalePrice3 As Double
        ''' <summary>
        ''' ListPrice, Discount, Markup, GrdPrice and GrdAmount are each stored as given. Nothing
        ''' here computes GrdAmount from the quantity and price.
        ''' </summary>
        Dim ListPrice As Double
        Dim Discount As Double
        Dim Markup As Double
        Dim GrdPrice As Double
        Dim GrdAmount As Double
        Dim Narration As String

        Dim V1 As Double
        Dim V2 As Double
        Dim V3 As Double
        Dim V4 As Double
        Dim V5 As Double
        ''' <summary>
        ''' AutoNumber is a Double even though it is a number used for sequencing.
        ''' </summary>
        Dim AutoNumber As Double
        Dim DrugLic1 As String
        Dim DrugLic2 As String
        Dim ManufactureName As Long
        Dim SupplierName As Long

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
        Dim Desc11 As String
        Dim Desc12 As String
        Dim Desc13 As String
        Dim Desc14 As String
        Dim Desc15 As String
        Dim Desc16 As String
        Dim Desc17 As String
        Dim Desc18 As String
        Dim Desc19 As String
        Dim Desc20 As String
    End Structure
    ''' <summary>
    ''' One MRP-wise line. Its record type is Rectype, and VchDate and Dated are kept as two
    ''' separate dates.
    ''' </summary>
    Public Structure udtItmMRPWiseDetails
        'MRPWise Structure Details
        Dim Vchcode As Long
        Dim Vchtype As Integer
        Dim Rectype As Integer
        Dim VchNo As String
        Dim VchDate As Date
        Dim Dated As Date
        Dim ItemCode As Long
        Dim MasterCode1 As Long
        Dim BinCode As Long
        Dim ItemSrno As Integer
        Dim Srno As Integer     'GridSn
        Dim MainQty As Double
        Dim AltQty As Double
        Dim SubQty As Double
        Dim MRP As Double
        Dim SalePrice1 As Double
        Dim SalePrice2 As Double
        Dim SalePrice3 As Double
        ''' <summary>
        ''' Amount, AmountDis and AmountFinal are stored independently. The structure does not
        ''' derive the final amount.
        ''' </summary>
        Dim Amount As Double
        Dim AmountDis As Double
        Dim AmountFinal As Double
    End Structure

    ''' <summary>
    ''' One parameter-wise line. It combines batch fields, five free-text parameters Para1 to Para5,
    ''' BCN and lot text, and a target material centre and bin.
    ''' </summary>
    Public Structure udtItmParameterDetails
        Dim Vchcode As Long
        Dim Vchtype As Integer
        Dim Rectype As Integer
        Dim VchNo As String
        Dim VchDate As Date
        Dim Dated As Date
        Dim ItemCode As Long
        Dim MasterCode1 As Long
        Dim MasterCode2 As Long
        Dim BinCode As Long
        Dim BatchNo As String

        Dim ManuFacDate As Date
        Dim ExpiryDate As Date

        Dim ItemSrno As Integer
        Dim Srno As Integer     'GridSn

        Dim MainQty As Double
        Dim MainPrice As Double
        Dim AltQty As Double
        Dim AltPrice As Double
        Dim SubQty As Double
        Dim SubPrice As Double
        Dim MRP As Double
        Dim SalePrice1 As Double
        Dim SalePrice2 As Double
        Dim SalePrice3 As Double
        Dim Narration As String
        ''' <summary>
        ''' Para1 to Para5 are numbered text slots, so a sixth parameter would need a new field.
        ''' </summary>
        Dim Para1 As String
        Dim Para2 As String
        Dim Para3 As String
        Dim Para4 As String
        Dim Para5 As String

        Dim ListPrice As Double
        Dim Discount As Double
        Dim Markup As Double
        Dim Amount As Double
        Dim BCN As String
        Dim AutoBCN As Double   'Not included in Calculation 
        Dim LotNo As String     'Not included in Calculation 

        Dim V1 As Double
        Dim V2 As Double
        Dim V3 As Double
        Dim V4 As Double
        Dim V5 As Double
        Dim SupplierName As Long
        ''' <summary>
        ''' TargetMcCode and TargetBinCode are separate from MasterCode2 and BinCode, which hold the
        ''' source location codes.
        ''' </summary>
        Dim TargetMcCode As Long
        Dim TargetBinCode As Long
        Dim HSNCode As String
        ''' <summary>
        ''' TrackingID and TrackingNo are both free text.
        ''' </summary>
        Dim TrackingID As String
        Dim TrackingNo As String
    End Structure

#End Region

    ''' <summary>
    ''' Builds a comma list of the given group code and the codes of groups found under it in
    ''' master1 with mastertype=5. The list starts with the given code followed by " ,", and every
    ''' later code is followed by ", ". It therefore always ends with a trailing ", " that the
    ''' caller must strip or follow with another value before putting it inside IN (...). The same
    ''' code can appear more than once.
    ''' </summary>
    Public Shared Function getItemGrpCode(ByVal tempGrpName As Long) As String
        ' tempOutPut only receives the finished list at the end.
        Dim tempOutPut As String = ""
        Dim tstrGroup As String
        Dim tstrSaveGroup As String
        Dim tRst As ADODB.Recordset
        Dim tRstSub As ADODB.Recordset
        Dim tStrQuery As String
        Dim tintSRNo As Integer
        Dim tstrNextGroup As String
        ' The Long code is converted to text here, so that it can be placed directly in the IN
        ' (...) clause.
        tstrGroup = tempGrpName
        ' Example: group 12 has sub-groups 20 and 21, 20 has sub-group 30, and 21 has none. The
        ' result is "12 ,30, 20, 21, 30, ".
        tstrSaveGroup = tempGrpName & " ,"
        ' The walk runs a fixed 21 passes, so it always ends even if parentgrp links form a loop.
        ' It also issues at least 21 queries, even for a group with no sub-groups.
        For tintSRNo = 0 To 20
            tRst = New ADODB.Recordset
            ' The codes are written into the SQL as they are, with no quoting. After the first
            ' pass, tstrGroup holds a comma list such as "20,21".
            tStrQuery = "select code from master1 where  mastertype=5 and parentgrp in(" & tstrGroup & " )"
            tRst = C_EQ.RunSqlQueryReturn(tStrQuery, 1)
            ' A pass that finds no rows leaves tstrGroup unchanged, so every later pass repeats
            ' the same empty query.
            If tRst.RecordCount <> 0 Then
                ' The EOF loop ends the row walk, not RecordCount, so an ADODB count of -1 still
                ' reads every row.
                tstrNextGroup = ""
                While tRst.EOF = False
                    ' Every code read in this pass is collected, and together they become the
                    ' parents queried in the next pass.
                    tstrNextGroup = tstrNextGroup & "," & tRst.Fields("Code").Value
                    tRstSub = New ADODB.Recordset
                    ' Sub-group codes one level further down are appended before the child's own
                    ' code, so the list is not in tree order.
                    tRstSub = C_EQ.RunSqlQueryReturn("select code from master1 where  mastertype=5 and parentgrp in(" & tRst.Fields("Code").Value & " )", 1)
                    ' The inner loop needs no RecordCount check, because an ADODB recordset with
                    ' no rows starts with EOF True.
                    While tRstSub.EOF = False
                        ' Each grandchild code goes on the saved list here. The same code is added
                        ' again as a child in the next pass, which is why repeats occur.
                        tstrSaveGroup = tstrSaveGroup & tRstSub.Fields("Code").Value & ", "
                        tRstSub.MoveNext()
                    End While
                    tstrSaveGroup = tstrSaveGroup & tRst.Fields("Code").Value & ", "
                    ' MoveNext is what moves the outer walk forward. Without it the While loop
                    ' would repeat the same row.
                    tRst.MoveNext()
                End While
                ' Mid from position 2 drops the leading comma, so ",20,21" becomes "20,21". The
                ' guard keeps tstrGroup unchanged when no row was read.
                If tstrNextGroup <> "" Then tstrGroup = Mid(tstrNextGroup, 2)
            End If
        Next tintSRNo
        tempOutPut = tstrSaveGroup
        Return tempOutPut
    End Function
    ''' <summary>
    ''' Turns text into a Double and never raises. Empty text, Nothing and "NaN" give 0, and any
    ''' text that fails to convert also gives 0 through the error handler. Conversion follows the
    ''' current culture's number format. Unlike getItemGrpCode, this and the other KP_ helpers are
    ''' instance members, so they need a NewMasterService instance.
    ''' </summary>
    Public Function KP_DoubleValue(ByVal tmpDoubleValue As String, Optional ByVal NumDeci As Integer = 0) As Double

        On Error GoTo LocalErr
        ' Nothing compares equal to "" in VB, so a Nothing argument also becomes 0.
        If tmpDoubleValue = "" Or tmpDoubleValue = "NaN" Or Len(tmpDoubleValue) = 0 Then tmpDoubleValue = 0
        ' NumDeci = 0 means no rounding at all, not rounding to a whole number.
        If NumDeci = 0 Then
            ' Empty input reaches this line as the text "0", which converts to 0. Text that cannot
            ' be read as a number raises an error and jumps to LocalErr.
            KP_DoubleValue = tmpDoubleValue
        Else
            ' FormatNumber rounds to NumDeci places and returns text with group separators, which
            ' is then converted back. In a culture using "." and ",", "1234.567" with 2 gives
            ' "1,234.57" and so 1234.57.
            KP_DoubleValue = FormatNumber(tmpDoubleValue, NumDeci)
        End If

        ' Exit Function stops the success path from falling through into LocalErr, which would
        ' overwrite the result with 0.
        Exit Function
LocalErr:
        KP_DoubleValue = 0
    End Function
    ''' <summary>
    ''' Val reads only the leading number and always uses "." as the decimal point, whatever the
    ''' culture. For example, "12abc" gives 12, "abc" gives 0 and "1,234" gives 1.
    ''' </summary>
    Public Function KP_LongValue(ByVal tmpLongValue As String) As Long
        On Error GoTo LocalErr
        ' As with KP_DoubleValue, Nothing compares equal to "" here and becomes "0".
        If tmpLongValue = "" Or Len(tmpLongValue) = 0 Then tmpLongValue = 0
        ' Val returns a Double, and storing it in a Long rounds a .5 tie to the even whole number,
        ' so "2.5" gives 2 and "3.5" gives 4. A value outside the Long range raises an error, and
        ' the handler returns 0.
        KP_LongValue = Val(tmpLongValue)
        Exit Function
LocalErr:
        ' This path is taken when the value is out of the Long range. For example "1e30" is read
        ' by Val as 1E+30, overflows the Long, and gives 0.
        KP_LongValue = 0
    End Function
    ''' <summary>
    ''' Returns a single-quoted SQL string literal with each embedded quote doubled, so it's becomes
    ''' 'it''s'. Nothing and empty text both give ''.
    ''' </summary>
    Public Function KP_StringValue(ByVal tmpStringValue As String) As String
        On Error GoTo LocalErr
        ' Nothing compares equal to Nothing and to "", so both are replaced with "" before the
        ' quotes are added.
        If tmpStringValue = Nothing Or Len(tmpStringValue) = 0 Then tmpStringValue = ""
        ' Doubling quotes is the only escaping done, so the result fits SQL dialects where ''
        ' inside a literal stands for one quote.
        KP_StringValue = "'" & Replace(tmpStringValue, "'", "''") & "'"
        Exit Function
LocalErr:
        ' The error path returns an empty string with no quotes, unlike the normal path, which
        ' returns at least ''.
        KP_StringValue = ""
    End Function
    ''' <summary>
    ''' Only "Y" or "y" counts as yes. The result is an Integer, so True is stored as -1, not 1, and
    ''' False as 0. Anything else, including "N", empty text and Nothing, gives 0.
    ''' </summary>
    Public Function KP_YesNoValue(ByVal YesNo As String) As Integer
        ' No trimming is done, so " Y" or "Yes" gives 0. UCase makes "y" match as well as "Y".
        If UCase(YesNo) = "Y" Then
            KP_YesNoValue = True
        Else '"N"
            KP_YesNoValue = False
        End If
    End Function

#Region "Configuration Enable Settlement"

    ''' <summary>
    ''' Cash, ten card slots, cheque and cash-credit each have enable, narration and account fields.
    ''' Cash-credit has no ChangeInVch or Caption field, so loops over these groups must not treat
    ''' them as the same length.
    ''' </summary>
    Public Structure udtConfigEnableSettlement
        ''' <summary>
        ''' Cash, ten card slots, cheque and cash-credit are each separate named fields, not arrays.
        ''' Code that handles every payment mode must list each field by name.
        ''' </summary>
        Dim EnableCash As Boolean
        Dim EnableCard1 As Boolean
        Dim EnableCard2 As Boolean
        Dim EnableCard3 As Boolean
        Dim EnableCard4 As Boolean
        Dim EnableCard5 As Boolean
        Dim EnableCard6 As Boolean
        Dim EnableCard7 As Boolean
        Dim EnableCard8 As Boolean
        Dim EnableCard9 As Boolean
        Dim EnableCard10 As Boolean
        Dim EnableCheque As Boolean
        Dim EnableCashCredit As Boolean

        Dim EnableNarrCash As Boolean
        Dim EnableNarrCard1 As Boolean
        Dim EnableNarrCard2 As Boolean
        Dim EnableNarrCard3 As Boolean
        Dim EnableNarrCard4 As Boolean
        Dim EnableNarrCard5 As Boolean
        Dim EnableNarrCard6 As Boolean
        Dim EnableNarrCard7 As Boolean
        Dim EnableNarrCard8 As Boolean
        Dim EnableNarrCard9 As Boolean
        Dim EnableNarrCard10 As Boolean
        Dim EnableNarrCheque As Boolean
        Dim EnableNarrCashCredit As Boolean

        ''' <summary>
        ''' These two show-settlement flags have no per-mode counterparts.
        ''' </summary>
        Dim EnableShowCashSettlement As Boolean
        Dim EnableShowCreditSettlement As Boolean


        Dim ChangeInVchCash As Boolean
        Dim ChangeInVchCard1 As Boolean
        Dim ChangeInVchCard2 As Boolean
        Dim ChangeInVchCard3 As Boolean
        Dim ChangeInVchCard4 As Boolean
        Dim ChangeInVchCard5 As Boolean
        Dim ChangeInVchCard6 As Boolean
        Dim ChangeInVchCard7 As Boolean
        Dim ChangeInVchCard8 As Boolean
        Dim ChangeInVchCard9 As Boolean
        Dim ChangeInVchCard10 As Boolean
        Dim ChangeInVchCheque As Boolean
        ''' <summary>
        ''' The account fields hold Long account codes, one per payment mode, including cash-credit.
        ''' </summary>
        Dim AccountCash As Long
        Dim AccountCard1 As Long
        Dim AccountCard2 As Long
        Dim AccountCard3 As Long
        Dim AccountCard4 As Long
        Dim AccountCard5 As Long
        Dim AccountCard6 As Long
        Dim AccountCard7 As Long
        Dim AccountCard8 As Long
        Dim AccountCard9 As Long
        Dim AccountCard10 As Long
        Dim AccountCheque As Long
        Dim AccountCashCredit As Long

        Dim CaptionCash As String
        Dim CaptionCard1 As String
        Dim CaptionCard2 As String
        Dim CaptionCard3 As String
        Dim CaptionCard4 As String
        Dim CaptionCard5 As String
        Dim CaptionCard6 As String
        Dim CaptionCard7 As String
        Dim CaptionCard8 As String
        Dim CaptionCard9 As String
        Dim CaptionCard10 As String
        Dim CaptionCheque As String
        ''' <summary>
        ''' VchNo is held as text beside the payment-mode settings.
        ''' </summary>
        Dim VchNo As String
    End Structure

#End Region
#Region "Configuration Enable Separate Billing"

    ''' <summary>
    ''' Three Integer settings. The name SpecifyKeyFeild is used with that spelling, so code that
    ''' reads it must match it exactly.
    ''' </summary>
    Public Structure udtConfigEnableSeparateBilling
        Dim ApplicableFor As Integer
        Dim SpecifyKeyFeild As Integer
        Dim GSTReportBasis As Integer
    End Structure


#End Region
#Region "Configuration Zero Validation"

    ''' <summary>
    ''' ConfigZeroValidation is stored apart from the five specific checks. The structure does not
    ''' make those checks depend on it, so any such link must be kept in the code that reads these
    ''' flags.
    ''' </summary>
    Public Structure udtConfigZeroValidation
        Dim ConfigZeroValidation As Boolean
        Dim ZeroItemMainQty As Boolean
        Dim ZeroItemMainPrice As Boolean
        Dim ZeroItemMainAmount As Boolean
        Dim ZeroVchQty As Boolean
        Dim ZeroVchAmt As Boolean
    End Structure

#End Region



End Class
