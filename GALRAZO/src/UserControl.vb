' Loads a user's permission flags from the company's UserControl table into structures of public
' fields. loadUserControlSetting reads one row for the user and derives two things from it: a
' super-user flag, and a case-insensitive set of tag names parsed from C1. It passes those to
' SetRights once for each of five members of a udtUserControl. SetRights walks a structure's
' Boolean fields by reflection and sets each one to True when the user is a super user or the
' field's name is in the tag set. The public field names of these structures therefore also serve
' as the permission keys stored in C1, and non-Boolean fields are never written by this code.
Partial Public Class UserControl

#Region "Structures"
    ''' <summary>
    ''' Flags for administrative and configuration screens, all Boolean, so SetRights writes every
    ''' one of them. Each field name is the exact key a user's C1 list must contain to set it,
    ''' compared without regard to case. Renaming a field, such as ImportBusyXMLMaster2DollarERP,
    ''' changes the key, so users whose stored list holds the old name lose that right. Reordering
    ''' fields has no effect because matching is by name only.
    ''' </summary>
    Public Structure udtAdmin
        ''' <summary>
        ''' Set only from its own name, like every other field. Granting AdminPermission does not
        ''' set Configuration or any other flag listed after it, and granting one of those does not
        ''' set this one.
        ''' </summary>
        Public AdminPermission As Boolean
        Public Configuration As Boolean
        Public FeatureOptions As Boolean
        Public VoucherConfig As Boolean
        Public SeriesConfig As Boolean
        Public SeriesGroup As Boolean
        Public PrintingConfiguration As Boolean
        Public StandardDocumentSetting As Boolean
        Public StandardVoucherSetting As Boolean
        Public AdvancedDocumentSetting As Boolean
        Public AdvancedVoucherSetting As Boolean
        Public ChequePrintSetting As Boolean
        Public MastersConfiguration As Boolean
        Public HardwareConfiguration As Boolean
        Public WarningAlerts As Boolean
        Public BackupConfiguration As Boolean
        Public AgeingTimeSlabsAccount As Boolean
        Public AgeingTimeSlabsInventory As Boolean
        Public EMailConfiguration As Boolean
        Public SMSConfiguration As Boolean
        Public ReportSizeFontStyle As Boolean
        Public PartyItemPriceStructure As Boolean
        Public PartyItemWiseSales As Boolean
        Public PartyItemWisePurchase As Boolean
        Public ReferenceManagement As Boolean
        Public ClearBBBReferences As Boolean
        Public AutoAdjustBBBReferences As Boolean
        Public UserSetting As Boolean
        Public UserAdd As Boolean
        Public UserModify As Boolean
        Public UserList As Boolean
        Public DataExportImport As Boolean
        Public ImportAccountsMasterfromExcel As Boolean
        Public ImportItemsMasterfromExcel As Boolean
        Public ImportBusyXMLMaster2DollarERP As Boolean
        Public DataExportXml As Boolean
        Public MiscellaneousDataEntry As Boolean
        Public DashBoard As Boolean
        Public UpdateDailyMessage As Boolean
        Public ListDailyMessage As Boolean
        Public UpdateTransportDetails As Boolean
        Public LabourCharges As Boolean
        Public PartyWiseItemCode As Boolean
        Public ParameterWiseCriticalLevel As Boolean
        Public ItemSerialNoInstallationDetail As Boolean
        Public PartyWiseDiscountRate As Boolean
        Public AddPartyWiseDiscountRate As Boolean
        Public ListPartyWiseDiscountRate As Boolean
        Public PartyWiseIntrestRate As Boolean
        Public AddPartyWiseIntrestRate As Boolean
        Public ListPartyWiseIntrestRate As Boolean
        Public BulkUpdation As Boolean
        Public MasterBulkUpdation As Boolean
        Public DateWisePriceList As Boolean
        Public BlockMaster As Boolean
        Public DeactivateMaster As Boolean
        Public GenerateItemBulkAlias As Boolean
        Public GenerateAccountBulkAlias As Boolean
        Public BarcodeSetting As Boolean
        Public BarcodeConfig As Boolean
        Public GSTMiscUtilities As Boolean
        Public UpdateHSNSACDescription As Boolean
    End Structure

    ''' <summary>
    ''' Mixes Boolean flags with numeric settings. SetRights skips fields whose type is not Boolean,
    ''' so DefaultUserSaleList, DefaultUserPurchaseList, TagMasterGroup and TagSeriesGroup are never
    ''' written by loadUserControlSetting, not even for a super user.
    ''' </summary>
    Public Structure udtGeneral
        Public EnableUserImage As Boolean
        ''' <summary>
        ''' Integer, so a C1 entry named DefaultUserSaleList has no effect on this field.
        ''' </summary>
        Public DefaultUserSaleList As Integer
        Public DefaultUserPurchaseList As Integer
        ''' <summary>
        ''' Keys match field names as spelled, so the C1 entry must read RistrictF9, in any letter
        ''' case, to set this flag.
        ''' </summary>
        Public RistrictF9 As Boolean
        Public Print_Document As Boolean
        Public RePrint_Document As Boolean
        Public Hide_Item_Value_Vch As Boolean
        Public Hide_Item_Value_Report As Boolean
        Public Email_Report As Boolean
        Public SMS_Report As Boolean
        Public Export_Report As Boolean
        Public Print_Voucher As Boolean
        Public Backup As Boolean
        Public Maintain_Checklist As Boolean
        Public Back_Date_Entry As Boolean
        Public Specified_Hard_Disk As Boolean
        Public Ristrict_Discount_Markup_Stucture As Boolean
        Public EnableTagSeriesGroup As Boolean
        Public EnableTagMasterGroup As Boolean
        Public AllowToCreateNewFY As Boolean
        ''' <summary>
        ''' Long values like this one and TagSeriesGroup fall outside SetRights' Boolean filter and
        ''' keep the value the new udtUserControl gave them.
        ''' </summary>
        Public TagMasterGroup As Long
        Public TagSeriesGroup As Long
    End Structure

    ''' <summary>
    ''' Master-data rights, all Boolean. Most entities follow a pattern: a bare flag such as Item,
    ''' then suffixed flags such as Item_Add, Item_Modify and Item_Export. Each flag is matched by
    ''' its own full name, so a C1 entry of Item sets only Item, and Item_Add must be listed
    ''' separately to set Item_Add.
    ''' </summary>
    Public Structure udtMaster
        ''' <summary>
        ''' A standalone heading flag with no suffixed variants. It is set only when C1 names it
        ''' exactly or the user is a super user.
        ''' </summary>
        Public MasterPermission As Boolean
        Public Account As Boolean
        Public Account_Add As Boolean
        Public Account_Modify As Boolean
        Public Account_List As Boolean
        Public Account_Delete As Boolean
        Public Account_View As Boolean
        Public Account_Cancel As Boolean
        Public Account_Print As Boolean
        Public Account_EMail As Boolean
        Public Account_SMS As Boolean
        Public Account_Export As Boolean
        Public AccountGroup As Boolean
        Public AccountGroup_Add As Boolean
        Public AccountGroup_Modify As Boolean
        Public AccountGroup_List As Boolean
        Public AccountGroup_Delete As Boolean
        Public AccountGroup_View As Boolean
        Public AccountGroup_Cancel As Boolean
        Public AccountGroup_Print As Boolean
        Public AccountGroup_EMail As Boolean
        Public AccountGroup_SMS As Boolean
        Public AccountGroup_Export As Boolean
        Public Item As Boolean
        Public Item_Add As Boolean
        Public Item_Modify As Boolean
        Public Item_List As Boolean
        Public Item_Delete As Boolean
        Public Item_View As Boolean
        Public Item_Cancel As Boolean
        Public Item_Print As Boolean
        Public Item_EMail As Boolean
        Public Item_SMS As Boolean
        Public Item_Export As Boolean
        Public ItemGroup As Boolean
        Public ItemGroup_Add As Boolean
        Public ItemGroup_Modify As Boolean
        Public ItemGroup_List As Boolean
        Public ItemGroup_Delete As Boolean
        Public ItemGroup_View As Boolean
        Public ItemGroup_Cancel As Boolean
        Public ItemGroup_Print As Boolean
        Public ItemGroup_EMail As Boolean
        Public ItemGroup_SMS As Boolean
        Public ItemGroup_Export As Boolean
        Public MaterialCenter As Boolean
        Public MaterialCenter_Add As Boolean
        Public MaterialCenter_Modify As Boolean
        Public MaterialCenter_List As Boolean
        Public MaterialCenter_Delete As Boolean
        Public MaterialCenter_View As Boolean
        Public MaterialCenter_Cancel As Boolean
        Public MaterialCenter_Print As Boolean
        Public MaterialCenter_EMail As Boolean
        Public MaterialCenter_SMS As Boolean
        Public MaterialCenter_Export As Boolean
        Public MaterialCenterGroup As Boolean
        Public MaterialCenterGroup_Add As Boolean
        Public MaterialCenterGroup_Modify As Boolean
        Public MaterialCenterGroup_List As Boolean
        Public MaterialCenterGroup_Delete As Boolean
        Public MaterialCenterGroup_View As Boolean
        Public MaterialCenterGroup_Cancel As Boolean
        Public MaterialCenterGroup_Print As Boolean
        Public MaterialCenterGroup_EMail As Boolean
        Public MaterialCenterGroup_SMS As Boolean
        Public MaterialCenterGroup_Export As Boolean
        Public Unit As Boolean
        Public Unit_Add As Boolean
        Public Unit_Modify As Boolean
        Public Unit_List As Boolean
        Public Unit_Delete As Boolean
        Public Unit_View As Boolean
        Public Unit_Cancel As Boolean
        Public Unit_Print As Boolean
        Public Unit_EMail As Boolean
        Public Unit_SMS As Boolean
        Public Unit_Export As Boolean
        Public UnitConversion As Boolean
        Public UnitConversion_Add As Boolean
        Public UnitConversion_Modify As Boolean
        Public UnitConversion_List As Boolean
        Public UnitConversion_Delete As Boolean
        Public UnitConversion_View As Boolean
        Public UnitConversion_Cancel As Boolean
        Public UnitConversion_Print As Boolean
        Public UnitConversion_EMail As Boolean
        Public UnitConversion_SMS As Boolean
        Public UnitConversion_Export As Boolean
        Public BillSundry As Boolean
        Public BillSundry_Add As Boolean
        Public BillSundry_Modify As Boolean
        Public BillSundry_List As Boolean
        Public BillSundry_Delete As Boolean
        Public BillSundry_View As Boolean
        Public BillSundry_Cancel As Boolean
        Public BillSundry_Print As Boolean
        Public BillSundry_EMail As Boolean
        Public BillSundry_SMS As Boolean
        Public BillSundry_Export As Boolean
        Public SaleType As Boolean
        Public SaleType_Add As Boolean
        Public SaleType_Modify As Boolean
        Public SaleType_List As Boolean
        Public SaleType_Delete As Boolean
        Public SaleType_View As Boolean
        Public SaleType_Cancel As Boolean
        Public SaleType_Print As Boolean
        Public SaleType_EMail As Boolean
        Public SaleType_SMS As Boolean
        Public SaleType_Export As Boolean
        Public PurchaseType As Boolean
        Public PurchaseType_Add As Boolean
        Public PurchaseType_Modify As Boolean
        Public PurchaseType_List As Boolean
        Public PurchaseType_Delete As Boolean
        Public PurchaseType_View As Boolean
        Public PurchaseType_Cancel As Boolean
        Public PurchaseType_Print As Boolean
        Public PurchaseType_EMail As Boolean
        Public PurchaseType_SMS As Boolean
        Public PurchaseType_Export As Boolean
        Public TaxCategory As Boolean
        Public TaxCategory_Add As Boolean
        Public TaxCategory_Modify As Boolean
        Public TaxCategory_List As Boolean
        Public TaxCategory_Delete As Boolean
        Public TaxCategory_View As Boolean
        Public TaxCategory_Cancel As Boolean
        Public TaxCategory_Print As Boolean
        Public TaxCategory_EMail As Boolean
        Public TaxCategory_SMS As Boolean
        Public TaxCategory_Export As Boolean
        Public AccountCategory As Boolean
        Public AccountCategory_Add As Boolean
        Public AccountCategory_Modify As Boolean
        Public AccountCategory_List As Boolean
        Public AccountCategory_Delete As Boolean
        Public AccountCategory_View As Boolean
        Public AccountCategory_Cancel As Boolean
        Public AccountCategory_Print As Boolean
        Public AccountCategory_EMail As Boolean
        Public AccountCategory_SMS As Boolean
        Public AccountCategory_Export As Boolean
        Public AccountCategoryGroup As Boolean
        Public AccountCategoryGroup_Add As Boolean
        Public AccountCategoryGroup_Modify As Boolean
        Public AccountCategoryGroup_List As Boolean
        Public AccountCategoryGroup_Delete As Boolean
        Public AccountCategoryGroup_View As Boolean
        Public AccountCategoryGroup_Cancel As Boolean
        Public AccountCategoryGroup_Print As Boolean
        Public AccountCategoryGroup_EMail As Boolean
        Public AccountCategoryGroup_SMS As Boolean
        Public AccountCategoryGroup_Export As Boolean
        Public ItemCategory As Boolean
        Public ItemCategory_Add As Boolean
        Public ItemCategory_Modify As Boolean
        Public ItemCategory_List As Boolean
        Public ItemCategory_Delete As Boolean
        Public ItemCategory_View As Boolean
        Public ItemCategory_Cancel As Boolean
        Public ItemCategory_Print As Boolean
        Public ItemCategory_EMail As Boolean
        Public ItemCategory_SMS As Boolean
        Public ItemCategory_Export As Boolean
        Public ItemCategoryGroup As Boolean
        Public ItemCategoryGroup_Add As Boolean
        Public ItemCategoryGroup_Modify As Boolean
        Public ItemCategoryGroup_List As Boolean
        Public ItemCategoryGroup_Delete As Boolean
        Public ItemCategoryGroup_View As Boolean
        Public ItemCategoryGroup_Cancel As Boolean
        Public ItemCategoryGroup_Print As Boolean
        Public ItemCategoryGroup_EMail As Boolean
        Public ItemCategoryGroup_SMS As Boolean
        Public ItemCategoryGroup_Export As Boolean
        Public Salesman As Boolean
        Public Salesman_Add As Boolean
        Public Salesman_Modify As Boolean
        Public Salesman_List As Boolean
        Public Salesman_Delete As Boolean
        Public Salesman_View As Boolean
        Public Salesman_Cancel As Boolean
        Public Salesman_Print As Boolean
        Public Salesman_EMail As Boolean
        Public Salesman_SMS As Boolean
        Public Salesman_Export As Boolean
        Public StandardNarration As Boolean
        Public StandardNarration_Add As Boolean
        Public StandardNarration_Modify As Boolean
        Public StandardNarration_List As Boolean
        Public StandardNarration_Delete As Boolean
        Public StandardNarration_View As Boolean
        Public StandardNarration_Cancel As Boolean
        Public StandardNarration_Print As Boolean
        Public StandardNarration_EMail As Boolean
        Public StandardNarration_SMS As Boolean
        Public StandardNarration_Export As Boolean
        Public TDSCategory As Boolean
        Public TDSCategory_Add As Boolean
        Public TDSCategory_Modify As Boolean
        Public TDSCategory_List As Boolean
        Public TDSCategory_Delete As Boolean
        Public TDSCategory_View As Boolean
        Public TDSCategory_Cancel As Boolean
        Public TDSCategory_Print As Boolean
        Public TDSCategory_EMail As Boolean
        Public TDSCategory_SMS As Boolean
        Public TDSCategory_Export As Boolean
        Public Contact As Boolean
        Public Contact_Add As Boolean
        Public Contact_Modify As Boolean
        Public Contact_List As Boolean
        Public Contact_Delete As Boolean
        Public Contact_View As Boolean
        Public Contact_Cancel As Boolean
        Public Contact_Print As Boolean
        Public Contact_EMail As Boolean
        Public Contact_SMS As Boolean
        Public Contact_Export As Boolean
        Public ContactGroup As Boolean
        Public ContactGroup_Add As Boolean
        Public ContactGroup_Modify As Boolean
        Public ContactGroup_List As Boolean
        Public ContactGroup_Delete As Boolean
        Public ContactGroup_View As Boolean
        Public ContactGroup_Cancel As Boolean
        Public ContactGroup_Print As Boolean
        Public ContactGroup_EMail As Boolean
        Public ContactGroup_SMS As Boolean
        Public ContactGroup_Export As Boolean
        Public Currency As Boolean
        Public Currency_Add As Boolean
        Public Currency_Modify As Boolean
        Public Currency_List As Boolean
        Public Currency_Delete As Boolean
        Public Currency_View As Boolean
        Public Currency_Cancel As Boolean
        Public Currency_Print As Boolean
        Public Currency_EMail As Boolean
        Public Currency_SMS As Boolean
        Public Currency_Export As Boolean
        ''' <summary>
        ''' Keys follow this spelling, so C1 must contain CurrencyCoversion, CurrencyCoversion_Add
        ''' and so on for these flags to be set.
        ''' </summary>
        Public CurrencyCoversion As Boolean
        Public CurrencyCoversion_Add As Boolean
        Public CurrencyCoversion_Modify As Boolean
        Public CurrencyCoversion_List As Boolean
        Public CurrencyCoversion_Delete As Boolean
        Public CurrencyCoversion_View As Boolean
        Public CurrencyCoversion_Cancel As Boolean
        Public CurrencyCoversion_Print As Boolean
        Public CurrencyCoversion_EMail As Boolean
        Public CurrencyCoversion_SMS As Boolean
        Public CurrencyCoversion_Export As Boolean
        ''' <summary>
        ''' Another standalone flag among the entity groups. Listing it in C1 does not set
        ''' DiscountStructure or the other entries after it.
        ''' </summary>
        Public AdditionalMasters As Boolean
        Public DiscountStructure As Boolean
        Public DiscountStructure_Add As Boolean
        Public DiscountStructure_Modify As Boolean
        Public DiscountStructure_List As Boolean
        Public DiscountStructure_Delete As Boolean
        Public DiscountStructure_View As Boolean
        Public DiscountStructure_Cancel As Boolean
        Public DiscountStructure_Print As Boolean
        Public DiscountStructure_EMail As Boolean
        Public DiscountStructure_SMS As Boolean
        Public DiscountStructure_Export As Boolean
        Public MarkupStructure As Boolean
        Public MarkupStructure_Add As Boolean
        Public MarkupStructure_Modify As Boolean
        Public MarkupStructure_List As Boolean
        Public MarkupStructure_Delete As Boolean
        Public MarkupStructure_View As Boolean
        Public MarkupStructure_Cancel As Boolean
        Public MarkupStructure_Print As Boolean
        Public MarkupStructure_EMail As Boolean
        Public MarkupStructure_SMS As Boolean
        Public MarkupStructure_Export As Boolean
        Public State As Boolean
        Public State_Add As Boolean
        Public State_Modify As Boolean
        Public State_List As Boolean
        Public State_Delete As Boolean
        Public State_View As Boolean
        Public State_Cancel As Boolean
        Public State_Print As Boolean
        Public State_EMail As Boolean
        Public State_SMS As Boolean
        Public State_Export As Boolean
        Public City As Boolean
        Public City_Add As Boolean
        Public City_Modify As Boolean
        Public City_List As Boolean
        Public City_Delete As Boolean
        Public City_View As Boolean
        Public City_Cancel As Boolean
        Public City_Print As Boolean
        Public City_EMail As Boolean
        Public City_SMS As Boolean
        Public City_Export As Boolean
        Public Country As Boolean
        Public Country_Add As Boolean
        Public Country_Modify As Boolean
        Public Country_List As Boolean
        Public Country_Delete As Boolean
        Public Country_View As Boolean
        Public Country_Cancel As Boolean
        Public Country_Print As Boolean
        Public Country_EMail As Boolean
        Public Country_SMS As Boolean
        Public Country_Export As Boolean
        Public Transport As Boolean
        Public Transport_Add As Boolean
        Public Transport_Modify As Boolean
        Public Transport_List As Boolean
        Public Transport_Delete As Boolean
        Public Transport_View As Boolean
        Public Transport_Cancel As Boolean
        Public Transport_Print As Boolean
        Public Transport_EMail As Boolean
        Public Transport_SMS As Boolean
        Public Transport_Export As Boolean
        Public Bin As Boolean
        Public Bin_Add As Boolean
        Public Bin_Modify As Boolean
        Public Bin_List As Boolean
        Public Bin_Delete As Boolean
        Public Bin_View As Boolean
        Public Bin_Cancel As Boolean
        Public Bin_Print As Boolean
        Public Bin_EMail As Boolean
        Public Bin_SMS As Boolean
        Public Bin_Export As Boolean
        Public CostCenter As Boolean
        Public CostCenter_Add As Boolean
        Public CostCenter_Modify As Boolean
        Public CostCenter_List As Boolean
        Public CostCenter_Delete As Boolean
        Public CostCenter_View As Boolean
        Public CostCenter_Cancel As Boolean
        Public CostCenter_Print As Boolean
        Public CostCenter_EMail As Boolean
        Public CostCenter_SMS As Boolean
        Public CostCenter_Export As Boolean
        Public CostCenterGroup As Boolean
        Public CostCenterGroup_Add As Boolean
        Public CostCenterGroup_Modify As Boolean
        Public CostCenterGroup_List As Boolean
        Public CostCenterGroup_Delete As Boolean
        Public CostCenterGroup_View As Boolean
        Public CostCenterGroup_Cancel As Boolean
        Public CostCenterGroup_Print As Boolean
        Public CostCenterGroup_EMail As Boolean
        Public CostCenterGroup_SMS As Boolean
        Public CostCenterGroup_Export As Boolean
        ''' <summary>
        ''' Standalone like AdditionalMasters. The BOM, process, worker and machine flags that
        ''' follow each need their own name in C1.
        ''' </summary>
        Public ManufacturingMasters As Boolean
        Public BOM As Boolean
        Public BOM_Add As Boolean
        Public BOM_Modify As Boolean
        Public BOM_List As Boolean
        Public BOM_Delete As Boolean
        Public BOM_View As Boolean
        Public BOM_Cancel As Boolean
        Public BOM_Print As Boolean
        Public BOM_EMail As Boolean
        Public BOM_SMS As Boolean
        Public BOM_Export As Boolean
        Public ProcessMaster As Boolean
        Public ProcessMaster_Add As Boolean
        Public ProcessMaster_Modify As Boolean
        Public ProcessMaster_List As Boolean
        Public ProcessMaster_Delete As Boolean
        Public ProcessMaster_View As Boolean
        Public ProcessMaster_Cancel As Boolean
        Public ProcessMaster_Print As Boolean
        Public ProcessMaster_EMail As Boolean
        Public ProcessMaster_SMS As Boolean
        Public ProcessMaster_Export As Boolean
        Public ProcessCategory As Boolean
        Public ProcessCategory_Add As Boolean
        Public ProcessCategory_Modify As Boolean
        Public ProcessCategory_List As Boolean
        Public ProcessCategory_Delete As Boolean
        Public ProcessCategory_View As Boolean
        Public ProcessCategory_Cancel As Boolean
        Public ProcessCategory_Print As Boolean
        Public ProcessCategory_EMail As Boolean
        Public ProcessCategory_SMS As Boolean
        Public ProcessCategory_Export As Boolean
        Public ProcessBOM As Boolean
        Public ProcessBOM_Add As Boolean
        Public ProcessBOM_Modify As Boolean
        Public ProcessBOM_List As Boolean
        Public ProcessBOM_Delete As Boolean
        Public ProcessBOM_View As Boolean
        Public ProcessBOM_Cancel As Boolean
        Public ProcessBOM_Print As Boolean
        Public ProcessBOM_EMail As Boolean
        Public ProcessBOM_SMS As Boolean
        Public ProcessBOM_Export As Boolean
        Public Worker As Boolean
        Public Worker_Add As Boolean
        Public Worker_Modify As Boolean
        Public Worker_List As Boolean
        Public Worker_Delete As Boolean
        Public Worker_View As Boolean
        Public Worker_Cancel As Boolean
        Public Worker_Print As Boolean
        Public Worker_EMail As Boolean
        Public Worker_SMS As Boolean
        Public Worker_Export As Boolean
        Public WorkerGroup As Boolean
        Public WorkerGroup_Add As Boolean
        Public WorkerGroup_Modify As Boolean
        Public WorkerGroup_List As Boolean
        Public WorkerGroup_Delete As Boolean
        Public WorkerGroup_View As Boolean
        Public WorkerGroup_Cancel As Boolean
        Public WorkerGroup_Print As Boolean
        Public WorkerGroup_EMail As Boolean
        Public WorkerGroup_SMS As Boolean
        Public WorkerGroup_Export As Boolean
        Public Machine As Boolean
        Public Machine_Add As Boolean
        Public Machine_Modify As Boolean
        Public Machine_List As Boolean
        Public Machine_Delete As Boolean
        Public Machine_View As Boolean
        Public Machine_Cancel As Boolean
        Public Machine_Print As Boolean
        Public Machine_EMail As Boolean
        Public Machine_SMS As Boolean
        Public Machine_Export As Boolean
    End Structure
#End Region

    ''' <summary>
    ''' Loads the rights of user UserName from the company's UserControl table. A super user gets
    ''' every right. Any other user gets the rights whose field names are listed in C1 (separated
    ''' by commas, semicolons or line breaks, any case). An unknown user gets none.
    ''' </summary>
    Public Function loadUserControlSetting(ByVal UserName As String) As udtUserControl
        ' The early return below hands this object back with no SetRights pass, so this method
        ' grants no right to a user it cannot find.
        Dim Res As New udtUserControl
        ' Reads only the SuperUser and C1 columns for the row whose Name equals the text built by
        ' C_NMS.KP_StringValue from UserName. Only the current, first record of the result is used
        ' later, so if several rows share a Name the rest are ignored.
        Dim Rs As ADODB.Recordset = C_EQ.RunSqlQueryReturn("select SuperUser,C1 from UserControl where Name = " & C_NMS.KP_StringValue(UserName), 0)
        ' Covers both a Nothing recordset and an empty result. Either way the caller gets the
        ' default rights instead of an error.
        If Rs Is Nothing OrElse Rs.EOF Then Return Res
        ' Checks IsDBNull before CBool because CBool on DBNull.Value throws InvalidCastException.
        ' A null SuperUser column therefore counts as not super, and the user's rights come only
        ' from C1.
        Dim Super As Boolean = Not IsDBNull(Rs.Fields("SuperUser").Value) AndAlso CBool(Rs.Fields("SuperUser").Value)
        ' Normalises the separators to commas, splits, then trims. String.Trim also strips
        ' carriage returns, so CRLF line breaks work as well as LF. For example, C1 = "account;
        ' Item_Add" CRLF "UserList" becomes "account, Item_Add" CR ",UserList" after the two
        ' Replace calls. Splitting and trimming that gives account, Item_Add and UserList, which
        ' set udtMaster.Account, udtMaster.Item_Add and udtAdmin.UserList whatever their case.
        ' Because the set is a HashSet, duplicate entries collapse harmlessly.
        Dim Tags As New HashSet(Of String)(Split(Replace(Replace(Rs.Fields("C1").Value & "", vbLf, ","), ";", ","), ",").Select(Function(T) T.Trim()), StringComparer.OrdinalIgnoreCase)
        ' Each section is passed as ValueType, so it goes in boxed. The boxed copy SetRights
        ' changes is assigned back here, which is why every section needs both the call and the
        ' assignment.
        Res.MasterDetails = SetRights(Res.MasterDetails, Super, Tags)
        ' Receives the same Super flag and tag set as every other section. If a tag matches a
        ' field name in more than one section structure, it sets that field in each of them.
        Res.TransactionDetails = SetRights(Res.TransactionDetails, Super, Tags)
        ' The order of these five calls does not matter, because each writes only its own section
        ' and reads only Super and Tags.
        Res.ReportDetails = SetRights(Res.ReportDetails, Super, Tags)
        ' Admin flags are all Boolean, so for a super user every field of AdminDetails ends up
        ' True.
        Res.AdminDetails = SetRights(Res.AdminDetails, Super, Tags)
        ' Only the Boolean members of GeneralDetails change here. Its numeric members pass through
        ' the box unchanged.
        Res.GeneralDetails = SetRights(Res.GeneralDetails, Super, Tags)
        ' A user that exists but has a False SuperUser and an empty C1 gets every Boolean flag
        ' explicitly set to False in all five sections.
        Return Res
    End Function

    ''' <summary>
    ''' Takes the structure as ValueType, so it arrives as a boxed object and FieldInfo.SetValue
    ''' changes that box. With a parameter typed as the structure itself, SetValue would box a
    ''' temporary copy and every change would be lost. The box must therefore be returned and the
    ''' caller must assign it back.
    ''' </summary>
    Private Function SetRights(ByVal Rights As ValueType, ByVal Super As Boolean, ByVal Tags As HashSet(Of String)) As ValueType
        ' GetFields with no binding flags returns public fields only. Every field declared in the
        ' structures shown here is public, so each one is visited; a private field added later
        ' would be skipped.
        For Each Fld As Reflection.FieldInfo In Rights.GetType().GetFields()
            ' Writes every Boolean field, True or False, so any value the box held before is
            ' overwritten. Non-Boolean fields are left alone. For example, with Super False and
            ' Tags holding "item_add", udtMaster.Item_Add becomes True while Item and Item_Modify
            ' become False.
            If Fld.FieldType Is GetType(Boolean) Then Fld.SetValue(Rights, Super OrElse Tags.Contains(Fld.Name))
        Next
        ' Returns the same boxed instance that was passed in, now modified. The assignment in
        ' loadUserControlSetting converts it back to the section's structure type.
        Return Rights
    End Function

End Class
