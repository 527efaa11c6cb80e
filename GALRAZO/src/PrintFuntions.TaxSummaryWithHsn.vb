' Builds a printable tax-summary table for one voucher as a string of layout tokens such as
' {TEXT,value,width,align}, {BOLD_ON} and {HLINE,...}. It prints one row for each combination of
' interstate flag, combined tax rate and HSN code. Rows come from gstsummary, and only when that
' query returns no rows are they taken from GSTSummaryOtherVch with an otherwise identical query.
' Body cells show absolute values while signed running totals are kept, and the interstate flag of
' the last row read decides whether the header and footer use one IGST column or separate CGST and
' SGST columns. The class-level recordset KP_DBFY_Rs is reused, so it is closed if open and is
' left open holding the last query's results on return.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' The result is the header, a blank line, the body rows, a blank line and the footer joined
    ''' together, and TMPVCHCODE selects the rows by vchcode.
    ''' </summary>
    Public Function Tax_Summary_With_HSN(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String


        Dim Spaces As String = ""
        Dim HeaderStr As String
        Dim TMPFieldStr As String
        Dim FooterStr As String
        ' These accumulators sum the signed group amounts across all rows, so positive and
        ' negative groups cancel out before the absolute value is taken for the footer. Vat
        ' collects the taxamt column, which is printed under the Taxable Amt. heading.
        Dim Igst As Double = 0.0
        Dim Cgst As Double = 0.0
        Dim Sgst As Double = 0.0
        Dim Vat As Double = 0.0
        Dim TotalTax As Double = 0.0

        HeaderStr = ""
        TMPFieldStr = ""
        FooterStr = ""
        ' Every row overwrites this flag, so after the loop it holds the flag of the last group
        ' read. It stays 0 when no rows are found, which selects the CGST/SGST layout with an
        ' empty body and zero totals.
        Dim localInterstate As Integer = 0

        ' TempActualAmt adds only the three GST sums, so it excludes the taxable amount. The
        ' column order matters because the loop reads LocalInterstate as Fields(4) and
        ' TempActualAmt as Fields(9) by position.
        Dim SQLSEL As String = "SELECT sum(taxamt) as temptaxamt,sum(igstamt) as tempIgstamt,sum(cgstamt) as tempCgstamt,sum(sgstamt) as tempSgstamt,"
        SQLSEL = SQLSEL & "LocalInterstate,(IGSTPer+CGSTPer+SGSTPer) as TempPer,sum(ItmMainQty) as TempMainQty,sum(ItmAltQty) as TempAltQty,"
        SQLSEL = SQLSEL & "sum(ItmSubQty) as TempSubQty,(sum(igstamt)+sum(cgstamt)+sum(sgstamt)) as TempActualAmt,HSNCode"
        ' The group-by uses the same rate expression as the select list, so two lines with the
        ' same HSN code but different rates print as separate rows. The voucher code is
        ' concatenated into the text as a number.
        SQLSEL = SQLSEL & " from gstsummary where vchcode=" & TMPVCHCODE & "  group by LocalInterstate,(IGSTPer+CGSTPer+SGSTPer),HSNCode"
        ' State 1 is adStateOpen, and opening an ADODB recordset that is already open raises an
        ' error, so the shared recordset is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSEL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim OutStr As String = ""
        ' A zero record count is the only trigger for the fallback query, so GSTSummaryOtherVch is
        ' never read when gstsummary has rows for the voucher.
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do Until KP_DBFY_Rs.EOF = True

                localInterstate = KP_DBFY_Rs.Fields(4).Value

                ' A flag of 1 prints an IGST cell, and any other value prints CGST and SGST cells.
                ' The rate cell is the sum of all three percentages, so a row with 9 CGST and 9
                ' SGST shows "18%".
                If KP_DBFY_Rs.Fields(4).Value = 1 Then
                    TMPFieldStr = TMPFieldStr & "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                    TMPFieldStr = TMPFieldStr & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                    ' Amounts are printed without their sign: a group with taxamt of -1500 passes
                    ' 1500 to KPCurrencyFormat with two decimals.
                    If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                        TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                    Else
                        TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                    End If
                    If KP_DBFY_Rs.Fields("tempIgstamt").Value < 0 Then
                        TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value * -1, 2) & ",12,R}"
                    Else
                        TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value, 2) & ",12,R}"
                    End If


                    ' For a flag-1 row, any CGST and SGST amounts still count toward
                    ' TempActualAmt, even though they get no cell of their own.
                    If KP_DBFY_Rs.Fields("TempActualAmt").Value < 0 Then
                        TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                    Else
                        TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                    End If


                    TMPFieldStr = TMPFieldStr & vbCrLf

                Else
                    ' This branch emits six cells instead of five, which matches the wider header
                    ' chosen further down.
                    TMPFieldStr = TMPFieldStr & "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                    TMPFieldStr = TMPFieldStr & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                    If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                        TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                    Else
                        TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                    End If
                    If KP_DBFY_Rs.Fields("tempCgstamt").Value < 0 Then
                        TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value * -1, 2) & ",12,R}"
                    Else
                        TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value, 2) & ",12,R}"
                    End If
                    If KP_DBFY_Rs.Fields("tempSgstamt").Value < 0 Then
                        TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value * -1, 2) & ",12,R}"
                    Else
                        TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value, 2) & ",12,R}"
                    End If


                    ' Fields(9) is TempActualAmt by position. The sign test and the printed value
                    ' read the same column only while the select list keeps that order.
                    If KP_DBFY_Rs.Fields(9).Value < 0 Then
                        TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                    Else
                        TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                    End If

                    TMPFieldStr = TMPFieldStr & vbCrLf

                End If

                ' Both branches run these lines, so every total includes every row. Totals keep
                ' each group's sign: IGST groups of +100 and -30 print as 100 and 30 in the body
                ' but total 70, not 130, in the footer.
                Igst += KP_DBFY_Rs.Fields("tempIgstamt").Value
                Cgst += KP_DBFY_Rs.Fields("tempCgstamt").Value
                Sgst += KP_DBFY_Rs.Fields("tempSgstamt").Value
                Vat += KP_DBFY_Rs.Fields("temptaxamt").Value
                TotalTax += KP_DBFY_Rs.Fields("TempActualAmt").Value
                KP_DBFY_Rs.MoveNext()
            Loop
        Else


            ' The query, row layout and totals below mirror the first loop, so any change to one
            ' must be repeated in the other for both sources to print alike.
            SQLSEL = "SELECT sum(taxamt) as temptaxamt,sum(igstamt) as tempIgstamt,sum(cgstamt) as tempCgstamt,sum(sgstamt) as tempSgstamt,"
            SQLSEL = SQLSEL & "LocalInterstate,(IGSTPer+CGSTPer+SGSTPer) as TempPer,sum(ItmMainQty) as TempMainQty,sum(ItmAltQty) as TempAltQty,"
            SQLSEL = SQLSEL & "sum(ItmSubQty) as TempSubQty,(sum(igstamt)+sum(cgstamt)+sum(sgstamt)) as TempActualAmt,HSNCode"
            SQLSEL = SQLSEL & " from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & "  group by LocalInterstate,(IGSTPer+CGSTPer+SGSTPer),HSNCode"
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQLSEL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            OutStr = ""
            ' If this query also returns no rows, the body stays empty and every total stays zero.
            If KP_DBFY_Rs.RecordCount > 0 Then
                Do Until KP_DBFY_Rs.EOF = True
                    localInterstate = KP_DBFY_Rs.Fields(4).Value

                    If KP_DBFY_Rs.Fields(4).Value = 1 Then
                        TMPFieldStr = TMPFieldStr & "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                        TMPFieldStr = TMPFieldStr & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                        If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                            TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                        Else
                            TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                        End If
                        If KP_DBFY_Rs.Fields("tempIgstamt").Value < 0 Then
                            TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value * -1, 2) & ",12,R}"
                        Else
                            TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value, 2) & ",12,R}"
                        End If


                        If KP_DBFY_Rs.Fields("TempActualAmt").Value < 0 Then
                            TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                        Else
                            TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                        End If
                        TMPFieldStr = TMPFieldStr & vbCrLf

                    Else
                        TMPFieldStr = TMPFieldStr & "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                        TMPFieldStr = TMPFieldStr & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                        If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                            TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                        Else
                            TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                        End If
                        If KP_DBFY_Rs.Fields("tempCgstamt").Value < 0 Then
                            TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value * -1, 2) & ",12,R}"
                        Else
                            TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value, 2) & ",12,R}"
                        End If
                        If KP_DBFY_Rs.Fields("tempSgstamt").Value < 0 Then
                            TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value * -1, 2) & ",12,R}"
                        Else
                            TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value, 2) & ",12,R}"
                        End If


                        If KP_DBFY_Rs.Fields(9).Value < 0 Then
                            TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                        Else
                            TMPFieldStr = TMPFieldStr & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                        End If

                        TMPFieldStr = TMPFieldStr & vbCrLf

                    End If

                    Igst += KP_DBFY_Rs.Fields("tempIgstamt").Value
                    Cgst += KP_DBFY_Rs.Fields("tempCgstamt").Value
                    Sgst += KP_DBFY_Rs.Fields("tempSgstamt").Value
                    Vat += KP_DBFY_Rs.Fields("temptaxamt").Value
                    TotalTax += KP_DBFY_Rs.Fields("TempActualAmt").Value
                    KP_DBFY_Rs.MoveNext()
                Loop


            End If
        End If

        ' Signs are dropped only after all rows are summed, so the footer shows the size of the
        ' net total rather than the sum of the printed row values.
        If Igst < 0 Then
            Igst = Igst * -1
        End If
        If Cgst < 0 Then
            Cgst = Cgst * -1
        End If
        If Sgst < 0 Then
            Sgst = Sgst * -1
        End If
        If Vat < 0 Then
            Vat = Vat * -1
        End If
        If TotalTax < 0 Then
            TotalTax = TotalTax * -1
        End If

        ' The layout is chosen once from the last row's flag, so all body rows print under this
        ' single header even if groups with different flags were read. The IGST layout has five
        ' columns with a 1250 rule.
        If localInterstate = 1 Then
            HeaderStr = "{BOLD_OFF}{TEXT,HSN Code,12,L}{TEXT,Tax Rate,9,L}{TEXT,Taxable Amt.,12,R}{TEXT,IGST,12,R}{TEXT,Total Tax,12,R}{HLINE,10,1250} " & vbCrLf
            FooterStr = "{BOLD_ON}{TEXT,Totals,12,L}{TEXT,,9,L}"
            FooterStr = FooterStr & "{TEXT," & NumToWords.KPCurrencyFormat(Vat, 2) & ",12,R}"
            FooterStr = FooterStr & "{TEXT," & NumToWords.KPCurrencyFormat(Igst, 2) & ",12,R}"
            FooterStr = FooterStr & "{TEXT," & NumToWords.KPCurrencyFormat(TotalTax, 2) & ",12,R}"
            FooterStr = FooterStr & "{BOLD_OFF}{HLINE,10,1250}" & vbCrLf
        Else
            ' The six-column layout adds an SGST column, and its horizontal rule uses 1500 instead
            ' of 1250.
            HeaderStr = "{BOLD_OFF}{TEXT,HSN Code,12,L}{TEXT,Tax Rate,9,L}{TEXT,Taxable Amt.,12,R}{TEXT,CGST,12,R}{TEXT,SGST,12,R}{TEXT,Total Tax,12,R}{HLINE,10,1500} " & vbCrLf
            FooterStr = "{BOLD_ON}{TEXT,Totals,12,L}{TEXT,,9,L}"
            FooterStr = FooterStr & "{TEXT," & NumToWords.KPCurrencyFormat(Vat, 2) & ",12,R}"
            FooterStr = FooterStr & "{TEXT," & NumToWords.KPCurrencyFormat(Cgst, 2) & ",12,R}"
            FooterStr = FooterStr & "{TEXT," & NumToWords.KPCurrencyFormat(Sgst, 2) & ",12,R}"
            FooterStr = FooterStr & "{TEXT," & NumToWords.KPCurrencyFormat(TotalTax, 2) & ",12,R}"
            FooterStr = FooterStr & "{BOLD_OFF}{HLINE,10,1500}" & vbCrLf
        End If

        ' The header and each body row already end with vbCrLf, so the added vbCrLf pieces leave a
        ' blank line after the header and another before the footer. An empty body gives two
        ' consecutive blank lines.
        Tax_Summary_With_HSN = HeaderStr & vbCrLf & TMPFieldStr & vbCrLf & FooterStr
    End Function
End Class
