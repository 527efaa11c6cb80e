' Builds an account's running balance and a one-line display text from the open financial-year
' connection. Four configuration rows are read first, then the account's own master1 row, all
' through one reused ADO recordset. The flags from those reads choose among prebuilt SQL shapes
' that sum the ledger balance, an optional per-currency balance and, when enabled, voucher type 9
' and 14 totals. The numbers are stored in a udtAccBalance and then rendered into
' AccountBalanceString with Dr/Cr suffixes and an ITPAN or GSTIN /UIN label picked by the
' configured country. Each query-building block depends on flags set by earlier reads, so the
' reads must stay ahead of the string building.
Imports ADODB

Partial Public Class MasterService
    ''' <summary>
    ''' The result is returned through the function name, so every field written on GetAccountBal is
    ''' part of it. MasterCode selects the master1 account, and RepDate is the upper date bound
    ''' where one applies. VchCode is excluded by every sum that filters on it, and CurrencyCode
    ''' picks the multicurrency and tran1 currency rows. An FYNo other than "FY1" makes defgrp 109
    ''' accounts start at booksdate. booksdate defaults to Nothing, which for a Date is 1 January of
    ''' year 1, so callers that reach those branches need to pass it.
    ''' </summary>
    Public Function GetAccountBal(ByVal MasterCode As Long, ByVal RepDate As Date, Optional ByVal CurrentAmt As Double = 0, Optional ByVal CurrencyCode As Long = 0, Optional ByVal VchCode As Long = 0, Optional booksdate As Date = Nothing, Optional ByVal FYNo As String = "FY1") As udtAccBalance
        ' The stopwatch only feeds the numbered Debug.Print checkpoints and has no effect on the
        ' returned values; Restart already starts the clock, so the following Start changes
        ' nothing.
        Dim sw As New Stopwatch()
        sw.Restart()
        sw.Start()
        ' Every numeric field is zeroed and the text blanked first, so any query that returns no
        ' row or a NULL sum leaves that part at zero.
        GetAccountBal.AccountBalance = 0
        GetAccountBal.AccountCurrencyBalance = 0
        GetAccountBal.AccountBalanceString = ""
        GetAccountBal.NetSaleBalance = 0
        GetAccountBal.ReceiptBalance = 0
        Dim ts As TimeSpan = sw.Elapsed
        ' Each checkpoint prints hours, minutes and whole seconds, then only the millisecond
        ' component rather than total milliseconds; at 1.25 s elapsed the line reads "0: 0 : 1
        ' GetAccountBal 1 250".
        Dim elapsedTime As String = String.Format("{0}: {1} : {2}", ts.Hours, ts.Minutes, ts.Seconds)

        Debug.Print(elapsedTime & " GetAccountBal 1 " & sw.Elapsed.Milliseconds)

        ' This single Recordset serves every query below. Each Open is preceded by a State = 1
        ' (adStateOpen) check because ADO raises an error when an open recordset is opened again,
        ' and the Finally block closes whatever is still open.
        Dim Rs As Recordset

        Dim AccBalStr As String = ""
        Dim vGSTN As String = ""
        Dim vITPAN As String = ""
        Dim IsAccGstBAS As Boolean = False
        Dim IsTranWC As Boolean = False
        Dim isMixBSPL As Boolean
        Rs = New Recordset
        Try
        ' A client-side cursor gives an accurate RecordCount, which each RecordCount > 0 test
        ' below relies on to detect a missing row.
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        If Rs.State = 1 Then Rs.Close()
        ' b3 of the OtherConfig type 1 row becomes isMixBSPL. When it is set, every ledger,
        ' currency and voucher-type sum below is capped at RepDate; when it is clear, no upper
        ' date bound is applied. If there is no row, it stays False.
        Rs.Open("SELECT * FROM OtherConfig where type = 1", KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            isMixBSPL = Rs.Fields("b3").Value
        End If
        Dim IsWnterCurf As Boolean = False
        If Rs.State = 1 Then Rs.Close()
        ' v2 of Config master 1 becomes IsWnterCurf. It only decides whether the per-currency
        ' balance is written into the text; that balance is computed either way.
        Rs.Open("SELECT v2 FROM Config where masterCode = 1", KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            IsWnterCurf = Rs.Fields("v2").Value
        End If

        elapsedTime = String.Format("{0}: {1} : {2}", sw.Elapsed.Hours, sw.Elapsed.Minutes, sw.Elapsed.Seconds)
        Debug.Print(elapsedTime & " GetAccountBal 2 " & sw.Elapsed.Milliseconds)

        Dim IsWCConfig As Boolean
        If Rs.State = 1 Then Rs.Close()
        ' b2 of the Configuration2 row with masterCode 5 and MasterType 5 becomes IsWCConfig. It
        ' gates both the type 9 and type 14 totals and their "Nett Sale" and "Gross Receipt" parts
        ' of the text.
        Rs.Open("SELECT b2 FROM Configuration2 where masterCode = 5 and MasterType=5", KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            IsWCConfig = Rs.Fields("B2").Value
        End If

        elapsedTime = String.Format("{0}: {1} : {2}", sw.Elapsed.Hours, sw.Elapsed.Minutes, sw.Elapsed.Seconds)
        Debug.Print(elapsedTime & " GetAccountBal 3 " & sw.Elapsed.Milliseconds)


        Dim CountryName As String = ""
        If Rs.State = 1 Then Rs.Close()
        ' The subquery resolves the code held in v5 to its master1 name in the same round trip.
        ' CountryName stays empty when the configuration row is missing, and that later selects
        ' the GSTIN label.
        Rs.Open("SELECT v5,(select name from master1 where code=Configuration2.v5) as CName FROM Configuration2 where masterCode = 2 and MasterType=2", KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            CountryName = Rs.Fields("CName").Value
        End If

        elapsedTime = String.Format("{0}: {1} : {2}", sw.Elapsed.Hours, sw.Elapsed.Minutes, sw.Elapsed.Seconds)
        Debug.Print(elapsedTime & " GetAccountBal 4 " & sw.Elapsed.Milliseconds)


        If Rs.State = 1 Then Rs.Close()
        ' This reads the account's own row. B6 drives multi-currency handling, t10 and t12 feed
        ' the identifier text, a non-blank t12 enables grouping by t12 in the voucher-type totals,
        ' and defgrp 109 selects the IsTranWC query family. If MasterCode has no row, all of these
        ' keep their defaults: single currency, empty identifiers, no grouping and not IsTranWC.
        Rs.Open("SELECT B6,t10,t12,defgrp FROM master1 where code= " & MasterCode & "", KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        Dim IsMultiCurAcc As Double
        If Rs.RecordCount > 0 Then
            ' IsMultiCurAcc is held as 0 or 1 in a Double and later tested with = 1; any non-zero
            ' B6 counts as multi-currency.
            If Rs.Fields("B6").Value = 0 Then
                IsMultiCurAcc = 0
            Else
                IsMultiCurAcc = 1
            End If
            vGSTN = If(IsDBNull(Rs.Fields("t10").Value), "", CStr(Rs.Fields("t10").Value))
            vITPAN = If(IsDBNull(Rs.Fields("t12").Value), "", CStr(Rs.Fields("t12").Value))
            ' A t12 made only of spaces counts as blank, so that account is treated as ungrouped,
            ' while vITPAN above still keeps the raw spaces for display.
            If Not IsDBNull(Rs.Fields("t12").Value) Then
                If Len(Trim(Rs.Fields("t12").Value)) > 0 Then
                    IsAccGstBAS = True
                Else
                    IsAccGstBAS = False
                End If
            Else
                IsAccGstBAS = False
            End If
            If Rs.Fields("defgrp").Value = 109 Then
                IsTranWC = True
            End If
        End If

        elapsedTime = String.Format("{0}: {1} : {2}", sw.Elapsed.Hours, sw.Elapsed.Minutes, sw.Elapsed.Seconds)
        Debug.Print(elapsedTime & " GetAccountBal 5 " & sw.Elapsed.Milliseconds)

        Dim AccBalText As String = ""

        ' An exact match against one of these stored names picks the ITPAN label with t12. Any
        ' other name, including an empty CountryName, gets the GSTIN /UIN label with t10, so a
        ' differently spelled master1 name falls through to GSTIN.
        If CountryName = "Oman" Or CountryName = "Bangladesh" Or CountryName = "Pakistan" Or CountryName = "Saudi(Arabia)" Or CountryName = "Srilanka" Or CountryName = "Nepal" Or CountryName = "United Kingdom" Or CountryName = "United States of America" Or CountryName = "United States of America" Or CountryName = "Dubai" Or CountryName = "Abu(Dhabi)" Then
            AccBalText = "(ITPAN : " & vITPAN & " )"
        Else
            AccBalText = "(GSTIN /UIN : " & vGSTN & " )"
        End If

        elapsedTime = String.Format("{0}: {1} : {2}", sw.Elapsed.Hours, sw.Elapsed.Minutes, sw.Elapsed.Seconds)
        Debug.Print(elapsedTime & " GetAccountBal 6 " & sw.Elapsed.Milliseconds)

        ' The ledger query is chosen from six shapes by IsTranWC, FYNo and isMixBSPL. Each shape
        ' sums tran2 v8 for this account, excluding VchCode. The shapes that union in master1 v12
        ' add that stored amount once. The outer SUM skips the NULL that an empty SUM(v8) yields,
        ' so an account with v12 = 500 and no postings returns 500.
        If IsTranWC = True Then
            ' For defgrp 109 accounts, only FY1 starts from master1 v12. Any other FYNo sums only
            ' the tran2 rows dated on or after booksdate, with no v12 term.
            If FYNo = "FY1" Then
                If isMixBSPL Then


                    AccBalStr = "  select sum(AccBal) as AccBalance " & _
                               " from (select v12  as AccBal " & _
                               " from master1 where code= " & MasterCode & " union all Select sum(v8) as AccBal from tran2 where [vchcode] <> " & VchCode & " and [Mastercode1]  = " & MasterCode & " and  [dated] <= " & KP_DateQry(Format(RepDate, "dd-MMM-yyyy"), 0) & " ) as v"


                End If
                ' Without b3 the FY1 sum has no date bound, so postings dated after RepDate are
                ' counted as well.
                If isMixBSPL = False Then

                    AccBalStr = " select sum(AccBal) as AccBalance " & _
                                " from (select v12  as AccBal" & _
                                " from master1 where code= " & MasterCode & " union all Select sum(v8) as AccBal from tran2 where  [vchcode] <> " & VchCode & " and  [Mastercode1]  = " & MasterCode & "   ) as v"

                End If
            Else


                ' The window runs from booksdate to RepDate, inclusive at both ends, and no
                ' opening v12 amount is added.
                If isMixBSPL Then

                    AccBalStr = "  select sum(AccBal) as AccBalance " & _
                               " from (Select sum(v8) as AccBal from tran2 where [vchcode] <> " & VchCode & _
                               " and [Mastercode1]  = " & MasterCode & " and  [dated] >= " & KP_DateQry(Format(booksdate, "dd-MMM-yyyy"), 0) & _
                               " and  [dated] <= " & KP_DateQry(Format(RepDate, "dd-MMM-yyyy"), 0) & " ) as v"

                End If
                ' There is only a lower bound here: postings from booksdate onward, through any
                ' later date.
                If isMixBSPL = False Then


                    AccBalStr = " select sum(AccBal) as AccBalance " & _
                                " from (Select sum(v8) as AccBal from tran2 where  [vchcode] <> " & VchCode & _
                                " and  [Mastercode1]  = " & MasterCode & " " & _
                                " and  [dated] >= " & KP_DateQry(Format(booksdate, "dd-MMM-yyyy"), 0) & "  ) as v"


                End If
            End If

        Else
            ' Accounts outside defgrp 109 ignore FYNo and booksdate entirely and always start from
            ' master1 v12.
            If isMixBSPL Then
                AccBalStr = " select sum(AccBal) as AccBalance " & _
                                " from (select v12  as AccBal " & _
                                " from master1 where code= " & MasterCode & " union all Select sum(v8) as AccBal from tran2 where [vchcode] <> " & VchCode & " and [Mastercode1]  = " & MasterCode & " and  [dated] <= " & KP_DateQry(Format(RepDate, "dd-MMM-yyyy"), 0) & " ) as v"

            Else

                AccBalStr = " select sum(AccBal) as AccBalance " & _
                            " from (select v12  as AccBal from master1 where code= " & MasterCode & " union all Select sum(v8) as AccBal from tran2 where  [vchcode] <> " & VchCode & " and  [Mastercode1]  = " & MasterCode & "   ) as v"

            End If

        End If

        elapsedTime = String.Format("{0}: {1} : {2}", sw.Elapsed.Hours, sw.Elapsed.Minutes, sw.Elapsed.Seconds)
        Debug.Print(elapsedTime & " GetAccountBal 7 " & sw.Elapsed.Milliseconds)

        If Rs.State = 1 Then Rs.Close()
        Rs.Open(AccBalStr, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)


        If Rs.RecordCount > 0 Then
            ' The single aggregate row is added to the zero set at the start. A NULL, which occurs
            ' when neither master1 nor tran2 contributed, leaves AccountBalance at 0. For example,
            ' v12 = 500 and sum(v8) = -800 give -300.
            If Not IsDBNull(Rs.Fields("AccBalance").Value) Then GetAccountBal.AccountBalance = Rs.Fields("AccBalance").Value + GetAccountBal.AccountBalance
        End If

        elapsedTime = String.Format("{0}: {1} : {2}", sw.Elapsed.Hours, sw.Elapsed.Minutes, sw.Elapsed.Seconds)
        Debug.Print(elapsedTime & " GetAccountBal 8 " & sw.Elapsed.Milliseconds)


        ' Multi-currency accounts get a second sum. It adds multicurrency Opbal for this code and
        ' CurrencyCode to tran2 v3, limited to vouchers whose tran1 v23 equals CurrencyCode;
        ' VchCode is excluded inside that tran1 subquery. The same IsTranWC, FYNo and isMixBSPL
        ' windows as the ledger query apply, and the non-FY1 shapes again drop the opening term.
        If IsMultiCurAcc = 1 Then
            If IsTranWC = True Then
                If FYNo = "FY1" Then
                    If isMixBSPL = True Then
                        AccBalStr = "  select sum(AccCurrBal) as AccCurrBalance  from  (select  sum(Opbal)  as AccCurrBal from multicurrency where code=  " & MasterCode & " and currency = " & CurrencyCode & "  union all   Select sum(v3) as AccCurrBal from tran2 where [vchcode] in " & _
                "(select vchcode from tran1 where vchcode <> " & VchCode & " and v23=" & CurrencyCode & ")  and  [Mastercode1]  =  " & MasterCode & " and  [dated] <= " & KP_DateQry(Format(RepDate, "dd-MMM-yyyy"), 0) & ") as v"
                    End If

                    If isMixBSPL = False Then


                        AccBalStr = " select sum(AccCurrBal) as AccCurrBalance  from  (select  sum(Opbal)  as AccCurrBal from multicurrency where code=  " & MasterCode & " and currency = " & CurrencyCode & "  union all   Select sum(v3) as AccCurrBal from tran2 where [vchcode] in " & _
                  "(select vchcode from tran1 where vchcode <> " & VchCode & " and v23=" & CurrencyCode & ")  and [Mastercode1]  =  " & MasterCode & " ) as v"
                    End If

                Else


                    If isMixBSPL = True Then

                        ' This shape has no Opbal term and covers booksdate to RepDate inclusive.
                        AccBalStr = "  select sum(AccCurrBal) as AccCurrBalance  from  (Select sum(v3) as AccCurrBal from tran2 where [vchcode] in " & _
                                      "(select vchcode from tran1 where vchcode <> " & VchCode & " and v23=" & CurrencyCode & ")  and  [Mastercode1]  =  " & MasterCode & " and  [dated] >= " & KP_DateQry(Format(booksdate, "dd-MMM-yyyy"), 0) & " and  [dated] <= " & KP_DateQry(Format(RepDate, "dd-MMM-yyyy"), 0) & ") as v"


                    End If
                    If isMixBSPL = False Then

                        AccBalStr = " select sum(AccCurrBal) as AccCurrBalance  from  (Select sum(v3) as AccCurrBal from tran2 where [vchcode] in " & _
                        "(select vchcode from tran1 where vchcode <> " & VchCode & " and v23=" & CurrencyCode & ")  and [Mastercode1]  =  " & MasterCode & " and  [dated] >= " & KP_DateQry(Format(booksdate, "dd-MMM-yyyy"), 0) & ") as v"
                    End If


                End If
            Else
                If isMixBSPL = True Then

                    ' Non-109 accounts always include the Opbal opening, mirroring the ledger
                    ' query's use of v12.
                    AccBalStr = " select sum(AccCurrBal) as AccCurrBalance  from  (select  sum(Opbal)  as AccCurrBal from multicurrency where code=  " & MasterCode & " and currency = " & CurrencyCode & "  union all   Select sum(v3) as AccCurrBal from tran2 where [vchcode] in " & _
               "(select vchcode from tran1 where vchcode <> " & VchCode & " and v23=" & CurrencyCode & ")  and  [Mastercode1]  =  " & MasterCode & " and  [dated] <= " & KP_DateQry(Format(RepDate, "dd-MMM-yyyy"), 0) & ") as v"

                Else

                    AccBalStr = " select sum(AccCurrBal) as AccCurrBalance  from  (select  sum(Opbal)  as AccCurrBal from multicurrency where code=  " & MasterCode & " and currency = " & CurrencyCode & "  union all   Select sum(v3) as AccCurrBal from tran2 where [vchcode] in " & _
               "(select vchcode from tran1 where vchcode <> " & VchCode & " and v23=" & CurrencyCode & ")  and [Mastercode1]  =  " & MasterCode & " ) as v"
                End If
            End If


            If Rs.State = 1 Then Rs.Close()
            Rs.Open(AccBalStr, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If Rs.RecordCount > 0 Then
                ' The currency sum passes through KPCurrencyFormat with 2 before being stored; a
                ' NULL sum keeps the zero from the start.
                If Not IsDBNull(Rs.Fields("AccCurrBalance").Value) Then GetAccountBal.AccountCurrencyBalance = KPCurrencyFormat(Rs.Fields("AccCurrBalance").Value + GetAccountBal.AccountCurrencyBalance, 2)
            End If
        Else
            ' Single-currency accounts skip the extra query, and AccountCurrencyBalance carries
            ' KPCurrencyFormat of the ledger balance, so both fields hold the same amount.
            GetAccountBal.AccountCurrencyBalance = KPCurrencyFormat(GetAccountBal.AccountBalance, 2)
        End If

        elapsedTime = String.Format("{0}: {1} : {2}", sw.Elapsed.Hours, sw.Elapsed.Minutes, sw.Elapsed.Seconds)
        Debug.Print(elapsedTime & " GetAccountBal 9 " & sw.Elapsed.Milliseconds)

        ' Both voucher-type totals are computed only when IsWCConfig is set; otherwise
        ' NetSaleBalance and ReceiptBalance stay 0 and are not shown. Type 9 sums tran2 v8 into
        ' NetSaleBalance, and type 14 sums it into ReceiptBalance.
        If IsWCConfig = True Then
            'Net SAles
            If IsTranWC = True Then
                If isMixBSPL = True Then
                    If IsAccGstBAS = True Then

                        ' With a non-blank t12, the IN list takes every master1 account whose t12
                        ' equals the t12 of this account's mastertype 2 row, so postings of all
                        ' accounts sharing that value are totalled together. The t12 <> '' test
                        ' keeps blank values from matching one another. If this row is not
                        ' mastertype 2, the inner select returns nothing, no account matches, and
                        ' the total stays 0.
                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=9" & _
                                 " and  [dated] >= " & KP_DateQry(Format(booksdate, "dd-MMM-yyyy"), 0) & " and [dated] <= " & KP_DateQry(Format(RepDate, "dd-MMM-yyyy"), 0) & _
                                 " and mastercode1 in " & _
                                 "(select m1.code from master1 as m1 " & _
                                 "where m1.t12 = (select m2.t12 from master1 as m2 " & _
                                 "where m2.code=" & MasterCode & " and m2.mastertype=2) and t12 <>'')"

                    Else

                        ' Without grouping, the IN list holds only MasterCode, which is the same
                        ' as mastercode1 = MasterCode.
                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=9" & _
                                " and  [dated] >= " & KP_DateQry(Format(booksdate, "dd-MMM-yyyy"), 0) & " and [dated] <= " & KP_DateQry(Format(RepDate, "dd-MMM-yyyy"), 0) & _
                                " and mastercode1 in " & _
                                "(" & MasterCode & ")"

                    End If
                Else
                    ' For defgrp 109 accounts without b3, the window starts at booksdate and has
                    ' no upper bound.
                    If IsAccGstBAS = True Then

                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=9" & _
                                 " and  [vchcode] <> " & VchCode & " and [dated] >= " & KP_DateQry(Format(booksdate, "dd-MMM-yyyy"), 0) & _
                                 " and mastercode1 in " & _
                                 "(select m1.code from master1 as m1 " & _
                                 "where m1.t12 = (select m2.t12 from master1 as m2 " & _
                                 "where m2.code=" & MasterCode & " and m2.mastertype=2) and t12 <>'')"

                    Else

                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=9" & _
                                " and  [vchcode] <> " & VchCode & " and [dated] >= " & KP_DateQry(Format(booksdate, "dd-MMM-yyyy"), 0) & _
                                " and mastercode1 in " & _
                                "(" & MasterCode & ")"

                    End If

                End If
            Else
                ' Accounts outside defgrp 109 do not use booksdate here. The window runs up to
                ' RepDate when b3 is set; otherwise it covers all dates.
                If isMixBSPL = True Then
                    If IsAccGstBAS = True Then
                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=9" & _
                                     " and [vchcode] <> " & VchCode & _
                                    " and [dated] <= " & KP_DateQry(Format(RepDate, "dd-MMM-yyyy"), 0) & _
                                    " and mastercode1 in " & _
                                    "(select m1.code from master1 as m1 " & _
                                    "where m1.t12 = (select m2.t12 from master1 as m2 " & _
                                    "where m2.code=" & MasterCode & " and m2.mastertype=2) and t12 <>'')"
                    Else
                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=9" & _
                                     " and [vchcode] <> " & VchCode & _
                                    " and [dated] <= " & KP_DateQry(Format(RepDate, "dd-MMM-yyyy"), 0) & _
                                    " and mastercode1 in " & _
                                    "(" & MasterCode & ")"

                    End If
                Else

                    If IsAccGstBAS = True Then
                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=9  " & _
                                    "and [vchcode] <> " & VchCode & " and mastercode1 in " & _
                                    "(select m1.code from master1 as m1 where m1.t12 = " & _
                                    "(select m2.t12 from master1 as m2 where m2.code=" & MasterCode & " " & _
                                    "and m2.mastertype=2) and t12 <>'')"
                    Else
                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=9" & _
                                    " and [vchcode] <> " & VchCode & " and mastercode1 in " & _
                                    "(" & MasterCode & ")"
                    End If

                End If
            End If

            elapsedTime = String.Format("{0}: {1} : {2}", sw.Elapsed.Hours, sw.Elapsed.Minutes, sw.Elapsed.Seconds)
            Debug.Print(elapsedTime & " GetAccountBal 10 " & sw.Elapsed.Milliseconds)

            If Rs.State = 1 Then Rs.Close()
            Rs.Open(AccBalStr, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If Rs.RecordCount > 0 Then
                ' The total is stored through KPCurrencyFormat with 2; a NULL sum, meaning no
                ' matching postings, keeps the zero from the start.
                If Not IsDBNull(Rs.Fields("PValue").Value) Then GetAccountBal.NetSaleBalance = KPCurrencyFormat(Rs.Fields("PValue").Value, 2)
            End If

            elapsedTime = String.Format("{0}: {1} : {2}", sw.Elapsed.Hours, sw.Elapsed.Minutes, sw.Elapsed.Seconds)
            Debug.Print(elapsedTime & " GetAccountBal 11 " & sw.Elapsed.Milliseconds)


            ' The receipt total follows the same branch structure and date windows as the type 9
            ' block, with vchtype 14. Keeping the windows aligned keeps "Nett Sale" and "Gross
            ' Receipt" over the same period.
            If IsTranWC = True Then
                If isMixBSPL = True Then
                    If IsAccGstBAS = True Then
                        ' For defgrp 109 accounts with b3 set, this covers booksdate to RepDate
                        ' inclusive for the grouped accounts.
                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=14" & _
                                    " and [vchcode] <> " & VchCode & " and [dated] >= " & KP_DateQry(Format(booksdate, "dd-MMM-yyyy"), 0) & _
                                    " and [dated] <= " & KP_DateQry(Format(RepDate, "dd-MMM-yyyy"), 0) & " and mastercode1 in " & _
                                    "(select m1.code from master1 as m1 where m1.t12 = " & _
                                   "(select m2.t12 from master1 as m2 where m2.code=" & MasterCode & " " & _
                                   "and m2.mastertype=2) and t12 <>'')"
                    Else

                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=14" & _
                                    " and [vchcode] <> " & VchCode & " and [dated] >= " & KP_DateQry(Format(booksdate, "dd-MMM-yyyy"), 0) & _
                                    " and [dated] <= " & KP_DateQry(Format(RepDate, "dd-MMM-yyyy"), 0) & " and mastercode1 in " & _
                                    "(" & MasterCode & ")"

                    End If

                Else

                    If IsAccGstBAS = True Then

                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=14" & _
                               " and [vchcode] <> " & VchCode & " and [dated] >= " & KP_DateQry(Format(booksdate, "dd-MMM-yyyy"), 0) & " and mastercode1 in " & _
                               "(select m1.code from master1 as m1 where m1.t12 = " & _
                               "(select m2.t12 from master1 as m2 where m2.code=" & MasterCode & " " & _
                               "and m2.mastertype=2) and t12 <>'')"
                    Else

                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=14" & _
                                    " and [vchcode] <> " & VchCode & " and [dated] >= " & KP_DateQry(Format(booksdate, "dd-MMM-yyyy"), 0) & " and mastercode1 in " & _
                                    "(" & MasterCode & ")"

                    End If
                End If
            Else
                ' Outside defgrp 109 with b3 set, the window runs only up to RepDate.
                If isMixBSPL = True Then
                    If IsAccGstBAS = True Then
                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=14" & _
                                    " and [vchcode] <> " & VchCode & " and [dated] <= " & KP_DateQry(Format(RepDate, "dd-MMM-yyyy"), 0) & " and mastercode1 in " & _
                                    "(select m1.code from master1 as m1 where m1.t12 = " & _
                                    "(select m2.t12 from master1 as m2 where m2.code=" & MasterCode & " " & _
                                    "and m2.mastertype=2) and t12 <>'')"

                    Else
                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=14" & _
                                    " and [vchcode] <> " & VchCode & " and [dated] <= " & KP_DateQry(Format(RepDate, "dd-MMM-yyyy"), 0) & " and mastercode1 in " & _
                                    "(" & MasterCode & ")"

                    End If
                Else

                    ' Without b3 and outside defgrp 109, every type 14 posting of the grouped
                    ' accounts counts, whatever its date.
                    If IsAccGstBAS = True Then

                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=14" & _
                               " and [vchcode] <> " & VchCode & " and mastercode1 in (select m1.code from master1 as m1 where m1.t12 = " & _
                               "(select m2.t12 from master1 as m2 where m2.code=" & MasterCode & " " & _
                               "and m2.mastertype=2) and t12 <>'')"
                    Else

                        AccBalStr = "select sum(v8) as PValue from tran2 where vchtype=14" & _
                               " and [vchcode] <> " & VchCode & " and mastercode1 in " & _
                               "(" & MasterCode & ")"
                    End If
                End If
            End If


            elapsedTime = String.Format("{0}: {1} : {2}", sw.Elapsed.Hours, sw.Elapsed.Minutes, sw.Elapsed.Seconds)
            Debug.Print(elapsedTime & " GetAccountBal 12 " & sw.Elapsed.Milliseconds)



            If Rs.State = 1 Then Rs.Close()
            Rs.Open(AccBalStr, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If Rs.RecordCount > 0 Then
                ' The result lands in ReceiptBalance and is shown later as "Gross Receipt".
                If Not IsDBNull(Rs.Fields("PValue").Value) Then GetAccountBal.ReceiptBalance = KPCurrencyFormat(Rs.Fields("PValue").Value, 2)
            End If
        End If

        elapsedTime = String.Format("{0}: {1} : {2}", sw.Elapsed.Hours, sw.Elapsed.Minutes, sw.Elapsed.Seconds)
        Debug.Print(elapsedTime & " GetAccountBal 13 " & sw.Elapsed.Milliseconds)

        ' The currency name comes from master1 by CurrencyCode. If there is no row it stays empty,
        ' and the currency segment then reads like ", 50 Cr".
        Dim strCurName As String = ""
        If Rs.State = 1 Then Rs.Close()
        Rs.Open("Select Name from master1 where code = " & CurrencyCode, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            strCurName = Rs.Fields("Name").Value
        End If

        elapsedTime = String.Format("{0}: {1} : {2}", sw.Elapsed.Hours, sw.Elapsed.Minutes, sw.Elapsed.Seconds)
        Debug.Print(elapsedTime & " GetAccountBal 14 " & sw.Elapsed.Milliseconds)

        ' Both halves build the same text; IsWnterCurf only adds the currency segment after the
        ' rupee balance. The sign becomes the suffix: negatives are negated and marked Dr, while
        ' zero and positives are marked Cr. So -300 shows as "(Cur Bal : Rs. " followed by
        ' KPCurrencyFormat(300, 2) and " Dr ".
        If IsWnterCurf = True Then
            If GetAccountBal.AccountBalance < 0 Then
                GetAccountBal.AccountBalanceString = "(Cur Bal : Rs. " & KPCurrencyFormat(GetAccountBal.AccountBalance * -1, 2) & " Dr "
            Else
                GetAccountBal.AccountBalanceString = "(Cur Bal : Rs. " & KPCurrencyFormat(GetAccountBal.AccountBalance, 2) & " Cr "
            End If

            ' The currency segment appears only for multi-currency accounts and is prefixed by
            ' strCurName.
            If IsMultiCurAcc = 1 Then
                If GetAccountBal.AccountCurrencyBalance < 0 Then
                    GetAccountBal.AccountBalanceString = GetAccountBal.AccountBalanceString & ", " & strCurName & " " & _
                        KPCurrencyFormat(GetAccountBal.AccountCurrencyBalance * -1, 2) & " Dr "
                Else
                    GetAccountBal.AccountBalanceString = GetAccountBal.AccountBalanceString & ", " & strCurName & " " & _
                       KPCurrencyFormat(GetAccountBal.AccountCurrencyBalance, 2) & " Cr "
                End If
            End If

            ' Nett Sale and Gross Receipt use the same sign rule, so a negative type 14 total
            ' prints as Dr.
            If IsWCConfig = True Then
                If GetAccountBal.NetSaleBalance < 0 Then
                    GetAccountBal.AccountBalanceString = GetAccountBal.AccountBalanceString & " , Nett Sale : Rs. " & KPCurrencyFormat(GetAccountBal.NetSaleBalance * -1, 2) & " Dr "
                Else
                    GetAccountBal.AccountBalanceString = GetAccountBal.AccountBalanceString & " , Nett Sale : Rs. " & KPCurrencyFormat(GetAccountBal.NetSaleBalance, 2) & " Cr "
                End If

                If GetAccountBal.ReceiptBalance < 0 Then
                    GetAccountBal.AccountBalanceString = GetAccountBal.AccountBalanceString & " , Gross Receipt : Rs. " & KPCurrencyFormat(GetAccountBal.ReceiptBalance * -1, 2) & " Dr "
                Else
                    GetAccountBal.AccountBalanceString = GetAccountBal.AccountBalanceString & " , Gross Receipt : Rs. " & KPCurrencyFormat(GetAccountBal.ReceiptBalance, 2) & " Cr "
                End If
            End If
            ' The bracket opened at "(Cur Bal" closes here, and the identifier label follows with
            ' no space, giving text such as "... Dr )(GSTIN /UIN : X )".
            GetAccountBal.AccountBalanceString = GetAccountBal.AccountBalanceString & ")" & AccBalText & ""
        Else
            ' This is the same layout as above without the currency segment, used when IsWnterCurf
            ' is off, even for multi-currency accounts.
            If GetAccountBal.AccountBalance < 0 Then
                GetAccountBal.AccountBalanceString = "(Cur Bal : Rs. " & KPCurrencyFormat(GetAccountBal.AccountBalance * -1, 2) & " Dr "
            Else
                GetAccountBal.AccountBalanceString = "(Cur Bal : Rs. " & KPCurrencyFormat(GetAccountBal.AccountBalance, 2) & " Cr "
            End If

            If IsWCConfig = True Then
                If GetAccountBal.NetSaleBalance < 0 Then
                    GetAccountBal.AccountBalanceString = GetAccountBal.AccountBalanceString & " , Nett Sale : Rs. " & KPCurrencyFormat(GetAccountBal.NetSaleBalance * -1, 2) & " Dr "
                Else
                    GetAccountBal.AccountBalanceString = GetAccountBal.AccountBalanceString & " , Nett Sale : Rs. " & KPCurrencyFormat(GetAccountBal.NetSaleBalance, 2) & " Cr "
                End If

                If GetAccountBal.ReceiptBalance < 0 Then
                    GetAccountBal.AccountBalanceString = GetAccountBal.AccountBalanceString & " , Gross Receipt : Rs. " & KPCurrencyFormat(GetAccountBal.ReceiptBalance * -1, 2) & " Dr "
                Else
                    GetAccountBal.AccountBalanceString = GetAccountBal.AccountBalanceString & " , Gross Receipt : Rs. " & KPCurrencyFormat(GetAccountBal.ReceiptBalance, 2) & " Cr "
                End If
            End If
            ' The closing bracket and identifier label are appended exactly as in the IsWnterCurf
            ' branch, so both layouts end the same way.
            GetAccountBal.AccountBalanceString = GetAccountBal.AccountBalanceString & ")" & AccBalText & ""
        End If

        elapsedTime = String.Format("{0}: {1} : {2}", sw.Elapsed.Hours, sw.Elapsed.Minutes, sw.Elapsed.Seconds)
        Debug.Print(elapsedTime & " GetAccountBal 15 " & sw.Elapsed.Milliseconds)

        Finally
            ' This runs on success or error, so the shared recordset is not left open; with no
            ' Catch, any exception still reaches the caller.
            If Rs.State = 1 Then Rs.Close()
        End Try
    End Function
   
End Class
