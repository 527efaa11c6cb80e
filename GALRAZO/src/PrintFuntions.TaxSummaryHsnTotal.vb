' Builds GST tax-summary blocks for a voucher printout as strings of layout tokens such as
' {TEXT,value,width,align}, {BOLD_ON} and {HLINE,...}. Both functions use the class-level
' recordset KP_DBFY_Rs on KP_DBFY_Conn and close it if it is open before each query, so a caller
' still reading that recordset loses its position. Each function reads gstsummary by voucher code
' first and falls back to GSTSummaryOtherVch only when that read yields nothing. Tax_Summary emits
' a header, one line per tax rate and a totals line, while Tax_Summary_Total_With_HSN emits a
' single bold totals line.
Imports System.Data.OleDb
Partial Public Class PrintFuntions


#Region "KPPrints"
    ''' <summary>
    ''' TMPSRNO picks the column layout: 1 prints taxable, CGST, SGST and total tax, and 2 prints
    ''' taxable, IGST and total tax. Any other value returns an empty string even when data exists.
    ''' </summary>
    Public Function Tax_Summary_Total_With_HSN(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        Dim SQLSTR As String
        Dim TMP As String
        Tax_Summary_Total_With_HSN = ""
        ' The fifth column adds the three tax-head sums within the query, so the printed total is
        ' IGST+CGST+SGST rather than a stored field. The voucher code is an Int64 and is
        ' concatenated straight into the SQL text.
        SQLSTR = "SELECT sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMP = ""

        ' An aggregate query without GROUP BY returns one row even when nothing matches, so the
        ' NULL test on the first sum, not the row count, decides whether to fall back.
        If KP_DBFY_Rs.RecordCount > 0 AndAlso IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
            ' The sums are NULL when no row matches the voucher, and then the other-voucher table is read.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                If TMPSRNO = 1 Then
                    TMP = "{BOLD_ON}{TEXT,Totals,15,L}{TEXT,"",9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{BOLD_OFF}{HLINE,10,310}"
                ElseIf TMPSRNO = 2 Then
                    TMP = "{BOLD_ON}{TEXT,Totals,15,L}{TEXT,"",9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{BOLD_OFF}{HLINE,10,310}"
                End If

            End If
        Else
            ' This is the same query run against the other-voucher table. If its sums are also
            ' NULL, the function returns an empty string.
            SQLSTR = "SELECT sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & "  "
            If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            TMP = ""

            If KP_DBFY_Rs.RecordCount > 0 Then
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                    If TMPSRNO = 1 Then
                        TMP = "{BOLD_ON}{TEXT,Totals,15,L}{TEXT,"",9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{BOLD_OFF}{HLINE,10,310}"
                    ElseIf TMPSRNO = 2 Then
                        TMP = "{BOLD_ON}{TEXT,Totals,15,L}{TEXT,"",9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{BOLD_OFF}{HLINE,10,310}"
                    End If


                End If
            End If
        End If
        Tax_Summary_Total_With_HSN = TMP
    End Function
    Public Function Tax_Summary(ByVal TMPVCHCODE As Int64, ByVal TMPSRNO As Int64) As String
        Dim SQLSTR As String
        Dim TMP As String
        Tax_Summary = ""
        Dim IGST_TOTAL As Double = 0
        Dim CGST_TOTAL As Double = 0
        Dim SGST_TOTAL As Double = 0
        Dim TAX_TOTAL As Double = 0
        Dim TAXABLE_TOTAL As Double = 0


        ' Grouping by taxrate gives one row per distinct rate, in whatever order the database
        ' returns them. When no row matches the voucher this returns zero rows, and that triggers
        ' the fallback below.
        SQLSTR = "SELECT taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from gstsummary where vchcode=" & TMPVCHCODE & "  group by taxrate"

        TMP = ""

        TMP = "{BOLD_OFF}{TEXT,Tax Rate,9,L}{TEXT,Taxable Amt.,10,R}{TEXT,CGST,10,R}{TEXT,SGST,10,R}{TEXT,Total Tax,10,R}{HLINE,10,310} " & vbNewLine
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If KP_DBFY_Rs.RecordCount > 0 Then
            While KP_DBFY_Rs.EOF = False
                ' Each per-rate line shows the rate with a % suffix, then taxable amount, CGST,
                ' SGST and total tax; field 2 (IGST) is read only into the running totals.
                TMP = TMP & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}" & vbNewLine

                ' Running totals are kept as Double and formatted only at the end. For example,
                ' rows at 5% (taxable 100, CGST 2.5, SGST 2.5, total 5) and 12% (200, 12, 12, 24)
                ' give totals of 300.00, 14.50, 14.50 and 29.00.
                IGST_TOTAL = IGST_TOTAL + CDbl(KP_DBFY_Rs.Fields(2).Value)
                CGST_TOTAL = CGST_TOTAL + CDbl(KP_DBFY_Rs.Fields(3).Value)
                SGST_TOTAL = SGST_TOTAL + CDbl(KP_DBFY_Rs.Fields(4).Value)
                TAX_TOTAL = TAX_TOTAL + CDbl(KP_DBFY_Rs.Fields(5).Value)
                TAXABLE_TOTAL = TAXABLE_TOTAL + CDbl(KP_DBFY_Rs.Fields(1).Value)

                KP_DBFY_Rs.MoveNext()
            End While

        Else
            ' TMP is reset and the header rebuilt here, so the fallback output also starts with
            ' exactly one header line.
            SQLSTR = "SELECT taxrate,sum(taxamt),sum(igstamt),sum(cgstamt),sum(sgstamt),sum(igstamt)+sum(cgstamt)+sum(sgstamt) from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & "  group by taxrate"

            TMP = ""

            TMP = "{BOLD_OFF}{TEXT,Tax Rate,9,L}{TEXT,Taxable Amt.,10,R}{TEXT,CGST,10,R}{TEXT,SGST,10,R}{TEXT,Total Tax,10,R}{HLINE,10,310} " & vbNewLine
            If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            If KP_DBFY_Rs.RecordCount > 0 Then
                While KP_DBFY_Rs.EOF = False
                    TMP = TMP & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2) & "%,9,L}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(3).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(4).Value, 2) & ",10,R}{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields(5).Value, 2) & ",10,R}" & vbNewLine

                    IGST_TOTAL = IGST_TOTAL + CDbl(KP_DBFY_Rs.Fields(2).Value)
                    CGST_TOTAL = CGST_TOTAL + CDbl(KP_DBFY_Rs.Fields(3).Value)
                    SGST_TOTAL = SGST_TOTAL + CDbl(KP_DBFY_Rs.Fields(4).Value)
                    TAX_TOTAL = TAX_TOTAL + CDbl(KP_DBFY_Rs.Fields(5).Value)
                    TAXABLE_TOTAL = TAXABLE_TOTAL + CDbl(KP_DBFY_Rs.Fields(1).Value)
                    KP_DBFY_Rs.MoveNext()
                End While

            End If

        End If
        ' The totals line is appended on every path, so a voucher found in neither table still
        ' prints the header followed by a totals line of zeros.
        TMP = TMP & "{BOLD_ON}{TEXT,Totals,9,L}{TEXT," & KPCurrencyFormat(TAXABLE_TOTAL, 2) & ",10,R}{TEXT," & KPCurrencyFormat(CGST_TOTAL, 2) & ",10,R}{TEXT," & KPCurrencyFormat(SGST_TOTAL, 2) & ",10,R}{TEXT," & KPCurrencyFormat(TAX_TOTAL, 2) & ",10,R}{BOLD_OFF}{HLINE,10,310}" & vbNewLine

        Tax_Summary = TMP
    End Function
#End Region

End Class
