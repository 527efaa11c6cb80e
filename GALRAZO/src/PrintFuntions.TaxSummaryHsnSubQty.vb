' Builds the print markup for a tax summary of one voucher, with one line per HSN code and tax
' rate and a closing totals line. The grouped GST figures are read from gstsummary through the
' shared recordset KP_DBFY_Rs. The query is run against GSTSummaryOtherVch instead only when the
' first query reports no records. Each row becomes a line of {TEXT,value,width,alignment} cells
' while signed running totals build up. The header and totals layout (IGST only, or CGST plus
' SGST) follows the LocalInterstate flag of the last row read, and the function returns header,
' rows and totals joined into one string.
Imports GALRAZO.GlobalConntion
Imports GALRAZO.NumToWords

Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the header, the row lines and the totals line concatenated; each line ends with
    ''' vbCrLf. If neither table has rows for the voucher, the result is the CGST/SGST header and a
    ''' totals line of zeros with no rows between them, because tmpLocalInterstate keeps its initial
    ''' 0.
    ''' </summary>
    Function Tax_Summary_With_HSN_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim strSql As String
        Dim strPrint As String = ""
        Dim tmpLocalInterstate As Integer
        Dim tmpFirstLine As String
        Dim TaxSummary As String
        Dim TmpItemRate As String
        Dim TmpTaxPertg As Double = Nothing
        Dim TmpTaxFtg As String
        Dim TmpAddOpePer As Double
        Dim TmpAddOn As String
        Dim TmpAddOnDesc As String
        Dim TmpLessonPer As Double
        Dim TmpLessOn As String
        Dim TmpLessOnDesc As String
        Dim TmpIgstAmt As Double = 0
        Dim TmpCgstAmt As Double = 0
        Dim TmpSgstAmt As Double = 0
        Dim TmpTaxAmt As Double = 0
        Dim TmpActualAmt As Double = 0
        Dim TmpAltQty As Double = 0
        Dim TmpMainQty As Double = 0
        Dim TmpOperator As String = ""
        Dim TmpFigures As String = ""
        Dim TmpLastLine As String = ""

        tmpLocalInterstate = 0

        ' Groups by LocalInterstate, by the combined rate and by HSNCode, so one HSN code with two
        ' rates gives two rows. Column order matters because later code reads by position: index 4
        ' is LocalInterstate and index 9 is TempActualAmt. TempActualAmt is the IGST, CGST and
        ' SGST sums added together, which is the "Total Tax" column.
        strSql = "SELECT sum(taxamt) as temptaxamt,sum(igstamt) as tempIgstamt,sum(cgstamt) as tempCgstamt,sum(sgstamt) as tempSgstamt,"
        strSql = strSql + "LocalInterstate,(IGSTPer+CGSTPer+SGSTPer) as TempPer,sum(ItmMainQty) as TempMainQty,sum(ItmAltQty) as TempAltQty,"
        strSql = strSql + "sum(ItmSubQty) as TempSubQty,(sum(igstamt)+sum(cgstamt)+sum(sgstamt)) as TempActualAmt,HSNCode"
        strSql = strSql + " from gstsummary where vchcode=" & TMPVCHCODE & "  group by LocalInterstate,(IGSTPer+CGSTPer+SGSTPer),HSNCode"
        ' KP_DBFY_Rs is shared state, so an earlier open result is closed before it is reopened
        ' with this query; opening an already open recordset would raise an error.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TaxSummary = ""
        ' A count of zero or below sends control to the fallback query on GSTSummaryOtherVch. Rows
        ' from the two tables are never mixed.
        If KP_DBFY_Rs.RecordCount > 0 Then

            Do While Not KP_DBFY_Rs.EOF

                ' Overwritten on every row, so after the loop it holds only the last row's flag.
                ' That flag alone picks the header and totals layout.
                tmpLocalInterstate = KP_DBFY_Rs(4).Value

                ' A flag of 1 gives the IGST layout with six cells. Any other value gives the
                ' CGST/SGST layout with seven cells, which must match the header built below.
                If KP_DBFY_Rs(4).Value = 1 Then

                    ' The HSN code goes into a 12-wide left-aligned cell. Its text is inserted as
                    ' it is, without escaping.
                    TmpFigures += "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                    ' The rate is the sum of the three percentages. For example, CGST 9 and SGST 9
                    ' give TempPer 18, printed as "{TEXT,18%,9,L}".
                    TmpFigures += "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                    ' Negative quantities and amounts, such as those on return vouchers, are
                    ' printed as their absolute value. The same sign flip is repeated for every
                    ' numeric cell in both layouts.
                    If KP_DBFY_Rs.Fields("TempAltQty").Value < 0 Then
                        TmpFigures += "{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value * -1) & ",12,R}"
                    Else
                        TmpFigures += "{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value) & ",12,R}"
                    End If

                    ' The taxable amount is formatted to 2 decimals by KPCurrencyFormat after the
                    ' sign is removed.
                    If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                        TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                    Else
                        TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                    End If

                    If KP_DBFY_Rs.Fields("tempIgstamt").Value < 0 Then
                        TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value * -1, 2) & ",12,R}"
                    Else
                        TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value, 2) & ",12,R}"
                    End If


                    ' In the IGST layout the total tax equals the IGST amount unless CGST or SGST
                    ' is also stored on an interstate row.
                    If KP_DBFY_Rs.Fields("TempActualAmt").Value < 0 Then
                        TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                    Else
                        TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                    End If

                    ' Each group row ends with a CRLF so the markup renderer starts a new line.
                    TmpFigures += vbCrLf
                Else
                    ' The local layout repeats the first four cells and then splits the tax into
                    ' separate CGST and SGST cells.
                    TmpFigures += "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                    TmpFigures += "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                    If KP_DBFY_Rs.Fields("TempAltQty").Value < 0 Then
                        TmpFigures += "{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value * -1) & ",12,R}"
                    Else
                        TmpFigures += "{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value) & ",12,R}"
                    End If

                    If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                        TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                    Else
                        TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                    End If

                    If KP_DBFY_Rs.Fields("tempCgstamt").Value < 0 Then
                        TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value * -1, 2) & ",12,R}"
                    Else
                        TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value, 2) & ",12,R}"
                    End If

                    If KP_DBFY_Rs.Fields("tempSgstamt").Value < 0 Then
                        TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value * -1, 2) & ",12,R}"
                    Else
                        TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value, 2) & ",12,R}"
                    End If


                    ' Field 9 is TempActualAmt by position, so this test checks the same value
                    ' that is printed.
                    If KP_DBFY_Rs.Fields(9).Value < 0 Then
                        TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                    Else
                        TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                    End If

                    TmpFigures += vbCrLf

                End If

                ' The totals add the signed values, not the printed absolute ones. For example,
                ' rows of -100 and 300 print as 100 and 300, while the totals line later shows
                ' 200. CDbl raises an error if a summed field is Null.
                TmpIgstAmt = TmpIgstAmt + CDbl(KP_DBFY_Rs.Fields("tempIgstamt").Value)
                TmpCgstAmt = TmpCgstAmt + CDbl(KP_DBFY_Rs.Fields("tempCgstamt").Value)
                TmpSgstAmt = TmpSgstAmt + CDbl(KP_DBFY_Rs.Fields("tempSgstamt").Value)
                TmpTaxAmt = TmpTaxAmt + CDbl(KP_DBFY_Rs.Fields("temptaxamt").Value)
                TmpActualAmt = TmpActualAmt + CDbl(KP_DBFY_Rs.Fields("TempActualAmt").Value)
                ' Only the alternate quantity is totalled, to match the Qty column. The main and
                ' sub quantities are selected but not printed.
                TmpAltQty = TmpAltQty + CDbl(KP_DBFY_Rs.Fields("TempAltQty").Value)

                KP_DBFY_Rs.MoveNext()
            Loop
        Else
            ' This is the same grouped query against GSTSummaryOtherVch, so the field positions
            ' and names used below stay the same.
            strSql = "SELECT sum(taxamt) as temptaxamt,sum(igstamt) as tempIgstamt,sum(cgstamt) as tempCgstamt,sum(sgstamt) as tempSgstamt,"
            strSql = strSql + "LocalInterstate,(IGSTPer+CGSTPer+SGSTPer) as TempPer,sum(ItmMainQty) as TempMainQty,sum(ItmAltQty) as TempAltQty,"
            strSql = strSql + "sum(ItmSubQty) as TempSubQty,(sum(igstamt)+sum(cgstamt)+sum(sgstamt)) as TempActualAmt,HSNCode"
            strSql = strSql + " from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & "  group by LocalInterstate,(IGSTPer+CGSTPer+SGSTPer),HSNCode"
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            TaxSummary = ""
            ' If this table also has no rows, every total stays at zero and TmpFigures stays
            ' empty.
            If KP_DBFY_Rs.RecordCount > 0 Then

                Do While Not KP_DBFY_Rs.EOF

                    ' As in the first branch, the last row read decides the layout of the header
                    ' and totals.
                    tmpLocalInterstate = KP_DBFY_Rs(4).Value

                    If KP_DBFY_Rs(4).Value = 1 Then

                        TmpFigures += "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                        TmpFigures += "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                        If KP_DBFY_Rs.Fields("TempAltQty").Value < 0 Then
                            TmpFigures += "{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value * -1) & ",12,R}"
                        Else
                            TmpFigures += "{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                            TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                        Else
                            TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields("tempIgstamt").Value < 0 Then
                            TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value * -1, 2) & ",12,R}"
                        Else
                            TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value, 2) & ",12,R}"
                        End If


                        If KP_DBFY_Rs.Fields("TempActualAmt").Value < 0 Then
                            TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                        Else
                            TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                        End If

                        TmpFigures += vbCrLf
                    Else
                        TmpFigures += "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                        TmpFigures += "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                        If KP_DBFY_Rs.Fields("TempAltQty").Value < 0 Then
                            TmpFigures += "{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value * -1) & ",12,R}"
                        Else
                            TmpFigures += "{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                            TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                        Else
                            TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields("tempCgstamt").Value < 0 Then
                            TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value * -1, 2) & ",12,R}"
                        Else
                            TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value, 2) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields("tempSgstamt").Value < 0 Then
                            TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value * -1, 2) & ",12,R}"
                        Else
                            TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value, 2) & ",12,R}"
                        End If


                        ' Positional index 9 again refers to TempActualAmt, matching the column
                        ' order of the fallback query.
                        If KP_DBFY_Rs.Fields(9).Value < 0 Then
                            TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                        Else
                            TmpFigures += "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                        End If

                        TmpFigures += vbCrLf

                    End If

                    ' These totals build up in the same signed way as in the first branch.
                    TmpIgstAmt = TmpIgstAmt + CDbl(KP_DBFY_Rs.Fields("tempIgstamt").Value)
                    TmpCgstAmt = TmpCgstAmt + CDbl(KP_DBFY_Rs.Fields("tempCgstamt").Value)
                    TmpSgstAmt = TmpSgstAmt + CDbl(KP_DBFY_Rs.Fields("tempSgstamt").Value)
                    TmpTaxAmt = TmpTaxAmt + CDbl(KP_DBFY_Rs.Fields("temptaxamt").Value)
                    TmpActualAmt = TmpActualAmt + CDbl(KP_DBFY_Rs.Fields("TempActualAmt").Value)
                    TmpAltQty = TmpAltQty + CDbl(KP_DBFY_Rs.Fields("TempAltQty").Value)

                    KP_DBFY_Rs.MoveNext()
                Loop

            End If
        End If

        ' The sign is removed only after summing, so the totals line follows the same
        ' absolute-value rule as the rows. A net-negative voucher shows positive totals.
        If TmpIgstAmt < 0 Then TmpIgstAmt = TmpIgstAmt * -1
        If TmpCgstAmt < 0 Then TmpCgstAmt = TmpCgstAmt * -1
        If TmpSgstAmt < 0 Then TmpSgstAmt = TmpSgstAmt * -1
        If TmpTaxAmt < 0 Then TmpTaxAmt = TmpTaxAmt * -1
        If TmpActualAmt < 0 Then TmpActualAmt = TmpActualAmt * -1
        If TmpAltQty < 0 Then TmpAltQty = TmpAltQty * -1

        ' The check uses the last row's flag. A voucher whose rows have mixed flags gets the
        ' layout of whichever group the database returned last.
        If tmpLocalInterstate = 1 Then
            ' The header cell widths (12, 9, 12, 12, 12, 12) must match the row cells above so
            ' that the columns line up. BOLD_OFF resets any bold state left by the caller's
            ' markup.
            tmpFirstLine = "{BOLD_OFF}{TEXT,HSN Code,12,L}{TEXT,Tax Rate,9,L}{TEXT,Qty,12,R}{TEXT,Taxable Amt.,12,R}{TEXT,IGST,12,R}{TEXT,Total Tax,12,R}{HLINE,10,1500} " & vbCrLf
            ' The empty 9-wide cell sits under the Tax Rate column, because a summed rate has no
            ' meaning on the totals line.
            TmpLastLine = "{BOLD_ON}{TEXT,Totals,12,L}{TEXT,,9,L}"

            TmpLastLine += "{TEXT," & KPAltQtyFormat(TmpAltQty) & ",12,R}"
            TmpLastLine += "{TEXT," & KPCurrencyFormat(TmpTaxAmt, 2) & ",12,R}"

            TmpLastLine += "{TEXT," & KPCurrencyFormat(TmpIgstAmt, 2) & ",12,R}"

            TmpLastLine += "{TEXT," & KPCurrencyFormat(TmpActualAmt, 2) & ",12,R}"
            ' The totals line is the only bold line. BOLD_OFF after it stops the bold from
            ' reaching whatever markup the caller appends next.
            TmpLastLine += "{BOLD_OFF}{HLINE,10,1500}" & vbCrLf
        Else
            ' The local header has one more 12-wide cell than the IGST header, because CGST and
            ' SGST are shown separately, so the horizontal rule uses a different length.
            tmpFirstLine = "{BOLD_OFF}{TEXT,HSN Code,12,L}{TEXT,Tax Rate,9,L}{TEXT,Qty,12,R}{TEXT,Taxable Amt.,12,R}{TEXT,CGST,12,R}{TEXT,SGST,12,R}{TEXT,Total Tax,12,R}{HLINE,10,1700} " & vbCrLf
            TmpLastLine = "{BOLD_ON}{TEXT,Totals,12,L}{TEXT,,9,L}"

            TmpLastLine += "{TEXT," & KPAltQtyFormat(TmpAltQty) & ",12,R}"
            TmpLastLine += "{TEXT," & KPCurrencyFormat(TmpTaxAmt, 2) & ",12,R}"

            TmpLastLine += "{TEXT," & KPCurrencyFormat(TmpCgstAmt, 2) & ",12,R}"
            TmpLastLine += "{TEXT," & KPCurrencyFormat(TmpSgstAmt, 2) & ",12,R}"

            TmpLastLine += "{TEXT," & KPCurrencyFormat(TmpActualAmt, 2) & ",12,R}"
            TmpLastLine += "{BOLD_OFF}{HLINE,10,1700}" & vbCrLf
        End If
        ' The three parts are joined in print order: header, group rows, totals.
        strPrint = tmpFirstLine + "" + TmpFigures + "" + TmpLastLine
        Return strPrint

    End Function

End Class
