' Builds print text for one voucher from the database: a GST tax summary table with one row per
' tax rate, plus name, print name and alias lookups. The lookups return names for the voucher's
' party, or for an account on a given line. Every method sends its SQL through the shared
' recordset KP_DBFY_Rs on KP_DBFY_Conn, and closes that recordset first if it is open. So any call
' throws away a result that other code is still reading from the same recordset, and these methods
' must not be called while such a read is in progress. The voucher code and serial number are
' joined into the SQL text as numbers. The summary is returned as markup tokens such as
' {TEXT,...}, {HLINE,...} and {BOLD_ON}, with lines separated by vbCrLf.
Imports ADODB
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns a header line, one body line per rate group, and a bold totals line. It reads
    ''' gstsummary first and queries GSTSummaryOtherVch only when the first query returns no rows,
    ''' so rows are never mixed from the two tables.
    ''' </summary>
    Public Function Tax_Summary_Without_HSN(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Tax_Tran As String
        Dim TMPLOCALINTERSTATE As Integer
        Dim Tax_Tran_Summary As String = ""
        Dim SQL_Tax_Summary As String
        ' These running totals keep their sign while rows are added and are made positive only
        ' after the loop, so positive and negative groups cancel out before display.
        Dim TMPIGSTTOTAMT As Double = 0.0
        Dim TMPCGSTTOTAMT As Double = 0.0
        Dim TMPSGSTTOTAMT As Double = 0.0
        Dim TMPTAXABLETOTAMT As Double = 0.0
        Dim TMPTOTTAX As Double = 0.0
        Dim TMPDTEXTPRINT1 As String = ""
        Dim TMPDTEXTPRINT2 As String = ""
        Dim TMPHLINEPRINT As String = ""
        ' It stays 0 when neither table has rows for the voucher. That selects the CGST/SGST
        ' header with an empty body and totals of zero.
        TMPLOCALINTERSTATE = 0

        ' The grouping is by LocalInterstate and by the sum of the three rates, so 5% local items
        ' and 5% interstate items come back as two separate rows. The column order matters:
        ' position 4 is LocalInterstate and position 9 is TempActualAmt, and both are read by
        ' position below. TempActualAmt is the group's IGST plus CGST plus SGST.
        SQL_Tax_Summary = "SELECT sum(taxamt) as temptaxamt,sum(igstamt) as tempIgstamt,sum(cgstamt) as tempCgstamt,sum(sgstamt) as tempSgstamt,"
        SQL_Tax_Summary = SQL_Tax_Summary & "LocalInterstate,(IGSTPer+CGSTPer+SGSTPer) as TempPer,sum(ItmMainQty) as TempMainQty,sum(ItmAltQty) as TempAltQty,"
        SQL_Tax_Summary = SQL_Tax_Summary & "sum(ItmSubQty) as TempSubQty,(sum(igstamt)+sum(cgstamt)+sum(sgstamt)) as TempActualAmt"
        SQL_Tax_Summary = SQL_Tax_Summary & " from gstsummary where vchcode=" & TMPVCHCODE & "  group by LocalInterstate,(IGSTPer+CGSTPer+SGSTPer)"


        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        ' This must come after the close above, because ADO raises an error when Open is called on
        ' a recordset that is already open.
        KP_DBFY_Rs.Open(SQL_Tax_Summary, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Tax_Tran = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            While KP_DBFY_Rs.EOF = False
                ' This is overwritten on each row, so after the loop it holds the flag of the last
                ' group read. The header and totals layout chosen at the end follow that last
                ' flag, even if earlier groups had the other value.
                TMPLOCALINTERSTATE = KP_DBFY_Rs.Fields(4).Value
                ' A flag of 1 gives the four-cell layout: rate, taxable amount, IGST, total tax.
                ' Any other value gives the five-cell layout with CGST and SGST.
                If KP_DBFY_Rs.Fields(4).Value = 1 Then
                    ' The rate cell is the summed percentage followed by a literal % sign, using
                    ' the same width and alignment arguments as the Tax Rate header cell.
                    TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                    ' Each amount is shown as its absolute value, so a return voucher with
                    ' negative sums prints positive figures. Only the printed text loses the sign;
                    ' the totals below still add the signed value.
                    If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                    Else
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                    End If
                    If KP_DBFY_Rs.Fields("tempIgstamt").Value < 0 Then
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value * -1, 2) & ",12,R}"
                    Else
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value, 2) & ",12,R}"
                    End If

                    If KP_DBFY_Rs.Fields("TempActualAmt").Value < 0 Then
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                    Else
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                    End If

                    TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & vbCrLf
                Else
                    ' This branch prints five cells, against four in the flag-1 branch, to match
                    ' the wider header picked when the flag is not 1.
                    TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                    If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                    Else
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                    End If
                    If KP_DBFY_Rs.Fields("tempCgstamt").Value < 0 Then
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value * -1, 2) & ",12,R}"
                    Else
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value, 2) & ",12,R}"
                    End If

                    If KP_DBFY_Rs.Fields("tempSgstamt").Value < 0 Then
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value * -1, 2) & ",12,R}"
                    Else
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value, 2) & ",12,R}"
                    End If

                    ' Field 9 is TempActualAmt, so this sign test checks the same value that is
                    ' printed in both arms.
                    If KP_DBFY_Rs.Fields(9).Value < 0 Then
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                    Else
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                    End If

                    TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & vbCrLf
                End If
                ' Every group adds to all five totals, whichever layout printed its line, so the
                ' totals line sums every group's columns.
                TMPIGSTTOTAMT = TMPIGSTTOTAMT + CDbl(KP_DBFY_Rs.Fields("tempIgstamt").Value)
                TMPCGSTTOTAMT = TMPCGSTTOTAMT + CDbl(KP_DBFY_Rs.Fields("tempCgstamt").Value)
                TMPSGSTTOTAMT = TMPSGSTTOTAMT + CDbl(KP_DBFY_Rs.Fields("tempSgstamt").Value)
                TMPTAXABLETOTAMT = TMPTAXABLETOTAMT + CDbl(KP_DBFY_Rs.Fields("temptaxamt").Value)
                TMPTOTTAX = TMPTOTTAX + CDbl(KP_DBFY_Rs.Fields("TempActualAmt").Value)
                KP_DBFY_Rs.MoveNext()
            End While

        Else
            ' This is the same query run against GSTSummaryOtherVch. It is reached only when
            ' gstsummary gave no rows; if this table also has none, the body stays empty.
            SQL_Tax_Summary = "SELECT sum(taxamt) as temptaxamt,sum(igstamt) as tempIgstamt,sum(cgstamt) as tempCgstamt,sum(sgstamt) as tempSgstamt,"
            SQL_Tax_Summary = SQL_Tax_Summary & "LocalInterstate,(IGSTPer+CGSTPer+SGSTPer) as TempPer,sum(ItmMainQty) as TempMainQty,sum(ItmAltQty) as TempAltQty,"
            SQL_Tax_Summary = SQL_Tax_Summary & "sum(ItmSubQty) as TempSubQty,(sum(igstamt)+sum(cgstamt)+sum(sgstamt)) as TempActualAmt"
            SQL_Tax_Summary = SQL_Tax_Summary & " from GSTSummaryOtherVch where vchcode=" & TMPVCHCODE & "  group by LocalInterstate,(IGSTPer+CGSTPer+SGSTPer)"


            If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(SQL_Tax_Summary, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            Tax_Tran = ""
            If KP_DBFY_Rs.RecordCount > 0 Then
                While KP_DBFY_Rs.EOF = False
                    ' The same last-row rule applies here: the flag left after this loop decides
                    ' the header and totals layout.
                    TMPLOCALINTERSTATE = KP_DBFY_Rs.Fields(4).Value
                    If KP_DBFY_Rs.Fields(4).Value = 1 Then
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                        If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                            TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                        Else
                            TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                        End If
                        If KP_DBFY_Rs.Fields("tempIgstamt").Value < 0 Then
                            TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value * -1, 2) & ",12,R}"
                        Else
                            TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempIgstamt").Value, 2) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields("TempActualAmt").Value < 0 Then
                            TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                        Else
                            TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                        End If

                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & vbCrLf
                    Else
                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & KP_DBFY_Rs.Fields("TempPer").Value & "%,9,L}"
                        If KP_DBFY_Rs.Fields("temptaxamt").Value < 0 Then
                            TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value * -1, 2) & ",12,R}"
                        Else
                            TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("temptaxamt").Value, 2) & ",12,R}"
                        End If
                        If KP_DBFY_Rs.Fields("tempCgstamt").Value < 0 Then
                            TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value * -1, 2) & ",12,R}"
                        Else
                            TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempCgstamt").Value, 2) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields("tempSgstamt").Value < 0 Then
                            TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value * -1, 2) & ",12,R}"
                        Else
                            TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("tempSgstamt").Value, 2) & ",12,R}"
                        End If

                        If KP_DBFY_Rs.Fields(9).Value < 0 Then
                            TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value * -1, 2) & ",12,R}"
                        Else
                            TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & "{TEXT," & NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("TempActualAmt").Value, 2) & ",12,R}"
                        End If

                        TMPDTEXTPRINT2 = TMPDTEXTPRINT2 & vbCrLf
                    End If
                    ' These totals are added the same way as in the first loop, so both tables
                    ' produce the same totals format.
                    TMPIGSTTOTAMT = TMPIGSTTOTAMT + CDbl(KP_DBFY_Rs.Fields("tempIgstamt").Value)
                    TMPCGSTTOTAMT = TMPCGSTTOTAMT + CDbl(KP_DBFY_Rs.Fields("tempCgstamt").Value)
                    TMPSGSTTOTAMT = TMPSGSTTOTAMT + CDbl(KP_DBFY_Rs.Fields("tempSgstamt").Value)
                    TMPTAXABLETOTAMT = TMPTAXABLETOTAMT + CDbl(KP_DBFY_Rs.Fields("temptaxamt").Value)
                    TMPTOTTAX = TMPTOTTAX + CDbl(KP_DBFY_Rs.Fields("TempActualAmt").Value)
                    KP_DBFY_Rs.MoveNext()
                End While
            End If
        End If
        ' Worked example: groups with taxable amounts of -1000 and +300 add up to -700, and the
        ' total is printed as 700. The body lines for those groups show 1000 and 300, so the
        ' printed total need not equal the sum of the printed rows when signs are mixed.
        If TMPIGSTTOTAMT < 0 Then TMPIGSTTOTAMT = TMPIGSTTOTAMT * -1
        If TMPCGSTTOTAMT < 0 Then TMPCGSTTOTAMT = TMPCGSTTOTAMT * -1
        If TMPSGSTTOTAMT < 0 Then TMPSGSTTOTAMT = TMPSGSTTOTAMT * -1
        If TMPTAXABLETOTAMT < 0 Then TMPTAXABLETOTAMT = TMPTAXABLETOTAMT * -1
        If TMPTOTTAX < 0 Then TMPTOTTAX = TMPTOTTAX * -1



        ' The header and totals lines use the same cell arguments as the body cells, so the
        ' columns line up. In each branch the HLINE token follows the header text, and it closes
        ' the totals line after bold is switched off.
        If TMPLOCALINTERSTATE = 1 Then
            TMPDTEXTPRINT1 = "{BOLD_OFF}{TEXT,Tax Rate,9,L}{TEXT,Taxable Amt.,12,R}{TEXT,IGST,12,R}{TEXT,Total Tax,12,R}{HLINE,10,1050} " & vbCrLf
            ' The totals line starts bold and switches bold off before its rule, so bold does not
            ' carry past this line.
            TMPHLINEPRINT = "{BOLD_ON}{TEXT,Totals,9,L}"
            TMPHLINEPRINT = TMPHLINEPRINT & "{TEXT," & NumToWords.KPCurrencyFormat(TMPTAXABLETOTAMT, 2) & ",12,R}"
            TMPHLINEPRINT = TMPHLINEPRINT & "{TEXT," & NumToWords.KPCurrencyFormat(TMPIGSTTOTAMT, 2) & ",12,R}"
            TMPHLINEPRINT = TMPHLINEPRINT & "{TEXT," & NumToWords.KPCurrencyFormat(TMPTOTTAX, 2) & ",12,R}"
            TMPHLINEPRINT = TMPHLINEPRINT & "{BOLD_OFF}{HLINE,10,1050}" & vbCrLf
        Else
            TMPDTEXTPRINT1 = "{BOLD_OFF}{TEXT,Tax Rate,9,L}{TEXT,Taxable Amt.,12,R}{TEXT,CGST,12,R}{TEXT,SGST,12,R}{TEXT,Total Tax,12,R}{HLINE,10,1250} " & vbCrLf
            TMPHLINEPRINT = "{BOLD_ON}{TEXT,Totals,9,L}"
            TMPHLINEPRINT = TMPHLINEPRINT & "{TEXT," & NumToWords.KPCurrencyFormat(TMPTAXABLETOTAMT, 2) & ",12,R}"
            TMPHLINEPRINT = TMPHLINEPRINT & "{TEXT," & NumToWords.KPCurrencyFormat(TMPCGSTTOTAMT, 2) & ",12,R}"
            TMPHLINEPRINT = TMPHLINEPRINT & "{TEXT," & NumToWords.KPCurrencyFormat(TMPSGSTTOTAMT, 2) & ",12,R}"
            TMPHLINEPRINT = TMPHLINEPRINT & "{TEXT," & NumToWords.KPCurrencyFormat(TMPTOTTAX, 2) & ",12,R}"
            TMPHLINEPRINT = TMPHLINEPRINT & "{BOLD_OFF}{HLINE,10,1250}" & vbCrLf
        End If
        ' The header and each body line already end with vbCrLf. Adding another one after the
        ' header and after the body leaves one extra line break before the rows and one before the
        ' totals.
        Tax_Tran_Summary = TMPDTEXTPRINT1 & vbCrLf & TMPDTEXTPRINT2 & vbCrLf & TMPHLINEPRINT
        Return Tax_Tran_Summary
    End Function
    ''' <summary>
    ''' Finds the MASTER1 row whose CODE appears in TRAN1.V1 for this voucher and returns its NAME.
    ''' </summary>
    Public Function Party_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPPARTYNAME As String = ""
        Dim SQL As String
        ' The IN subquery allows more than one matching code. The query fixes no order, so when
        ' several codes match, which name is read first is not determined.
        SQL = "SELECT NAME  FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim Temp As String = ""
        ' Only the current row of the recordset, normally the first one, is read. No rows or a
        ' NULL value leave the result as an empty string, and callers see that empty string rather
        ' than an error.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPPARTYNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPPARTYNAME
    End Function
    ''' <summary>
    ''' Finds the account through TRAN2.mastercode1 for this voucher, filtered by the given srno and
    ''' trantype 0, and returns that master's NAME. It gives an empty string when nothing matches or
    ''' the NAME is NULL.
    ''' </summary>
    Public Function Account_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPACCOUNTNAME As String = ""
        Dim Temp As String
        Dim SQL As String
        ' Unlike the party lookups, this uses the serial number, so each line of a voucher can
        ' resolve to a different account.
        SQL = "SELECT NAME  FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE srno=" & TMPSRNO & " and trantype=0 and  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPACCOUNTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPACCOUNTNAME
    End Function
    ''' <summary>
    ''' Uses the same TRAN1.V1 party lookup as Party_Name but returns the PrintName column, with the
    ''' same empty-string result for no row or NULL.
    ''' </summary>
    Public Function Party_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPPARTYPRINTNAME As String = ""
        Dim SQL As String
        SQL = "SELECT PrintName  FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim Temp As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPPARTYPRINTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPPARTYPRINTNAME
    End Function
    ''' <summary>
    ''' Uses the same TRAN2 lookup as Account_Name, filtered by srno and trantype 0, but returns
    ''' PrintName. A missing row or a NULL value gives an empty string.
    ''' </summary>
    Public Function Account_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPACCOUNTPRINTNAME As String = ""
        Dim Temp As String
        Dim SQL As String
        SQL = "SELECT PrintName  FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE srno=" & TMPSRNO & " and trantype=0 and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPACCOUNTPRINTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPACCOUNTPRINTNAME
    End Function
    ''' <summary>
    ''' Uses the same TRAN1.V1 party lookup as Party_Name but returns the Alias column. It also
    ''' reads only the first row and returns an empty string for no row or NULL.
    ''' </summary>
    Public Function Party_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPPARTYALIAS As String = ""
        Dim SQL As String
        SQL = "SELECT Alias  FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim Temp As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPPARTYALIAS = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPPARTYALIAS
    End Function
    ''' <summary>
    ''' Returns the Alias of the account found through TRAN2.mastercode1. The trantype, voucher and
    ''' srno filters are the same as in Account_Name, only written in a different order, so both
    ''' pick the same master.
    ''' </summary>
    Public Function Account_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPACCOUNTALIAS As String = ""
        Dim Temp As String
        Dim SQL As String
        SQL = "SELECT Alias  FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and VCHCODE=" & TMPVCHCODE & " and srno=" & TMPSRNO & ") "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Temp = ""
        ' As in the other lookups, a missing row or a NULL Alias returns an empty string rather
        ' than raising an error.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPACCOUNTALIAS = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPACCOUNTALIAS
    End Function

End Class
