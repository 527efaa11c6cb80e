' Builds a print-markup GST tax summary for one voucher, with one line per group of HSN code,
' combined tax rate and local/interstate flag. It reads the grouped sums from gstsummary and falls
' back to GSTSummaryOtherVch when that returns no rows. Each row becomes a sequence of
' {TEXT,value,width,align} tokens, and signed totals are kept alongside. The function then picks
' an IGST-only or a CGST-plus-SGST header and totals layout, and joins header, rows and totals
' into the returned string. The shared KP_DBFY_Rs recordset is reused and left open with the last
' query's rows.
Option Strict Off
Option Explicit On

Imports ADODB

Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns header, then data rows, then a totals row, each ending in vbCrLf; the caller prints
    ''' or parses the tokens.
    ''' </summary>
    Public Function Tax_Summary_With_HSN_Main_Qty(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim TAXLOOP As Integer

        ' Running totals hold signed sums across all rows; they are turned into magnitudes only
        ' after the loop.
        Dim TMPIGSTAMT As Double, TMPCGSTAMT As Double, TMPSGSTAMT As Double
        Dim TMPSTRING As String, TMPSTRING1 As String, TMPSTRING2 As String, TMPSTRING3 As String, TMPTOTALSTR As String

        Dim Temptaxamt As Double, TMPACTUALAMT As Double, Temptotal_qty1 As Double

        Tax_Summary_With_HSN_Main_Qty = ""
        TMPIGSTAMT = 0 : TMPCGSTAMT = 0 : TMPSGSTAMT = 0
        Temptaxamt = 0 : TMPACTUALAMT = 0 : Temptotal_qty1 = 0

        TMPSTRING2 = "" : TMPSTRING1 = "" : TMPTOTALSTR = ""

        ' Ends up holding the LocalInterstate value of the last row read, which chooses the header
        ' and totals layout; it stays 0 when no rows are found, giving the CGST/SGST layout.
        TAXLOOP = 0

        ' Groups by flag, summed rate and HSN code, so two lines with the same HSN that are both
        ' local at 9% CGST plus 9% SGST fall into one group with TempPer 18. The select list order
        ' fixes the positions used later: Fields(4) is LocalInterstate and Fields(9) is
        ' TempActualAmt.
        TMPSTRING = "SELECT sum(taxamt) as temptaxamt,sum(igstamt) as tempIgstamt,sum(cgstamt) as tempCgstamt,sum(sgstamt) as tempSgstamt,"
        TMPSTRING = TMPSTRING + "LocalInterstate,(IGSTPer+CGSTPer+SGSTPer) as TempPer,sum(ItmMainQty) as TempMainQty,sum(ItmAltQty) as TempAltQty,"
        TMPSTRING = TMPSTRING + "sum(ItmSubQty) as TempSubQty,(sum(igstamt)+sum(cgstamt)+sum(sgstamt)) as TempActualAmt,HSNCode"
        ' The voucher code is concatenated into the SQL text as a Long, so only its digits reach
        ' the query.
        TMPSTRING = TMPSTRING + " from gstsummary where vchcode=" & TMPVCHCODE & "  group by LocalInterstate,(IGSTPer+CGSTPer+SGSTPer),HSNCode"

        ' ADO raises an error when Open is called on an already open recordset, so any earlier
        ' result on the shared object is closed first.
        If (KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen) Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMPSTRING3 = ""

        ' A zero count sends control to the second table, so rows from the two tables are never
        ' mixed in one summary.
        If (KP_DBFY_Rs.RecordCount > 0) Then
            Do While Not KP_DBFY_Rs.EOF
                ' Read by position, so reordering the SELECT columns would silently pick up a
                ' different field here.
                TAXLOOP = KP_DBFY_Rs.Fields(4).Value
                ' A flag of 1 gives the interstate row with one IGST column; any other value,
                ' including 0, gives separate CGST and SGST columns.
                If (KP_DBFY_Rs.Fields(4).Value = 1) Then

                    TMPSTRING1 = TMPSTRING1 & "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                    TMPSTRING1 = TMPSTRING1 & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"

                    ' Negative sums, for example from return entries, are printed as their
                    ' magnitude, so -1800 appears as 1800 and the sign is lost in the row.
                    If KP_DBFY_Rs.Fields("TempAltQty").Value < 0 Then
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPAltQtyFormat((KP_DBFY_Rs.Fields("TempAltQty").Value * (-1))) & ",12,R}"
                    Else
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value) & ",12,R}"
                    End If

                    If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat((KP_DBFY_Rs.Fields("temptaxamt").Value * (-1)), 2) & ",12,R}"
                    Else
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                    End If
                    If KP_DBFY_Rs.Fields("tempIgstamt").Value < 0 Then
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat((KP_DBFY_Rs.Fields("tempIgstamt").Value * (-1)), 2) & ",12,R}"
                    Else
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value, 2) & ",12,R}"
                    End If

                    If KP_DBFY_Rs.Fields("TempActualAmt").Value < 0 Then
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat((KP_DBFY_Rs.Fields("TempActualAmt").Value * (-1)), 2) & ",12,R}"
                    Else
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                    End If

                    ' Every row ends with a line break so the printer treats each group as its own
                    ' line.
                    TMPSTRING1 = TMPSTRING1 & vbCrLf

                Else

                    ' The local layout has one more cell than the interstate one, matching the
                    ' wider CGST/SGST header.
                    TMPSTRING1 = TMPSTRING1 & "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                    TMPSTRING1 = TMPSTRING1 & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"

                    If KP_DBFY_Rs.Fields("TempAltQty").Value < 0 Then
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPAltQtyFormat((KP_DBFY_Rs.Fields("TempAltQty").Value * (-1))) & ",12,R}"
                    Else
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value) & ",12,R}"
                    End If

                    If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat((KP_DBFY_Rs.Fields("temptaxamt").Value * (-1)), 2) & ",12,R}"
                    Else
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                    End If
                    If KP_DBFY_Rs.Fields("tempCgstamt").Value < 0 Then
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat((KP_DBFY_Rs.Fields("tempCgstamt").Value * (-1)), 2) & ",12,R}"
                    Else
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value, 2) & ",12,R}"
                    End If
                    If KP_DBFY_Rs.Fields("tempSgstamt").Value < 0 Then
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat((KP_DBFY_Rs.Fields("tempSgstamt").Value * (-1)), 2) & ",12,R}"
                    Else
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value, 2) & ",12,R}"
                    End If

                    ' Position 9 is TempActualAmt, the same value the named lookups below format.
                    If KP_DBFY_Rs.Fields(9).Value < 0 Then
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat((KP_DBFY_Rs.Fields("TempActualAmt").Value * (-1)), 2) & ",12,R}"
                    Else
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                    End If
                    TMPSTRING1 = TMPSTRING1 & vbCrLf
                End If

                ' Every tax component is summed for every row, whatever its layout, but only the
                ' columns of the chosen layout appear in the totals row.
                TMPIGSTAMT = TMPIGSTAMT + KP_DBFY_Rs.Fields("tempIgstamt").Value
                TMPCGSTAMT = TMPCGSTAMT + KP_DBFY_Rs.Fields("tempCgstamt").Value
                TMPSGSTAMT = TMPSGSTAMT + KP_DBFY_Rs.Fields("tempSgstamt").Value
                Temptaxamt = Temptaxamt + KP_DBFY_Rs.Fields("temptaxamt").Value
                TMPACTUALAMT = TMPACTUALAMT + KP_DBFY_Rs.Fields("TempActualAmt").Value

                ' The quantity total comes from the summed alternate quantity, the same field
                ' shown in each row's Qty column.
                Temptotal_qty1 = Temptotal_qty1 + KP_DBFY_Rs.Fields("TempAltQty").Value

                KP_DBFY_Rs.MoveNext()
            Loop

        Else

            ' Same query against the other voucher table; the identical column order keeps
            ' Fields(4) and Fields(9) valid.
            TMPSTRING = "SELECT sum(taxamt) as temptaxamt,sum(igstamt) as tempIgstamt,sum(cgstamt) as tempCgstamt,sum(sgstamt) as tempSgstamt,"
            TMPSTRING = TMPSTRING + "LocalInterstate,(IGSTPer+CGSTPer+SGSTPer) as TempPer,sum(ItmMainQty) as TempMainQty,sum(ItmAltQty) as TempAltQty,"
            TMPSTRING = TMPSTRING + "sum(ItmSubQty) as TempSubQty,(sum(igstamt)+sum(cgstamt)+sum(sgstamt)) as TempActualAmt,HSNCode"
            TMPSTRING = TMPSTRING + " from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & "  group by LocalInterstate,(IGSTPer+CGSTPer+SGSTPer),HSNCode"

            If (KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen) Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(TMPSTRING, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            TMPSTRING3 = ""

            ' When this table is also empty, TMPSTRING1 stays empty and the result is just the
            ' header plus a totals row of zeros.
            If KP_DBFY_Rs.RecordCount > 0 Then
                Do While Not KP_DBFY_Rs.EOF
                    TAXLOOP = KP_DBFY_Rs.Fields(4).Value
                    If KP_DBFY_Rs.Fields(4).Value = 1 Then
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"

                        If KP_DBFY_Rs.Fields("TempAltQty").Value < 0 Then
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value * (-1)) & ",12,R}"
                        Else
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat((KP_DBFY_Rs.Fields("temptaxamt").Value * (-1)), 2) & ",12,R}"
                        Else
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                        End If
                        If KP_DBFY_Rs.Fields("tempIgstamt").Value < 0 Then
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat((KP_DBFY_Rs.Fields("tempIgstamt").Value * (-1)), 2) & ",12,R}"
                        Else
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value, 2) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields("TempActualAmt").Value < 0 Then
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat((KP_DBFY_Rs.Fields("TempActualAmt").Value * (-1)), 2) & ",12,R}"
                        Else
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                        End If
                        TMPSTRING1 = TMPSTRING1 & vbCrLf

                    Else

                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KP_DBFY_Rs.Fields("HSNCode").Value & ",12,L}"
                        TMPSTRING1 = TMPSTRING1 & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"

                        If KP_DBFY_Rs.Fields("TempAltQty").Value < 0 Then
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value * (-1)) & ",12,R}"
                        Else
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPAltQtyFormat(KP_DBFY_Rs.Fields("TempAltQty").Value) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat((KP_DBFY_Rs.Fields("temptaxamt").Value * (-1)), 2) & ",12,R}"
                        Else
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                        End If
                        If KP_DBFY_Rs.Fields("tempCgstamt").Value < 0 Then
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat((KP_DBFY_Rs.Fields("tempCgstamt").Value * (-1)), 2) & ",12,R}"
                        Else
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value, 2) & ",12,R}"
                        End If
                        If KP_DBFY_Rs.Fields("tempSgstamt").Value < 0 Then
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat((KP_DBFY_Rs.Fields("tempSgstamt").Value * (-1)), 2) & ",12,R}"
                        Else
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value, 2) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields(9).Value < 0 Then
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat((KP_DBFY_Rs.Fields("TempActualAmt").Value * (-1)), 2) & ",12,R}"
                        Else
                            TMPSTRING1 = TMPSTRING1 & "{TEXT," & KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                        End If
                        TMPSTRING1 = TMPSTRING1 & vbCrLf
                    End If

                    TMPIGSTAMT = TMPIGSTAMT + KP_DBFY_Rs.Fields("tempIgstamt").Value
                    TMPCGSTAMT = TMPCGSTAMT + KP_DBFY_Rs.Fields("tempCgstamt").Value
                    TMPSGSTAMT = TMPSGSTAMT + KP_DBFY_Rs.Fields("tempSgstamt").Value
                    Temptaxamt = Temptaxamt + KP_DBFY_Rs.Fields("temptaxamt").Value
                    TMPACTUALAMT = TMPACTUALAMT + KP_DBFY_Rs.Fields("TempActualAmt").Value

                    Temptotal_qty1 = Temptotal_qty1 + KP_DBFY_Rs.Fields("TempAltQty").Value

                    KP_DBFY_Rs.MoveNext()
                Loop
            End If
        End If

        ' Magnitudes are taken after summing, so rows of 500 and -200 print as 500 and 200 while
        ' the total shows 300.
        If TMPIGSTAMT < 0 Then TMPIGSTAMT = TMPIGSTAMT * -1
        If TMPCGSTAMT < 0 Then TMPCGSTAMT = TMPCGSTAMT * -1
        If TMPSGSTAMT < 0 Then TMPSGSTAMT = TMPSGSTAMT * -1
        If Temptaxamt < 0 Then Temptaxamt = Temptaxamt * -1
        If TMPACTUALAMT < 0 Then TMPACTUALAMT = TMPACTUALAMT * -1
        If Temptotal_qty1 < 0 Then Temptotal_qty1 = Temptotal_qty1 * -1

        ' The layout follows the flag of the last row read; if rows with different flags appear,
        ' the header and totals follow that last one.
        If TAXLOOP = 1 Then
            ' Header cells use the same widths and order as the row cells; the rule length of 1500
            ' here and 1700 below grows with the number of columns.
            TMPSTRING2 = "{BOLD_OFF}{TEXT,HSN Code,12,L}{TEXT,Tax Rate,9,L}{TEXT,Qty,12,R}{TEXT,Taxable Amt.,12,R}{TEXT,IGST,12,R}{TEXT,Total Tax,12,R}{HLINE,10,1500} " & vbCrLf
            ' The empty 9-wide cell under Tax Rate keeps the totals aligned with the row columns.
            TMPTOTALSTR = "{BOLD_ON}{TEXT,Totals,12,L}{TEXT,,9,L}"
            TMPTOTALSTR = TMPTOTALSTR & "{TEXT," & KPAltQtyFormat(Temptotal_qty1) & ",12,R}"

            TMPTOTALSTR = TMPTOTALSTR & "{TEXT," & KPCurrencyFormat(Temptaxamt, 2) & ",12,R}"
            TMPTOTALSTR = TMPTOTALSTR & "{TEXT," & KPCurrencyFormat(TMPIGSTAMT, 2) & ",12,R}"
            TMPTOTALSTR = TMPTOTALSTR & "{TEXT," & KPCurrencyFormat(TMPACTUALAMT, 2) & ",12,R}"

            ' Bold is switched off again before the closing rule so text printed after this block
            ' is not bold.
            TMPTOTALSTR = TMPTOTALSTR & "{BOLD_OFF}{HLINE,10,1500}" & vbCrLf
        Else
            ' Seven header cells to match the seven cells written for each local row.
            TMPSTRING2 = "{BOLD_OFF}{TEXT,HSN Code,12,L}{TEXT,Tax Rate,9,L}{TEXT,Qty,12,R}{TEXT,Taxable Amt.,12,R}{TEXT,CGST,12,R}{TEXT,SGST,12,R}{TEXT,Total Tax,12,R}{HLINE,10,1700} " & vbCrLf
            TMPTOTALSTR = "{BOLD_ON}{TEXT,Totals,12,L}{TEXT,,9,L}"
            TMPTOTALSTR = TMPTOTALSTR & "{TEXT," & KPAltQtyFormat(Temptotal_qty1) & ",12,R}"

            TMPTOTALSTR = TMPTOTALSTR & "{TEXT," & KPCurrencyFormat(Temptaxamt, 2) & ",12,R}"
            TMPTOTALSTR = TMPTOTALSTR & "{TEXT," & KPCurrencyFormat(TMPCGSTAMT, 2) & ",12,R}"
            TMPTOTALSTR = TMPTOTALSTR & "{TEXT," & KPCurrencyFormat(TMPSGSTAMT, 2) & ",12,R}"
            TMPTOTALSTR = TMPTOTALSTR & "{TEXT," & KPCurrencyFormat(TMPACTUALAMT, 2) & ",12,R}"

            TMPTOTALSTR = TMPTOTALSTR & "{BOLD_OFF}{HLINE,10,1700}" & vbCrLf
        End If
        ' Header, rows and totals are joined in that order, and the header's trailing line break
        ' separates it from the first row.
        Tax_Summary_With_HSN_Main_Qty = TMPSTRING2 & "" & TMPSTRING1 & "" & TMPTOTALSTR

    End Function


End Class
