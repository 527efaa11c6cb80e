' Builds the fourth, fifth and sixth rows of a voucher's tax summary printout. Each row holds the
' totals for one tax rate as a string of {TEXT,value,width,alignment} tokens. Each function picks
' the Nth-lowest distinct tax rate for the voucher from gstsummary. When that query returns no
' row, it runs the same query against GSTSummaryOtherVch. All three share the recordset KP_DBFY_Rs
' and connection KP_DBFY_Conn and reopen that recordset on each call, and TMPSRNO chooses between
' a CGST/SGST layout and an IGST layout.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the row for the fourth-lowest tax rate. The result is an empty string when neither
    ''' table has four distinct rates for the voucher, when the selected rate is null, or when
    ''' TMPSRNO is neither 1 nor 2.
    ''' </summary>
    Function Tax_Summary_Line4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ColOneValue As String
        Dim STR As String, TMPSTR As String
        Tax_Summary_Line4 = ""
        ' The inner query keeps the four lowest grouped rates, and the outer query reverses that
        ' order and keeps one, which gives the fourth-lowest; for rates 5, 12, 18 and 28 the
        ' result is 28. The count subquery empties the whole result when fewer than four distinct
        ' rates exist, so rates 5, 12 and 18 give no row rather than 18. Fields are rate, taxable
        ' sum, IGST, CGST, SGST and the sum of the three taxes.
        TMPSTR = "select top 1 * from (SELECT top 4 taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & "  group by taxrate order by taxrate asc ) as v where (select count(*) from (select taxrate from gstsummary where vchcode=" & TMPVCHCODE & " group by taxrate) as c) >= 4 order by taxrate desc"

        ' State 1 means the shared recordset is still open from an earlier query, and ADO raises
        ' an error when Open is called on an open recordset.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ColOneValue = ""
        ' An empty result, which includes gstsummary holding rows for this voucher but fewer than
        ' four rates, sends control to the GSTSummaryOtherVch query.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A null rate leaves the function's empty-string result in place.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If TMPSRNO = 1 Then 'Line 4 and Column 1,2,3,4
                    ' Five tokens: the rate plus a percent sign, left-aligned in width 9, then the
                    ' taxable, CGST, SGST and total amounts, each right-aligned in width 10 after
                    ' KPCurrencyFormat(…, 2).
                    Tax_Summary_Line4 = "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                ElseIf TMPSRNO = 2 Then 'Line 4 and Column 1,2,3,5
                    ' Four tokens: rate, taxable, IGST from field 2, and total; the CGST and SGST
                    ' fields are left out of this layout.
                    Tax_Summary_Line4 = "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                End If
            End If
        Else
            ' The same rank query runs against GSTSummaryOtherVch and is reached only when the
            ' gstsummary query returned no row. Whatever this query yields becomes the result,
            ' with no further check of gstsummary.
            TMPSTR = "select top 1 * from (SELECT top 4 taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & "  group by taxrate order by taxrate asc ) as v where (select count(*) from (select taxrate from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " group by taxrate) as c) >= 4 order by taxrate desc"

            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ColOneValue = ""
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    If TMPSRNO = 1 Then 'Line 4 and Column 1,2,3,4
                        ' The token layout here must match the gstsummary branch, so both sources
                        ' print the same columns.
                        Tax_Summary_Line4 = "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                    ElseIf TMPSRNO = 2 Then 'Line 4 and Column 1,2,3,5
                        Tax_Summary_Line4 = "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                    End If
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Works like Tax_Summary_Line4 with a rank of five: returns the fifth-lowest rate's row, or an
    ''' empty string under the same conditions.
    ''' </summary>
    Function Tax_Summary_Line5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ColOneValue As String
        Dim STR As String, TMPSTR As String
        Tax_Summary_Line5 = ""
        ' With rates 0, 5, 12, 18, 28 and 40, the inner TOP 5 keeps 0 through 28 and the outer
        ' descending TOP 1 returns 28. The count guard of 5 has to match the TOP 5; otherwise a
        ' voucher with four rates would print its fourth rate again on this line.
        TMPSTR = "select top 1 * from (SELECT top 5 taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & "  group by taxrate order by taxrate asc ) as v where (select count(*) from (select taxrate from gstsummary where vchcode=" & TMPVCHCODE & " group by taxrate) as c) >= 5 order by taxrate desc"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ColOneValue = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If TMPSRNO = 1 Then 'Line 5 and Column 1,2,3,4
                    Tax_Summary_Line5 = "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                ElseIf TMPSRNO = 2 Then 'Line 5 and Column 1,2,3,5
                    Tax_Summary_Line5 = "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                End If
            End If
        Else
            ' This fallback runs when gstsummary has no row at this rank, using the same rank and
            ' guard against GSTSummaryOtherVch.
            TMPSTR = "select top 1 * from (SELECT top 5 taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & "  group by taxrate order by taxrate asc ) as v where (select count(*) from (select taxrate from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " group by taxrate) as c) >= 5 order by taxrate desc"

            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ColOneValue = ""
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    If TMPSRNO = 1 Then 'Line 5 and Column 1,2,3,4
                        ' This layout matches the gstsummary branch of this function and the same
                        ' TMPSRNO layout in the other two functions.
                        Tax_Summary_Line5 = "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                    ElseIf TMPSRNO = 2 Then 'Line 5 and Column 1,2,3,5
                        Tax_Summary_Line5 = "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Works like the other two functions with a rank of six, giving the sixth-lowest rate's row or
    ''' an empty string.
    ''' </summary>
    Function Tax_Summary_Line6(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ColOneValue As String
        Dim STR As String, TMPSTR As String
        Tax_Summary_Line6 = ""
        ' With exactly six rates the inner TOP 6 is the whole set and the outer query picks the
        ' highest. With seven or more, every rate above the sixth-lowest is dropped, so none of
        ' the three functions here prints a seventh rate.
        TMPSTR = "select top 1 * from (SELECT top 6 taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & "  group by taxrate order by taxrate asc ) as v where (select count(*) from (select taxrate from gstsummary where vchcode=" & TMPVCHCODE & " group by taxrate) as c) >= 6 order by taxrate desc"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ColOneValue = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If TMPSRNO = 1 Then 'Line 6 and Column 1,2,3,4
                    Tax_Summary_Line6 = "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                ElseIf TMPSRNO = 2 Then 'Line 6 and Column 1,2,3,5
                    Tax_Summary_Line6 = "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                End If
            End If
        Else
            ' Reached only when gstsummary lacks a sixth rate for the voucher; the same ranking is
            ' applied to GSTSummaryOtherVch.
            TMPSTR = "select top 1 * from (SELECT top 6 taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & "  group by taxrate order by taxrate asc ) as v where (select count(*) from (select taxrate from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " group by taxrate) as c) >= 6 order by taxrate desc"

            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ColOneValue = ""
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    If TMPSRNO = 1 Then 'Line 6 and Column 1,2,3,4
                        Tax_Summary_Line6 = "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                    ElseIf TMPSRNO = 2 Then 'Line 6 and Column 1,2,3,5
                        ' The IGST layout again: rate, taxable, IGST and total, with CGST and SGST
                        ' left out.
                        Tax_Summary_Line6 = "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                    End If
                End If
            End If
        End If
    End Function
End Class
