' Builds one printable row of a per-HSN tax summary for a voucher, picking the fifth, sixth or
' seventh lowest distinct tax rate of that HSN code. Each method runs a grouped query on
' gstsummary and, only when that gives no row, runs the same query on GSTSummaryOtherVch. They
' share the recordset KP_DBFY_Rs and the connection KP_DBFY_Conn, so each query closes any open
' recordset first, and the last result is left open afterwards. The returned string is a run of
' {TEXT,value,number,L or R} tokens whose columns depend on TMPSRNO, or empty when nothing
' matches.
Imports System.Drawing.Printing
Imports System.Math
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the row for the fifth lowest distinct rate of TMPHSN within voucher TMPVCHCODE.
    ''' Because hsncode is fixed by the filter, grouping by taxrate and hsncode gives one row per
    ''' distinct rate, and the count subquery counts those same rates. Result fields by position are
    ''' 0 hsncode, 1 taxrate, 2 summed taxamt, 3 summed igstamt, 4 summed cgstamt, 5 summed sgstamt
    ''' and 6 the sum of those three, which the token builders below index directly.
    ''' </summary>
    Function Tax_Summary_With_HSN_Line5(TMPVCHCODE As Long, TMPSRNO As Long, TMPHSN As String) As String
        Dim MSQL1 As String, MSQL11 As String
        ' TMPSTR starts empty so that every path that builds no row returns an empty string.
        Dim TMPSTR As String = ""
        ' The inner query keeps the five lowest rates in ascending order, and the outer query
        ' takes the highest of those. For rates 0, 5, 12, 18 and 28 it yields 28. With fewer than
        ' five rates, the count condition gives no row. Doubling single quotes keeps the HSN
        ' code inside its string literal.
        MSQL1 = "select top 1 * from (SELECT top 5 hsncode,taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "'  group by taxrate,hsncode order by taxrate asc) as v where (select count(*) from (select taxrate from gstsummary where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "' group by taxrate) as c) >= 5 order by taxrate desc"

        ' KP_DBFY_Rs is shared with other methods, and opening it while it is still open raises an
        ' error, so it is closed when State is 1 (open).
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        MSQL11 = ""
        ' Only an empty result from gstsummary moves on to GSTSummaryOtherVch. If gstsummary does
        ' return a row but hsncode is null or TMPSRNO is neither 1 nor 2, the method returns an
        ' empty string without trying the second table.
        If KP_DBFY_Rs.RecordCount > 0 Then

            ' A null hsncode leaves TMPSTR empty instead of letting CStr fail on DBNull.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Layout 1 has six tokens: hsncode, the rate with a percent sign, summed taxamt,
                ' cgstamt, sgstamt and the combined tax total; igstamt (field 3) is not shown.
                ' Every number passes through KPCurrencyFormat with 2 as its second argument.
                If TMPSRNO = 1 Then
                    TMPSTR = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                ElseIf TMPSRNO = 2 Then
                    ' Layout 2 has five tokens: hsncode, rate, summed taxamt, igstamt in place of
                    ' the cgstamt and sgstamt pair, and the combined total. With igstamt 180,
                    ' cgstamt 0 and sgstamt 0, the last token carries 180.
                    TMPSTR = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                End If
            End If

        Else
            ' Same query shape and threshold of five, run against GSTSummaryOtherVch; the field
            ' positions match, so the token builders below are the same as above.
            MSQL1 = "select top 1 * from (SELECT top 5 hsncode,taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "'  group by taxrate,hsncode order by taxrate asc) as v where (select count(*) from (select taxrate from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "' group by taxrate) as c) >= 5 order by taxrate desc"
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(MSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            MSQL11 = ""
            If KP_DBFY_Rs.RecordCount > 0 Then

                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    If TMPSRNO = 1 Then
                        TMPSTR = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                    ElseIf TMPSRNO = 2 Then
                        TMPSTR = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                    End If
                End If

            End If
        End If
        ' Empty when neither table has five distinct rates for this HSN code, when hsncode is
        ' null, or when TMPSRNO is not 1 or 2.
        Return TMPSTR
    End Function


    ''' <summary>
    ''' Same flow as Tax_Summary_With_HSN_Line5, with 6 used both in TOP and in the count threshold.
    ''' With rates 0, 5, 12, 18, 28 and 40, the inner query keeps all six and the outer one returns
    ''' 40. With only the first five of those rates, it returns nothing.
    ''' </summary>
    Function Tax_Summary_With_HSN_Line6(TMPVCHCODE As Long, TMPSRNO As Long, TMPHSN As String) As String
        Dim MSQL1 As String, MSQL11 As String
        Dim TMPSTR As String = ""
        ' With fewer than six rates for this HSN code, no row is returned.
        MSQL1 = "select top 1 * from (SELECT top 6 hsncode,taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "'  group by taxrate,hsncode order by taxrate asc) as v where (select count(*) from (select taxrate from gstsummary where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "' group by taxrate) as c) >= 6 order by taxrate desc"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        MSQL11 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If TMPSRNO = 1 Then
                    TMPSTR = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                ElseIf TMPSRNO = 2 Then
                    TMPSTR = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                End If
            End If

        Else
            ' Fallback on GSTSummaryOtherVch with the same six-rate threshold, reached only when
            ' gstsummary gave no row.
            MSQL1 = "select top 1 * from (SELECT top 6 hsncode,taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "'  group by taxrate,hsncode order by taxrate asc) as v where (select count(*) from (select taxrate from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "' group by taxrate) as c) >= 6 order by taxrate desc"
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(MSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            MSQL11 = ""
            If KP_DBFY_Rs.RecordCount > 0 Then

                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    If TMPSRNO = 1 Then
                        TMPSTR = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                    ElseIf TMPSRNO = 2 Then
                        TMPSTR = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                    End If
                End If

            End If
        End If
        Return TMPSTR
    End Function


    ''' <summary>
    ''' Same flow with 7 used in both places. With eight distinct rates 0, 3, 5, 12, 18, 28, 40 and
    ''' 50, the inner query keeps 0 through 40 and the outer query returns 40. That is the seventh
    ''' lowest rate, not the highest rate of 50.
    ''' </summary>
    Function Tax_Summary_With_HSN_Line7(TMPVCHCODE As Long, TMPSRNO As Long, TMPHSN As String) As String
        Dim MSQL1 As String, MSQL11 As String
        Dim TMPSTR As String = ""
        ' With fewer than seven rates for this HSN code, no row is returned.
        MSQL1 = "select top 1 * from (SELECT top 7 hsncode,taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "'  group by taxrate,hsncode order by taxrate asc) as v where (select count(*) from (select taxrate from gstsummary where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "' group by taxrate) as c) >= 7 order by taxrate desc"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        MSQL11 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If TMPSRNO = 1 Then
                    TMPSTR = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                ElseIf TMPSRNO = 2 Then
                    TMPSTR = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                End If
            End If

        Else
            ' Fallback with the seven-rate threshold on GSTSummaryOtherVch, using the same field
            ' positions as the first query.
            MSQL1 = "select top 1 * from (SELECT top 7 hsncode,taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "'  group by taxrate,hsncode order by taxrate asc) as v where (select count(*) from (select taxrate from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "' group by taxrate) as c) >= 7 order by taxrate desc"
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(MSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            MSQL11 = ""
            If KP_DBFY_Rs.RecordCount > 0 Then

                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    If TMPSRNO = 1 Then
                        TMPSTR = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                    ElseIf TMPSRNO = 2 Then
                        TMPSTR = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                    End If
                End If

            End If
        End If
        ' Empty unless one of the two tables has at least seven distinct rates for this HSN code,
        ' hsncode is not null and TMPSRNO is 1 or 2.
        Return TMPSTR
    End Function


End Class
