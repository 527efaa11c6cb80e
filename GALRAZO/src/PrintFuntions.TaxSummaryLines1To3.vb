Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns the print tokens for the lowest tax rate on the voucher, or an empty string when no
    ''' rate is found or TMPSRNO is neither 1 nor 2.
    ''' </summary>
    Public Function Tax_Summary_Line1(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        ' RtnStr starts empty and is only replaced inside a matching mode branch, so a voucher
        ' with no rates, a NULL rate or a TMPSRNO other than 1 or 2 returns an empty string.
        Dim RtnStr As String = "", strSql As String, TMPAMT As String
        ' Rows with the same rate are summed into one group, so each printed line stands for one
        ' rate. Column 5 is the integrated, central and state tax added together; if any of those
        ' sums is NULL, that total is NULL too.
        strSql = "SELECT top 1 taxrate," &
                 "sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & "  group by taxrate order by taxrate asc"
        ' The recordset is shared across calls, so it must be closed before it is reopened with a
        ' new query.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' State 1 is ADO's open state. Closing first matters because Open on an already open
        ' recordset raises an error.
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPAMT = ""
        ' Any row found here means the fallback table is never read, even if it also holds rows
        ' for this voucher.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A NULL rate leaves the result empty, so nothing is printed for this line.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Mode 1 prints the rate, taxable amount, central tax (column 3), state tax
                ' (column 4) and total. Each value becomes its own {TEXT,...} token with two
                ' decimals, and the rate gets a % sign.
                If TMPSRNO = 1 Then
                    RtnStr = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                ElseIf TMPSRNO = 2 Then
                    ' Mode 2 prints the integrated tax (column 2) in place of the central and
                    ' state split, so it has one column fewer than mode 1.
                    RtnStr = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                End If
            End If
        Else
            ' Same query against the table for other voucher types, used only when the voucher has
            ' no rows in gstsummary.
            strSql = "SELECT top 1 taxrate," &
                 "sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & "  group by taxrate order by taxrate asc"
            ' The fallback reuses the same shared recordset, so the empty gstsummary result is
            ' closed before the GSTSummaryOtherVch query is opened.
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' If the fallback table also has no rows for this voucher, RtnStr stays empty and the
            ' line is left blank.
            If KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    ' The field positions match the first query because both queries select the
                    ' same six columns in the same order.
                    If TMPSRNO = 1 Then
                        ' This is the same layout as the gstsummary branch, so a line built from
                        ' either table prints in identical columns.
                        RtnStr = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                    ElseIf TMPSRNO = 2 Then
                        ' Mode 2 again prints fields 0, 1, 2 and 5, keeping the four-column IGST
                        ' layout.
                        RtnStr = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                    End If
                End If
            End If
        End If
        ' KP_DBFY_Rs stays open on whichever query ran last, and the next Tax_Summary call closes
        ' it before reusing it.
        Tax_Summary_Line1 = RtnStr
    End Function
    ''' <summary>
    ''' Returns the tokens for the second-lowest distinct rate, in the same formats as
    ''' Tax_Summary_Line1. For example, with rates 5, 12 and 18, the inner query keeps 5 and 12, and
    ''' the outer descending TOP 1 picks 12.
    ''' </summary>
    Public Function Tax_Summary_Line2(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        Dim RtnStr As String = "", strSql As String, TMPAMT As String
        strSql = "select top 1 * from (SELECT top 2 taxrate," &
                 "sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & "  group by taxrate order by taxrate asc ) as v where (select count(*) from (select taxrate from gstsummary where vchcode=" & TMPVCHCODE & " group by taxrate) as c) >= 2 order by taxrate desc"
        ' The result of the previous call is discarded here, so callers must read any fields they
        ' need before calling the next line function.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPAMT = ""
        ' The count guard sends this case to the fallback as well. If gstsummary holds this
        ' voucher with only one rate, GSTSummaryOtherVch is queried, not only when gstsummary has
        ' no rows at all.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' GROUP BY taxrate makes each rate appear once, so TOP 2 counts distinct rates and
            ' there are no ties to break.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Mode 1 skips field 2 (IGST) and prints CGST and SGST separately, giving five
                ' cells of widths 9+10+10+10+10.
                If TMPSRNO = 1 Then
                    RtnStr = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                ElseIf TMPSRNO = 2 Then
                    ' Mode 2 prints IGST from field 2 with the combined total in field 5, which
                    ' gives four cells.
                    RtnStr = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                End If
            End If
        Else
            ' The count guard here is on GSTSummaryOtherVch itself, so this table must have at
            ' least two rates of its own for this voucher.
            strSql = "select top 1 * from (SELECT top 2 taxrate," &
                 "sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & "  group by taxrate order by taxrate asc ) as v where (select count(*) from (select taxrate from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " group by taxrate) as c) >= 2 order by taxrate desc"
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            TMPAMT = ""
            ' When this table also falls short of two rates, the function returns an empty string.
            If KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    If TMPSRNO = 1 Then
                        ' This is the same token string as in the gstsummary branch. Any change to
                        ' column widths must be made in both branches to keep the rows aligned.
                        RtnStr = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                    ElseIf TMPSRNO = 2 Then
                        RtnStr = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                    End If
                End If
            End If
        End If

        ' The result is empty unless one of the four mode branches above ran.
        Tax_Summary_Line2 = RtnStr
    End Function
    ''' <summary>
    ''' Returns the tokens for the third-lowest distinct rate. For example, with rates 0, 5, 12 and
    ''' 18, the inner TOP 3 keeps 0, 5 and 12, and the outer query picks 12. With only two rates, it
    ''' returns an empty string.
    ''' </summary>
    Public Function Tax_Summary_Line3(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        Dim RtnStr As String = "", strSql As String, TMPAMT As String
        ' Only the TOP count and the >= threshold differ from Tax_Summary_Line2, and both must be
        ' the same number. Otherwise a voucher with too few rates would print an earlier rate
        ' again.
        strSql = "select top 1 * from (SELECT top 3 taxrate," &
                 "sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & "  group by taxrate order by taxrate asc ) as v where (select count(*) from (select taxrate from gstsummary where vchcode=" & TMPVCHCODE & " group by taxrate) as c) >= 3 order by taxrate desc"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPAMT = ""
        ' No row here means gstsummary has fewer than three rates for the voucher, possibly none,
        ' and the other table is tried.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' These field indexes assume the six-column select above. Adding a column before
                ' them would shift every position.
                If TMPSRNO = 1 Then
                    RtnStr = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                ElseIf TMPSRNO = 2 Then
                    RtnStr = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" &
                            "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                End If
            End If
        Else
            ' This is the same third-rate selection against GSTSummaryOtherVch, with its own count
            ' of distinct rates.
            strSql = "select top 1 * from (SELECT top 3 taxrate," &
                 "sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & "  group by taxrate order by taxrate asc ) as v where (select count(*) from (select taxrate from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " group by taxrate) as c) >= 3 order by taxrate desc"
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            TMPAMT = ""
            ' When the fallback also has fewer than three rates, RtnStr stays empty.
            If KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    If TMPSRNO = 1 Then
                        RtnStr = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                    ElseIf TMPSRNO = 2 Then
                        RtnStr = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" &
                                "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}"
                    End If
                End If
            End If

        End If
        ' The caller gets an empty string when there is no third rate, so blank lines mark rates
        ' that are not present.
        Tax_Summary_Line3 = RtnStr
    End Function
End Class
