' Produces GST figures for one voucher as printable text, either as numbers formatted to two
' decimals or as amounts in words, each from a single SUM query. The tax functions sum a column of
' gstsummary first and read GSTSummaryOtherVch only when that first sum is NULL, while the two
' line subtotals sum TRAN2 rows up to a given serial number. Every query goes through the one
' shared recordset KP_DBFY_Rs on KP_DBFY_Conn, which each call closes if open and then reopens, so
' a caller must not be walking that recordset when it calls any of these functions. The querying
' functions start from an empty string and return it when no non-NULL sum is found.
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Sums SurchargeAmt over every summary row of the voucher, so the result is the same whichever
    ''' row is being printed.
    ''' </summary>
    Public Function Cess_GST_Grand_Total(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Cess_GST_Grand_Total = ""
        Dim SQL As String
        SQL = "SELECT sum(SurchargeAmt) FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        ' State 1 is ADO's open state, and opening a recordset that is already open raises an
        ' error, so whatever an earlier call left open on the shared recordset is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The cursor type 2 and lock type 3 arguments are ADO's dynamic cursor and optimistic
        ' locking.
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
        Dim TMPDRCR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            ' A SUM over no matching rows still returns one row holding NULL. So a voucher with no
            ' summary rows falls through to the other-voucher table.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The value goes to KPCurrencyFormat as a Double with 2 decimal places.
                Cess_GST_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Cess_GST_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                End If
            End If
        Else
            ' The other-voucher table is read only when the first sum is NULL. Its
            ' sum then replaces, not adds to, the first.
            SQL = "SELECT sum(SurchargeAmt) FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
            ' If the fallback sum is also NULL, the function returns the empty string it started
            ' with.
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    Cess_GST_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        Cess_GST_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Whole-voucher sum of igstamt, using the same two-table lookup as the surcharge total.
    ''' </summary>
    Public Function IGST_Value_Invoice(TMPVCHCODE As Long, TMPSRNO As Long) As String
        IGST_Value_Invoice = ""
        Dim SQL As String
        SQL = "SELECT sum(igstamt) FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
        Dim TMPDRCR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Unlike the CGST and SGST totals below, the sign of a negative sum reaches the
                ' formatter unchanged.
                IGST_Value_Invoice = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    IGST_Value_Invoice = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                End If
            End If
        Else
            SQL = "SELECT sum(igstamt) FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    IGST_Value_Invoice = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        IGST_Value_Invoice = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Same query and fallback as IGST_Value_Invoice, but the sum is converted with CDec, which
    ''' keeps its decimal digits, and spelled out by AmtInWord.
    ''' </summary>
    Public Function IGST_in_Words(TMPVCHCODE As Long, TMPSRNO As Long) As String
        IGST_in_Words = ""
        Dim SQL As String
        SQL = "SELECT sum(igstamt) FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
        Dim TMPDRCR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The signed value is passed as it is, with no sign flip before the conversion to
                ' words.
                IGST_in_Words = NumToWords.AmtInWord(CDec(KP_DBFY_Rs.Fields(0).Value))
            End If
        Else
            SQL = "SELECT sum(igstamt) FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    IGST_in_Words = NumToWords.AmtInWord(CDec(KP_DBFY_Rs.Fields(0).Value))
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' The query covers the whole voucher, not rows up to TMPSRNO, so this returns the same text as
    ''' CGST_Grand_Total for the same voucher.
    ''' </summary>
    Public Function CGST_Amount_Sub_Total(TMPVCHCODE As Long, TMPSRNO As Long) As String
        CGST_Amount_Sub_Total = ""
        Dim SQL As String
        SQL = "SELECT sum(cgstamt) FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
        Dim TMPDRCR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                CGST_Amount_Sub_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                ' Worked example: a sum of -125.5 is first formatted with its sign, then this
                ' branch multiplies it by -1 and formats 125.5, so only the magnitude is printed.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    CGST_Amount_Sub_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value * -1), 2)
                End If
            End If
        Else
            SQL = "SELECT sum(cgstamt) FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    CGST_Amount_Sub_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                    ' The fallback table gets the same sign handling, so a negative sum from
                    ' either table prints as its magnitude.
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        CGST_Amount_Sub_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value * -1), 2)
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Whole-voucher cgstamt total, printed as a magnitude with the same two-table lookup.
    ''' </summary>
    Public Function CGST_Grand_Total(TMPVCHCODE As Long, TMPSRNO As Long) As String
        CGST_Grand_Total = ""
        Dim SQL As String
        SQL = "SELECT sum(cgstamt) FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
        Dim TMPDRCR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                CGST_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    CGST_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value * -1), 2)
                End If
            End If
        Else
            SQL = "SELECT sum(cgstamt) FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    CGST_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        CGST_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value * -1), 2)
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Words version of the CGST total; unlike CGST_Grand_Total, it does not flip the sign before
    ''' calling AmtInWord.
    ''' </summary>
    Public Function CGST_In_Words(TMPVCHCODE As Long, TMPSRNO As Long) As String
        CGST_In_Words = ""
        Dim SQL As String
        SQL = "SELECT sum(cgstamt) FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
        Dim TMPDRCR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' CDec rather than CDbl, so the amount keeps its decimal digits when passed to
                ' AmtInWord.
                CGST_In_Words = NumToWords.AmtInWord(CDec(KP_DBFY_Rs.Fields(0).Value))
            End If
        Else
            SQL = "SELECT sum(cgstamt) FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    CGST_In_Words = NumToWords.AmtInWord(CDec(KP_DBFY_Rs.Fields(0).Value))
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Whole-voucher sgstamt total with the same first-table, then other-table lookup, printed as a
    ''' magnitude.
    ''' </summary>
    Public Function SGST_Grand_Total(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim SQL As String
        SGST_Grand_Total = ""
        SQL = "SELECT SUM(sgstamt)  FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
        Dim TMPDRCR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                SGST_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    ' Example: -40.25 becomes 40.25 before formatting.
                    SGST_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value * -1), 2)
                End If
            End If
        Else
            SQL = "SELECT SUM(sgstamt)  FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    SGST_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        SGST_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value * -1), 2)
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Words version of the SGST total; the signed sum goes to AmtInWord unchanged.
    ''' </summary>
    Public Function SGST_In_Words(TMPVCHCODE As Long, TMPSRNO As Long) As String
        SGST_In_Words = ""
        Dim SQL As String
        SQL = "SELECT SUM(sgstamt)  FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
        Dim TMPDRCR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                SGST_In_Words = NumToWords.AmtInWord(CDec(KP_DBFY_Rs.Fields(0).Value))
            End If
        Else
            SQL = "SELECT SUM(sgstamt)  FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    SGST_In_Words = NumToWords.AmtInWord(CDec(KP_DBFY_Rs.Fields(0).Value))
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Sums the same sgstamt column as SGST_Grand_Total, but has no negative branch, so a negative
    ''' sum is formatted with its sign.
    ''' </summary>
    Public Function SGST_UTGST_Amount_Sub_Total(TMPVCHCODE As Long, TMPSRNO As Long) As String
        SGST_UTGST_Amount_Sub_Total = ""
        Dim SQL As String
        SQL = "SELECT sum(sgstamt) FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
        Dim TMPDRCR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                SGST_UTGST_Amount_Sub_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
            End If
        Else
            SQL = "SELECT sum(sgstamt) FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    SGST_UTGST_Amount_Sub_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                End If
            End If
        End If
    End Function

    Public Function Cess_Sub_Total(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Cess_Sub_Total = "PENDING *********"
    End Function
    Public Function Add_Cess_Sub_Total(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Add_Cess_Sub_Total = "PENDING *********"
    End Function

    ''' <summary>
    ''' Running subtotal of V3 over the voucher's TRAN2 rows of type 1 whose SRNO is at most
    ''' TMPSRNO, printed as a magnitude.
    ''' </summary>
    Public Function Amount_Before_GST_Tax_Sub_Total(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim SQL, TMPDRCR As String
        Amount_Before_GST_Tax_Sub_Total = ""
        ' Because of SRNO <= TMPSRNO, the result grows as printing moves down the rows. For rows
        ' 1, 2 and 3 holding 100, 200 and 50, a TMPSRNO of 2 gives 300 and a TMPSRNO of 3 gives
        ' 350.
        SQL = "SELECT SUM(V3)  FROM TRAN2 WHERE TRANTYPE=1 AND SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
        TMPDRCR = ""
        ' There is no fallback table here. If no rows match, SUM yields NULL and the empty string
        ' is returned.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Amount_Before_GST_Tax_Sub_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
                ' Example: a running sum of -75 prints as 75.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Amount_Before_GST_Tax_Sub_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value * -1), 2)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Running subtotal of V21 over the same TRAN2 rows as Amount_Before_GST_Tax_Sub_Total: type 1,
    ''' serial number up to TMPSRNO.
    ''' </summary>
    Public Function List_Price_Sub_Total(TMPVCHCODE As Long, TMPSRNO As Long) As String
        List_Price_Sub_Total = ""
        Dim SQL As String
        SQL = "SELECT SUM(V21)  FROM TRAN2 WHERE TRANTYPE=1 AND SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, 2, 3)
        Dim TMPDRCR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Formatted by KPPriceFormat rather than KPCurrencyFormat, with no sign
                ' adjustment, so a negative sum is passed to it as it is.
                List_Price_Sub_Total = KPPriceFormat(CDbl(KP_DBFY_Rs.Fields(0).Value))
            End If
        End If
    End Function


End Class
