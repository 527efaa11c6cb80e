' Builds a print-markup tax summary for one voucher: a header line, one line per group of
' interstate flag, combined GST rate and HSN code, and a bold totals line. The grouped sums come
' from gstsummary, and only when that query returns no records is the same query run against
' GSTSummaryOtherVch. Each row shows either an IGST column or CGST and SGST columns, depending on
' its LocalInterstate value. The header and totals follow the flag of the last row read. The
' shared KP_DBFY_Rs recordset on KP_DBFY_Conn is closed before each open and left open on the last
' query.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the header, the row lines and the totals line joined in that order. Cells use
    ''' {TEXT,value,n,L/R} tokens with the same 12 and 9 arguments in header, rows and totals, so
    ''' the columns line up. Amounts go through NumToWords.KPCurrencyFormat with 2 as its second
    ''' argument.
    ''' </summary>
    Function Tax_Summary_With_HSN_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TAXSQL As String
        Dim LocalInterState As Integer
        Dim vchtaxsumm As String = ""
        Dim TmpIgstAmt As Double = 0
        Dim TmpCGstAmt As Double = 0
        Dim TmpSGstAmt As Double = 0
        Dim TmpActualAmt As Double = 0
        Dim tmptaxAmt As Double = 0
        Dim TmpVchTaxSummColumn As String = ""
        Dim vchtaxamt As String = ""
        Dim TmpTotalQty As Double = 0
        Dim CompGstRate As String
        ' Every row overwrites LocalInterState, so after the loops it holds the flag of the last
        ' row read. With no rows at all it stays 0, and the CGST/SGST header prints with zero
        ' totals.
        LocalInterState = 0


        ' Counting from zero, LocalInterstate is field 4 and TempActualAmt is field 9, and later
        ' code reads those two by index, so reordering this select list shifts them. TempActualAmt
        ' is the sum of the three component sums: IGST 0 + CGST 90 + SGST 90 gives 180.
        TAXSQL = "SELECT sum(taxamt) as temptaxamt,sum(igstamt) as tempIgstamt,sum(cgstamt) as tempCgstamt,sum(sgstamt) as tempSgstamt,"
        TAXSQL = TAXSQL & "LocalInterstate,(IGSTPer+CGSTPer+SGSTPer) as TempPer,sum(ItmMainQty) as TempMainQty,sum(ItmAltQty) as TempAltQty,"
        TAXSQL = TAXSQL & "sum(ItmSubQty) as TempSubQty,(sum(igstamt)+sum(cgstamt)+sum(sgstamt)) as TempActualAmt,HSNCode"
        ' The grouping merges all items with the same HSN, flag and rate into one printed line,
        ' while the same HSN at another rate gets its own line. The rate is grouped as
        ' IGSTPer+CGSTPer+SGSTPer, so 9+9 split tax and 18 IGST both print as 18.
        TAXSQL = TAXSQL & " from gstsummary where vchcode=" & TMPVCHCODE & "  group by LocalInterstate,(IGSTPer+CGSTPer+SGSTPer),HSNCode"
        ' State 1 is adStateOpen; the shared recordset has to be closed before Open can run with a
        ' new query.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TAXSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        CompGstRate = ""
        ' A positive record count means gstsummary had rows for this voucher. Any other count
        ' sends control to the GSTSummaryOtherVch query, so one summary never mixes rows from both
        ' tables.
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                LocalInterState = KP_DBFY_Rs.Fields(4).Value
                ' A flag of 1 selects the six-cell IGST layout: HSN, rate, qty, taxable, IGST,
                ' total tax. Any other value falls to the seven-cell CGST/SGST layout below.
                If KP_DBFY_Rs.Fields(4).Value = 1 Then


                    ' The HSN code goes into the cell exactly as the query returns it, with no
                    ' formatting.
                    TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                    ' The summed rate is printed as returned, with a percent sign appended and no
                    ' number formatting.
                    TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                    ' Each cell prints the magnitude of its value, so a group summing to -250
                    ' prints the same as one summing to 250. The sign is dropped only for display;
                    ' the running totals below keep it.
                    If KP_DBFY_Rs.Fields("TempAltQty").Value < 0 Then
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value * -1, 2) & ",12,R}"
                    Else
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value, 2) & ",12,R}"
                    End If

                    If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                    Else
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                    End If

                    If KP_DBFY_Rs.Fields("tempIgstamt").Value < 0 Then
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value * -1, 2) & ",12,R}"
                    Else
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value, 2) & ",12,R}"
                    End If

                    If KP_DBFY_Rs.Fields("TempActualAmt").Value < 0 Then
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                    Else
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                    End If

                    ' Each group row ends with a line break, giving one table row per markup line.
                    TmpVchTaxSummColumn = TmpVchTaxSummColumn & vbCrLf
                Else
                    ' Here the same HSN and rate cells are followed by qty, taxable, CGST, SGST
                    ' and total tax. The IGST sum is not shown in this layout but still adds into
                    ' TmpIgstAmt below.
                    TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                    TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                    If KP_DBFY_Rs.Fields("TempAltQty").Value < 0 Then
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value * -1, 2) & ",12,R}"
                    Else
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value, 2) & ",12,R}"
                    End If

                    If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                    Else
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                    End If
                    If KP_DBFY_Rs.Fields("tempCgstamt").Value < 0 Then
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value * -1, 2) & ",12,R}"
                    Else
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value, 2) & ",12,R}"
                    End If

                    If KP_DBFY_Rs.Fields("tempSgstamt").Value < 0 Then
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value * -1, 2) & ",12,R}"
                    Else
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value, 2) & ",12,R}"
                    End If

                    ' Field 9 is TempActualAmt by position in the select list, so this test checks
                    ' the same value the branch prints by name.
                    If KP_DBFY_Rs.Fields(9).Value < 0 Then
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                    Else
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                    End If
                    TmpVchTaxSummColumn = TmpVchTaxSummColumn & vbCrLf
                End If
                ' Totals add the signed value of every row, whichever layout it used. A group of
                ' 1000 taxable and a group of -400 give a taxable total of 600, not 1400.
                TmpIgstAmt = TmpIgstAmt + CDbl(KP_DBFY_Rs.Fields("tempIgstamt").Value)
                TmpCGstAmt = TmpCGstAmt + CDbl(KP_DBFY_Rs.Fields("tempCgstamt").Value)
                TmpSGstAmt = TmpSGstAmt + CDbl(KP_DBFY_Rs.Fields("tempSgstamt").Value)
                tmptaxAmt = tmptaxAmt + CDbl(KP_DBFY_Rs.Fields("temptaxamt").Value)
                TmpActualAmt = TmpActualAmt + CDbl(KP_DBFY_Rs.Fields("TempActualAmt").Value)
                ' The quantity total sums the alternate quantity, TempAltQty, to match the Qty
                ' column in the rows.
                TmpTotalQty = TmpTotalQty + CDbl(KP_DBFY_Rs.Fields("TempAltQty").Value)
                ' MoveNext must stay inside the loop, since the loop ends only when EOF is
                ' reached.
                KP_DBFY_Rs.MoveNext()
            Loop
        Else
            ''Irrespective of gst summary enty check the same from gstsummary otherv
            TAXSQL = "SELECT sum(taxamt) as temptaxamt,sum(igstamt) as tempIgstamt,sum(cgstamt) as tempCgstamt,sum(sgstamt) as tempSgstamt,"
            TAXSQL = TAXSQL & "LocalInterstate,(IGSTPer+CGSTPer+SGSTPer) as TempPer,sum(ItmMainQty) as TempMainQty,sum(ItmAltQty) as TempAltQty,"
            TAXSQL = TAXSQL & "sum(ItmSubQty) as TempSubQty,(sum(igstamt)+sum(cgstamt)+sum(sgstamt)) as TempActualAmt,HSNCode"
            ' This query keeps the select list, grouping and field order of the first one and
            ' changes only the table. The row code below therefore reads the same names and
            ' positions, so any change to one query must be mirrored in the other.
            TAXSQL = TAXSQL & " from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & "  group by LocalInterstate,(IGSTPer+CGSTPer+SGSTPer),HSNCode"
            ' Closes the gstsummary result, which had no records, before the shared recordset is
            ' reopened on the second table.
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(TAXSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            CompGstRate = ""
            ' If this query also returns no records, no row lines are built and every total stays
            ' at zero.
            If KP_DBFY_Rs.RecordCount > 0 Then
                Do While Not KP_DBFY_Rs.EOF
                    LocalInterState = KP_DBFY_Rs.Fields(4).Value
                    ' The row formatting here repeats the gstsummary branch cell for cell. A
                    ' layout edit in one branch needs the same edit here so both sources print
                    ' alike.
                    If KP_DBFY_Rs.Fields(4).Value = 1 Then


                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                        If KP_DBFY_Rs.Fields("TempAltQty").Value < 0 Then
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value * -1, 2) & ",12,R}"
                        Else
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value, 2) & ",12,R}"
                        End If


                        If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                        Else
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields("tempIgstamt").Value < 0 Then
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value * -1, 2) & ",12,R}"
                        Else
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value, 2) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields("TempActualAmt").Value < 0 Then
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                        Else
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                        End If

                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & vbCrLf
                    Else
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                        If KP_DBFY_Rs.Fields("TempAltQty").Value < 0 Then
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value * -1, 2) & ",12,R}"
                        Else
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value, 2) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                        Else
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                        End If
                        If KP_DBFY_Rs.Fields("tempCgstamt").Value < 0 Then
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value * -1, 2) & ",12,R}"
                        Else
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value, 2) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields("tempSgstamt").Value < 0 Then
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value * -1, 2) & ",12,R}"
                        Else
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value, 2) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields(9).Value < 0 Then
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                        Else
                            TmpVchTaxSummColumn = TmpVchTaxSummColumn & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                        End If
                        TmpVchTaxSummColumn = TmpVchTaxSummColumn & vbCrLf
                    End If
                    TmpIgstAmt = TmpIgstAmt + CDbl(KP_DBFY_Rs.Fields("tempIgstamt").Value)
                    TmpCGstAmt = TmpCGstAmt + CDbl(KP_DBFY_Rs.Fields("tempCgstamt").Value)
                    TmpSGstAmt = TmpSGstAmt + CDbl(KP_DBFY_Rs.Fields("tempSgstamt").Value)
                    tmptaxAmt = tmptaxAmt + CDbl(KP_DBFY_Rs.Fields("temptaxamt").Value)
                    TmpActualAmt = TmpActualAmt + CDbl(KP_DBFY_Rs.Fields("TempActualAmt").Value)
                    TmpTotalQty = TmpTotalQty + CDbl(KP_DBFY_Rs.Fields("TempAltQty").Value)
                    KP_DBFY_Rs.MoveNext()
                Loop
            End If

        End If


        ' Only the final totals are made positive, after the signed sums are complete, so a signed
        ' taxable total of -600 prints as 600.
        If TmpIgstAmt < 0 Then TmpIgstAmt = TmpIgstAmt * -1
        If TmpCGstAmt < 0 Then TmpCGstAmt = TmpCGstAmt * -1
        If TmpSGstAmt < 0 Then TmpSGstAmt = TmpSGstAmt * -1
        If tmptaxAmt < 0 Then tmptaxAmt = tmptaxAmt * -1
        If TmpActualAmt < 0 Then TmpActualAmt = TmpActualAmt * -1
        If TmpTotalQty < 0 Then TmpTotalQty = TmpTotalQty * -1
        ' Each row chose its own layout, but the header and totals follow the last row's flag. The
        ' columns match when all rows share one flag; a voucher with both kinds yields rows whose
        ' cell count differs from the header's.
        If LocalInterState = 1 Then
            ' Six header cells match the six-cell IGST rows, with an HLINE token after the last
            ' heading.
            vchtaxsumm = "{BOLD_OFF}{TEXT,HSN Code,12,L}{TEXT,Tax Rate,9,L}{TEXT,Qty,12,R}{TEXT,Taxable Amt.,12,R}{TEXT,IGST,12,R}{TEXT,Total Tax,12,R}{HLINE,10,1500} " & vbCrLf
            ' The empty cell under Tax Rate keeps the totals aligned, since rates are not summed.
            vchtaxamt = "{BOLD_ON}{TEXT,Totals,12,L}{TEXT,,9,L}"
            ' The totals follow the row column order: quantity, taxable amount, IGST, then total
            ' tax.
            vchtaxamt = vchtaxamt & "{TEXT," & NumToWords.KPCurrencyFormat(TmpTotalQty, 2) & ",12,R}"
            vchtaxamt = vchtaxamt & "{TEXT," & NumToWords.KPCurrencyFormat(tmptaxAmt, 2) & ",12,R}"
            vchtaxamt = vchtaxamt & "{TEXT," & NumToWords.KPCurrencyFormat(TmpIgstAmt, 2) & ",12,R}"
            vchtaxamt = vchtaxamt & "{TEXT," & NumToWords.KPCurrencyFormat(TmpActualAmt, 2) & ",12,R}"


            ' BOLD_OFF closes the BOLD_ON that opened the totals line, and the HLINE uses the same
            ' arguments as the IGST header.
            vchtaxamt = vchtaxamt & "{BOLD_OFF}{HLINE,10,1500}" & vbCrLf

        Else
            ' Seven header cells match the CGST/SGST rows. The HLINE here takes 1700 instead of
            ' the 1500 used in the six-column IGST header.
            vchtaxsumm = "{BOLD_OFF}{TEXT,HSN Code,12,L}{TEXT,Tax Rate,9,L}{TEXT,Qty,12,R}{TEXT,Taxable Amt.,12,R}{TEXT,CGST,12,R}{TEXT,SGST,12,R}{TEXT,Total Tax,12,R}{HLINE,10,1700} " & vbCrLf

            ' The totals keep the IGST structure, with CGST and SGST in place of IGST; TmpIgstAmt
            ' is not printed in this layout.
            vchtaxamt = "{BOLD_ON}{TEXT,Totals,12,L}{TEXT,,9,L}"
            vchtaxamt = vchtaxamt & "{TEXT," & NumToWords.KPCurrencyFormat(TmpTotalQty, 2) & ",12,R}"
            vchtaxamt = vchtaxamt & "{TEXT," & NumToWords.KPCurrencyFormat(tmptaxAmt, 2) & ",12,R}"
            vchtaxamt = vchtaxamt & "{TEXT," & NumToWords.KPCurrencyFormat(TmpCGstAmt, 2) & ",12,R}"
            vchtaxamt = vchtaxamt & "{TEXT," & NumToWords.KPCurrencyFormat(TmpSGstAmt, 2) & ",12,R}"
            vchtaxamt = vchtaxamt & "{TEXT," & NumToWords.KPCurrencyFormat(TmpActualAmt, 2) & ",12,R}"


            ' BOLD_OFF ends the bold totals, and the HLINE repeats the 1700 argument from this
            ' layout's header.
            vchtaxamt = vchtaxamt & "{BOLD_OFF}{HLINE,10,1700}" & vbCrLf


        End If


        ' Joins the header, the group rows and the totals; the empty strings between them add
        ' nothing.
        Tax_Summary_With_HSN_Alt_Qty = vchtaxsumm & "" & TmpVchTaxSummColumn & "" & vchtaxamt
    End Function

End Class
