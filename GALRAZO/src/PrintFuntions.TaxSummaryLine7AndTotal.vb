' Builds single lines of printer markup for a voucher's GST tax summary: one for the seventh
' distinct tax rate, one for the totals across all rates, and one for the lowest rate under a
' given HSN code. Each method queries gstsummary first and, only when that yields no usable row,
' repeats the same query against GSTSummaryOtherVch. Every query runs through the shared
' KP_DBFY_RS recordset on KP_DBFY_CONN, closing it first if it is open and leaving it open
' afterwards, so a later call replaces the rows of an earlier one. TMPSRNO picks the column
' layout: 1 prints CGST and SGST columns, 2 prints a single IGST column, and any other value
' returns an empty string.
Imports VB = Microsoft.VisualBasic
Imports System.IO.Ports
Imports System.Drawing.Text
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing

Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the markup row for the seventh rate. The result is empty when neither table yields a
    ''' row with a non-NULL rate for TMPVCHCODE, or when TMPSRNO is neither 1 nor 2.
    ''' </summary>
    Public Function Tax_Summary_Line7(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL As String
        Dim TMPMAINSTR As String = ""
        Dim TMPTEXT As String
        ' The inner query keeps the seven lowest rates in ascending order, and the outer query
        ' takes the highest of those. The result is the seventh distinct rate. With fewer than
        ' seven rates the count condition gives no row, so nothing is printed.
        STRSQL = "select top 1 * from (SELECT top 7 taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & "  group by taxrate order by taxrate asc ) as v where (select count(*) from (select taxrate from gstsummary where vchcode=" & TMPVCHCODE & " group by taxrate) as c) >= 7 order by taxrate desc"
        ' A State of 1 means the shared recordset is still open from an earlier query, and it must
        ' be closed before Open can run new SQL on it.
        If KP_DBFY_RS.State = 1 Then KP_DBFY_RS.Close()
        KP_DBFY_RS.Open(STRSQL, KP_DBFY_CONN, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPTEXT = ""
        ' Columns come back by position as 0 rate, 1 taxable amount, 2 IGST, 3 CGST, 4 SGST and 5
        ' the sum of the three taxes. Reordering the select list would shift every printed column
        ' below.
        If KP_DBFY_RS.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_RS.Fields(0).Value) = False Then
                If TMPSRNO = 1 Then
                    ' Layout 1 leaves IGST out and prints the rate with a % suffix, then taxable
                    ' amount, CGST, SGST and total tax, each passed through
                    ' NumToWords.KPCurrencyFormat.
                    TMPMAINSTR = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(0).Value, 2) & "%,9,L}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(1).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(3).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(4).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(5).Value, 2) & ",10,R}"
                ElseIf TMPSRNO = 2 Then
                    ' Layout 2 prints the IGST sum in place of the CGST and SGST columns, followed
                    ' by total tax.
                    TMPMAINSTR = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(0).Value, 2) & "%,9,L}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(1).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(2).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(5).Value, 2) & ",10,R}"
                End If
            End If
        Else
            ' This branch runs whenever the first query gives no row, which includes a voucher
            ' that has some rates in gstsummary but fewer than seven. The same seventh-rate query
            ' then runs against GSTSummaryOtherVch, with identical column positions.
            STRSQL = "select top 1 * from (SELECT top 7 taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & "  group by taxrate order by taxrate asc ) as v where (select count(*) from (select taxrate from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " group by taxrate) as c) >= 7 order by taxrate desc"
            If KP_DBFY_RS.State = 1 Then KP_DBFY_RS.Close()
            KP_DBFY_RS.Open(STRSQL, KP_DBFY_CONN, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            TMPTEXT = ""
            If KP_DBFY_RS.RecordCount > 0 Then
                If IsDBNull(KP_DBFY_RS.Fields(0).Value) = False Then
                    If TMPSRNO = 1 Then
                        TMPMAINSTR = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(0).Value, 2) & "%,9,L}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(1).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(3).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(4).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(5).Value, 2) & ",10,R}"
                    ElseIf TMPSRNO = 2 Then
                        TMPMAINSTR = "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(0).Value, 2) & "%,9,L}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(1).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(2).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(5).Value, 2) & ",10,R}"
                    End If
                End If
            End If
        End If
        ' TMPMAINSTR starts as an empty string, so any path that assigns nothing returns "" rather
        ' than Nothing.
        Tax_Summary_Line7 = TMPMAINSTR
    End Function
    ''' <summary>
    ''' Returns a bold Totals row that sums every rate of the voucher, followed by an HLINE token.
    ''' </summary>
    Public Function Tax_Summary_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL As String
        Dim TMPMAINSTR As String = ""
        Dim TMPTEXT As String
        ' Without GROUP BY the aggregate always returns exactly one row and has no taxrate column.
        ' Positions therefore shift down by one compared with Tax_Summary_Line7: 0 taxable, 1
        ' IGST, 2 CGST, 3 SGST, 4 total tax.
        STRSQL = "SELECT sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & "  "
        If KP_DBFY_RS.State = 1 Then KP_DBFY_RS.Close()
        KP_DBFY_RS.Open(STRSQL, KP_DBFY_CONN, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPTEXT = ""
        ' Because that one row always exists, RecordCount alone cannot detect an empty voucher. A
        ' NULL first sum shows that gstsummary has no rows for it and sends control to the
        ' fallback table. For example, rows at 5% (taxable 1000, CGST 25, SGST 25) and at 12%
        ' (taxable 500, CGST 30, SGST 30) total 1500, 55, 55 and 110.
        If KP_DBFY_RS.RecordCount > 0 AndAlso IsDBNull(KP_DBFY_RS.Fields(0).Value) = False Then
            If IsDBNull(KP_DBFY_RS.Fields(0).Value) = False Then
                If TMPSRNO = 1 Then
                    ' Layout 1 prints taxable, CGST, SGST and total between BOLD_ON and BOLD_OFF,
                    ' so the bold setting ends before the line token.
                    TMPMAINSTR = "{BOLD_ON}{TEXT,Totals,9,L}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(0).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(2).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(3).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(4).Value, 2) & ",10,R}{BOLD_OFF}{HLINE,10,310}"
                ElseIf TMPSRNO = 2 Then
                    ' Layout 2 prints taxable, IGST and total tax.
                    TMPMAINSTR = "{BOLD_ON}{TEXT,Totals,9,L}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(0).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(1).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(4).Value, 2) & ",10,R}{BOLD_OFF}{HLINE,10,310}"
                End If
            End If
        Else
            STRSQL = "SELECT sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & "  "
            If KP_DBFY_RS.State = 1 Then KP_DBFY_RS.Close()
            KP_DBFY_RS.Open(STRSQL, KP_DBFY_CONN, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            TMPTEXT = ""
            ' Here too RecordCount is positive even with no matching rows, so the NULL test below
            ' is what leaves the result empty when neither table has rows for the voucher.
            If KP_DBFY_RS.RecordCount > 0 Then
                If IsDBNull(KP_DBFY_RS.Fields(0).Value) = False Then
                    If TMPSRNO = 1 Then
                        TMPMAINSTR = "{BOLD_ON}{TEXT,Totals,9,L}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(0).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(2).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(3).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(4).Value, 2) & ",10,R}{BOLD_OFF}{HLINE,10,310}"
                    ElseIf TMPSRNO = 2 Then
                        TMPMAINSTR = "{BOLD_ON}{TEXT,Totals,9,L}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(0).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(1).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(4).Value, 2) & ",10,R}{BOLD_OFF}{HLINE,10,310}"
                    End If
                End If
            End If
        End If
        Tax_Summary_Total = TMPMAINSTR
    End Function
    ''' <summary>
    ''' Returns a row for one HSN code of the voucher, labelled with the code and its lowest tax
    ''' rate.
    ''' </summary>
    Public Function Tax_Summary_With_HSN_Line1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, ByVal TMPHSN As String) As String
        Dim STRSQL As String
        Dim TMPMAINSTR As String = ""
        Dim TMPTEXT As String
        ' Apostrophes in TMPHSN are doubled so the code stays a single quoted SQL literal.
        ' Grouping by rate and HSN gives one row per rate for this code, and TOP 1 with ascending
        ' order keeps only the lowest. For example, an HSN sold at 5% and at 12% on the same
        ' voucher prints only its 5% totals. Columns: 0 HSN, 1 rate, 2 taxable, 3 IGST, 4 CGST, 5
        ' SGST, 6 total tax.
        STRSQL = "SELECT top 1 hsncode,taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "'  group by taxrate,hsncode order by taxrate asc"
        If KP_DBFY_RS.State = 1 Then KP_DBFY_RS.Close()
        KP_DBFY_RS.Open(STRSQL, KP_DBFY_CONN, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPTEXT = ""
        If KP_DBFY_RS.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_RS.Fields(0).Value) = False Then
                If TMPSRNO = 1 Then
                    ' The HSN code is printed as text through CStr rather than KPCurrencyFormat,
                    ' and the rate gets a % suffix. Layout 1 then prints taxable, CGST, SGST and
                    ' total tax.
                    TMPMAINSTR = "{TEXT," & CStr(KP_DBFY_RS.Fields(0).Value) & ",15,L}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(1).Value, 2) & "%,9,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(2).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(4).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(5).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(6).Value, 2) & ",10,R}"
                ElseIf TMPSRNO = 2 Then
                    ' Layout 2 prints the IGST column in place of CGST and SGST.
                    TMPMAINSTR = "{TEXT," & CStr(KP_DBFY_RS.Fields(0).Value) & ",15,L}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(1).Value, 2) & "%,9,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(2).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(3).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(6).Value, 2) & ",10,R}"
                End If
            End If
        Else
            ' The fallback runs against GSTSummaryOtherVch with the same escaping, grouping and
            ' column positions, and only when gstsummary gave no row for this voucher and code.
            STRSQL = "SELECT top 1 hsncode,taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & " and hsncode='" & Replace(TMPHSN, "'", "''") & "'  group by taxrate,hsncode order by taxrate asc"
            If KP_DBFY_RS.State = 1 Then KP_DBFY_RS.Close()
            KP_DBFY_RS.Open(STRSQL, KP_DBFY_CONN, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            TMPTEXT = ""
            If KP_DBFY_RS.RecordCount > 0 Then
                If IsDBNull(KP_DBFY_RS.Fields(0).Value) = False Then
                    If TMPSRNO = 1 Then
                        TMPMAINSTR = "{TEXT," & CStr(KP_DBFY_RS.Fields(0).Value) & ",15,L}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(1).Value, 2) & "%,9,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(2).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(4).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(5).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(6).Value, 2) & ",10,R}"
                    ElseIf TMPSRNO = 2 Then
                        TMPMAINSTR = "{TEXT," & CStr(KP_DBFY_RS.Fields(0).Value) & ",15,L}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(1).Value, 2) & "%,9,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(2).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(3).Value, 2) & ",10,R}{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_RS.Fields(6).Value, 2) & ",10,R}"
                    End If
                End If
            End If
        End If
        ' The result is empty when neither table has the HSN code for the voucher, or when TMPSRNO
        ' is not 1 or 2.
        Tax_Summary_With_HSN_Line1 = TMPMAINSTR
    End Function

End Class
