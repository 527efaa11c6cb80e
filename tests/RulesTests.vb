Imports GALRAZO
Imports Xunit

''' <summary>The rules the printing and saving rest on: amounts in words and figures, date literals.</summary>
Public Class RulesTests
    ''' <summary>
    ''' The cases cover lakh and crore grouping, paise rounded to two places (0.255 gives Twenty Six
    ''' Paise), a zero amount, and a negative amount read with a leading Minus.
    ''' </summary>
    <Theory>
    <InlineData(1234567.5, "Twelve Lakh Thirty Four Thousand Five Hundred Sixty Seven and Fifty Paise Only")>
    <InlineData(123456789, "Twelve Crore Thirty Four Lakh Fifty Six Thousand Seven Hundred Eighty Nine Only")>
    <InlineData(0.255, "Twenty Six Paise Only")>
    <InlineData(0, "Zero Only")>
    <InlineData(-100000, "Minus One Lakh Only")>
    Public Sub AmtInWord_SaysAmountInIndianWords(ByVal Amount As Double, ByVal Words As String)
        Assert.Equal(Words, AmtInWord(Amount))
    End Sub

    <Theory>
    <InlineData(1234567.456, 2, "1,234,567.46")>
    <InlineData(-1234.567, 2, "-1,234.57")>
    <InlineData(0.5, 3, "0.500")>
    Public Sub KPCurrencyFormat_GroupsAndRounds(ByVal Amount As Double, ByVal Places As Integer, ByVal Text As String)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Pinning the thread culture to en-US makes the comma grouping and period decimal in the
        ' expected texts independent of the machine's culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Assert.Equal(Text, KPCurrencyFormat(Amount, Places))
        Finally
            ' Restoring the culture in Finally keeps later tests on the original culture even when
            ' the assertion fails.
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    <Theory>
    <InlineData("Acc_Model", " #05-Jan-2025# ")>
    <InlineData("SQL_Model", " '05-Jan-2025' ")>
    Public Sub KP_DateQry_WritesTheLiteralOfTheDatabaseKind(ByVal Model As String, ByVal Literal As String)
        ' KP_Model is shared state that decides the literal's form, so it is saved here and
        ' restored in Finally for the other tests.
        Dim Before = KP_Model
        KP_Model = Model
        Try
            ' In both expected literals the 13:30 time of day is dropped and a space pads each
            ' side.
            Assert.Equal(Literal, KP_DateQry(New Date(2025, 1, 5, 13, 30, 0), 0))
        Finally
            KP_Model = Before
        End Try
    End Sub
End Class
