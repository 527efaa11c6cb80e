Option Strict Off
Option Explicit On

' Voucher type codes as stored in Tran1/Tran2.VchType (see the constants in GlobalConstant).
' VoucherType, VchType and Cls_iVchType hold the codes of the literal stock queries their callers
' mirror (MasterService.BinStockAndGroupBalance, .ParamAndBinStockBalance and .ItemSerialNoCosting):
' each list gives the same set of codes, a name that matches a GlobalConstant code takes that code,
' the others go in list order.

Public Enum BarcodePriority
    ItemCode
    ItemName
    ItemSRNo
    BCN
    AliasCode
    NotAvailable
    BatchCode
End Enum

Public Module MyGlobal
    ' Same codes as the DBType of CreateCompDB.Save_Sql_Access_Table: 0 company, 1 financial year.
    Public Enum DataBaseType
        Common = 0
        ImperialTally = 1
    End Enum
End Module

Public Enum VoucherType
    Sales = 9
    SaleInvoice = 2
    SaleReturn = 3
    PurchaseReturn = 10
    [With] = 11
    PurchaseInvoice = 4
    RejIn = 8
    PurchaseOrder = 5
    SaleOrder = 6
    JobOrder = 7
    Acceptance = 35
End Enum

Public Enum VchType
    Accounts = 1
    Purch_Inv_Tax = 2
    Receipt_Note = 3
    Sales_Invoice = 9
    Transfer_Memo = 10
    TransferIn = 4
    TransferOut = 5
    Production = 6
    Repack = 8
    GoodsIssue = 11
End Enum

Public Enum Cls_iVchType
    GoodsReceipt = 2
    Purchases = 10
    ReturnEntry = 9
    SalesReturn = 3
    BOM = 5
    JobWorkChallan = 8
    PatternEntry = 6
    PurchaseInvoice = 11
    StockTransfer = 4
End Enum

Public Enum Enm_Is
    Purchase = 2
    SaleReturn = 3
    MaterialReceiptNote = 4
    StockTransfer = 5
    Production = 6
    Unassemble = 7
    StockJournal = 8
    Sale = 9
    PurchaseReturn = 10
    DeliveryNote = 11
    SalesOrder = 12
    Purchase_Order = 13
    Receipt = 14
    Contra = 15
    Journal = 16
    DebitNote = 17
    CreditNote = 18
    Payment = 19
    Quotation = 26
    PurchaseQuotation = 27
    GatePassIN = 28
    GatePassOut = 29
    WorkOrder = 30
    Indent = 31
    PurchaseReq = 32
    QCMaterial_In = 33
    QCMaterial_Out = 34
    PackingList = 35
    PhysicalStk = 36
End Enum

Public Enum EnumVchType
    vchPackingList = 35
End Enum

' Tran1/Tran2.AdjRecType codes left out of stock balances.
Public Enum AdjFromVchtype
    IssueInt = 25
    ReceiptInt = 8
End Enum

' Master1.MasterType codes (ConstMasterCountry, ConstMasterState).
Public Enum MasterType
    M_COUNTRY = 55
    M_COUNTRY_STATES = 56
End Enum
