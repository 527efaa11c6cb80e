Imports ADODB
Imports System.Drawing.Printing
Imports System.Math
Imports System.Management
Imports Microsoft.Win32

Partial Public Class PrintFuntions

    ''' <summary>
    ''' Builds the tagged print line for the second-lowest distinct tax rate of HSN code TMPHSN on
    ''' voucher TMPVCHCODE. It reads gstsummary first and GSTSummaryOtherVch only when that gives no
    ''' row. It reuses the class-wide KP_DBFY_Rs and KP_DBFY_Conn, so any result a caller had open
    ''' on that recordset is gone after this call. Line3 and Line4 follow the same steps with N set
    ''' to 3 and 4.
    ''' </summary>
    Public Function Tax_Summary_With_HSN_Line2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, ByVal TMPHSN As String) As String
        Dim TMPTAX_SUMMARY As String
        Dim TMPsqlstr As String

        ' Assigning to the function name sets the return value. Starting from "" means a missing
        ' row, a null HSN code or a TMPSRNO other than 1 or 2 all return an empty string, never
        ' Nothing.
        Tax_Summary_With_HSN_Line2 = ""
        ' The inner query keeps the N lowest rates and the outer one takes the highest of those,
        ' which is the Nth rate. With rates 5, 12 and 18, N=2 gives 12. With fewer than N rate
        ' groups, the count condition gives no row, so nothing is printed.
        TMPsqlstr = "select top 1 * from (SELECT top 2 hsncode,taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "'  group by taxrate,hsncode order by taxrate asc) as v where (select count(*) from (select taxrate from gstsummary where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "' group by taxrate) as c) >= 2 order by taxrate desc"

        ' The recordset is shared, so any earlier result is closed first, because ADO will not
        ' open a recordset that is already open. This result stays open after return.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The outer TOP 1 means the query returns at most one row, so only the first record is
        ' read below. Each group sums every gstsummary row at that rate, so two rows at 12% with
        ' taxable 100 and 200 print as one line with 300.
        KP_DBFY_Rs.Open((TMPsqlstr), KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPTAX_SUMMARY = ""

        ' The other-vouchers table is read only when gstsummary gives no row. A row whose hsncode
        ' is null yields "" with no fallback.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' TMPSRNO 1 prints CGST and SGST in six columns, TMPSRNO 2 prints IGST in five.
                ' Any other value leaves the result "".
                If TMPSRNO = 1 Then
                    ' Fields 2, 4, 5 and 6 are the summed taxable value, CGST, SGST and the
                    ' three-tax total. With taxable 500, CGST 30 and SGST 30 at 12%, this prints
                    ' the 12 rate with a % sign, then 500, 30, 30 and 60.
                    Tax_Summary_With_HSN_Line2 = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                ElseIf TMPSRNO = 2 Then
                    ' Field 3 is IGST. The tag layout is value, width, then L or R alignment.
                    Tax_Summary_With_HSN_Line2 = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                End If
            End If
        Else
            ' Same query as above against GSTSummaryOtherVch, so the output has the same columns
            ' and format.
            TMPsqlstr = "select top 1 * from (SELECT top 2 hsncode,taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "'  group by taxrate,hsncode order by taxrate asc) as v where (select count(*) from (select taxrate from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "' group by taxrate) as c) >= 2 order by taxrate desc"
            ' Close again before reopening, for the same reason as the first query.
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            ' The gstsummary result was closed just above and is replaced here, so from this point
            ' every field read comes from GSTSummaryOtherVch.
            KP_DBFY_Rs.Open((TMPsqlstr), KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            TMPTAX_SUMMARY = ""

            ' No row here means GSTSummaryOtherVch also has fewer than two rates for this HSN
            ' code, and the function returns the "" set at the start.
            If KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    If TMPSRNO = 1 Then
                        ' Same layout and field indexes as the gstsummary branch. A change to one
                        ' column list must be made in both branches, or the two tables print
                        ' differently.
                        Tax_Summary_With_HSN_Line2 = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                    ElseIf TMPSRNO = 2 Then
                        ' Field 6 still adds all three taxes, so a row with IGST 60 and no CGST or
                        ' SGST prints 60 in both of its last two columns.
                        Tax_Summary_With_HSN_Line2 = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                    End If
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Third rate group. With rates 5, 12 and 18, the inner TOP 3 keeps all three and the outer
    ''' query takes 18. With only two rates, nothing is printed.
    ''' </summary>
    Public Function Tax_Summary_With_HSN_Line3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, ByVal TMPHSN As String) As String
        Dim TMPTAX_SUMMARY As String
        Dim TMPsqlstr As String

        ' Empty result by default, for the same cases as the second-rate line.
        Tax_Summary_With_HSN_Line3 = ""
        ' The TOP 3 and the >= 3 must stay equal. If the count were >= 2 with TOP 3, a voucher
        ' with rates 5 and 12 would print 12 here, repeating the row the second-rate line already
        ' printed.
        TMPsqlstr = "select top 1 * from (SELECT top 3 hsncode,taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "'  group by taxrate,hsncode order by taxrate asc) as v where (select count(*) from (select taxrate from gstsummary where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "' group by taxrate) as c) >= 3 order by taxrate desc"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The close on the line above lets this open succeed whatever query last used the shared
        ' recordset, including the second-rate line's.
        KP_DBFY_Rs.Open((TMPsqlstr), KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPTAX_SUMMARY = ""

        ' A count above zero means at least three distinct rates exist, so this row is the third
        ' one in ascending order. With rates 5, 12, 18 and 28 it is 18, not 28.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                If TMPSRNO = 1 Then
                    Tax_Summary_With_HSN_Line3 = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                ElseIf TMPSRNO = 2 Then
                    Tax_Summary_With_HSN_Line3 = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                End If
            End If
        Else
            ' Same TOP 3 and >= 3 pairing, against GSTSummaryOtherVch.
            TMPsqlstr = "select top 1 * from (SELECT top 3 hsncode,taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "'  group by taxrate,hsncode order by taxrate asc) as v where (select count(*) from (select taxrate from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "' group by taxrate) as c) >= 3 order by taxrate desc"

            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open((TMPsqlstr), KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            TMPTAX_SUMMARY = ""

            ' No row means the fallback table also has fewer than three rates, so the result stays
            ' "".
            If KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    If TMPSRNO = 1 Then
                        ' Output from the fallback table matches the gstsummary branch column for
                        ' column, so the printed line does not show which table supplied it.
                        Tax_Summary_With_HSN_Line3 = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                    ElseIf TMPSRNO = 2 Then
                        Tax_Summary_With_HSN_Line3 = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                    End If
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Fourth rate group. With rates 5, 12, 18 and 28, this gives 28. With only 5, 12 and 18, it
    ''' gives nothing.
    ''' </summary>
    Public Function Tax_Summary_With_HSN_Line4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, ByVal TMPHSN As String) As String
        Dim TMPTAX_SUMMARY As String
        Dim TMPsqlstr As String

        ' Returns "" unless a fourth distinct rate exists in one of the two tables.
        Tax_Summary_With_HSN_Line4 = ""
        ' Same query shape with TOP 4. Changing the column list here means changing every
        ' Fields(n) index in all three functions.
        TMPsqlstr = "select top 1 * from (SELECT top 4 hsncode,taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "'  group by taxrate,hsncode order by taxrate asc) as v where (select count(*) from (select taxrate from gstsummary where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "' group by taxrate) as c) >= 4 order by taxrate desc"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPsqlstr), KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        TMPTAX_SUMMARY = ""

        ' RecordCount is zero both when gstsummary has no rows for this HSN code and when it has
        ' only one to three rates. Either case falls through to GSTSummaryOtherVch, so the
        ' fallback is not limited to vouchers missing from gstsummary.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                If TMPSRNO = 1 Then
                    ' Field 1 is the fourth-lowest rate. With rates 5, 12, 18 and 28 the line
                    ' shows 28% and the sums of the 28% rows alone.
                    Tax_Summary_With_HSN_Line4 = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                ElseIf TMPSRNO = 2 Then
                    Tax_Summary_With_HSN_Line4 = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                End If
            End If
        Else
            ' Fallback with the same TOP 4 and >= 4 pairing, so both tables pick the rate the same
            ' way.
            TMPsqlstr = "select top 1 * from (SELECT top 4 hsncode,taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "'  group by taxrate,hsncode order by taxrate asc) as v where (select count(*) from (select taxrate from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "' group by taxrate) as c) >= 4 order by taxrate desc"

            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open((TMPsqlstr), KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            TMPTAX_SUMMARY = ""

            ' If GSTSummaryOtherVch also has fewer than four rates, nothing is assigned and the ""
            ' from the start is returned.
            If KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    If TMPSRNO = 1 Then
                        Tax_Summary_With_HSN_Line4 = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                    ElseIf TMPSRNO = 2 Then
                        ' IGST layout for the fourth rate, with the same five columns and field
                        ' indexes as the other IGST branches.
                        Tax_Summary_With_HSN_Line4 = "{TEXT," & CStr(KP_DBFY_Rs.Fields(0).Value) & ",15,L}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "%,9,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}" & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(6).Value, 2) & ",10,R}"
                    End If
                End If
            End If
        End If

    End Function

End Class
