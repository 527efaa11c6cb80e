' Query helpers on MasterService that read stock and balance totals through ADODB recordsets on
' the shared KP_DBFY_Conn connection, and that build date literals for SQL text. Each database
' lookup opens a client-side recordset, runs SELECT text built by string concatenation, reads the
' aggregate from the first row, closes the recordset and returns. Most lookups turn database nulls
' into zero. The bin and item stock functions sum columns of masterbinitem, tran2 and
' masteropnitem; several of them leave out vouchers whose tran1 series code falls in a fixed list.
' The account group functions find the child accounts of a group through master1.parentgrp and add
' their master1 totals to their tran2 totals, with configuration rows read at call time choosing
' between date-limited and undated queries.
Option Explicit On
Imports Microsoft.VisualBasic.ControlChars
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports ADODB
Partial Public Class MasterService

    ''' <summary>
    ''' Sums column v1 of MasterBinItem over rows whose MasterCode2 equals MasterCode, leaving out
    ''' rows of any voucher in the listed tran1 series. Returns 0 when nothing matches, because SUM
    ''' then yields null.
    ''' </summary>
    Function GetBinStock(ByVal MasterCode As Long, Optional ByRef Vchcode As Long = 0) As Double

        ' Any runtime error jumps to PropErr, which shows the error text in a message box and
        ' returns whatever val1 held, so callers get a number instead of an exception.
        On Error GoTo PropErr
        Dim val1 As Double
        Dim ModTable1 As Recordset

        ModTable1 = New Recordset
        ' A client-side cursor makes RecordCount report the real row count, which the RecordCount
        ' > 0 checks in this class rely on.
        ModTable1.CursorLocation = CursorLocationEnum.adUseClient
        If ModTable1.State = 1 Then ModTable1.Close()

        val1 = 0
        ModTable1.Open("select Sum(v1) as BinStk from MasterBinItem where   MasterCode2 = " & MasterCode & "   and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)) ", KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If ModTable1.RecordCount > 0 Then
            If IsDBNull(ModTable1.Fields("BinStk").Value) = False Then
                val1 = CDbl(ModTable1.Fields("BinStk").Value)
            End If
        End If


        If ModTable1.State = 1 Then ModTable1.Close()
        ' Returning here keeps the normal path from running on into the PropErr handler.
        Return val1

PropErr:
        MsgBox(Err.Description)
        ' The recordset may not be open if the error came from Open itself, so its state is
        ' checked before closing.
        If ModTable1 IsNot Nothing AndAlso ModTable1.State = 1 Then ModTable1.Close()
        Return val1


    End Function

    ''' <summary>
    ''' Returns column v2 of the master1 row whose code is MasterCode, or 0 when no such row exists.
    ''' </summary>
    Function GetBinMasterLimit(ByVal MasterCode As Long) As Double
        Dim val1 As Double = 0
        Dim Rs As Recordset
        Dim ModTable As String = ""

        Rs = New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        If Rs.State = 1 Then Rs.Close()
        Rs.Open("SELECT * FROM master1 where code = " & MasterCode, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            val1 = CDbl(Rs.Fields("v2").Value)
        End If
        If Rs.State = 1 Then Rs.Close()
        Return val1
    End Function
    ''' <summary>
    ''' Formats the Date as dd-MMM-yyyy and wraps it between # signs when KP_Model is "Acc_Model",
    ''' otherwise between single quotes. A space is kept on each side so the result can be
    ''' concatenated straight into query text.
    ''' </summary>
    Function getDateDDMM(ByRef KPDate As Date) As String
        getDateDDMM = ""
        If KP_Model = "Acc_Model" Then
            getDateDDMM = " #" + KPDate.ToString("dd-MMM-yyyy") + "# "
        Else
            getDateDDMM = " '" + KPDate.ToString("dd-MMM-yyyy") + "' "
        End If

    End Function
    ''' <summary>
    ''' Uses the same wrapping as getDateDDMM, but the text goes in as given, without parsing, so
    ''' the caller must already pass a date string in a form the database accepts.
    ''' </summary>
    Function getDate(ByRef KPDate As String) As String
        getDate = ""
        If KP_Model = "Acc_Model" Then
            getDate = " #" + KPDate + "# "
        Else
            getDate = " '" + KPDate + "' "
        End If

    End Function
    ''' <summary>
    ''' CDate parses the string under the current culture and throws for text it cannot read; the
    ''' date is then rewritten as dd-MMM-yyyy before being wrapped as in getDateDDMM.
    ''' </summary>
    Function getLongDate(ByRef KPDate As String) As String
        getLongDate = ""
        If KP_Model = "Acc_Model" Then
            getLongDate = " #" + Format(CDate(KPDate), "dd-MMM-yyyy") + "# "
        Else
            getLongDate = " '" + Format(CDate(KPDate), "dd-MMM-yyyy") + "' "
        End If

    End Function

    ''' <summary>
    ''' Returns the month number, 1 to 12, of the date in the string, after a round trip through
    ''' dd-MMM-yyyy text.
    ''' </summary>
    Function getMonthDate(ByRef KPDate As String) As Integer
        getMonthDate = 4
        getMonthDate = Month(CDate(Format(CDate(KPDate), "dd-MMM-yyyy")))
    End Function
    ''' <summary>
    ''' Builds a udtAccBalance for the group MasterCode. The home balance is the master1 v12 totals
    ''' of the group's child accounts plus their tran2 v3 totals. The currency balance is the
    ''' multicurrency Opbal for CurrencyCode plus the tran2 v1 totals. A display string is built
    ''' from both.
    ''' </summary>
    Function GetAccountGrpBal(ByVal MasterCode As Long, ByVal RepDate As Date, Optional ByVal CurrentAmt As Double = 0, Optional ByVal CurrencyCode As Long = 0) As udtAccBalance

        Dim Brs As Recordset
        Dim CurrencyBal As Boolean
        Dim AccountBalanceWithCurrency As Boolean
        Dim TmpStr As String = ""
        Dim Struct As New udtAccBalance
        Dim GroupCode As String
        Dim AccountCurrencyName As String

        Struct.AccountBalance = 0
        Struct.AccountCurrencyBalance = 0
        Struct.AccountBalanceString = ""

        Brs = New Recordset
        Brs.CursorLocation = CursorLocationEnum.adUseClient
        If Brs.State = 1 Then Brs.Close()
        ' The b3 flag of OtherConfig type 1 decides whether tran2 rows are limited to dates up to
        ' RepDate; if the row is missing, the flag stays False and all dates count.
        Brs.Open("SELECT * FROM OtherConfig where type = 1", KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Brs.RecordCount > 0 Then
            CurrencyBal = CBool(Brs.Fields("b3").Value)
        End If

        If Brs.State = 1 Then Brs.Close()
        ' The v2 flag of Config row masterCode 1 decides whether the currency part is added to the
        ' display string; it stays False when the row is missing.
        Brs.Open("SELECT v2 FROM Config where masterCode = 1", KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Brs.RecordCount > 0 Then
            AccountBalanceWithCurrency = CBool(Brs.Fields("v2").Value)
        End If

        ' GroupCode always starts with 0 and ends with -1, so the IN clauses below stay valid even
        ' for a group with no child accounts.
        GroupCode = GetAccCode(MasterCode)

        If CurrencyBal = True Then
            ' UNION ALL yields one row from master1 and one from tran2, and the outer SUM adds
            ' them. SUM skips a null part, so a group with opening totals but no transactions
            ' still gets a figure; only when both parts are null does the balance stay 0.
            TmpStr = " select sum(AccBal) as AccBalance " & _
                 " from (select sum(v12)  as AccBal " & _
                 " from master1 where code in (" & GroupCode & ")" & _
                 " union all Select sum(v3) as AccBal from tran2 where [Mastercode1]  in (" & GroupCode & ") and " & _
                 " [dated] <= " & KP_DateQry(RepDate, 0) & " ) as v"
        Else
            TmpStr = " select sum(AccBal) as AccBalance " & _
                 " from (select sum(v12)  as AccBal" & _
                 " from master1 where code in  (" & GroupCode & ")" & _
                 " union all Select sum(v3) as AccBal from tran2 where [Mastercode1]  in (" & GroupCode & ")  " & _
                 " ) as v"
        End If
        If Brs.State = 1 Then Brs.Close()
        Brs.Open(TmpStr, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Brs.RecordCount > 0 Then
            If IsDBNull(Brs.Fields("AccBalance").Value) = False Then
                Struct.AccountBalance = Brs.Fields("AccBalance").Value + Struct.AccountBalance
            End If
        End If


        If CurrencyBal = True Then
            ' Same shape for the currency side, restricted to multicurrency rows whose currency
            ' equals CurrencyCode. GetAccCode runs again here and rebuilds the same list.
            TmpStr = " select sum(AccCurrBal) as AccCurrBalance " &
                    " from  (select  sum(Opbal)  as AccCurrBal from multicurrency where code in ( " & GetAccCode(MasterCode) & ") and currency = " & CurrencyCode & " " &
                    " union all " &
                    "  Select sum(v1) as AccCurrBal from tran2 where [Mastercode1]  in ( " & GetAccCode(MasterCode) & " ) and " & _
                    " [dated] <= " & KP_DateQry(RepDate, 0) & " ) as v"
        Else
            TmpStr = " select sum(AccCurrBal) as AccCurrBalance " &
                    " from  (select  sum(Opbal)  as AccCurrBal from multicurrency where code in ( " & GetAccCode(MasterCode) & ") and currency = " & CurrencyCode & " " &
                    " union all " &
                    "  Select sum(v1) as AccCurrBal from tran2 where [Mastercode1]  in ( " & GetAccCode(MasterCode) & " ) " &
                    " ) as v"
        End If

        If Brs.State = 1 Then Brs.Close()
        Brs.Open(TmpStr, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Brs.RecordCount > 0 Then
            If IsDBNull(Brs.Fields("AccCurrBalance").Value) = False Then
                Struct.AccountCurrencyBalance = Brs.Fields("AccCurrBalance").Value + Struct.AccountCurrencyBalance
            End If
        End If

        AccountCurrencyName = ""
        If Brs.State = 1 Then Brs.Close()
        ' The currency name is taken from the master1 row whose code is CurrencyCode; an empty
        ' name is used when there is none.
        Brs.Open("Select Name from master1 where code = " & CurrencyCode, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Brs.RecordCount > 0 Then
            AccountCurrencyName = CStr(Brs.Fields("Name").Value)
        End If

        ' Example: a balance of -250 and a currency balance of 30 give "(Cur Bal : Rs. 250 Dr ,
        ' <name> 30 Cr )" with the Config flag on, and "(Cur Bal : Rs. 250 Dr )" with it off. The
        ' sign is dropped and shown as Dr or Cr, with zero shown as Cr.
        If AccountBalanceWithCurrency = True Then
            If Struct.AccountBalance < 0 Then
                Struct.AccountBalanceString = "(Cur Bal : Rs. " + CStr(Struct.AccountBalance * -1) + " Dr "
            Else
                Struct.AccountBalanceString = "(Cur Bal : Rs. " + CStr(Struct.AccountBalance) + " Cr "
            End If
            If Struct.AccountCurrencyBalance < 0 Then
                Struct.AccountBalanceString = Struct.AccountBalanceString + ", " + AccountCurrencyName + " " + CStr(Struct.AccountCurrencyBalance * -1) + " Dr "
            Else
                Struct.AccountBalanceString = Struct.AccountBalanceString + ", " + AccountCurrencyName + " " + CStr(Struct.AccountCurrencyBalance) + " Cr "
            End If
            Struct.AccountBalanceString = Struct.AccountBalanceString + ")"
        Else
            If Struct.AccountBalance < 0 Then
                Struct.AccountBalanceString = "(Cur Bal : Rs. " + CStr(Struct.AccountBalance * -1) + " Dr "
            Else
                Struct.AccountBalanceString = "(Cur Bal : Rs. " + CStr(Struct.AccountBalance) + " Cr "
            End If
            Struct.AccountBalanceString = Struct.AccountBalanceString + ")"
        End If

        If Brs.State = 1 Then Brs.Close()
        GetAccountGrpBal = Struct
    End Function

    ''' <summary>
    ''' Lists the codes of master1 rows whose parentgrp is MasterCode, as text for an SQL IN clause
    ''' bracketed by 0 and -1. Example: children 5 and 7 give "0,5,7,-1", and no children give
    ''' "0,-1". Only direct children are found.
    ''' </summary>
    Private Function GetAccCode(ByVal MasterCode As Long) As String
        Dim Rs2 As Recordset

        Rs2 = New Recordset
        Rs2.CursorLocation = CursorLocationEnum.adUseClient
        If Rs2.State = 1 Then Rs2.Close()
        Rs2.Open("select code from master1 where parentgrp=" & MasterCode & " ", KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        GetAccCode = "0,"
        If Rs2.RecordCount > 0 Then
            Do While Not Rs2.EOF
                GetAccCode = GetAccCode & Rs2.Fields("code").Value & ","
                Rs2.MoveNext()
            Loop
        End If

        If Rs2.State = 1 Then Rs2.Close()
        GetAccCode = GetAccCode + "-1"

    End Function

    ''' <summary>
    ''' Returns stock for ItemMasterCode under MCMasterCode as the total of column v1 plus column
    ''' v66 over three unioned parts. These are tran2 rows of voucher types 2, 10, 9 and 3 whose
    ''' AdjRecType is not 25 or 8; tran2 rows of the second type list with trantype 1 outside the
    ''' listed series; and masteropnitem opening rows.
    ''' </summary>
    Public Function GetVchItemMcCurrStk(ByVal ItemMasterCode As Long, ByVal MCMasterCode As Long) As Double

        Dim TmpTotalBal As Double = CDbl("0.00")
        Dim rsReps As Recordset
        Dim sOpnStk As String

        rsReps = New Recordset
        rsReps.CursorLocation = CursorLocationEnum.adUseClient
        If rsReps.State = 1 Then rsReps.Close()

        ' UNION ALL matches columns by position, so each part lists six columns in the same order;
        ' the masteropnitem part pads the last three with zeros.
        sOpnStk = " select (sum(opnstock) + sum(freeqty1)) as m from ( select sum(v1) as opnstock,sum(v5) as opnstock2,sum(v8) as opnstock3,sum(v66) as freeqty1,sum(v69) as freeqty2,sum(v72) as freeqty3 from tran2 as t " &
            " where  t.vchtype  in (" & 2 & " , " & 10 & " ," & 9 & " ," & 3 & ") and t.mastercode1=" & ItemMasterCode & " and t.mastercode2 = " & MCMasterCode & " and t.AdjRecType not in (25,8)   "
        sOpnStk = sOpnStk & " union all" & _
            " select sum(v1) as opnstock,sum(v5) as opnstock2,sum(v8) as opnstock3,sum(v66) as freeqty1,sum(v69) as freeqty2,sum(v72) as freeqty3 from tran2 as t " &
            " where  t.vchtype  in (" & 11 & "," & 4 & "," & 8 & " ," & 5 & "," & 6 & "," & 7 & ",40,41," & 35 & "  ) " &
            " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)) and t.trantype=1 and t.mastercode1=" & ItemMasterCode & " and t.mastercode2 = " & MCMasterCode & "    "
        sOpnStk = sOpnStk & " union all" & _
            " select (v1) as opnstock,(v2) as opnstock2,(v3) as opnstock3,0,0,0  " & _
            "  from masteropnitem where   mastercode1=" & ItemMasterCode & "  and mastercode2 = " & MCMasterCode & "  ) as v"
        rsReps.Open(sOpnStk, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)


        ' m is null when either outer SUM is null, for example when no tran2 or masteropnitem row
        ' matches this pair of codes; 0 is returned then.
        If rsReps.RecordCount > 0 Then
            If IsDBNull(rsReps.Fields("m").Value) = True Then
                TmpTotalBal = 0
            Else
                TmpTotalBal = CDbl(rsReps.Fields("m").Value)
            End If
        End If


        If rsReps.State = 1 Then rsReps.Close()
        GetVchItemMcCurrStk = TmpTotalBal
    End Function
    ''' <summary>
    ''' Totals column v1 of every masterbinitem row for the bin, across all items and vouchers, with
    ''' no series or date filter; the result is 0 when the bin has no rows.
    ''' </summary>
    Public Function GetVchEmptyBin(ByVal BinCode As Long) As Double

        Dim TmpTotalBal As Double = CDbl("0.00")
        Dim ModTable As Recordset
        ModTable = New Recordset
        ModTable.CursorLocation = CursorLocationEnum.adUseClient
        If ModTable.State = 1 Then ModTable.Close()
        ModTable.Open("select sum(v1) as tmpTotal from masterbinitem where  mastercode2 = " & BinCode & " ", KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If ModTable.RecordCount > 0 Then
            If IsDBNull(ModTable.Fields("tmpTotal").Value) = True Then
                TmpTotalBal = 0
            Else
                TmpTotalBal = CDbl(ModTable.Fields("tmpTotal").Value)
            End If
        End If
        If ModTable.State = 1 Then ModTable.Close()
        GetVchEmptyBin = TmpTotalBal
    End Function
    ''' <summary>
    ''' Returns the sums of v1, v2 and v3 from masterbinitem for one item in one bin. The v1 total
    ''' is stored as a number and the v2 and v3 totals as strings.
    ''' </summary>
    Public Function GetVchBinMcCurrStk(ByVal ItemMasterCode As Long, ByVal BinCode As Long, ByVal RepDate As Date, Optional ByVal TempVchcode As Long = 0) As udtBinMcCurrStock

        Dim StTmp As New udtBinMcCurrStock
        Dim ModTable As Recordset
        Dim NewBinCurRep1 As Boolean = False
        StTmp.BinMainQty = 0
        StTmp.BinAltQty = CStr(0.0)
        StTmp.BinSubQty = CStr(0.0)
        ModTable = New Recordset
        ModTable.CursorLocation = CursorLocationEnum.adUseClient
        If ModTable.State = 1 Then ModTable.Close()

        ' Flag b38 of Configuration2 (mastertype 6, mastercode 6) switches on the dated filter up
        ' to RepDate; with no row or the flag off, all dates count.
        ModTable.Open("Select b38 from Configuration2 where mastertype=6 and mastercode=6", KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If ModTable.RecordCount > 0 Then
            NewBinCurRep1 = CBool(ModTable.Fields("b38").Value)
        End If

        If ModTable.State = 1 Then ModTable.Close()

        If NewBinCurRep1 = False Then
            ' Rows of voucher TempVchcode are left out, while rows with vchcode 0 always stay.
            ' With the default TempVchcode of 0 the condition holds for every row. Only the listed
            ' voucher types and type 0 count, and vouchers in the listed tran1 series are skipped.
            ModTable.Open("select sum(v1) as tmpTotal,sum(v2) as altQty,sum(v3) as subQty from masterbinitem where mastercode=  " & ItemMasterCode & " and (vchcode<>" & TempVchcode & " or vchcode=0) and vchtype in (" & 2 & " , " & 10 & " ," & 9 & " ," & 3 & " , " & 5 & " ," & 8 & " ," & 6 & " ," & 11 & "  ," & 4 & " ,0  ) and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)) and mastercode2 = " & BinCode & " ", KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Else
            ModTable.Open("select sum(v1) as tmpTotal,sum(v2) as altQty,sum(v3) as subQty from masterbinitem where mastercode=  " & ItemMasterCode & " and (vchcode<>" & TempVchcode & " or vchcode=0) and vchtype in (" & 2 & " , " & 10 & " ," & 9 & " ," & 3 & " , " & 5 & " ," & 8 & " ," & 6 & " ," & 11 & "  ," & 4 & " ,0  ) and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)) and mastercode2 = " & BinCode & " and dated<=" & KP_DateQry(RepDate, 0) & "", KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If

        StTmp.BinMainQty = 0
        StTmp.BinAltQty = CStr(0.0)
        StTmp.BinSubQty = CStr(0.0)

        ' Each sum is null when no row matches and is then stored as 0 or as the string "0".
        If ModTable.RecordCount > 0 Then

            If IsDBNull(ModTable.Fields("tmpTotal").Value) = True Then
                StTmp.BinMainQty = 0
            Else
                StTmp.BinMainQty = CDbl(ModTable.Fields("tmpTotal").Value)
            End If
            If IsDBNull(ModTable.Fields("altQty").Value) = True Then
                StTmp.BinAltQty = CStr(0)
            Else
                StTmp.BinAltQty = CStr(ModTable.Fields("altQty").Value)
            End If

            If IsDBNull(ModTable.Fields("subQty").Value) = True Then
                StTmp.BinSubQty = CStr(0)
            Else
                StTmp.BinSubQty = CStr(ModTable.Fields("subQty").Value)
            End If
        End If
        If ModTable.State = 1 Then ModTable.Close()
        GetVchBinMcCurrStk = StTmp

    End Function

    ''' <summary>
    ''' Returns one total for the direct children of MasterPrntCode: each child's master1 v12 sum
    ''' plus its tran2 v3 sum, limited to dates up to RepDate when the OtherConfig b3 flag is set.
    ''' Unlike GetAccountGrpBal, it gives no currency figure or display text.
    ''' </summary>
    Function GetAccountGrpBalance(ByVal MasterPrntCode As Long, ByVal RepDate As Date) As Double
        Dim bOpeningBalancewithCurrency As Boolean
        Dim Rs As Recordset
        Dim tmpSql As String
        Dim tmpTotalBal As Double
        GetAccountGrpBalance = 0.0#
        Rs = New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        If Rs.State = 1 Then Rs.Close()
        Rs.Open("SELECT * FROM OtherConfig where type = 1", KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            bOpeningBalancewithCurrency = CBool(Rs.Fields("b3").Value)
        End If

        If bOpeningBalancewithCurrency = True Then
            ' Gives one row per child code: a is the child's own v12 total and b is a correlated
            ' subquery over its tran2 rows.
            tmpSql = "select code,sum(v12)  as a "
            tmpSql = tmpSql + " , (Select sum(tran2.v3)  from tran2 where tran2.Mastercode1 = m.code and  tran2.dated <= " & KP_DateQry(RepDate, 0) & ") as b "
            tmpSql = tmpSql + " from master1 as m where m.parentgrp= " & MasterPrntCode & " "
            tmpSql = tmpSql + " group by code "
        Else
            tmpSql = "select code,sum(v12)  as a "
            tmpSql = tmpSql + " , (Select sum(tran2.v3)  from tran2 where tran2.Mastercode1 = m.code ) as b "
            tmpSql = tmpSql + " from master1 as m where m.parentgrp= " & MasterPrntCode & " "
            tmpSql = tmpSql + " group by code "
        End If
        If Rs.State = 1 Then Rs.Close()
        Rs.Open(tmpSql, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        tmpTotalBal = 0
        If Rs.RecordCount > 0 Then
            ' Example: child rows (a 100, b -40) and (a 50, b null) give 100 - 40 + 50 = 110. Null
            ' values are skipped, and a group with no children returns 0.
            Do While Not Rs.EOF
                If Not IsDBNull(Rs.Fields("a").Value) Then
                    tmpTotalBal = tmpTotalBal + Rs.Fields("a").Value
                End If

                If Not IsDBNull(Rs.Fields("b").Value) Then
                    tmpTotalBal = tmpTotalBal + (Rs.Fields("b").Value)
                End If
                Rs.MoveNext()
            Loop
        End If
        If Rs.State = 1 Then Rs.Close()
        GetAccountGrpBalance = tmpTotalBal

    End Function


End Class
