' Computes a unit cost for an item within one second master code (MCCode) as of a date, by running
' SQL through ADODB recordsets on GlobalConntion.KP_DBFY_Conn. ItemCosting reads a default costing
' method code from Configuration2, lets the item's own master1 row replace it, and then branches
' on that code (0, 1, 2, 3 or 5); any other code leaves the cost at 0. One Recordset is reused for
' every query, closed before each reopen and closed again before the result is returned.
' CheckAccITPAN is independent and returns the T12 text of a mastertype 2 row in master1, or an
' empty string.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Math
Imports ADODB
Partial Public Class MasterService
    ''' <summary>
    ''' For methods 1, 2, 3 and 5, a nonzero qty skips every history lookup and the result is just
    ''' Price; only qty = 0 derives a cost from stored data. Rows whose vchcode equals the vchcode
    ''' argument are left out of every tran2 query, and the default of 0 excludes only vchcode 0.
    ''' Whatever the branch, the value returned is iCost passed through NumToWords.KPCurrencyFormat
    ''' with 2.
    ''' </summary>
    Public Function ItemCosting(ByVal ItemCode As Long, ByVal MCCode As Long, ByVal Dated As Date, ByVal qty As Double, Optional ByVal vchcode As Double = 0, Optional ByVal Price As Double = 0) As Double
        ItemCosting = 0
        Dim strSQL As String, srt As String
        Dim rs As Recordset

        ' Starts at 0, so when Configuration2 has no matching row and the item does not override
        ' it, the method 0 branch runs.
        Dim mvar_ItemCost As Integer = 0
        ' Used only as the second argument to KPCurrencyFormat inside the method 3 running
        ' balance; the final call always uses 2 instead.
        Dim CostDec As Integer = 2
        strSQL = "Select v1,v8 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        ' A client-side cursor makes RecordCount report the real row count rather than -1, and
        ' every "RecordCount > 0" test in this function depends on that.
        rs = New Recordset : rs.CursorLocation = CursorLocationEnum.adUseClient
        If rs.State = 1 Then rs.Close()
        rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' Only the current (first) row is read, and v1 and v8 go straight into Integer variables,
        ' so they are expected to be non-null.
        If rs.RecordCount > 0 Then
            mvar_ItemCost = rs.Fields("v1").Value
            CostDec = rs.Fields("v8").Value
        End If
        strSQL = "Select b23,v56 FROM master1 where code = " & ItemCode & ""
        If rs.State = 1 Then rs.Close()
        rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            ' Only a b23 value of exactly -1 lets the item's v56 replace the configured method;
            ' any other b23 keeps the Configuration2 setting.
            If rs.Fields("b23").Value = -1 Then
                mvar_ItemCost = rs.Fields("v56").Value
            End If
        End If

        Dim op_WithoutSC As Double = 0, OpnQty As Double = 0
        Dim iCost As Double = 0, xfilter As String
        ' The first half of each union query applies this filter, which also drops vchtypes 9 and
        ' 2; the second half adds those two back, but only where adjrectype is not 25 or 8.
        ' Because the halves are disjoint on vchtype, union all counts no row twice.
        xfilter = "and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)"
        Dim srt1 As String = ""
        ' OpnQty is built here only for methods 1, 5 and 2: the summed opening quantity from
        ' masteropnitem plus the summed tran2 v145 up to Dated. Every other method starts from 0.
        If mvar_ItemCost = 1 Or mvar_ItemCost = 5 Or mvar_ItemCost = 2 Then
            srt1 = ""
            srt1 = "select sum(v1) as MainOpnStock,sum(v4) as MainOpnAmt from masteropnitem where mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " "
            If rs.State = 1 Then rs.Close()
            rs.Open(srt1, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rs.RecordCount > 0 Then
                If Not IsDBNull(rs.Fields("MainOpnStock").Value) Then
                    OpnQty = rs.Fields("MainOpnStock").Value
                End If
            End If

            srt1 = ""
            srt1 = srt1 & "select sum(V145) as T_Main from ( "
            ' Rows dated on or before Dated count, because of "<="; vouchers whose tran1
            ' seriescode is in the listed set are excluded.
            srt1 = srt1 & "select v145 from tran2 where trantype=1 and mastercode1=" & ItemCode & " and vchcode<>" & vchcode & " and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " " & xfilter & " and mastercode2=" & MCCode & " and vchcode not in (select vchcode from tran1 where seriescode in " & "(1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  "
            srt1 = srt1 & " union all "
            srt1 = srt1 & "select v145 from tran2 where trantype=1 and mastercode1=" & ItemCode & " and vchcode<>" & vchcode & " and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " and mastercode2=" & MCCode & " and vchtype in (9,2) and adjrectype not in (25,8) "
            srt1 = srt1 & " ) as v "
            If rs.State = 1 Then rs.Close()
            rs.Open(srt1, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rs.RecordCount > 0 Then
                ' SUM over no matching rows still returns one row holding NULL, so the null test
                ' keeps OpnQty unchanged in that case.
                If Not IsDBNull(rs.Fields("T_Main").Value) Then
                    OpnQty = OpnQty + rs.Fields("T_Main").Value
                End If
            End If
        Else
            OpnQty = 0
        End If

        Dim sqlstr As String = ""
        ' With qty = 0, three lookups overwrite op_WithoutSC in turn, so the last source that
        ' yields a value wins: master1 V22, then opening MAmt/MQty, then the latest vchtype 2
        ' row's v151/v145. Example: V22 = 40, an opening of 10 for 450 gives 45, and a last row of
        ' 5 for 250 gives 50, so the cost is 50.
        If mvar_ItemCost = 1 Then
            '1-first in first out
            If qty = 0 Then
                sqlstr = ""
                sqlstr = "select V22 from Master1 where Code=" & ItemCode & ""
                If rs.State = 1 Then rs.Close()
                rs.Open(sqlstr, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                If rs.RecordCount > 0 Then
                    Do While Not rs.EOF
                        If Not IsDBNull(rs.Fields("V22").Value) Then
                            op_WithoutSC = rs.Fields("V22").Value
                        End If
                        rs.MoveNext()
                    Loop
                End If

                sqlstr = ""
                sqlstr = "select sum(v1) as MQty,Sum(v4) as MAmt from masteropnitem where mastercode1=" & ItemCode & "   and mastercode2=" & MCCode & " "
                If rs.State = 1 Then rs.Close()
                rs.Open(sqlstr, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                If rs.RecordCount > 0 Then
                    Do While Not rs.EOF
                        ' The nonzero MQty test avoids dividing by zero; when it fails, the V22
                        ' value read earlier is kept.
                        If Not IsDBNull(rs.Fields("MQty").Value) AndAlso CDbl(rs.Fields("MQty").Value) <> 0 Then
                            op_WithoutSC = CDbl(rs.Fields("MAmt").Value) / CDbl(rs.Fields("MQty").Value)
                        End If
                        rs.MoveNext()
                    Loop
                End If

                sqlstr = ""
                ' "top 1 … order by dated desc" picks one row from the latest date; if several
                ' rows share that date, which one is picked is not fixed by the query. Unlike the
                ' OpnQty queries, this one has no trantype filter.
                sqlstr = "select top 1 v145 ,v151 from tran2 where mastercode1=" & ItemCode & "  and vchcode<>" & vchcode & " and vchtype=2 and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " "
                sqlstr = sqlstr & " and mastercode2=" & MCCode & " "
                sqlstr = sqlstr & " order by dated desc "
                If rs.State = 1 Then rs.Close()
                rs.Open(sqlstr, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                If rs.RecordCount > 0 Then
                    Do While Not rs.EOF
                        If Not IsDBNull(rs.Fields("v145").Value) Then
                            op_WithoutSC = CDbl(rs.Fields("v151").Value) / CDbl(rs.Fields("v145").Value)
                        End If
                        rs.MoveNext()
                    Loop
                End If

                ' If every source produced 0, iCost stays 0 and the function returns the formatted
                ' zero.
                If op_WithoutSC <> 0 Then
                    iCost = op_WithoutSC
                End If
            Else
                iCost = Price
            End If

        ElseIf mvar_ItemCost = 5 Then
            ' Method 5 takes master1 v31 as the cost, with no reference to transactions.
            If qty = 0 Then
                sqlstr = "select v31 from master1 where code=" & ItemCode & " "
                If rs.State = 1 Then rs.Close()
                rs.Open(sqlstr, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                If rs.RecordCount > 0 Then
                    Do While Not rs.EOF
                        iCost = rs.Fields("v31").Value
                        rs.MoveNext()
                    Loop
                End If
            Else
                iCost = Price
            End If
        ElseIf mvar_ItemCost = 2 Then
            ' Method 2 mirrors method 1, but the fallback is master1 V19 and the override comes
            ' from the latest vchtype 9 row, dividing v151 by the negated v145. Example: v145 = -4
            ' and v151 = 200 give 200 / 4 = 50.
            If qty = 0 Then
                sqlstr = ""
                sqlstr = "select v19 from Master1 where Code=" & ItemCode & ""
                If rs.State = 1 Then rs.Close()
                rs.Open(sqlstr, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                If rs.RecordCount > 0 Then
                    Do While Not rs.EOF
                        If Not IsDBNull(rs.Fields("V19").Value) Then
                            op_WithoutSC = rs.Fields("V19").Value
                        End If
                        rs.MoveNext()
                    Loop
                End If
                sqlstr = ""
                sqlstr = "select top 1 v145,v146,v147,v151 from tran2 where mastercode1=" & ItemCode & " and vchcode<>" & vchcode & " and vchtype=9 and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & "  "
                sqlstr = sqlstr & " and mastercode2=" & MCCode & " "
                sqlstr = sqlstr & " order by dated desc "
                If rs.State = 1 Then rs.Close()
                rs.Open(sqlstr, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                If rs.RecordCount > 0 Then
                    Do While Not rs.EOF
                        If Not IsDBNull(rs.Fields("v145").Value) Then
                            op_WithoutSC = CDbl(rs.Fields("v151").Value) / CDbl(rs.Fields("v145").Value * -1)
                        End If
                        rs.MoveNext()
                    Loop
                End If
                If op_WithoutSC <> 0 Then
                    iCost = op_WithoutSC
                End If
            Else
                iCost = Price
            End If
        ElseIf mvar_ItemCost = 0 Then
            ' Method 0 unions the opening row (given vchcode 0) with tran2 rows of vchtypes 3, 2,
            ' 5, 8, 6 and 4. Ordering by vchcode puts the opening row ahead of any voucher with a
            ' positive code. Vouchers whose tran1 row has adjrectype 25 or 8 together with vchtype
            ' 9 or 2 are dropped.
            sqlstr = " select * from ( select v1,v4,0 as vchcode from masteropnitem where mastercode1=" & ItemCode & ""
            sqlstr = sqlstr & " and mastercode2=" & MCCode & " "
            sqlstr = sqlstr & "   union all"
            sqlstr = sqlstr & " select  v145,v151,vchcode from tran2 where mastercode1=" & ItemCode & "  and vchcode<>" & vchcode & " and vchtype in (" & 3 & "," & 2 & "," & 5 & " ," & 8 & "," & 6 & "," & 4 & ") and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & ""
            sqlstr = sqlstr & " and mastercode2=" & MCCode & " and  vchcode not in (select vchcode from tran1 where adjrectype in (25,8) and " & " vchtype in (" & 9 & "," & 2 & ")) "
            sqlstr = sqlstr & "   ) as v order by vchcode asc"
            If rs.State = 1 Then rs.Close()
            rs.Open(sqlstr, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            Dim OpnItem As Double = 0, closit As Double = 0, tempitemrate As Double = 0
            Dim assigned As Double = 0, clsd3 As Double = 0
            OpnItem = 0
            If rs.RecordCount > 0 Then
                Do While Not rs.EOF
                    ' clsd3 starts at 0, so the loop stops at the first row whose v1 is more than
                    ' zero and takes that row's v4/v1. Example: an opening row of 10 for 500 gives
                    ' 50. Earlier rows with negative or zero v1 are passed over.
                    If CDbl(rs.Fields("v1").Value) - clsd3 > 0 Then
                        tempitemrate = CDbl(rs.Fields("v4").Value) / CDbl(rs.Fields("v1").Value)
                        assigned = 0
                        Exit Do
                    ElseIf (CDbl(rs.Fields("v1").Value) - OpnItem <= 0 And Not OpnItem = 0) Then
                        If assigned = 0 Then
                            OpnItem = clsd3 - CDbl(rs.Fields("v1").Value)
                            clsd3 = CDbl(rs.Fields("v1").Value) - iCost
                            assigned = 1
                        Else
                            OpnItem = OpnItem - CDbl(rs.Fields("v1").Value)
                            clsd3 = rs.Fields("v1").Value
                        End If
                        closit = CDbl(rs.Fields("v4").Value) / CDbl(rs.Fields("v1").Value) * clsd3
                        tempitemrate = tempitemrate + closit
                        OpnQty = OpnQty + rs.Fields("v1").Value
                        assigned = 1
                    ElseIf (CDbl(rs.Fields("v1").Value) - OpnItem >= 0 And Not OpnItem = 0) Then
                        OpnQty = OpnQty + rs.Fields("v1").Value
                        OpnItem = CDbl(rs.Fields("v4").Value) / CDbl(rs.Fields("v1").Value) * OpnItem
                        tempitemrate = tempitemrate + OpnItem
                        OpnItem = 0
                        assigned = 1
                    End If
                    rs.MoveNext()
                Loop
            End If

            ' After the loop, tempitemrate holds the rate of the first row with positive v1. If no
            ' row qualifies, it stays 0 and the function returns the formatted zero.
            If assigned = 0 Then
                iCost = tempitemrate
            ElseIf assigned = 1 Then
                If OpnQty < 0 Then
                    iCost = tempitemrate
                Else
                    iCost = tempitemrate
                End If
            End If
        ElseIf mvar_ItemCost = 3 Then
            ' Method 3 keeps a running quantity and value, starting from the summed opening stock
            ' and opening value and stepping through each grouped voucher line in date order. The
            ' cost is the final value divided by the final quantity.
            If qty = 0 Then
                sqlstr = ""
                sqlstr = sqlstr & "select sum(v1) as MainOpnStock,sum(v4) as OpnValue from masteropnitem where mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " "
                If rs.State = 1 Then rs.Close()
                rs.Open(sqlstr, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

                Dim salesmaintotal As Double = 0
                Dim salesmainrate As Double = 0
                Dim Salesmainqty As Double = 0
                Dim SalesBalMainQty As Double = 0
                Dim SalesBalMainAmt As Double = 0
                Dim SalesTotal As Double = 0
                If rs.RecordCount > 0 Then
                    If Not IsDBNull(rs.Fields("MainOpnStock").Value) Then
                        Salesmainqty = rs.Fields("MainOpnStock").Value
                    End If
                    If Not IsDBNull(rs.Fields("MainOpnStock").Value) Then
                        SalesBalMainQty = rs.Fields("MainOpnStock").Value
                    End If
                    If Not IsDBNull(rs.Fields("OpnValue").Value) Then
                        SalesBalMainAmt = rs.Fields("OpnValue").Value
                    End If
                End If

                ' Grouping by dated, vchcode, vchno, vchtype and srno sums each voucher line's
                ' quantity (T_Main) and amount (T_Total) into a single step of the running
                ' balance.
                srt = ""
                srt = srt & "select dated,vchcode,vchno,vchtype,srno"
                srt = srt & ",sum(V145) as T_Main,sum(V151) as T_Total from ("
                srt = srt & " select dated,vchcode,vchno,vchtype,srno"
                srt = srt & ",v145,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & "  and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " " & xfilter & " and mastercode2=" & MCCode & "  and vchcode<>" & vchcode & "  and seriescode not in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)  "
                srt = srt & " union all "
                srt = srt & " select dated,vchcode,vchno,vchtype,srno"
                srt = srt & ",v145,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & " and dated <= " & MasterStuctures.KP_DateQry(Dated, 0) & " and mastercode2=" & MCCode & "  and vchcode<>" & vchcode & " and vchtype in (9,2) and adjrectype not in (25,8) "
                srt = srt & " ) as v group by dated,vchcode,vchno,vchtype,srno order by dated,vchcode,vchno"
                If rs.State = 1 Then rs.Close()
                rs.Open(srt, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                Do While Not rs.EOF
                    SalesTotal = 0
                    If Not IsDBNull(rs.Fields("T_Main").Value) Then
                        salesmaintotal = rs.Fields("T_Main").Value
                    End If
                    If Not IsDBNull(rs.Fields("T_Total").Value) Then
                        SalesTotal = rs.Fields("T_Total").Value
                    End If
                    ' Salesmainqty becomes the quantity after this line, while SalesBalMainQty
                    ' still holds the quantity before it until the branch below updates it.
                    Salesmainqty = Salesmainqty + salesmaintotal
                    ' A positive T_Main adds stock. For vchtypes 9 and 3, the value is re-based at
                    ' the current average times the new quantity; for other types, the line's
                    ' amount is added. Example: 10 units worth 500 plus a line of 5 for 300 gives
                    ' 800 for 15 units.
                    If salesmaintotal > 0 Then
                        ' When both balances are negative, the value is rebuilt from this line's
                        ' own rate. Example: an amount of 300 for 5 gives 60, times the new
                        ' quantity.
                        If SalesBalMainQty < 0 And SalesBalMainAmt < 0 Then
                            If rs.Fields("vchtype").Value = 9 Or rs.Fields("vchtype").Value = 3 Then
                                SalesBalMainAmt = SalesBalMainAmt
                            Else
                                SalesBalMainAmt = SalesTotal
                            End If
                            SalesBalMainAmt = NumToWords.KPCurrencyFormat(SalesBalMainAmt / salesmaintotal, CostDec) * Salesmainqty
                        Else
                            If rs.Fields("vchtype").Value = 9 Or rs.Fields("vchtype").Value = 3 Then
                                SalesBalMainAmt = SalesBalMainAmt
                                If Not SalesBalMainQty = 0 Then
                                    SalesBalMainAmt = NumToWords.KPCurrencyFormat(SalesBalMainAmt / SalesBalMainQty, CostDec) * Salesmainqty
                                Else
                                    ' When the balance quantity is 0, the rate falls back to the
                                    ' last rate stored by an outgoing line, or 0 if there has been
                                    ' none.
                                    SalesBalMainAmt = NumToWords.KPCurrencyFormat(salesmainrate, CostDec) * Salesmainqty
                                End If
                            Else
                                SalesBalMainAmt = SalesBalMainAmt + SalesTotal
                            End If
                        End If
                        SalesBalMainQty = Salesmainqty
                    Else
                        ' A zero or negative T_Main revalues the stock at the current average rate
                        ' times the new quantity, so the average does not move. Example: 15 units
                        ' worth 800 has a rate of about 53.33; after 5 go out, the value is 10 ×
                        ' 53.33. When both balances are negative, the value is left as it is.
                        If SalesBalMainQty < 0 And SalesBalMainAmt < 0 Then
                            SalesBalMainAmt = SalesBalMainAmt
                        Else
                            If Not SalesBalMainQty = 0 Then
                                salesmainrate = NumToWords.KPCurrencyFormat(SalesBalMainAmt / SalesBalMainQty, CostDec)
                            End If
                            SalesBalMainQty = Salesmainqty
                            SalesBalMainAmt = NumToWords.KPCurrencyFormat(salesmainrate, CostDec) * Salesmainqty
                        End If
                    End If
                    ' Keeps the value's sign in line with a negative running quantity.
                    If Salesmainqty < 0 And SalesBalMainAmt > 0 Then
                        SalesBalMainAmt = SalesBalMainAmt * -1
                    End If
                    rs.MoveNext()
                Loop
                ' A final quantity of zero returns the running value itself rather than dividing
                ' by zero.
                If Not Salesmainqty = 0 Then
                    iCost = NumToWords.KPCurrencyFormat(SalesBalMainAmt / Salesmainqty, CostDec)
                Else
                    iCost = SalesBalMainAmt
                End If
            Else
                iCost = Price
            End If
        End If
        If rs.State = 1 Then rs.Close()
        ' Both branches give KPCurrencyFormat's result, so a zero cost still passes through the
        ' same call with 0.
        If Not iCost = 0 Then
            ItemCosting = NumToWords.KPCurrencyFormat(iCost, 2)
        Else
            ItemCosting = NumToWords.KPCurrencyFormat(0, 2)
        End If
    End Function
    ''' <summary>
    ''' Returns T12 only for a master1 row that has this code and mastertype 2. A missing row or a
    ''' null T12 both give an empty string.
    ''' </summary>
    Public Function CheckAccITPAN(ByVal tempAccCode As Long) As String
        CheckAccITPAN = ""
        Dim srt As String, rsItemBin As Recordset

        srt = "select T12,code from master1 where  mastertype=2 and code = " & tempAccCode & " "
        ' As in ItemCosting, the client-side cursor is what makes the RecordCount test meaningful.
        rsItemBin = New Recordset : rsItemBin.CursorLocation = CursorLocationEnum.adUseClient
        If rsItemBin.State = 1 Then rsItemBin.Close()
        rsItemBin.Open(srt, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If rsItemBin.RecordCount > 0 Then
            If Not IsDBNull(rsItemBin.Fields("T12").Value) Then
                CheckAccITPAN = rsItemBin.Fields("T12").Value
            Else
                CheckAccITPAN = ""
            End If

        End If

        ' The recordset is closed before returning, whether or not a row was found.
        If rsItemBin.State = 1 Then rsItemBin.Close()
    End Function
End Class
