' Gathers program-wide constants, shared service objects and configuration holders, plus three
' helpers that turn loosely typed text into numbers without raising errors. Voucher-type and
' master-type codes are Integer constants, while several tax and bill-sundry lists use their own
' separate numbering, so a number only has meaning next to the list it came from. The service
' objects and configuration structures are built when the module is first touched and are then
' shared by every caller.
Option Strict Off
Option Explicit On

Module GlobalConstant

    Public Const Acc_DB_Password = "<DB_PASSWORD>"
    ''' <summary>
    ''' Filled from the running assembly's version when the module initialises; the four parts are
    ''' split into separate Long fields and are not refreshed afterwards.
    ''' </summary>
    Public CurrentMajorVer As Long = My.Application.Info.Version.Major
    Public CurrentMinnorVer As Long = My.Application.Info.Version.Minor
    Public CurrentBuildVer As Long = My.Application.Info.Version.Build
    Public CurrentRevisionVer As Long = My.Application.Info.Version.Revision


    ''' <summary>
    ''' Each As New field here is a single shared instance built at module initialisation, so state
    ''' that one form sets on it is seen by all the others.
    ''' </summary>
    Public c_config As New ConfigurationInfo
    Public C_MS As New MasterService

    Public C_CI As New CompanyInfo
    Public ConfVoucherSeries As ConfigurationInfo.udtVoucherSeriesConfig
    ''' <summary>
    ''' Declared without New, but as a structure it still holds default values, so its
    ''' TransactionDetails flags all start False until code assigns them. Because it is a field, a
    ''' chained assignment such as ConfUserControl.TransactionDetails.Sales_Add = True changes the
    ''' stored value.
    ''' </summary>
    Public ConfUserControl As UserControl.udtUserControl
    Public ConfAcctVij As New ConfigurationInfo.udtAccountConfiguration
    Public ConfDefaultInfoVij As New ConfigurationInfo.udtDefaultInfoConfiguration
    Public ConfGeneralVij As New ConfigurationInfo.udtGeneralConfiguration
    Public ConfGSTVij As New ConfigurationInfo.udtGSTInfoConfiguration
    Public ConfTDSTCSVij As New ConfigurationInfo.udtTDSTCSConfiguration
    Public ConfInventoryVij As New ConfigurationInfo.udtInventoryConfiguration
    Public ConfWarningVij As New ConfigurationInfo.udtWarningAlarm
    Public ConfAccMasterOpnFldVij As New ConfigurationInfo.udtAccountMasterOpFldConfig
    Public ConfItmMasterOpnFldVij As New ConfigurationInfo.udtItemMasterOpFldConfig
    Public ConfMCMasterOpnFldVij As New ConfigurationInfo.udtMCMasterOpFldConfig
    Public ConfContactMasterOpnFldVij As New ConfigurationInfo.udtContactMasterOpFldConfig
    Public ConfHardwareVij As New ConfigurationInfo.udtHardwareConfig
    Public ConfAccSlabVij As New ConfigurationInfo.udtConfigAccountSlab
    Public ConfItmSlabVij As New ConfigurationInfo.udtConfigItemSlab
    Public ConfReportFontSizeVij As New ConfigurationInfo.udtConfigReportFontSize
    Public ConfLoyalityPointsVij As New ConfigurationInfo.udtLoyalityPoints

    Public C_NMS As New NewMasterService
    Public C_DB As New CreateCompDB
    Public C_EQ As New ExecuteQuery
    Public C_User As New UserControl

    Public PageNo As Integer
    'Change listing from 17 to 18(Cr Note)
    Public Const SALE_ORDER As Integer = 12
    ''' <summary>
    ''' No voucher constant in this list uses 1, 20 to 25, 37 or 38, and only UNASSEMBLEPURCHASE
    ''' lies above 42. A new code must not reuse a value that is already taken, because two voucher
    ''' types with the same number could not be told apart.
    ''' </summary>
    Public Const CR_NOTE As Integer = 18
    Public Const QCMATERIAL_OUT As Integer = 34
    Public Const QCMATERIAL_IN As Integer = 33
    Public Const PURCHASE_REQUISITION As Integer = 32
    Public Const INDENT As Integer = 31
    Public Const WORK_ORDER As Integer = 30
    Public Const GATE_PASS_OUT As Integer = 29
    Public Const GATE_PASS_IN As Integer = 28
    Public Const PURCHASE_QUOTATION As Integer = 27
    Public Const SALE_QUOTATION As Integer = 26
    Public Const PAYMENT As Integer = 19
    Public Const PACKING_LIST As Integer = 35
    Public Const SALE As Integer = 9
    Public Const PURCHASE As Integer = 2
    Public Const SALE_RETURN As Integer = 3
    Public Const MATERIAL_RECEIPT As Integer = 4
    Public Const STOCK_TRANSFER As Integer = 5
    Public Const PRODUCTION As Integer = 6
    Public Const RECEIPT As Integer = 14
    Public Const STOCK_JOURNAL As Integer = 8
    Public Const DR_NOTE As Integer = 17
    Public Const PURCHASE_RETURN As Integer = 10
    Public Const MATERIAL_ISSUE As Integer = 11
    Public Const PSTK_VERIFICATION As Integer = 36
    Public Const PURCHASE_ORDER As Integer = 13
    Public Const CONTRA As Integer = 15
    Public Const JOURNAL As Integer = 16
    Public Const UNASSEMBLE As Integer = 7
    Public Const JOB_WORK_TRANSFER As Integer = 39
    Public Const INTERNAL_CHALLAN_OUT As Integer = 40
    Public Const INTERNAL_CHALLAN_IN As Integer = 41
    Public Const Job_Card_No As Integer = 42
    Public Const UNASSEMBLEPURCHASE As Integer = 700
    'Global Configration Saving Date 30/06/2011 For Sale or Purchase Voucher After save Bill exit

    Public SaveAfterVchcode As Long

    ''' <summary>
    ''' Master-type codes reuse numbers that voucher types already hold. For example, 2 is both
    ''' ConstMasterAcc and PURCHASE, so a code is only meaningful once you know which list it
    ''' belongs to.
    ''' </summary>
    Public Const ConstMasterAcc As Integer = 2
    Public Const ConstMasterAccGrp As Integer = 1
    Public Const ConstMasterItem As Integer = 6
    Public Const ConstMasterItemGrp As Integer = 5
    Public Const ConstMasterMC As Integer = 11
    Public Const ConstMasterMCGrp As Integer = 10
    Public Const ConstMasterCostCenter As Integer = 4
    Public Const ConstMasterCostCenterGrp As Integer = 3
    Public Const ConstMasterUnit As Integer = 8
    Public Const ConstMasterBSundry As Integer = 9
    Public Const ConstMasterSale_Type As Integer = 13
    Public Const ConstMasterPurc_Type As Integer = 14
    Public Const ConstMasterTaxCategory As Integer = 25
    Public Const ConstMasterAccCategory As Integer = 101
    Public Const ConstMasterItemCategoryBoth As Integer = 121
    Public Const ConstMasterSaleMan As Integer = 19
    Public Const ConstMasterTDSTCS As Integer = 201
    Public Const ConstMasterContact As Integer = 109
    Public Const ConstMasterContactGrp As Integer = 110
    Public Const ConstMasterCurrency As Integer = 7
    Public Const ConstMasterBOM As Integer = 15
    Public Const ConstMasterProcessMaster As Integer = 206
    Public Const ConstMasterProcessCategory As Integer = 207
    Public Const ConstMasterProcessBOM As Integer = 208
    Public Const ConstMasterWorker As Integer = 210
    Public Const ConstMasterWorkerGroup As Integer = 209
    Public Const ConstMasterMachine As Integer = 211
    Public Const ConstDisStructure As Integer = 30
    Public Const ConstMarkupStructure As Integer = 31
    Public Const ConstMasterState As Integer = 56
    Public Const ConstMasterCountry As Integer = 55

    Public Const ConstTransport As Integer = 70

    Public Const ConstMasterBin As Integer = 130
    Public Const ConstDefF3City As Integer = 114
    Public Const Master_StdNarr As Integer = 116
    Public Const STPTTaxMRPMode_Inclusive As Integer = 0
    Public Const STPTTaxMRPMode_OverAbove As Integer = 1

    'Defines constants for sales & purchase TaxationType Mst

    Public Const STPTTaxationType_SingleTaxVchWise As Integer = 0
    ''' <summary>
    ''' Several taxation types share a value: ReverseCharge and UnRegRCM are both 5, and ZeroRated
    ''' and TaxFree are both 6. Once stored, the value cannot show which name was meant, and in a
    ''' Select Case the first matching Case wins.
    ''' </summary>
    Public Const STPTTaxationType_MultiTaxVchWise As Integer = 1
    Public Const STPTTaxationType_MultiTaxItemWise As Integer = 2
    Public Const STPTTaxationType_Exempt As Integer = 3
    Public Const STPTTaxationType_NonGST As Integer = 4
    Public Const STPTTaxationType_ReverseCharge As Integer = 5
    Public Const STPTTaxationType_UnRegRCM As Integer = 5
    Public Const STPTTaxationType_ZeroRated As Integer = 6
    Public Const STPTTaxationType_TaxFree As Integer = 6
    Public Const STPTTaxationType_NilRated As Integer = 7
    Public Const STPTTaxationType_TaxPaid As Integer = 8
    Public Const STPTTaxationType_LumpSumDealer As Integer = 9
    ' TypeRegion ENUM (Local ,Inter State-Import, Export)
    Public Const STPTTypesRegion_Local As Integer = 0
    ''' <summary>
    ''' InterState, Export and Import all equal 1, so only two region values, 0 and 1, can be told
    ''' apart.
    ''' </summary>
    Public Const STPTTypesRegion_InterState As Integer = 1
    Public Const STPTTypesRegion_Export As Integer = 1
    Public Const STPTTypesRegion_Import As Integer = 1
    ' TypeTrans ENUM (STOCK TRANSFER, OTHERS,EXPORT- NORMAL DEEMED, SEZ UNIT)
    Public Const STPTTypeTrans_StockTransfer As Integer = 0
    Public Const STPTTypeTrans_Others As Integer = 1
    Public Const STPTTypeTrans_ExportNormal As Integer = 2
    Public Const STPTTypeTrans_DeemedExport As Integer = 3
    Public Const STPTTypeTrans_SezUnit As Integer = 4
    Public Const STPTTypeTrans_ImportNormal As Integer = 5
    'Zero Tax Type Constant Master
    Public Const ZeroTax_Exempt As Integer = 0
    ''' <summary>
    ''' These zero-tax codes number the same categories differently from the taxation types above.
    ''' Exempt is 0 here but 3 there, NonGST is 3 here but 4 there, and NilRated is 2 here but 7
    ''' there, so values must be translated between the two lists, not copied.
    ''' </summary>
    Public Const ZeroTax_ZeroRated As Integer = 1
    Public Const ZeroTax_NilRated As Integer = 2
    Public Const ZeroTax_NonGST As Integer = 3
    Public Const ZeroTax_Taxable As Integer = 4
    Public Const ZeroTax_ReverseCharge As Integer = 5
    Public Const ZeroTax_UnRegRCM As Integer = 6

    ''' <summary>
    ''' Barcode formats, like the bill-sundry lists below, are ordinary Public variables rather than
    ''' Const. Any code can overwrite them, and they cannot appear in a Const or Enum initialiser.
    ''' </summary>
    Public BarcodeFormat_AlphaNumeric As Integer = 0
    Public BarcodeFormat_Numeric As Integer = 1
    Public BarcodeFormat_Continuous_Mode As Integer = 2

    Public BSNature_Others As Integer = 0
    ''' <summary>
    ''' Bill-sundry natures run from 0 to 20 with no repeats.
    ''' </summary>
    Public BSNature_VAT As Integer = 1
    Public BSNature_CST As Integer = 2
    Public BSNature_AddTaxSchgonVAT As Integer = 3
    Public BSNature_CGST As Integer = 4
    Public BSNature_SGST As Integer = 5
    Public BSNature_IGST As Integer = 6
    Public BSNature_CessonGST As Integer = 7
    Public BSNature_AddCessonGST As Integer = 8

    Public BSNature_BED As Integer = 9
    Public BSNature_OED As Integer = 10

    Public BSNature_EduCessonExcise As Integer = 11
    Public BSNature_SHECessonExcise As Integer = 12

    Public BSNature_ServiceTax As Integer = 13
    Public BSNature_SBConServiceTax As Integer = 14
    Public BSNature_KKConServiceTax As Integer = 15
    Public BSNature_EduCessonServiceTax As Integer = 16
    Public BSNature_SHECessonServiceTax As Integer = 17

    Public BSNature_Discount As Integer = 18
    Public BSNature_CostofProduction As Integer = 19
    Public BSNature_TCS As Integer = 20

    Public BSPerAppOn_NettBillAmount As Integer = 0
    Public BSPerAppOn_ItemsBasicAmount As Integer = 1
    Public BSPerAppOn_MRPGrandtotal As Integer = 2 'Added on 25/02/2011
    Public BSPerAppOn_TaxableAmount As Integer = 3
    Public BSPerAppOn_PreviousBSunAmount As Integer = 4
    Public BSPerAppOn_OtherBillSundry As Integer = 5
    Public BSPerAppOn_NotionalAmount As Integer = 6
    Public BSPerAppOn_Selective As Integer = 7
    'Changed from BSPerAppOn_MRPTotal To BSPerAppOn_NotionalAmount on 19/01/2011

    Public YesNoClick As Integer = 0
    ' Fallback decimal places for main quantities when Configuration2 has no item row.
    Public gDecValue As Integer = 2

    Public Enum Vouchers
        ''' <summary>
        ''' Enum members take their values from the constants above, so Purchase1 is 2, JournalVch
        ''' is 16, DebitNote is 17 and CRNote is 18. Changing one of those constants changes the
        ''' enum with it.
        ''' </summary>
        Purchase1 = PURCHASE
        JournalVch = JOURNAL
        DebitNote = DR_NOTE
        CRNote = CR_NOTE
    End Enum

    Public Enum Masters
        Locality = ConstMasterState
    End Enum

    ''' <summary>
    ''' Converts text to Double and returns 0 instead of raising an error. Nothing, empty text and
    ''' the literal NaN become 0 first. When NumDeci is above 0, FormatNumber rounds and formats the
    ''' text and CDbl parses it back: under a culture that groups digits with commas, 1234.567 with
    ''' NumDeci 2 becomes 1,234.57 and then 1234.57. Text that CDbl cannot parse, such as abc, jumps
    ''' to L0 and yields 0.
    ''' </summary>
    Public Function KP_DoubleValue(ByVal tmpDoubleValue As String, Optional ByVal NumDeci As Integer = 0) As Double
        On Error GoTo L0

        If tmpDoubleValue = "" Or tmpDoubleValue = "NaN" Or Len(tmpDoubleValue) = 0 Then
            tmpDoubleValue = 0
        End If

        If NumDeci = 0 Then
            KP_DoubleValue = CDbl(tmpDoubleValue)
        Else
            KP_DoubleValue = CDbl(FormatNumber(tmpDoubleValue, NumDeci))
        End If
        Exit Function
L0:
        KP_DoubleValue = 0

        Exit Function
    End Function

    ''' <summary>
    ''' Converts text to Long through Val, which reads only the leading number and ignores spaces:
    ''' 12abc gives 12, 1 2 gives 12, and abc gives 0. CLng then rounds to even, so 3.7 gives 4 and
    ''' 2.5 gives 2. A value beyond the Long range makes CLng raise an overflow, which L0 turns into
    ''' 0.
    ''' </summary>
    Public Function KP_LongValue(ByVal tmpLongValue As String) As Long
        On Error GoTo L0
        If tmpLongValue = "" Or Len(tmpLongValue) = 0 Then
            tmpLongValue = "0"
        End If
        KP_LongValue = CLng(Val(tmpLongValue))
        Exit Function
L0:
        KP_LongValue = 0
        Exit Function
    End Function
    ''' <summary>
    ''' Returns -1 for Y or y and 0 for anything else, because under Option Strict Off True converts
    ''' to the Integer -1, not 1. A caller comparing the result with 1 will never match.
    ''' </summary>
    Public Function KP_YesNoValue(ByVal YesNo As String) As Integer
        If UCase(YesNo) = "Y" Then
            KP_YesNoValue = True
        Else
            KP_YesNoValue = False
        End If
    End Function
End Module
