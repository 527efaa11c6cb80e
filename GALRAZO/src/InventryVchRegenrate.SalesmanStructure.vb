' Declares a value type, nested in the partial InventryVchRegenrate class, that groups one default
' credit account with three numbered sets of salesman fields.
Imports BL
Imports DBCreate
Partial Public Class InventryVchRegenrate
    '***************  Start Inventory Voucher Save from 5.0 to Core11.2 ************************
    Public Structure udtVchSaleman
        Dim AccountPostDefaultCredit As Long 'OLD DebOrSuppAc
        ''' <summary>
        ''' A new instance of this structure starts with every flag False and every number zero.
        ''' </summary>
        Dim SpecifySalesman1 As Boolean
        Dim SalesmanName1 As Long
        Dim SalesManAppliedOn1 As Integer
        Dim Mode1 As Long
        Dim Commission1 As Double
        Dim CommissionAmt1 As Double

        Dim AccountPostSaleAcc1 As Long
        Dim AccountPostPurAcc1 As Long

        Dim SpecifySalesman2 As Boolean
        ''' <summary>
        ''' SalesmanName fields hold Long values, not text.
        ''' </summary>
        Dim SalesmanName2 As Long
        Dim SalesManAppliedOn2 As Integer
        Dim Mode2 As Long
        Dim Commission2 As Double
        Dim CommissionAmt2 As Double
        Dim AccountPostSaleAcc2 As Long
        Dim AccountPostPurAcc2 As Long

        ''' <summary>
        ''' The third set repeats the same eight fields in the same order as the first two.
        ''' </summary>
        Dim SpecifySalesman3 As Boolean
        Dim SalesmanName3 As Long
        Dim SalesManAppliedOn3 As Integer
        Dim Mode3 As Long
        Dim Commission3 As Double
        Dim CommissionAmt3 As Double
        Dim AccountPostSaleAcc3 As Long
        Dim AccountPostPurAcc3 As Long
    End Structure
    '***************  End Inventory Voucher Save from 5.0 to Core11.2 ************************
End Class
