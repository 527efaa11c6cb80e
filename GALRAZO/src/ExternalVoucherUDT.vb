''' <summary>
''' The add-on side of a voucher saved from outside the program: it reads bill sundry masters
''' through MasterConfig and runs the work GALRAZO does on a saved inventory voucher.
''' </summary>
Public Class ExternalVoucherUDT
    Inherits MasterConfig

    ''' <summary>
    ''' Rebuilds the GST summary of the saved voucher (InventryVchRegenrate.ReCalulateItemTax) and
    ''' costs its item lines (CalculateItemCosting_Tran2) with the voucher's sale/purchase type.
    ''' </summary>
    Public Sub AfterSaveRegenerate(ByVal VchCode As Long, ByVal VchType As Long, ByVal Head As InventryVoucherUDT.TranSaleVchHeaderDetails)
        Dim Regen As New InventryVchRegenrate
        Dim SaleType As udtMasterSalePurchaseType = InventryVoucherUDT.LoadSaleTypeMaster(Head.SalePurType)
        Regen.ReCalulateItemTax(VchCode, Head.SeriesCode)
        Regen.CalculateItemCosting_Tran2(VchCode, SaleType, ConfVoucherSeries, "", 0, VchType)
    End Sub

End Class
