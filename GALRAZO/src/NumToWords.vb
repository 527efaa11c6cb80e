Option Strict Off
Option Explicit On

Module NumToWords

    Private ReadOnly Ones() As String = {"", "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten",
        "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen"}
    Private ReadOnly Tens() As String = {"", "", "Twenty", "Thirty", "Forty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety"}

    ''' <summary>
    ''' The amount rounded to DecimalPlaces, with digit grouping, as text: 1234.5 with 2 gives
    ''' "1,234.50" (separators from the regional settings).
    ''' </summary>
    Public Function KPCurrencyFormat(ByVal AmtValue As Double, ByVal DecimalPlaces As Integer) As String
        KPCurrencyFormat = FormatNumber(AmtValue, DecimalPlaces)
    End Function

    ''' <summary>
    ''' The amount in words in the Indian system, rounded to paise: 1234567.5 gives "Twelve Lakh
    ''' Thirty Four Thousand Five Hundred Sixty Seven and Fifty Paise Only". Zero gives "Zero
    ''' Only" and a negative amount starts with "Minus".
    ''' </summary>
    Public Function AmtInWord(ByVal Amount As Double) As String
        Dim Amt As Decimal = Math.Round(CDec(Math.Abs(Amount)), 2, MidpointRounding.AwayFromZero)
        Dim Whole As Decimal = Decimal.Truncate(Amt)
        Dim Paise As Integer = CInt((Amt - Whole) * 100)
        Dim Words As String = If(Whole > 0, WholeInWords(Whole), If(Paise > 0, "", "Zero"))
        If Paise > 0 Then Words = If(Whole > 0, Words & " and ", "") & WholeInWords(Paise) & " Paise"
        Return If(Amount < 0 And Amt > 0, "Minus ", "") & Words & " Only"
    End Function

    Private Function WholeInWords(ByVal Num As Decimal) As String
        Dim Res As String = ""
        If Num >= 10000000 Then
            Res = WholeInWords(Decimal.Truncate(Num / 10000000)) & " Crore "
            Num = Num Mod 10000000
        End If
        If Num >= 100000 Then Res &= Ones2(Decimal.Truncate(Num / 100000)) & " Lakh " : Num = Num Mod 100000
        If Num >= 1000 Then Res &= Ones2(Decimal.Truncate(Num / 1000)) & " Thousand " : Num = Num Mod 1000
        If Num >= 100 Then Res &= Ones(Decimal.Truncate(Num / 100)) & " Hundred " : Num = Num Mod 100
        Return Trim(Res & Ones2(Num))
    End Function

    Private Function Ones2(ByVal Num As Integer) As String
        If Num < 20 Then Return Ones(Num)
        Return Trim(Tens(Num \ 10) & " " & Ones(Num Mod 10))
    End Function

End Module
