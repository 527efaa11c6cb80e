Option Strict Off
Option Explicit On

''' <summary>
''' The open company's configuration, one structure per group. Each Load method reads its group
''' from the company connections; a missing row or column leaves the field at its default. Fields
''' whose value no table of the program holds also stay at their defaults.
''' </summary>
Public Class ConfigurationInfo

    Public Structure udtVoucherSeriesConfig
        Dim udtConfigNotationalDetails As NewMasterService.udtConfigNotational
    End Structure

    Public Structure udtInvMultiGodownConfig
        Dim EnableItemLevelMC As Boolean
    End Structure

    Public Structure udtInventoryConfiguration
        Dim AllocateCostFactors As Boolean
        Dim udtInvMultiGodownDet As udtInvMultiGodownConfig
    End Structure

    Public Structure udtGSTInfoConfiguration
        Dim EnableGST As Boolean
    End Structure

    ''' <summary>
    ''' SMDefCommPick: 1 party's V40, 2 party's t79, 3 the global SMRate and SMComMode.
    ''' </summary>
    Public Structure udtAccountSalesManConfig
        Dim SMDefCommPick As Integer
        Dim SMRate As Double
        Dim SMComMode As Long
        Dim SMPostCommAcc As Boolean
        Dim SMReceipt As Boolean
        Dim SMPayment As Boolean
    End Structure

    Public Structure udtAccountMultiCurConfig
        Dim CurrecyDecimal As Integer
    End Structure

    Public Structure udtAccountBillByBillConfig
        Dim MaintainNonPartyAccBillByBill As Boolean
    End Structure

    Public Structure udtAccountConfiguration
        Dim udtAccountSalesManConfigDet As udtAccountSalesManConfig
        Dim udtAccountMultiCurConfigDet As udtAccountMultiCurConfig
        Dim udtAccountBillByBillConfigDet As udtAccountBillByBillConfig
    End Structure

    Public Structure udtGeneralConfiguration
        Dim EnableDataCheckList As Boolean
    End Structure

    ' No file reads a field of the groups below yet; a structure needs one field.
    Public Structure udtDefaultInfoConfiguration
        Dim Reserved As Boolean
    End Structure
    Public Structure udtTDSTCSConfiguration
        Dim Reserved As Boolean
    End Structure
    Public Structure udtWarningAlarm
        Dim Reserved As Boolean
    End Structure
    Public Structure udtAccountMasterOpFldConfig
        Dim Reserved As Boolean
    End Structure
    Public Structure udtItemMasterOpFldConfig
        Dim Reserved As Boolean
    End Structure
    Public Structure udtMCMasterOpFldConfig
        Dim Reserved As Boolean
    End Structure
    Public Structure udtContactMasterOpFldConfig
        Dim Reserved As Boolean
    End Structure
    Public Structure udtHardwareConfig
        Dim Reserved As Boolean
    End Structure
    Public Structure udtConfigAccountSlab
        Dim Reserved As Boolean
    End Structure
    Public Structure udtConfigItemSlab
        Dim Reserved As Boolean
    End Structure
    Public Structure udtConfigReportFontSize
        Dim Reserved As Boolean
    End Structure
    Public Structure udtLoyalityPoints
        Dim Reserved As Boolean
    End Structure

    ''' <summary>
    ''' B38 of the Configuration2 row masterCode 1, MasterType 1 keeps every account bill by bill,
    ''' as MasterService.getBillByBillAccountGrp reads it.
    ''' </summary>
    Public Function LoadConfigAccount() As udtAccountConfiguration
        On Error Resume Next
        Dim Rs As New ADODB.Recordset
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Rs.Open("SELECT B38 FROM Configuration2 where masterCode = 1 and MasterType = 1", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            LoadConfigAccount.udtAccountBillByBillConfigDet.MaintainNonPartyAccBillByBill = CBool(Rs.Fields("B38").Value)
        End If
        If Rs.State = 1 Then Rs.Close()
    End Function

    ''' <summary>
    ''' EnableGST of the latest year's CompanyInfo row, the row CompanyInfo.LoadCompanyInfo("")
    ''' reads.
    ''' </summary>
    Public Function LoadConfigGSTInfo() As udtGSTInfoConfiguration
        On Error Resume Next
        Dim Rs As New ADODB.Recordset
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Rs.Open("SELECT top 1 EnableGST FROM CompanyInfo order by FYBegin desc", KP_DB_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            LoadConfigGSTInfo.EnableGST = CBool(Rs.Fields("EnableGST").Value)
        End If
        If Rs.State = 1 Then Rs.Close()
    End Function

    ''' <summary>
    ''' No table of the company holds item-level material centres or cost-factor allocation, so
    ''' both stay off.
    ''' </summary>
    Public Function LoadConfigInventory() As udtInventoryConfiguration
        Return New udtInventoryConfiguration
    End Function

End Class
