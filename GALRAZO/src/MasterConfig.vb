Imports System.Globalization

''' <summary>
''' The add-on the import tool saves masters through. It opens the target company, compares the
''' source company's configuration with the target's, and writes each master into Master1 and
''' its side tables in the columns NewMasterService, MasterService and InventryVchRegenrate read
''' them from. The account, item, tax category, salesman and sale/purchase type structures are
''' the ones NewMasterService declares. Every Set...Master returns "Saved" or the error text and
''' leaves the saved code (0 on failure) in AfterSaveMasterCode. A MasterCode above 0 rewrites
''' that master under its own code; 0 adds a new master, unless one of that name and type exists.
''' </summary>
Public Class MasterConfig
    Inherits NewMasterService

    Public Enum TaxTypes
        CST_Tax = 2
    End Enum

    ''' <summary>
    ''' Saved by SetAccountGrpMaster through SetGroup. PrimaryGrp goes to Master1 B1 and UnderGrp to
    ''' ParentGrp, and the name doubles as the print name.
    ''' </summary>
    Public Structure udtMasterAccGrp
        Dim MasterCode As Long
        Dim Name As String
        Dim AliasName As String
        Dim PrimaryGrp As Boolean
        Dim UnderGrp As Long
    End Structure

    ''' <summary>
    ''' Same layout as the account group, saved by SetItemGrpMaster under the item group master
    ''' type.
    ''' </summary>
    Public Structure udtMasterItemGrp
        Dim MasterCode As Long
        Dim Name As String
        Dim AliasName As String
        Dim PrimaryGrp As Boolean
        Dim UnderGrp As Long
    End Structure

    ''' <summary>
    ''' Same layout again, saved by SetMCGrpMaster under the material centre group master type.
    ''' </summary>
    Public Structure udtMasterMCGrp
        Dim MasterCode As Long
        Dim Name As String
        Dim AliasName As String
        Dim PrimaryGrp As Boolean
        Dim UnderGrp As Long
    End Structure

    ''' <summary>
    ''' The only master structure that carries its own MasterType. SetGeneralMaster writes whatever
    ''' type it holds, with parent group 0.
    ''' </summary>
    Public Structure udtMasterGeneral
        Dim MasterCode As Long
        Dim MasterType As Integer
        Dim Name As String
        Dim AliasName As String
        Dim PrintName As String
    End Structure

    ''' <summary>
    ''' GSTEReturn, EWayBill and EInvoice go to Master1 T1, T2 and T3.
    ''' </summary>
    Public Structure udtMasterUnit
        Dim MasterCode As Long
        Dim Name As String
        Dim AliasName As String
        Dim PrintName As String
        Dim GSTEReturn As String
        Dim EWayBill As String
        Dim EInvoice As String
    End Structure

    ''' <summary>
    ''' Group becomes the parent group, StockAccount goes to V1 and ReflectBSheet to B1. The four
    ''' address lines go to T1 to T4 and Pincode to T5.
    ''' </summary>
    Public Structure udtMasterMC
        Dim MasterCode As Long
        Dim Name As String
        Dim AliasName As String
        Dim PrintName As String
        Dim StockAccount As Long
        Dim Group As Long
        Dim ReflectBSheet As Boolean
        Dim Add1 As String
        Dim Add2 As String
        Dim Add3 As String
        Dim Add4 As String
        Dim Pincode As String
    End Structure

    ''' <summary>
    ''' One BomMaster row: Type 1 is a raw material consumed, 2 a by-product, 3 a bill sundry.
    ''' </summary>
    Public Structure udtMasterBOMDetails
        ''' <summary>
        ''' YesNo goes to BomMaster B1 and ParamYesNo to B2. A row with MasterCode 0 is an unused
        ''' slot and is not saved.
        ''' </summary>
        Dim SrNo As Integer
        Dim Type As Integer
        Dim MasterCode As Long
        Dim Qty As Double
        Dim Unit As Long
        Dim YesNo As Boolean
        Dim SubBom As Long
        Dim ParamYesNo As Boolean
        Dim Param1 As String
        Dim Param2 As String
        Dim Param3 As String
        Dim Param4 As String
        Dim Param5 As String
        Dim BomType As Integer
        Dim WastageQty As Double
        Dim WastageUnit As Long
    End Structure

    ''' <summary>
    ''' The three detail arrays all go to the one BomMaster table. Each row's Type is written as the
    ''' row holds it, not derived from the array it came from, so callers must set it. Every detail
    ''' row also gets the header's ItemProduce.
    ''' </summary>
    Public Structure udtMasterBOM
        Dim MasterCode As Long
        Dim Name As String
        Dim AliasName As String
        Dim BOMParam1 As String
        Dim BOMParam2 As String
        Dim BOMParam3 As String
        Dim BOMParam4 As String
        Dim BOMParam5 As String
        Dim ItemProduce As Long
        Dim Unit As Long
        Dim Qty As Double
        Dim DefaultMCGenerate As Long
        Dim DefaultMCConsume As Long
        Dim MarkupStructure As Long
        Dim CompoundMarkup As String
        Dim EnableParameter As Boolean
        Dim EnableMCGenerate As Boolean
        Dim EnableMCConsume As Boolean
        Dim ProcessMaster As Long
        Dim udtMasterBOMRawConsumedDetails() As udtMasterBOMDetails
        Dim udtMasterBOMByProductDetails() As udtMasterBOMDetails
        Dim udtMasterBOMBillSundryDetails() As udtMasterBOMDetails
    End Structure

    ''' <summary>
    ''' SetBillSundryMaster and LoadBSundryMaster share one field-to-column map. Changing one side
    ''' without the other breaks the round trip.
    ''' </summary>
    Public Structure udtMasterBillSundry
        Dim MasterCode As Long
        Dim Name As String
        Dim AliasName As String
        Dim PrintName As String
        Dim Type As Integer
        Dim Nature As Integer
        Dim BSFedAs As Integer
        Dim BSPercentAppliedOn As Integer
        Dim BSCalculatedOn As Integer
        Dim DefaultValue As Double
        Dim SubTotalHeading As String
        Dim ConsolidateBSAmt As Boolean
        Dim PrvBSNo As Integer
        Dim BSCalAccount As Long
        Dim RoundOffBS As Boolean
        Dim RoundOffBSLimit As Integer
        Dim RoundOffNearTo As Double
        Dim AffectGoodsInSale As Boolean
        Dim AffectGoodsInPurchase As Boolean
        Dim AffectGoodsInMatIssue As Boolean
        Dim AffectGoodsInMatReceipt As Boolean
        Dim AffectGoodsInStkTransfer As Boolean
        Dim SaleAffectAccounting As Boolean
        Dim SaleSpcAccHere As Boolean
        Dim SaleAdjustInAmt As Boolean
        Dim SaleSpcPartyHere As Boolean
        Dim SaleAdjustPartyAmt As Boolean
        Dim SaleAccHeadPost As Long
        Dim SalePartyHeadPost As Long
        Dim PurAffectAccounting As Boolean
        Dim PurSpcAccHere As Boolean
        Dim PurAdjustInAmt As Boolean
        Dim PurSpcPartyHere As Boolean
        Dim PurAdjustPartyAmt As Boolean
        Dim PurAccHeadPost As Long
        Dim PurPartyHeadPost As Long
    End Structure

    ''' <summary>
    ''' Overwritten by every Set...Master call: the new or rewritten code on success, 0 on failure.
    ''' Read it before the next call on the same instance.
    ''' </summary>
    Public AfterSaveMasterCode As Long
    ''' <summary>
    ''' Filled by CheckConfig as "feature!source value!target value" from slot 1 on; UDT_COunt is
    ''' one past the last slot filled.
    ''' </summary>
    Public UDT_MismatchConfig(999) As String
    ''' <summary>
    ''' After CheckConfig the number of mismatches is UDT_COunt - 1, so two differing features leave
    ''' it at 3.
    ''' </summary>
    Public UDT_COunt As Long

#Region "Company"

    ''' <summary>
    ''' ConnString opens the year database and DbConstring the company database. Returns
    ''' "Sucess" or the error text.
    ''' </summary>
    Public Function ActivateAddOn(ByVal ConnString As String, ByVal DbConstring As String, ByVal KPModel As String) As String
        ' KP_Model is set before the connections are opened, so it stays set even when activation
        ' returns an error text.
        KP_Model = KPModel
        Return New AccountingVoucherUDT().ActivateAddOn(ConnString, DbConstring)
    End Function

    Public Function DeActivateAddOn() As Boolean
        ' Returns whatever C_CI.DeActiveDatase reports.
        Return C_CI.DeActiveDatase()
    End Function

    ''' <summary>
    ''' Compacts the Jet file SourcePath into DestPath and puts the compacted copy in its place.
    ''' </summary>
    Public Sub CompactDatabase(ByVal SourcePath As String, ByVal DestPath As String, ByVal DBPassword As String)
        ' Created late-bound through COM, so JRO must be registered on the machine and its members
        ' are resolved at run time.
        Dim JetEngine As Object = CreateObject("JRO.JetEngine")
        ' JRO refuses to compact onto an existing file, so any leftover copy at DestPath is
        ' removed first.
        If IO.File.Exists(DestPath) Then IO.File.Delete(DestPath)
        ' The same password is given for both files, so the compacted copy keeps it.
        JetEngine.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & SourcePath & ";Jet OLEDB:Database Password=" & DBPassword, _
                                  "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DestPath & ";Jet OLEDB:Database Password=" & DBPassword)
        ' The original is overwritten only after compaction succeeds; an exception above leaves
        ' SourcePath untouched.
        IO.File.Copy(DestPath, SourcePath, True)
        ' DestPath serves only as a working copy and is gone after the call.
        IO.File.Delete(DestPath)
    End Sub

    ''' <summary>
    ''' Reads the source company's configuration file, a root element holding one element per
    ''' feature with True or False as its text, and lists each feature whose value differs from
    ''' the target company's setting. Features the file leaves out are not compared.
    ''' </summary>
    Public Sub CheckConfig(ByVal ConfigXMLPath As String)
        Dim Doc As New Xml.XmlDocument
        ' A missing or malformed file throws here, before any mismatch is recorded.
        Doc.Load(ConfigXMLPath)
        ' Target-company settings, read once and compared below.
        Dim Acc As ConfigurationInfo.udtAccountConfiguration = c_config.LoadConfigAccount()
        Dim Gst As ConfigurationInfo.udtGSTInfoConfiguration = c_config.LoadConfigGSTInfo()
        Dim Inv As ConfigurationInfo.udtInventoryConfiguration = c_config.LoadConfigInventory()
        ' Element name in the file, caption in the mismatch list, target setting.
        Dim Features(,) As Object = {{"EnableGST", "GST", Gst.EnableGST}, _
            {"ItemLevelMC", "Item Level Material Centre", Inv.udtInvMultiGodownDet.EnableItemLevelMC}, _
            {"NonPartyBillByBill", "Bill By Bill For Non-Party Accounts", Acc.udtAccountBillByBillConfigDet.MaintainNonPartyAccBillByBill}, _
            {"SalesmanCommission", "Post Salesman Commission", Acc.udtAccountSalesManConfigDet.SMPostCommAcc}, _
            {"AllocateCostFactors", "Allocate Expenses To Items", Inv.AllocateCostFactors}}
        ' Reset at each call, so the list restarts at slot 1.
        UDT_COunt = 1
        For i As Integer = 0 To Features.GetUpperBound(0)
            ' The element name acts as an XPath relative to the root, so only direct children of
            ' the root are found.
            Dim Node As Xml.XmlNode = Doc.DocumentElement.SelectSingleNode(Features(i, 0))
            ' CBool accepts True and False in any letter case, and numeric text such as 1 or 0.
            ' Other text, such as yes, throws and ends the check with only the slots filled so
            ' far.
            If Node IsNot Nothing AndAlso CBool(Node.InnerText.Trim) <> CBool(Features(i, 2)) Then
                ' Example: a file holding False under EnableGST while the target has GST on gives
                ' "GST!False!True".
                UDT_MismatchConfig(UDT_COunt) = Features(i, 1) & "!" & CBool(Node.InnerText.Trim) & "!" & CBool(Features(i, 2))
                UDT_COunt = UDT_COunt + 1
            End If
        Next
    End Sub

#End Region

#Region "Masters"

    Public Function SetAccountGrpMaster(ByVal Master As udtMasterAccGrp, ByVal CurrentUser As String) As String
        Return SetGroup(Master.MasterCode, ConstMasterAccGrp, Master.Name, Master.AliasName, Master.PrimaryGrp, Master.UnderGrp)
    End Function

    Public Function SetItemGrpMaster(ByVal Master As udtMasterItemGrp, ByVal CurrentUser As String) As String
        Return SetGroup(Master.MasterCode, ConstMasterItemGrp, Master.Name, Master.AliasName, Master.PrimaryGrp, Master.UnderGrp)
    End Function

    Public Function SetMCGrpMaster(ByVal Master As udtMasterMCGrp, ByVal CurrentUser As String) As String
        Return SetGroup(Master.MasterCode, ConstMasterMCGrp, Master.Name, Master.AliasName, Master.PrimaryGrp, Master.UnderGrp)
    End Function

    ''' <summary>
    ''' Shared writer for the three group masters. The alias is taken as given, the print name
    ''' equals the name, ParentGrp comes from UnderGrp and B1 from PrimaryGrp.
    ''' </summary>
    Private Function SetGroup(ByVal Code As Long, ByVal MasterType As Integer, ByVal Name As String, ByVal AliasName As String, ByVal PrimaryGrp As Boolean, ByVal UnderGrp As Long) As String
        On Error GoTo Fail
        ' Code is passed ByRef, so a newly drawn code is back in Code before Saved records it.
        SaveMaster1(Code, MasterType, Name, AliasName, Name, UnderGrp, "B1", PrimaryGrp)
        Return Saved(Code)
' Reached on any error raised in SaveMaster1 or SqlInsert, including the duplicate-name check.
Fail:
        Return Failed()
    End Function

    Public Function SetGeneralMaster(ByVal Master As udtMasterGeneral, ByVal CurrentUser As String) As String
        On Error GoTo Fail
        Dim Code As Long = Master.MasterCode
        SaveMaster1(Code, Master.MasterType, Master.Name, Master.AliasName, Master.PrintName, 0)
        Return Saved(Code)
Fail:
        Return Failed()
    End Function

    Public Function SetUnitMaster(ByVal Master As udtMasterUnit, ByVal CurrentUser As String) As String
        On Error GoTo Fail
        Dim Code As Long = Master.MasterCode
        SaveMaster1(Code, ConstMasterUnit, Master.Name, Master.AliasName, Master.PrintName, 0, "T1", Master.GSTEReturn, "T2", Master.EWayBill, "T3", Master.EInvoice)
        Return Saved(Code)
Fail:
        Return Failed()
    End Function

    ''' <summary>
    ''' A material centre gets a default bin (master type 130 with V1 the centre and B2 set), which
    ''' MasterMC2BinDefCode finds for stock entries, unless it already has one.
    ''' </summary>
    Public Function SetMCMaster(ByVal Master As udtMasterMC, ByVal CurrentUser As String) As String
        On Error GoTo Fail
        Dim Code As Long = Master.MasterCode
        SaveMaster1(Code, ConstMasterMC, Master.Name, Master.AliasName, Master.PrintName, Master.Group, "V1", Master.StockAccount, "B1", Master.ReflectBSheet, _
                    "T1", Master.Add1, "T2", Master.Add2, "T3", Master.Add3, "T4", Master.Add4, "T5", Master.Pincode)
        ' The check runs after the centre is written, with Code already holding its final code. A
        ' rewritten centre that already has a default bin keeps that bin unchanged, including its
        ' name.
        If C_MS.MasterMC2BinDefCode(Code) = 0 Then
            ' Code 0 makes SaveMaster1 draw a fresh code for the bin, which is named after the
            ' centre.
            SaveMaster1(0, ConstMasterBin, Master.Name, "", Master.Name, 0, "V1", Code, "B2", True)
        End If
        Return Saved(Code)
Fail:
        Return Failed()
    End Function

    Public Function SetSaleManMaster(ByVal Master As udtMasterSalesMan, ByVal CurrentUser As String) As String
        On Error GoTo Fail
        Dim Code As Long = Master.MasterCode
        With Master
            ' Addresses and contact fields take T1 to T7 and the two flags B1 and B2. The
            ' commission and posting settings take V1 to V13 in field order.
            SaveMaster1(Code, ConstMasterSaleMan, .Name, .AliasName, .PrintName, 0, "T1", .Add1, "T2", .Add2, "T3", .Add3, "T4", .Add4, "T5", .Email, "T6", .MobNo, "T7", .Telno, _
                        "B1", .CommDetails, "B2", .CommFrz, "V1", .Commision, "V2", .CommMode, "V3", .SalesManCreditAcc, "V4", .SalesManDebitPurAcc, "V5", .SalesManDebitPurAmt, _
                        "V6", .SalesManDebitSaleAcc, "V7", .SalesManDebitSaleAmt, "V8", .SalesManType, "V9", .SalesManAppliedOn, "V10", .SalesManDebitReceiptMode, _
                        "V11", .SalesManDebitReceiptAcc, "V12", .SalesManDebitPaymentMode, "V13", .SalesManDebitPaymentAcc)
        End With
        Return Saved(Code)
Fail:
        Return Failed()
    End Function

    Public Function SetSaleTypeMaster(ByVal Master As udtMasterSalePurchaseType, ByVal CurrentUser As String) As String
        Return SetSalePurType(Master, ConstMasterSale_Type)
    End Function

    Public Function SetPurchaseTypeMaster(ByVal Master As udtMasterSalePurchaseType, ByVal CurrentUser As String) As String
        Return SetSalePurType(Master, ConstMasterPurc_Type)
    End Function

    ''' <summary>
    ''' Sale and purchase types share one layout and differ only in master type. The alias is left
    ''' empty and the name doubles as the print name.
    ''' </summary>
    Private Function SetSalePurType(ByVal Master As udtMasterSalePurchaseType, ByVal MasterType As Integer) As String
        On Error GoTo Fail
        Dim Code As Long = Master.MasterCode
        With Master
            SaveMaster1(Code, MasterType, .Name, "", .Name, 0, "V1", .AccInfo, "V2", .GoodsAcc, "V3", .ServiceAcc, "V4", .TaxType, "V5", .Region, "V6", .TypeTrans, "V7", .TaxRate, _
                        "V8", .CGST, "V9", .SGST, "V10", .IGST, "V11", .Cess, "V12", .AdCess, "V14", .CalTaxOn, "V15", .TaxMRPMode, "V16", .TaxAccCGST, "V17", .TaxAccSGST, _
                        "V18", .TaxAccIGST, "B2", .CalMRP, "B3", .TaxInclu, "T1", .InvHeading, "T2", .InvDescription)
        End With
        Return Saved(Code)
Fail:
        Return Failed()
    End Function

    Public Function SetTaxCategoryMaster(ByVal Master As udtMasterTaxCategory, ByVal CurrentUser As String) As String
        On Error GoTo Fail
        Dim Code As Long = Master.MasterCode
        With Master
            SaveMaster1(Code, ConstMasterTaxCategory, .Name, "", .Name, 0, "V1", .Type, "V2", .TaxIGST, "V3", .TaxSGST, "V4", .TaxCGST, "V5", .ZeroTaxType, "V6", .CalTaxOn, _
                        "V7", .ZeroTax, "V8", .BasisAppOn, "V9", .BasisCondition, "V10", .BasisAmt, "V11", .BasisIGST, "V12", .BasisCGST, "V13", .BasisSGST, "V14", .StockAccount, _
                        "V15", .CessPer, "V17", .ACessPer, "B1", .TaxOnMRP, "B2", .TaxChange, "B3", .EnableGrid, "T1", .TaxMRPName)
        End With
        ' Runs after the Master1 write, so Code is already final. The whole change-tax list is
        ' replaced each time, and rows with SrNo 0 are skipped.
        KP_DBFY_Conn.Execute("Delete From TaxCateChangeTax Where MasterCode = " & Code)
        If Master.Info IsNot Nothing Then
            For Each R As udtMasterCateTaxChange In Master.Info
                If R.SrNo = 0 Then Continue For
                SqlInsert("TaxCateChangeTax", "MasterCode", Code, "SrNo", R.SrNo, "WEF", R.WEF, "IGSTTax", R.IGSTPer, "CGSTTax", R.CGSTPer, "SGSTTax", R.SGSTPer, _
                          "TaxType", R.TaxType, "PriceBaseTaxBasis", R.PriceBaseTaxBasis)
            Next
        End If
        Return Saved(Code)
Fail:
        Return Failed()
    End Function

    Public Function SetBillSundryMaster(ByVal Master As udtMasterBillSundry, ByVal CurrentUser As String) As String
        On Error GoTo Fail
        Dim Code As Long = Master.MasterCode
        With Master
            ' V5 and V8 hold the sale account and sale party heads, while V6 and V7 hold the
            ' purchase account and purchase party heads, in that crossed order. LoadBSundryMaster
            ' reads them back the same way.
            SaveMaster1(Code, ConstMasterBSundry, .Name, .AliasName, .PrintName, 0, "V1", .Type, "V2", .Nature, "V3", .BSFedAs, "V4", .BSPercentAppliedOn, _
                        "V5", .SaleAccHeadPost, "V6", .PurAccHeadPost, "V7", .PurPartyHeadPost, "V8", .SalePartyHeadPost, "V9", .DefaultValue, "V10", .PrvBSNo, _
                        "V11", .BSCalAccount, "V12", .RoundOffBSLimit, "V13", .RoundOffNearTo, "V14", .BSCalculatedOn, _
                        "B1", .AffectGoodsInSale, "B2", .AffectGoodsInPurchase, "B3", .AffectGoodsInMatIssue, "B4", .AffectGoodsInMatReceipt, "B5", .AffectGoodsInStkTransfer, _
                        "B6", .ConsolidateBSAmt, "B7", .RoundOffBS, "B8", .SaleAffectAccounting, "B9", .SaleSpcAccHere, "B10", .SaleAdjustInAmt, "B11", .SaleSpcPartyHere, _
                        "B12", .SaleAdjustPartyAmt, "B13", .PurAffectAccounting, "B14", .PurSpcAccHere, "B15", .PurAdjustInAmt, "B16", .PurSpcPartyHere, _
                        "B17", .PurAdjustPartyAmt, "T1", .SubTotalHeading)
        End With
        Return Saved(Code)
Fail:
        Return Failed()
    End Function

    ''' <summary>
    ''' Reads a bill sundry master back from the columns SetBillSundryMaster writes. An unknown code
    ''' gives an empty structure.
    ''' </summary>
    Public Shared Function LoadBSundryMaster(ByVal Master_Code As Long) As udtMasterBillSundry
        ' The row is matched on Code alone, whatever its master type.
        Dim Rs As ADODB.Recordset = C_EQ.RunSqlQueryReturn("SELECT * FROM Master1 where Code = " & Master_Code & " ", 1)
        If Rs.EOF Then Exit Function
        With LoadBSundryMaster
            .MasterCode = Master_Code
            ' Every column read here must hold a value; a Null cannot be converted to the field's
            ' String, number or Boolean type and throws.
            .Name = Rs.Fields("Name").Value
            .AliasName = Rs.Fields("Alias").Value
            .PrintName = Rs.Fields("PrintName").Value
            ' The V, B and T columns map back exactly as SetBillSundryMaster writes them.
            .Type = Rs.Fields("V1").Value
            .Nature = Rs.Fields("V2").Value
            .BSFedAs = Rs.Fields("V3").Value
            .BSPercentAppliedOn = Rs.Fields("V4").Value
            .SaleAccHeadPost = Rs.Fields("V5").Value
            .PurAccHeadPost = Rs.Fields("V6").Value
            .PurPartyHeadPost = Rs.Fields("V7").Value
            .SalePartyHeadPost = Rs.Fields("V8").Value
            .DefaultValue = Rs.Fields("V9").Value
            .PrvBSNo = Rs.Fields("V10").Value
            .BSCalAccount = Rs.Fields("V11").Value
            .RoundOffBSLimit = Rs.Fields("V12").Value
            .RoundOffNearTo = Rs.Fields("V13").Value
            .BSCalculatedOn = Rs.Fields("V14").Value
            .AffectGoodsInSale = Rs.Fields("B1").Value
            .AffectGoodsInPurchase = Rs.Fields("B2").Value
            .AffectGoodsInMatIssue = Rs.Fields("B3").Value
            .AffectGoodsInMatReceipt = Rs.Fields("B4").Value
            .AffectGoodsInStkTransfer = Rs.Fields("B5").Value
            .ConsolidateBSAmt = Rs.Fields("B6").Value
            .RoundOffBS = Rs.Fields("B7").Value
            .SaleAffectAccounting = Rs.Fields("B8").Value
            .SaleSpcAccHere = Rs.Fields("B9").Value
            .SaleAdjustInAmt = Rs.Fields("B10").Value
            .SaleSpcPartyHere = Rs.Fields("B11").Value
            .SaleAdjustPartyAmt = Rs.Fields("B12").Value
            .PurAffectAccounting = Rs.Fields("B13").Value
            .PurSpcAccHere = Rs.Fields("B14").Value
            .PurAdjustInAmt = Rs.Fields("B15").Value
            .PurSpcPartyHere = Rs.Fields("B16").Value
            .PurAdjustPartyAmt = Rs.Fields("B17").Value
            .SubTotalHeading = Rs.Fields("T1").Value
        End With
    End Function

    Public Function SetBomMaster(ByVal Master As udtMasterBOM, ByVal CurrentUser As String) As String
        On Error GoTo Fail
        Dim Code As Long = Master.MasterCode
        With Master
            SaveMaster1(Code, ConstMasterBOM, .Name, .AliasName, .Name, 0, "V1", .ItemProduce, "V2", .Unit, "V3", .Qty, "V4", .DefaultMCGenerate, "V5", .DefaultMCConsume, _
                        "V6", .MarkupStructure, "V7", .ProcessMaster, "B1", .EnableParameter, "B2", .EnableMCGenerate, "B3", .EnableMCConsume, "T1", .BOMParam1, "T2", .BOMParam2, _
                        "T3", .BOMParam3, "T4", .BOMParam4, "T5", .BOMParam5, "T6", .CompoundMarkup)
        End With
        ' Runs after the Master1 write, so Code is final. All detail rows of the BOM are replaced
        ' each time.
        KP_DBFY_Conn.Execute("Delete From BomMaster Where BomCode = " & Code)
        ' Walks the raw material, by-product and bill sundry arrays in that order, skipping any
        ' array left Nothing.
        For Each Rows As udtMasterBOMDetails() In New udtMasterBOMDetails()() {Master.udtMasterBOMRawConsumedDetails, Master.udtMasterBOMByProductDetails, Master.udtMasterBOMBillSundryDetails}
            If Rows Is Nothing Then Continue For
            For Each R As udtMasterBOMDetails In Rows
                If R.MasterCode = 0 Then Continue For
                ' BSFedOn is always written as empty text.
                SqlInsert("BomMaster", "BomCode", Code, "ItemProduce", Master.ItemProduce, "Srno", R.SrNo, "Type", R.Type, "MasterCode", R.MasterCode, "Qty", R.Qty, "unit", R.Unit, _
                          "B1", R.YesNo, "SubBom", R.SubBom, "BSFedOn", "", "B2", R.ParamYesNo, "Param1", R.Param1, "Param2", R.Param2, "Param3", R.Param3, "Param4", R.Param4, _
                          "Param5", R.Param5, "BomType", R.BomType, "WastageQty", R.WastageQty, "WastageUnit", R.WastageUnit)
            Next
        Next
        Return Saved(Code)
Fail:
        Return Failed()
    End Function

    ''' <summary>
    ''' Master1 takes the columns LoadAccMaster reads; V12 takes the opening balance signed the way
    ''' the balance queries add it to Tran2.V3 (debit negative). The opening bill references go to
    ''' MasterOpening with VchCode 0.
    ''' </summary>
    Public Function SetAccountMaster(ByVal Master As udtMasterAcc, ByVal CurrentUser As String) As String
        On Error GoTo Fail
        Dim Code As Long = Master.MasterCode
        With Master
            ' V12 example: OpnBal 500 with OpnBalDRCR 1 is stored as -500, and with any other
            ' OpnBalDRCR as 500. V1 keeps the unsigned 500 and V6 the side. The state and country
            ' codes are each written to two columns, as are their alternate-address counterparts.
            SaveMaster1(Code, ConstMasterAcc, .Name, .AliasName, .PrintName, .UnderGrp, "V1", .OpnBal, "V2", .CountryName, "V3", .CreditDayPur, "V4", .CreditDaySale, _
                        "V5", .DefaultSaleType, "V6", .OpnBalDRCR, "V7", .PrvBal, "V8", .PrvBalDRCR, "V9", .DefaultPurcType, "V10", .StateName, "V11", .TypeDealer, _
                        "V12", IIf(.OpnBalDRCR = 1, -.OpnBal, .OpnBal), "V14", .StateNameAlt, "V15", .CountryNameAlt, "V18", .City, "V19", .StateName, "V20", .CountryName, _
                        "V21", .CityAlt, "V22", .StateNameAlt, "V23", .CountryNameAlt, "V25", .TaxType, "V37", .BankName, "V38", .udtSalemanDetails.SalesmanName1, _
                        "V39", .udtSalemanDetails.Mode1, "V40", .udtSalemanDetails.Commission1, "T1", .AadhaarNo, "T2", .Add1, "T3", .Add2, "T4", .Add3, "T5", .Add4, _
                        "T6", .ContactPerson, "T7", .CSTNo, "T8", .EMAil, "T9", .Fax, "T10", .GSTIN, "T11", .IECode, "T12", .ITPan, "T13", .Station, "T14", .TelNo, _
                        "T16", .Transport, "T17", .Ward, "T18", .MobileNo, "T19", .MobileNoAlt, "T20", .Skype, "T22", .LSTNo, "T24", .AddAlt1, "T25", .AddAlt2, "T26", .AddAlt3, _
                        "T27", .AddAlt4, "T28", .TelNoAlt, "T29", .ContactPersonAlt, "T30", .EMAilAlt, "T31", .SkypeAlt, "T33", .DrugLic1, "T34", .DrugLic2, "T37", .BankAccNo, _
                        "T39", .IFSCCode, "T51", .OptFld1, "T52", .OptFld2, "T53", .OptFld3, "T54", .OptFld4, "T55", .OptFld5, "T56", .OptFld6, "T57", .OptFld7, "T58", .OptFld8, _
                        "T59", .OptFld9, "T60", .OptFld10, "T71", .PinCode, "T72", .Distance, "B1", .BillByBill, "B2", .FreezePurType, "B3", .FreezeSaleType, _
                        "B4", .SpcDefPurType, "B5", .SpcDefSaleType, "B14", .udtSalemanDetails.SpecifySalesman1, "B17", .SpcSalesman)
        End With
        ' Only the opening references (VchCode 0) of this account are cleared; references written
        ' by vouchers stay.
        KP_DBFY_Conn.Execute("Delete From MasterOpening Where VchCode = 0 and MasterCode = " & Code)
        If Master.OpnInfoMultiCurr IsNot Nothing Then
            ' Every currency's references are saved under this account's code with VchCode and
            ' VchType 0, whatever MasterCode each reference holds. SaveBillRef skips unused slots.
            For Each Curr As udtMasterMultiCurrOp In Master.OpnInfoMultiCurr
                If Curr.AccRef Is Nothing Then Continue For
                For Each R As AccountingVoucherUDT.udtMasterOpn In Curr.AccRef
                    SaveBillRef(R, Code, 0, 0)
                Next
            Next
        End If
        Return Saved(Code)
Fail:
        Return Failed()
    End Function

    ''' <summary>
    ''' Master1 takes the columns LoadItemMaster reads. Opening stock goes to MasterOpnItem per
    ''' material centre and, per bin, to MasterBinItem, BatchDetails, ItemParameterDetails and
    ''' ItemSerialNumer with VchCode 0; critical levels go to ItemCriticalLevel.
    ''' </summary>
    Public Function SetItemMaster(ByVal Master As udtMasterItem, ByVal CurrentUser As String) As String
        On Error GoTo Fail
        Dim Code As Long = Master.MasterCode
        With Master
            SaveMaster1(Code, ConstMasterItem, .Name, .AliasName, .PrintName, .UnderGrp, "V1", .MainUnit, "V2", .MainOpnStkValue, "V3", .MainOpnBal, "V4", .AltUnit, _
                        "V5", .AltConFact, "V7", .AltOpnBal, "V8", .SubUnit, "V16", .SalePriceAppON, "V17", .PurPriceAppON, "V19", .MainSalePrice, "V20", .AltSalePrice, _
                        "V22", .MainPurPrice, "V23", .AltPurPrice, "V25", .MainMRPPrice, "V26", .AltMRPPrice, "V28", .MainMinPrice, "V29", .AltMinPrice, "V31", .MainSelfPrice, _
                        "V34", .SalesAccName, "V35", .PurAccName, "V37", .VenderName, "V40", .TaxCategory, "V41", .SaleDisount, "V42", .PurDiscount, "V49", .SaleSpcDiscount, _
                        "V50", .PurSpcDiscount, "V51", .SaleSpcMarkup, "V52", .PurSpcMarkup, "B1", .SpcSalesAcc, "B2", .SpcPurcAcc, "B5", .BatchWise, "B6", .ParameterDet, _
                        "B7", .SerialNoWise, "B11", .SpcSalesDisStru, "B12", .SpcPurDisStru, "B13", .SpcSalesMarkStru, "B14", .SpcPurMarkStru, "B15", .SetCritical, _
                        "B18", .MaintainStk, "B19", .SpcSalesAccYesNo, "B20", .SpcPurcAccYesNo, "B21", .SpcDefVenderYesNo, "B24", .TaxInclusiveSale, "B25", .TaxInclusivePur, _
                        "T1", .ItmDesc1, "T2", .ItmDesc2, "T3", .ItmDesc3, "T4", .ItmDesc4, "T5", .HSNCodeGST, "T6", .SaleCompDis, "T7", .PurCompDis, "T8", .SaleCompMarkup, _
                        "T9", .PurCompMarkup, "T51", .OptFld1, "T52", .OptFld2, "T53", .OptFld3, "T54", .OptFld4, "T55", .OptFld5, "T56", .OptFld6, "T57", .OptFld7, _
                        "T58", .OptFld8, "T59", .OptFld9, "T60", .OptFld10)
        End With
        ' These six deletes clear the previous critical levels and opening stock before they are
        ' rewritten. Bin, batch, parameter and serial rows of vouchers (VchCode above 0) are kept.
        ' MasterOpnItem has no voucher filter, so all its rows for the item go.
        KP_DBFY_Conn.Execute("Delete From ItemCriticalLevel Where Code = " & Code)
        KP_DBFY_Conn.Execute("Delete From MasterOpnItem Where MasterCode1 = " & Code)
        KP_DBFY_Conn.Execute("Delete From MasterBinItem Where VchCode = 0 and MasterCode = " & Code)
        KP_DBFY_Conn.Execute("Delete From BatchDetails Where Vchcode = 0 and MasterCode2 = " & Code)
        KP_DBFY_Conn.Execute("Delete From ItemParameterDetails Where Vchcode = 0 and ItemCode = " & Code)
        KP_DBFY_Conn.Execute("Delete From ItemSerialNumer Where VchCode = 0 and ItemCode = " & Code)
        If Master.udtMasterItemCriticalInfo IsNot Nothing Then
            For Each C As udtMasterItemCritical In Master.udtMasterItemCriticalInfo
                ' A row with SrNo 0 is an unused slot.
                If C.SrNo = 0 Then Continue For
                SqlInsert("ItemCriticalLevel", "SNo", C.SrNo, "Code", Code, "MCCode", C.MCCode, "MinQty", C.MinQty, "MinDays", C.MinDays, "MaxQty", C.MaxQty, _
                          "MaxDays", C.MaxDays, "ReOrdQty", C.ReOrdQty, "ReOrdDays", C.ReOrdDays)
            Next
        End If
        If Master.OpnItm IsNot Nothing Then
            For Each O As udtMasterOpnItem In Master.OpnItm
                ' Every opening row is written as given, with no check on SrNo.
                SqlInsert("MasterOpnItem", "SrNo", O.SrNo, "MasterCode1", Code, "MasterCode2", O.MC, "V1", O.MainQty, "V2", O.AltQty, "V3", O.SubQty, "V4", O.Amt)
                If O.udtItemBinRef Is Nothing Then Continue For
                For Each Bin As udtMasterOpnItemMCBin In O.udtItemBinRef
                    ' Opening entries pass MCSrNo as the bin number where vouchers pass SrNo, and
                    ' O.SrNo as the line number. VchType is 0 and the number is empty. Nothing as
                    ' the date gives Date.MinValue.
                    SaveBinRef(Bin, Bin.MCSrNo, 0, 0, "", Nothing, Code, O.SrNo)
                Next
            Next
        End If
        Return Saved(Code)
Fail:
        Return Failed()
    End Function

#End Region

#Region "Writers"

    ''' <summary>
    ''' Deletes the Master1 row of a master being rewritten (Code above 0) or takes the next free
    ''' code (Code 0, refused when a master of that name or alias and type exists), then inserts the
    ''' row. New codes start at 5000; lower codes are the company's predefined masters.
    ''' </summary>
    Private Sub SaveMaster1(ByRef Code As Long, ByVal MasterType As Integer, ByVal Name As String, ByVal AliasName As String, ByVal PrintName As String, ByVal ParentGrp As Long, ByVal ParamArray ColVal() As Object)
        ' A rewrite keeps its code and is not checked against other masters' names.
        If Code > 0 Then
            KP_DBFY_Conn.Execute("Delete From Master1 Where Code = " & Code)
        Else
            ' Err.Raise 5 with the message "<name> already exists". The calling Set function's On
            ' Error catches it and returns the message as the result text.
            If C_MS.MasterName2Code(Name, MasterType) > 0 Then Err.Raise(5, , Name & " already exists")
            ' Example: with no rows, or a highest code of 4999, the new code is 5000; with a
            ' highest code of 5120 it is 5121.
            Dim Rs As ADODB.Recordset = KP_DBFY_Conn.Execute("Select Max(Code) From Master1")
            Code = 5000
            If Not IsDBNull(Rs.Fields(0).Value) AndAlso Rs.Fields(0).Value >= 5000 Then Code = Rs.Fields(0).Value + 1
        End If
        ' The six fixed columns come first, followed by the caller's pairs, so ColVal must
        ' alternate column names and values.
        Dim Fixed() As Object = {"Code", Code, "MasterType", MasterType, "Name", Name, "Alias", AliasName, "PrintName", PrintName, "ParentGrp", ParentGrp}
        SqlInsert("Master1", Fixed.Concat(ColVal).ToArray())
    End Sub

    ''' <summary>
    ''' Records the code in AfterSaveMasterCode and gives the success text.
    ''' </summary>
    Private Function Saved(ByVal Code As Long) As String
        AfterSaveMasterCode = Code
        Return "Saved"
    End Function

    Private Function Failed() As String
        ' Err.Description is the message of the error that sent control to Fail.
        AfterSaveMasterCode = 0
        Return Err.Description
    End Function

    ''' <summary>
    ''' Inserts one row into a table of the year database from alternating column names and
    ''' values. Text has its quotes doubled, True/False become -1/0, dates go through
    ''' getLongDate and numbers are written in invariant form. A database error is raised to the
    ''' caller.
    ''' </summary>
    Friend Shared Sub SqlInsert(ByVal Table As String, ByVal ParamArray ColVal() As Object)
        Dim Cols As String = ""
        Dim Vals As String = ""
        ' Pairs are read two at a time. An odd number of arguments makes ColVal(i + 1) run past
        ' the end and throw.
        For i As Integer = 0 To UBound(ColVal) Step 2
            Dim Value As Object = ColVal(i + 1)
            Dim Txt As String
            ' Nothing is written as empty quoted text, because concatenation treats Nothing as "".
            ' Text such as O'Brien becomes 'O''Brien'. Text values are built into the statement as
            ' literals, so this doubling is what keeps an embedded quote from ending them.
            If Value Is Nothing OrElse TypeOf Value Is String Then
                Txt = "'" & Replace(Value, "'", "''") & "'"
            ElseIf TypeOf Value Is Boolean Then
                ' Jet stores True as -1.
                Txt = IIf(Value, "-1", "0")
            ElseIf TypeOf Value Is Date Then
                ' The date is first turned to text with CStr in the current culture, and
                ' getLongDate builds the literal from that text.
                Txt = C_MS.getLongDate(CStr(Value))
            Else
                ' Invariant form keeps the decimal point, so 12.5 is written as 12.5 even where
                ' the culture uses a comma. Longs, Doubles and enum values all come through here.
                Txt = Convert.ToString(Value, CultureInfo.InvariantCulture)
            End If
            ' Brackets let column names containing spaces, such as Creation Time, be used as
            ' given.
            Cols = Cols & IIf(i = 0, "", ",") & "[" & ColVal(i) & "]"
            Vals = Vals & IIf(i = 0, "", ",") & Txt
        Next
        KP_DBFY_Conn.Execute("INSERT INTO " & Table & " (" & Cols & ") VALUES (" & Vals & ")")
    End Sub

    ''' <summary>
    ''' Writes one bill reference to MasterOpening the way SaveAllTransaction does: an adjusting
    ''' reference takes the code of the bill it adjusts, a new one the next free RefCode. A row
    ''' without Method or RefNo is an unused slot and is skipped.
    ''' </summary>
    Friend Shared Sub SaveBillRef(ByVal R As AccountingVoucherUDT.udtMasterOpn, ByVal MasterCode As Long, ByVal VchCode As Long, ByVal VchType As Long)
        ' Or evaluates both sides; either text being empty marks the slot as unused.
        If R.Method = "" Or R.RefNo = "" Then Exit Sub
        ' Only the exact method text "Adj. Ref." is looked up, by this master and the reference
        ' number. R is a copy, so the code set here does not reach the caller.
        If R.Method = "Adj. Ref." Then R.RefCode = C_MS.GetAdjustment_RefCode(MasterCode, R.RefNo)
        ' Val returns 0 for empty or non-numeric text. A new reference, or an adjustment whose
        ' lookup gave no code, therefore takes the next code from GetMax_RefCode.
        If Val(R.RefCode) = 0 Then R.RefCode = New AccountingVoucherUDT().GetMax_RefCode()
        ' MasterType is always 0, and RefCode is stored as the number Val reads.
        SqlInsert("MasterOpening", "MasterCode", MasterCode, "Method", R.Method, "MasterType", 0, "VchCode", VchCode, "RefCode", Val(R.RefCode), "VchType", VchType, _
                  "SrNo", R.SrNo, "ItemSrNo", R.AccountRow, "Refno", R.RefNo, "Dated", R.Dated, "DebitAmt", R.DebitAmt, "CreditAmount", R.CreditAmt, "Amount", R.Amount, _
                  "DC", R.DC_Nature, "DueDate", R.DueDate, "MultiAmount", R.MiltiCurrAmt, "Narration", R.Narration, "RefGrp", R.RefGrp, "MultiCurSymbol", R.MultiCur, _
                  "OrginalBillAmt", R.OrgnalBillAmt, "Saleman1", R.SaleMan1, "Saleman2", R.SaleMan2, "Saleman3", R.SaleMan3, "EnableSaleman1", R.SaleManEnable1, _
                  "EnableSaleman2", R.SaleManEnable2, "EnableSaleman3", R.SaleManEnable3, "DefCurrAmt", R.DefCurrencyAmt, "CurrCode", R.CurrencyCode, _
                  "CurrRate", R.CurrencyRate, "NepaliDate", R.NepaliDate, "NepaliFY", R.NepaliFY)
    End Sub

    ''' <summary>
    ''' Writes one material centre / bin entry of an item line (or of an item's opening stock when
    ''' VchCode is 0) to MasterBinItem, with its batches, parameters and serial numbers. MCSrNo
    ''' takes the item line (or opening row) and SrNo the bin's number, as the bin print fields
    ''' read them. Batch rows are keyed by centre (MasterCode1) and item (MasterCode2). Slots left
    ''' empty by the caller (no batch number, parameter Srno 0, no serial number) are skipped.
    ''' </summary>
    Friend Shared Sub SaveBinRef(ByVal Bin As udtMasterOpnItemMCBin, ByVal BinSrNo As Integer, ByVal VchCode As Long, ByVal VchType As Long, ByVal VchNo As String, ByVal Dated As Date, ByVal ItemCode As Long, ByVal ItemSrNo As Integer)
        ' MasterCode1 is the centre and MasterCode2 the bin. Quantities and amounts go in as the
        ' entry holds them.
        SqlInsert("MasterBinItem", "VchCode", VchCode, "VchType", VchType, "VchNo", VchNo, "Dated", Dated, "MasterCode", ItemCode, "MCSrNo", ItemSrNo, "SrNo", BinSrNo, _
                  "MasterCode1", Bin.MCCode, "MasterCode2", Bin.Bin, "TargetBin", Bin.TargetBin, "V1", Bin.MainQty, "V2", Bin.AltQty, "V3", Bin.SubQty, "V4", Bin.Amount, _
                  "V5", Bin.Discount, "V6", Bin.NetAmt)
        If Bin.udtItemBatchRef IsNot Nothing Then
            For Each B As udtItmBatchDetails In Bin.udtItemBatchRef
                ' A batch keeps its own Dated rather than the voucher's date.
                If B.BatchNo = "" Then Continue For
                SqlInsert("BatchDetails", "Vchcode", VchCode, "Vchtype", VchType, "Method", B.Method, "VchNo", VchNo, "Dated", B.Dated, "ExpDated", B.ExpDated, _
                          "MfgDated", B.MfgDated, "BatchNo", B.BatchNo, "MasterCode1", Bin.MCCode, "MasterCode2", ItemCode, "BinCode", Bin.Bin, "ItemSrno", ItemSrNo, _
                          "Srno", B.Srno, "MainQty", B.MainQty, "MainPrice", B.MainPrice, "AltQty", B.AltQty, "AltPrice", B.AltPrice, "SubQty", B.SubQty, "SubPrice", B.SubPrice, _
                          "MRP", B.MRP, "SalePrice1", B.SalePrice1, "SalePrice2", B.SalePrice2, "SalePrice3", B.SalePrice3, "Narration", B.Narration, "DrugLic1", B.DrugLic1, _
                          "DrugLic2", B.DrugLic2, "ManufactureName", B.ManufactureName, "SupplierName", B.SupplierName, "V1", B.V1, "V2", B.V2, "V3", B.V3, "V4", B.V4, _
                          "V5", B.V5, "ListPrice", B.ListPrice, "Discount", B.Discount, "Markup", B.Markup, "GrdPrice", B.GrdPrice, "GrdAmount", B.GrdAmount, "AutoNo", B.AutoNumber)
            Next
        End If
        If Bin.udtItmParameterRef IsNot Nothing Then
            For Each P As udtItmParameterDetails In Bin.udtItmParameterRef
                If P.Srno = 0 Then Continue For
                ' A parameter row left at Date.MinValue stores the voucher's date instead; for
                ' opening stock, where the voucher date is itself MinValue, it stays MinValue.
                SqlInsert("ItemParameterDetails", "Vchcode", VchCode, "Vchtype", VchType, "Rectype", P.Rectype, "VchNo", VchNo, "VchDate", Dated, _
                          "Dated", IIf(P.Dated = Date.MinValue, Dated, P.Dated), "ItemCode", ItemCode, "MasterCode1", P.MasterCode1, "MasterCode2", P.MasterCode2, "BinCode", Bin.Bin, _
                          "ItemSrno", ItemSrNo, "Srno", P.Srno, "MainQty", P.MainQty, "MainPrice", P.MainPrice, "AltQty", P.AltQty, "AltPrice", P.AltPrice, "SubQty", P.SubQty, _
                          "SubPrice", P.SubPrice, "MRP", P.MRP, "SalePrice1", P.SalePrice1, "SalePrice2", P.SalePrice2, "SalePrice3", P.SalePrice3, "Narration", P.Narration, _
                          "Para1", P.Para1, "Para2", P.Para2, "Para3", P.Para3, "Para4", P.Para4, "Para5", P.Para5, "ListPrice", P.ListPrice, "Discount", P.Discount, _
                          "Markup", P.Markup, "Amount", P.Amount, "BCN", P.BCN, "AutoBCN", P.AutoBCN, "LotNo", P.LotNo, "Supplier", P.SupplierName, "V1", P.V1, "V2", P.V2, _
                          "V3", P.V3, "V4", P.V4, "V5", P.V5, "ExpDated", P.ExpiryDate, "MfgDated", P.ManuFacDate, "BatchNo", P.BatchNo, "TargetMC", P.TargetMcCode, _
                          "TargetBin", P.TargetBinCode, "TrackingID", P.TrackingID, "HSNNo", P.HSNCode)
            Next
        End If
        If Bin.udtItemSRNoRef IsNot Nothing Then
            For Each S As udtItemSRNo In Bin.udtItemSRNoRef
                If S.SerialNum = "" Then Continue For
                ' The serial rows' MainQty, AltQty and SubQty columns take the structure's
                ' MainUnit, AltUnit and SubUnit fields, and VchItemSN takes the item line number.
                SqlInsert("ItemSerialNumer", "VchCode", VchCode, "VchType", VchType, "VchNo", VchNo, "VchItemSN", ItemSrNo, "Dated", S.Dated, "ItemCode", ItemCode, _
                          "MCCode", Bin.MCCode, "BinCode", Bin.Bin, "GridSN", S.GridSN, "SerialNo", S.SerialNum, "AutoSrNo", S.AutoSrNo, "MonthVal", S.MonthVal, _
                          "WarrantyMonth", S.WarrantyMonth, "MainQty", S.MainUnit, "MainPrice", S.MainPrice, "AltQty", S.AltUnit, "AltPrice", S.AltPrice, "SubQty", S.SubUnit, _
                          "SubPrice", S.SubPrice, "MRP", S.MRP, "SalePrice1", S.SalePrice1, "SalePrice2", S.SalePrice2, "SalePrice3", S.SalePrice3, "V1", S.V1, "V5", S.V5)
            Next
        End If
    End Sub

#End Region

End Class
