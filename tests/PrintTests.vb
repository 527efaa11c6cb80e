Imports GALRAZO
Imports Xunit

' G8: PrintFuntions' fields of a voucher printout, computed from the voucher saved in the company.
Public Class PrintTests
    Private ReadOnly P As New PrintFuntions

    Public Sub New()
        Books.Open()
    End Sub

    ' Company, party, voucher and amount-in-words fields of a saved receipt.
    <Fact> Public Sub ReceiptFieldsComeFromTheSavedVoucher()
        Call New AccountingVoucherUDT().SetAccvchDetails(ReceiptVch(1234.5, #5/10/2024#), Receipt, "Admin", BooksFrom)
        Dim V = SaveAfterVchcode
        Assert.Equal(("Acme Traders", "Main Road"), (P.Company_Name(V, 1), P.Company_Add_Line1(V, 1)))
        Assert.Equal(("Ravi's Traders", "Ravi Traders Ltd", "Pune", "Cash"), (P.Party_Name(V, 1), P.Party_Print_Name(V, 1), P.Account_City(V, 1), P.Account_Name(V, 2)))
        Assert.Equal(("Rs", "Rupees"), (P.Currency_Symbol(V, 1), P.Currency_String(V, 1)))
        Assert.Equal(("1", "10-05-2024", "Main"), (Trim(P.Voucher_Number(V, 1)), P.Voucher_Date(V, 1), P.Voucher_Series(V, 1)))
        Assert.Equal("One Thousand Two Hundred Thirty Four and Fifty Paise Only", P.Amount_In_Words(V, 1))
    End Sub

    ' Item fields follow the line asked for, totals run up to it, and the party's balance includes the sale.
    <Fact> Public Sub SaleItemAndTotalFieldsFollowTheLines()
        Dim V = New InventryVoucherUDT().SaveInvVoucher(InvVch(Sale, #5/20/2024#, 3, 2), Sale, Nothing, 0, "", BooksFrom, False, False, Date.MinValue)
        Assert.Equal(("Widget", "2", "Pcs", "120.00"), (P.Item_Name(V, 2), P.Quantity_Main_Unit(V, 2), P.Item_Main_Unit(V, 2), P.Amount(V, 2)))
        Assert.Equal(("180.00", "300.00"), (P.Amount_Total(V, 1), P.Amount_Total(V, 2)))
        Assert.Equal("Main Store", P.Source_Bin_Name(V, 2))
        Assert.Equal(("Tax Invoice", "1,300.00 Dr."), (P.Invoice_Heading(V, 1), P.Party_Balance(V, 1)))
    End Sub
End Class
