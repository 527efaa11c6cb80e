' Computes an item's stock as of a report date from voucher detail rows, and builds a display
' string that pairs each quantity with its unit name. One routine reads itemparameterdetails with
' optional text filters; the other reads masterbinitem for an exact mastercode, mastercode1 and
' mastercode2 triple. Both sum main, alternate and sub quantities over a two-branch union query,
' then reuse the same recordset to read unit names from master1 before formatting the string. Both
' use GlobalConntion.KP_DBFY_Conn and MasterStuctures.KP_DateQry, and on any error they close the
' recordset and re-raise.
Partial Public Class MasterService
    ''' <summary>
    ''' Returns one item's stock up to and including RepDate, optionally narrowed by parameter,
    ''' batch, barcode and lot values. It also builds a display string with unit names. Any runtime
    ''' error jumps to ERR1, which closes the recordset and raises the error to the caller.
    ''' </summary>
    Public Function GetParameterStk_BalanceWoMCBin(ByVal ItemMasterCode As Long, ByVal RepDate As Date, Optional ByVal Param1 As String = "", Optional ByVal Param2 As String = "", Optional ByVal Param3 As String = "", Optional ByVal Param4 As String = "", Optional ByVal Param5 As String = "", Optional ByVal BatchNo As String = "", Optional ByVal BCN As String = "", Optional ByVal CurrentVchcode As Double = 0, Optional ByVal LotNo As String = "") As udtParameterStkBalance
        On Error GoTo ERR1
        Dim rsParaStk As ADODB.Recordset
        Dim StrQry As String
        ' Holds extra WHERE text, not the result's display string. Each piece starts with " and "
        ' so it can follow the Itemcode condition directly, and it stays empty when no filter is
        ' given.
        Dim StkBalanceString As String = ""
        Dim AItemStkBalance As Double

        ' Set first so that an empty lookup still reports zero stock.
        GetParameterStk_BalanceWoMCBin.StkBalance = 0
        ' Blank or all-space values add no filter. The check trims, but the untrimmed value is
        ' what gets matched, so " A" matches para1=' A' only. Doubling quotes keeps the literal
        ' closed, so O'Neil becomes 'O''Neil'.
        If Len(Trim(Param1)) > 0 Then StkBalanceString = StkBalanceString & " and para1='" & Replace(Param1, "'", "''") & "'"
        If Len(Trim(Param2)) > 0 Then StkBalanceString = StkBalanceString & " and para2='" & Replace(Param2, "'", "''") & "'"
        If Len(Trim(Param3)) > 0 Then StkBalanceString = StkBalanceString & " and para3='" & Replace(Param3, "'", "''") & "'"
        If Len(Trim(Param4)) > 0 Then StkBalanceString = StkBalanceString & " and para4='" & Replace(Param4, "'", "''") & "'"
        If Len(Trim(Param5)) > 0 Then StkBalanceString = StkBalanceString & " and para5='" & Replace(Param5, "'", "''") & "'"
        If Len(Trim(BatchNo)) > 0 Then StkBalanceString = StkBalanceString & " and batchno='" & Replace(BatchNo, "'", "''") & "'"
        If Len(Trim(BCN)) > 0 Then StkBalanceString = StkBalanceString & " and bcn='" & Replace(BCN, "'", "''") & "'"
        If Len(Trim(LotNo)) > 0 Then StkBalanceString = StkBalanceString & " and LotNo='" & Replace(LotNo, "'", "''") & "' "
        ' Zero counts every voucher. Any other value adds vchcode<> to both branches, so that
        ' voucher's own rows are left out of the balance.
        If CurrentVchcode = 0 Then
            StrQry = " select sum(m1) as mainQty1,sum(a1) as altQty1,sum(s1) as subQty1 from ("
            ' The first branch counts vchtype 2, 10, 9 and 3 and drops vouchers whose tran1
            ' AdjRecType is 25 or 8. The date bound is inclusive. Rows are summed as stored, with
            ' no sign applied here.
            StrQry = StrQry & " select sum(mainqty) as m1,sum(Altqty) as a1,sum(Subqty) as s1 from itemparameterdetails where Itemcode=" & ItemMasterCode & "  " & StkBalanceString & " and vchtype in (" & 2 & " , " & 10 & " ," & 9 & " ," & 3 & ") and vchcode not in (select vchcode from tran1 where AdjRecType in (25,8)) and vchdate<=" & MasterStuctures.KP_DateQry(RepDate, 0) & ""
            ' UNION ALL is needed. If both branches returned 5,0,0, plain UNION would merge them
            ' into one row and the outer sum would give 5 instead of 10.
            StrQry = StrQry & " union all"
            ' The second branch counts vchtype 5, 8, 6, 11, 4, 0, 40 and 41 and drops vouchers in
            ' the listed tran1 series codes. A row whose vchtype is in neither list is never
            ' counted.
            StrQry = StrQry & " select sum(mainqty) as m1,sum(Altqty) as a1,sum(Subqty) as s1 from itemparameterdetails where Itemcode=" & ItemMasterCode & "  " & StkBalanceString & "  and vchtype in (" & 5 & " ," & 8 & " ," & 6 & " ," & 11 & "  ," & 4 & " ,0,40,41)  and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)) and vchdate<=" & MasterStuctures.KP_DateQry(RepDate, 0) & ""
            ' The outer SELECT adds the two branch totals. The derived table needs an alias to be
            ' valid SQL.
            StrQry = StrQry & ") as v "
        Else
            StrQry = " select sum(m1) as mainQty1,sum(a1) as altQty1,sum(s1) as subQty1 from ("
            ' Mirrors the first branch apart from the vchcode exclusion. Both copies must keep the
            ' same filters and code lists, or edit and non-edit balances will differ.
            StrQry = StrQry & " select sum(mainqty) as m1,sum(Altqty) as a1,sum(Subqty) as s1 from itemparameterdetails where vchcode<>" & CurrentVchcode & " and Itemcode=" & ItemMasterCode & "  " & StkBalanceString & " and vchtype in (" & 2 & " , " & 10 & " ," & 9 & " ," & 3 & ") and vchcode not in (select vchcode from tran1 where AdjRecType in (25,8)) and vchdate<=" & MasterStuctures.KP_DateQry(RepDate, 0) & ""
            StrQry = StrQry & " union all"
            StrQry = StrQry & " select sum(mainqty) as m1,sum(Altqty) as a1,sum(Subqty) as s1 from itemparameterdetails where vchcode<>" & CurrentVchcode & " and Itemcode=" & ItemMasterCode & "  " & StkBalanceString & " and vchtype in (" & 5 & " ," & 8 & " ," & 6 & " ," & 11 & "  ," & 4 & " ,0,40,41)  and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)) and vchdate<=" & MasterStuctures.KP_DateQry(RepDate, 0) & ""
            StrQry = StrQry & ") as v "
        End If
        rsParaStk = New ADODB.Recordset
        ' A client-side cursor makes RecordCount return the real row count instead of -1.
        rsParaStk.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rsParaStk.State = 1 Then rsParaStk.Close()
        rsParaStk.Open(StrQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' An aggregate with no GROUP BY always returns one row. When nothing matches, the sums are
        ' NULL, so the DBNull check leaves StkBalance at 0.
        If rsParaStk.RecordCount > 0 Then
            AItemStkBalance = 0
            If IsDBNull(rsParaStk.Fields("mainQty1").Value) = False Then
                ' StkBalance and MainStkBalance both receive the main-unit total.
                GetParameterStk_BalanceWoMCBin.StkBalance = rsParaStk.Fields("mainQty1").Value
                GetParameterStk_BalanceWoMCBin.MainStkBalance = rsParaStk.Fields("mainQty1").Value
                GetParameterStk_BalanceWoMCBin.AltStkBalance = rsParaStk.Fields("altQty1").Value
                GetParameterStk_BalanceWoMCBin.SubStkBalance = rsParaStk.Fields("subQty1").Value
            End If
        End If
        ' The recordset must be closed before the same object can be reopened on the unit-name
        ' query.
        rsParaStk.Close()
        If rsParaStk.State = 1 Then rsParaStk.Close()
        ' For the item's master1 row, each subquery returns the name of the master1 row whose code
        ' is in v1, v4 or v8. A code with no matching row gives NULL, and a missing item gives no
        ' row, so no string is built.
        rsParaStk.Open("SELECT  (select name from master1 as m1 where m1.code = master1.v1) as Mainqty, (select name from master1 as m1 where m1.code = master1.v4) as Altqty, (select name from master1 as m1 where m1.code = master1.v8) as SubQty from master1 where code = " & ItemMasterCode, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        ' An item without an alternate or sub unit has no name to compare, and gets no string.
        If rsParaStk.RecordCount > 0 AndAlso Not IsDBNull(rsParaStk.Fields("Altqty").Value) AndAlso Not IsDBNull(rsParaStk.Fields("SubQty").Value) Then

            ' Only distinct unit names are shown. If the main name equals the sub name but not the
            ' alternate name, the main and alternate units are shown.
            If rsParaStk.Fields("Mainqty").Value = rsParaStk.Fields("Altqty").Value And rsParaStk.Fields("Mainqty").Value = rsParaStk.Fields("SubQty").Value Then
                ' All three names are equal, so only the main total is shown. For Pcs/Pcs/Pcs and
                ' 12.5 this gives "( Cur .Stock 12.50 Pcs)". FormatNumber always uses two
                ' decimals, with grouping taken from regional settings.
                GetParameterStk_BalanceWoMCBin.StkBalanceString = "( Cur .Stock " & FormatNumber(GetParameterStk_BalanceWoMCBin.MainStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsParaStk.Fields("Mainqty").Value & ")"
            ElseIf rsParaStk.Fields("Altqty").Value = rsParaStk.Fields("SubQty").Value Or rsParaStk.Fields("Mainqty").Value = rsParaStk.Fields("SubQty").Value Then
                ' Examples are Pcs/Box/Box or Pcs/Box/Pcs. The sub total is dropped: with main 10
                ' and alt 2 the result is "( Cur .Stock 10.00 Pcs 2.00 Box)".
                GetParameterStk_BalanceWoMCBin.StkBalanceString = "( Cur .Stock " & FormatNumber(GetParameterStk_BalanceWoMCBin.MainStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsParaStk.Fields("Mainqty").Value & " " & FormatNumber(GetParameterStk_BalanceWoMCBin.AltStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsParaStk.Fields("Altqty").Value & ")"
            ElseIf rsParaStk.Fields("Mainqty").Value = rsParaStk.Fields("Altqty").Value Then
                ' Reached when main equals alternate but sub differs, for example Pcs/Pcs/Box. The
                ' alternate total is dropped and main and sub are shown.
                GetParameterStk_BalanceWoMCBin.StkBalanceString = "( Cur .Stock " & FormatNumber(GetParameterStk_BalanceWoMCBin.MainStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsParaStk.Fields("Mainqty").Value & " " & FormatNumber(GetParameterStk_BalanceWoMCBin.SubStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsParaStk.Fields("SubQty").Value & ")"
            ElseIf rsParaStk.Fields("Mainqty").Value <> rsParaStk.Fields("Altqty").Value And rsParaStk.Fields("Mainqty").Value <> rsParaStk.Fields("SubQty").Value Then
                ' Earlier branches catch every case where any two names are equal, so here all
                ' three differ and all three totals appear in main, alternate, sub order.
                GetParameterStk_BalanceWoMCBin.StkBalanceString = "( Cur .Stock " & FormatNumber(GetParameterStk_BalanceWoMCBin.MainStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsParaStk.Fields("Mainqty").Value & " " & FormatNumber(GetParameterStk_BalanceWoMCBin.AltStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsParaStk.Fields("Altqty").Value & " " & FormatNumber(GetParameterStk_BalanceWoMCBin.SubStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsParaStk.Fields("SubQty").Value & ")"
            End If

        End If


        ' The normal path closes the recordset here. Exit Function stops control from falling into
        ' the handler below.
        rsParaStk.Close()
        Exit Function
ERR1:
        ' The Nothing test covers an error raised before the recordset is created. The State test
        ' avoids closing one that is already closed.
        If Not rsParaStk Is Nothing AndAlso rsParaStk.State = 1 Then rsParaStk.Close()
        ' The caller receives the original error number and description.
        Err.Raise(Err.Number, , Err.Description)
        Exit Function
    End Function
    ''' <summary>
    ''' Returns stock up to RepDate from masterbinitem for an exact match of mastercode, mastercode1
    ''' and mastercode2. v1, v2 and v3 are summed as main, alternate and sub. It takes no text
    ''' filters, the date column is dated, and the unit-name string follows the same rules as the
    ''' parameter routine.
    ''' </summary>
    Public Function GetBinStk_Balance(ByVal ItemMasterCode As Long, ByVal MCMasterCode As Long, ByVal BinMasterCode As Long, ByVal RepDate As Date, Optional ByVal CurrentVchcode As Double = 0) As udtBinStkBalance
        On Error GoTo ERR1
        Dim rsBinStk As ADODB.Recordset
        Dim AItemStkBalance As Double
        Dim StrQry As String
        rsBinStk = New ADODB.Recordset
        rsBinStk.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' Only StkBalance is reset explicitly. The other totals keep their defaults when no rows
        ' match.
        GetBinStk_Balance.StkBalance = 0
        If CurrentVchcode = 0 Then
            StrQry = " select sum(m1) as mainQty,sum(a1) as altQty,sum(s1) as subQty from ("
            ' Same two vchtype groups and exclusions as the parameter query, applied to
            ' masterbinitem columns.
            StrQry = StrQry & " select sum(v1) as m1,sum(v2) as a1,sum(v3) as s1 from masterbinitem where mastercode=" & ItemMasterCode & " and mastercode1=" & MCMasterCode & " and mastercode2=" & BinMasterCode & " and vchtype in (" & 2 & " , " & 10 & " ," & 9 & " ," & 3 & ") and vchcode not in (select vchcode from tran1 where AdjRecType in (25,8)) and dated<=" & MasterStuctures.KP_DateQry(RepDate, 0) & ""
            StrQry = StrQry & " union all"
            StrQry = StrQry & " select sum(v1) as m1,sum(v2) as a1,sum(v3) as s1 from masterbinitem where mastercode=" & ItemMasterCode & " and mastercode1=" & MCMasterCode & " and mastercode2=" & BinMasterCode & " and vchtype in (" & 5 & " ," & 8 & " ," & 6 & " ," & 11 & "  ," & 4 & " ,0,40,41) and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)) and dated<=" & MasterStuctures.KP_DateQry(RepDate, 0) & ""
            StrQry = StrQry & ") as v "
        Else
            StrQry = " select sum(m1) as mainQty,sum(a1) as altQty,sum(s1) as subQty from ("
            ' The conditions match the non-edit branch plus vchcode<>. Their order differs, but
            ' the filter set is the same.
            StrQry = StrQry & " select sum(v1) as m1,sum(v2) as a1,sum(v3) as s1 from masterbinitem where vchcode<>" & CurrentVchcode & "  and mastercode=" & ItemMasterCode & " and mastercode1=" & MCMasterCode & " and vchtype in (" & 2 & " , " & 10 & " ," & 9 & " ," & 3 & ") and vchcode not in (select vchcode from tran1 where AdjRecType in (25,8)) and mastercode2=" & BinMasterCode & "  and dated<=" & MasterStuctures.KP_DateQry(RepDate, 0) & ""
            StrQry = StrQry & " union all"
            StrQry = StrQry & " select sum(v1) as m1,sum(v2) as a1,sum(v3) as s1 from masterbinitem where vchcode<>" & CurrentVchcode & "  and mastercode=" & ItemMasterCode & " and mastercode1=" & MCMasterCode & " and vchtype in (" & 5 & " ," & 8 & " ," & 6 & " ," & 11 & "  ," & 4 & " ,0,40,41 ) and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)) and mastercode2=" & BinMasterCode & "  and dated<=" & MasterStuctures.KP_DateQry(RepDate, 0) & ""
            StrQry = StrQry & ") as v "
        End If
        If rsBinStk.State = 1 Then rsBinStk.Close()
        rsBinStk.Open(StrQry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' The aggregate returns one row, with NULL sums when nothing matches, and only mainQty is
        ' tested for NULL.
        If rsBinStk.RecordCount > 0 Then
            AItemStkBalance = 0
            If IsDBNull(rsBinStk.Fields("mainQty").Value) = False Then
                GetBinStk_Balance.StkBalance = rsBinStk.Fields("mainQty").Value
                GetBinStk_Balance.MainStkBalance = rsBinStk.Fields("mainQty").Value
                GetBinStk_Balance.AltStkBalance = rsBinStk.Fields("altQty").Value
                GetBinStk_Balance.SubStkBalance = rsBinStk.Fields("subQty").Value
            End If

        End If
        ' Closing is required before the recordset object is reused for the unit-name lookup.
        rsBinStk.Close()
        If rsBinStk.State = 1 Then rsBinStk.Close()
        ' Uses the same master1 subqueries as the parameter routine, keyed only by the item code.
        rsBinStk.Open("SELECT  (select name from master1 as m1 where m1.code = master1.v1) as Mainqty, (select name from master1 as m1 where m1.code = master1.v4) as Altqty, (select name from master1 as m1 where m1.code = master1.v8) as SubQty from master1 where code = " & ItemMasterCode, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        ' An item without an alternate or sub unit has no name to compare, and gets no string.
        If rsBinStk.RecordCount > 0 AndAlso Not IsDBNull(rsBinStk.Fields("Altqty").Value) AndAlso Not IsDBNull(rsBinStk.Fields("SubQty").Value) Then

            ' The display string follows the same unit-name rules as the parameter version.
            If rsBinStk.Fields("Mainqty").Value = rsBinStk.Fields("Altqty").Value And rsBinStk.Fields("Mainqty").Value = rsBinStk.Fields("SubQty").Value Then
                ' Only the main total and name are shown, for example "( Cur .Stock 3.00 Kg)".
                GetBinStk_Balance.StkBalanceString = "( Cur .Stock " & FormatNumber(GetBinStk_Balance.MainStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsBinStk.Fields("Mainqty").Value & ")"
            ElseIf rsBinStk.Fields("Altqty").Value = rsBinStk.Fields("SubQty").Value Or rsBinStk.Fields("Mainqty").Value = rsBinStk.Fields("SubQty").Value Then
                ' Alternate equals sub, or main equals sub, so main and alternate totals are
                ' shown.
                GetBinStk_Balance.StkBalanceString = "( Cur .Stock " & FormatNumber(GetBinStk_Balance.MainStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsBinStk.Fields("Mainqty").Value & " " & FormatNumber(GetBinStk_Balance.AltStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsBinStk.Fields("Altqty").Value & ")"
            ElseIf rsBinStk.Fields("Mainqty").Value = rsBinStk.Fields("Altqty").Value Then
                ' Main equals alternate only, so main and sub totals are shown.
                GetBinStk_Balance.StkBalanceString = "( Cur .Stock " & FormatNumber(GetBinStk_Balance.MainStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsBinStk.Fields("Mainqty").Value & " " & FormatNumber(GetBinStk_Balance.SubStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsBinStk.Fields("SubQty").Value & ")"
            ElseIf rsBinStk.Fields("Mainqty").Value <> rsBinStk.Fields("Altqty").Value And rsBinStk.Fields("Mainqty").Value <> rsBinStk.Fields("SubQty").Value Then
                ' All names differ, so all three totals are shown in main, alternate, sub order.
                GetBinStk_Balance.StkBalanceString = "( Cur .Stock " & FormatNumber(GetBinStk_Balance.MainStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsBinStk.Fields("Mainqty").Value & " " & FormatNumber(GetBinStk_Balance.AltStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsBinStk.Fields("Altqty").Value & " " & FormatNumber(GetBinStk_Balance.SubStkBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " " & rsBinStk.Fields("SubQty").Value & ")"
            End If

        End If

        ' The normal exit closes the name-lookup recordset before leaving.
        rsBinStk.Close()
        Exit Function
ERR1:
        ' The recordset may be Nothing if the error came before it was created, or already closed
        ' if the error came after a close.
        If Not rsBinStk Is Nothing AndAlso rsBinStk.State = 1 Then rsBinStk.Close()
        Err.Raise(Err.Number, , Err.Description)
        Exit Function
    End Function

End Class
