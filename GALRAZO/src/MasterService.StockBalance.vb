' Computes an item's stock balance for one MCMasterCode, and optionally for a second
' MCMasterCode2, and builds a display string for it. A row in Configuration2 supplies the B38 flag
' and the rounding places. B38 decides whether the stock queries stop at RepDate. Each balance
' comes from one union query that sums quantities from tran2 and adds the opening row in
' masteropnitem. The three quantity columns are rounded into the result, and the item's three unit
' names from master1 then pick the layout of StkBalanceString.
Imports ADODB
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum
Imports ADODB.CursorLocationEnum

Partial Public Class MasterService 

    ' Voucher series (Master1 codes) whose vouchers stay out of stock balances; the same list as
    ' the literal one in the other stock queries.
    Private Const MaterialReceipt As Long = 1289, MaterialIssue As Long = 1290, Receipt As Long = 1291
    Private Const Issue As Long = 1374, FixedAssetPurchase As Long = 1375, FixedAssetSales As Long = 1485
    Private Const PaymentVoucher As Long = 1486, ReceiptVoucher As Long = 1487, JournalVoucher As Long = 1488
    Private Const CreditNoteGST As Long = 1489, DebitNoteGST As Long = 1490, AdvanceDeductOther As Long = 1491

    ''' <summary>
    ''' Returns a udtStkBalance with one balance per quantity column (main, alt and sub).
    ''' CurrentVchcode is left out of every tran2 branch, so a voucher that is being edited does not
    ''' count its own lines. RepDate only has an effect when B38 is true. The fields ending in 2 are
    ''' filled only when BothMC is true and MCMasterCode2 is positive.
    ''' </summary>
    Public Function GetStk_Balance(ByVal ItemMasterCode As Long, ByVal MCMasterCode As Long, ByVal RepDate As Date, Optional ByVal CurrentVchcode As Double = 0, Optional ByVal CurrentSkt As Double = 0, Optional ByVal FreeQty As Double = 0, Optional ByVal BothMC As Boolean = False, Optional ByVal MCMasterCode2 As Long = 0) As udtStkBalance
        ' Any runtime error jumps to the empty ErrDesc handler, so the caller gets whatever fields
        ' were set before the failure and no error is raised; StkBalance stays 0 if the first sum
        ' never ran.
        On Error GoTo ErrDesc
        Dim OpnStock2 As Double
        GetStk_Balance.StkBalance = 0
        Dim B38 As Boolean = False
        Dim Rs1 As New ADODB.Recordset
        ' These defaults (gDecValue, then 2 and 2) are used only when the Configuration2 row below
        ' is missing.
        Dim MainDec As Integer = gDecValue
        Dim AltDec As Integer = 2
        Dim SubDec As Integer = 2
        Rs1.CursorLocation = adUseClient
        If Rs1.State = 1 Then Rs1.Close()
        ' The single row with masterCode 6 and MasterType 6 gives the B38 flag and the decimal
        ' places v7 (main), v10 (alt) and v11 (sub) used for rounding below.
        Rs1.Open("Select b38,v10,v11,v7 FROM Configuration2 where masterCode = 6 and MasterType = 6", GlobalConntion.KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
        If Rs1.RecordCount > 0 Then
            B38 = Rs1.Fields("b38").Value
            MainDec = Rs1.Fields("v7").Value
            AltDec = Rs1.Fields("v10").Value
            SubDec = Rs1.Fields("v11").Value
        End If
        ' The names of both MCMasterCode values are looked up up front, but they are only used as
        ' labels in StkBalanceString when BothMC is true.
        Dim MainQty1 As String = MasterCode2Name(MCMasterCode)

        Dim AltQ1 As String = MasterCode2Name(MCMasterCode2)

        Dim strQry As String
        ' When B38 is false, no tran2 branch filters on date, so the balance covers every matching
        ' transaction whatever RepDate is. When it is true, each tran2 branch adds t.dated <=
        ' RepDate. The opening row from masteropnitem is never filtered by date.
        If B38 = False Then
            ' First branch: sums the three quantity columns v1, v5 and v8 and the free quantities
            ' v66, v69 and v72 over sales, invoice and return lines for this item and
            ' MCMasterCode. Lines whose AdjRecType is IssueInt or ReceiptInt are skipped.
            strQry = " select sum(opnstock) as opnstockTotal1,sum(opnstock2) as opnstockTotal2,sum(opnstock3) as opnstockTotal3,sum(freeqty1) as freeqtyTotal1,sum(freeqty2) as freeqtyTotal2,sum(freeqty3) as freeqtyTotal3 " & _
               " from ( select sum(v1) as opnstock,sum(v5) as opnstock2,sum(v8) as opnstock3,sum(v66) as freeqty1,sum(v69) as freeqty2,sum(v72) as freeqty3 from tran2 as t " & _
               " where  t.vchtype  in (" & VoucherType.Sales & " , " & VoucherType.SaleInvoice & " ," & VoucherType.SaleReturn & " ," & VoucherType.PurchaseReturn & _
               ") and t.mastercode1=" & ItemMasterCode & " and t.mastercode2 = " & MCMasterCode & " and t.AdjRecType not in (" & AdjFromVchtype.IssueInt & "," & AdjFromVchtype.ReceiptInt & ") and t.vchcode <> " & CurrentVchcode & " "
            ' Second branch: the other voucher types, including the literal types 40 and 41,
            ' limited to trantype Accounts. Vouchers whose tran1 seriescode is in the constant
            ' list are excluded.
            strQry = strQry & " union all" & _
          " select sum(v1) as opnstock,sum(v5) as opnstock2,sum(v8) as opnstock3,sum(v66) as freeqty1,sum(v69) as freeqty2,sum(v72) as freeqty3 from tran2 as t " & _
          " where  t.vchtype  in (" & VoucherType.With & "," & VoucherType.PurchaseInvoice & "," & VoucherType.RejIn & " ," & VoucherType.PurchaseOrder & "," & VoucherType.SaleOrder & "," & VoucherType.JobOrder & ",40,41," & VoucherType.Acceptance & "  )  " & _
          "and vchcode not in (select vchcode from tran1 where seriescode in (" & MaterialReceipt & "," & MaterialIssue & "," & Receipt & "," & Issue & "," & FixedAssetPurchase & "," & FixedAssetSales & "," & PaymentVoucher & "," & ReceiptVoucher & "," & JournalVoucher & "," & CreditNoteGST & "," & DebitNoteGST & "," & AdvanceDeductOther & ")) and t.trantype=" & VchType.Accounts & " and t.mastercode1=" & ItemMasterCode & " and t.mastercode2 = " & MCMasterCode & "  and t.vchcode <> " & CurrentVchcode & " "
            ' The opening stock row supplies zeros for the free columns so the union keeps six
            ' columns. Example: first branch 12 with free 1, second branch 30 with free 0, opening
            ' 50 gives opnstockTotal1 92 and freeqtyTotal1 1, so the main balance is 93.
            strQry = strQry & " union all" & _
          " select (v1) as opnstock,(v2) as opnstock2,(v3) as opnstock3,0,0,0 " & _
          "   from masteropnitem where   mastercode1=" & ItemMasterCode & "  and mastercode2 = " & MCMasterCode & "  ) as v"
        Else
            ' Same three branches as above, except that each tran2 branch is limited to lines
            ' dated on or before RepDate, which KP_DateQry turns into SQL text.
            strQry = " select sum(opnstock) as opnstockTotal1,sum(opnstock2) as opnstockTotal2,sum(opnstock3) as opnstockTotal3,sum(freeqty1) as freeqtyTotal1,sum(freeqty2) as freeqtyTotal2,sum(freeqty3) as freeqtyTotal3 " & _
               " from ( select sum(v1) as opnstock,sum(v5) as opnstock2,sum(v8) as opnstock3,sum(v66) as freeqty1,sum(v69) as freeqty2,sum(v72) as freeqty3 from tran2 as t " & _
               " where  t.vchtype  in (" & VoucherType.Sales & " , " & VoucherType.SaleInvoice & " ," & VoucherType.SaleReturn & " ," & VoucherType.PurchaseReturn & _
               ") and t.mastercode1=" & ItemMasterCode & " and t.mastercode2 = " & MCMasterCode & " and t.AdjRecType not in (" & AdjFromVchtype.IssueInt & "," & AdjFromVchtype.ReceiptInt & ") and t.vchcode <> " & CurrentVchcode & " and t.dated <=  " & KP_DateQry(RepDate) & ""
            strQry = strQry & " union all" & _
             " select sum(v1) as opnstock,sum(v5) as opnstock2,sum(v8) as opnstock3,sum(v66) as freeqty1,sum(v69) as freeqty2,sum(v72) as freeqty3 from tran2 as t " & _
             " where  t.vchtype  in (" & VoucherType.With & "," & VoucherType.PurchaseInvoice & "," & VoucherType.RejIn & " ," & VoucherType.PurchaseOrder & "," & VoucherType.SaleOrder & "," & VoucherType.JobOrder & ",40,41," & VoucherType.Acceptance & "  )  " & _
             "and vchcode not in (select vchcode from tran1 where seriescode in (" & MaterialReceipt & "," & MaterialIssue & "," & Receipt & "," & Issue & "," & FixedAssetPurchase & "," & FixedAssetSales & "," & PaymentVoucher & "," & ReceiptVoucher & "," & JournalVoucher & "," & CreditNoteGST & "," & DebitNoteGST & "," & AdvanceDeductOther & ")) and t.trantype=" & VchType.Accounts & " and t.mastercode1=" & ItemMasterCode & " and t.mastercode2 = " & MCMasterCode & "  and t.vchcode <> " & CurrentVchcode & " and t.dated <=  " & KP_DateQry(RepDate) & " "
            strQry = strQry & " union all" & _
          " select (v1) as opnstock,(v2) as opnstock2,(v3) as opnstock3,0,0,0 " & _
          "   from masteropnitem where   mastercode1=" & ItemMasterCode & "  and mastercode2 = " & MCMasterCode & "  ) as v"
        End If
        If Rs1.State = 1 Then Rs1.Close()
        ' A client-side cursor makes RecordCount reliable. The outer aggregate always returns
        ' exactly one row, so the check below only guards against an empty result set.
        Rs1.Open(strQry, GlobalConntion.KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
        If Rs1.RecordCount > 0 Then
            OpnStock2 = 0
            ' opnstockTotal1 is NULL only when no branch matched any row at all; in that case
            ' every balance keeps its default of 0.
            If IsDBNull(Rs1.Fields("opnstockTotal1").Value) = False Then
                ' FormatNumber rounds to MainDec and returns text, which CDbl turns back into a
                ' number. For example, 93.456 with MainDec 2 becomes "93.46", then 93.46.
                GetStk_Balance.StkBalance = CDbl(FormatNumber((Rs1.Fields("opnstockTotal1").Value + Rs1.Fields("freeqtyTotal1").Value), MainDec))
                ' MainStkBalance holds the same value as StkBalance; the display string below
                ' reads MainStkBalance.
                GetStk_Balance.MainStkBalance = CDbl(FormatNumber((Rs1.Fields("opnstockTotal1").Value + Rs1.Fields("freeqtyTotal1").Value), MainDec))
                ' The alt and sub balances are rounded to their own places, AltDec and SubDec, not
                ' to MainDec.
                GetStk_Balance.AltStkBalance = CDbl(FormatNumber((Rs1.Fields("opnstockTotal2").Value + Rs1.Fields("freeqtyTotal2").Value), AltDec))
                GetStk_Balance.SubStkBalance = CDbl(FormatNumber((Rs1.Fields("opnstockTotal3").Value + Rs1.Fields("freeqtyTotal3").Value), SubDec))
            End If
        End If
        Rs1.Close()
        ' This second pass repeats the query for MCMasterCode2 and fills only the fields ending in
        ' 2. With BothMC true but MCMasterCode2 of 0, those fields stay 0 and still appear in the
        ' display string.
        If BothMC = True And MCMasterCode2 > 0 Then
            If B38 = False Then
                strQry = " select sum(opnstock) as opnstockTotal1,sum(opnstock2) as opnstockTotal2,sum(opnstock3) as opnstockTotal3,sum(freeqty1) as freeqtyTotal1,sum(freeqty2) as freeqtyTotal2,sum(freeqty3) as freeqtyTotal3 " & _
                    " from ( select sum(v1) as opnstock,sum(v5) as opnstock2,sum(v8) as opnstock3,sum(v66) as freeqty1,sum(v69) as freeqty2,sum(v72) as freeqty3 from tran2 as t " & _
                    " where  t.vchtype  in (" & VoucherType.Sales & " , " & VoucherType.SaleInvoice & " ," & VoucherType.SaleReturn & " ," & VoucherType.PurchaseReturn & _
                    " ) and t.mastercode1=" & ItemMasterCode & " and t.mastercode2 = " & MCMasterCode2 & " and t.AdjRecType not in (" & AdjFromVchtype.IssueInt & "," & AdjFromVchtype.ReceiptInt & ") and t.vchcode <> " & CurrentVchcode & " "
                strQry = strQry & " union all" & _
              " select sum(v1) as opnstock,sum(v5) as opnstock2,sum(v8) as opnstock3,sum(v66) as freeqty1,sum(v69) as freeqty2,sum(v72) as freeqty3 from tran2 as t " & _
              " where  t.vchtype  in (" & VoucherType.With & "," & VoucherType.PurchaseInvoice & "," & VoucherType.RejIn & " ," & VoucherType.PurchaseOrder & "," & VoucherType.SaleOrder & "," & VoucherType.JobOrder & ",40,41," & VoucherType.Acceptance & " )  and t.trantype=" & VchType.Accounts & " and t.mastercode1=" & ItemMasterCode & " and t.mastercode2 = " & MCMasterCode2 & "  and t.vchcode <> " & CurrentVchcode & " "
                strQry = strQry & " union all" & _
              " select (v1) as opnstock,(v2) as opnstock2,(v3) as opnstock3,0,0,0 " & _
              "   from masteropnitem where   mastercode1=" & ItemMasterCode & "  and mastercode2 = " & MCMasterCode2 & "  ) as v"
            Else
                ' Date-limited form of the MCMasterCode2 query, used when B38 is true.
                strQry = " select sum(opnstock) as opnstockTotal1,sum(opnstock2) as opnstockTotal2,sum(opnstock3) as opnstockTotal3,sum(freeqty1) as freeqtyTotal1,sum(freeqty2) as freeqtyTotal2,sum(freeqty3) as freeqtyTotal3  " & _
                    " from ( select sum(v1) as opnstock,sum(v5) as opnstock2,sum(v8) as opnstock3,sum(v66) as freeqty1,sum(v69) as freeqty2,sum(v72) as freeqty3 from tran2 as t " & _
                    " where  t.vchtype  in (" & VoucherType.Sales & " , " & VoucherType.SaleInvoice & " ," & VoucherType.SaleReturn & " ," & VoucherType.PurchaseReturn & _
                    " ) and t.mastercode1=" & ItemMasterCode & " and t.mastercode2 = " & MCMasterCode2 & " and t.AdjRecType not in (" & AdjFromVchtype.IssueInt & "," & AdjFromVchtype.ReceiptInt & ") and t.vchcode <> " & CurrentVchcode & " and t.dated <=  " & KP_DateQry(RepDate) & ""
                strQry = strQry & " union all" & _
                 " select sum(v1) as opnstock,sum(v5) as opnstock2,sum(v8) as opnstock3,sum(v66) as freeqty1,sum(v69) as freeqty2,sum(v72) as freeqty3 from tran2 as t " & _
                 " where  t.vchtype  in (" & VoucherType.With & "," & VoucherType.PurchaseInvoice & "," & VoucherType.RejIn & " ," & VoucherType.PurchaseOrder & "," & VoucherType.SaleOrder & "," & VoucherType.JobOrder & ",40,41," & VoucherType.Acceptance & ") " & _
                     " and t.trantype=" & VchType.Accounts & " and t.mastercode1=" & ItemMasterCode & " and t.mastercode2 = " & MCMasterCode2 & "  and t.vchcode <> " & CurrentVchcode & " and t.dated <=  " & KP_DateQry(RepDate) & " "
                strQry = strQry & " union all" & _
              " select (v1) as opnstock,(v2) as opnstock2,(v3) as opnstock3,0,0,0 " & _
              "   from masteropnitem where   mastercode1=" & ItemMasterCode & "  and mastercode2 = " & MCMasterCode2 & "  ) as v"
            End If

            If Rs1.State = 1 Then Rs1.Close()
            Rs1.Open(strQry, GlobalConntion.KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
            If Rs1.RecordCount > 0 Then
                OpnStock2 = 0
                If IsDBNull(Rs1.Fields("opnstockTotal1").Value) = False Then
                    ' Rounded the same way as the first pass, each column with its own decimal
                    ' places.
                    GetStk_Balance.StkBalance2 = CDbl(FormatNumber((Rs1.Fields("opnstockTotal1").Value + Rs1.Fields("freeqtyTotal1").Value), MainDec))
                    GetStk_Balance.MainStkBalance2 = CDbl(FormatNumber((Rs1.Fields("opnstockTotal1").Value + Rs1.Fields("freeqtyTotal1").Value), MainDec))
                    GetStk_Balance.AltStkBalance2 = CDbl(FormatNumber((Rs1.Fields("opnstockTotal2").Value + Rs1.Fields("freeqtyTotal2").Value), AltDec))
                    GetStk_Balance.SubStkBalance2 = CDbl(FormatNumber((Rs1.Fields("opnstockTotal3").Value + Rs1.Fields("freeqtyTotal3").Value), SubDec))
                End If
            End If
            Rs1.Close()
        End If


        If Rs1.State = 1 Then Rs1.Close()
        ' Reads the item's master1 row. Its v1, v4 and v8 hold master1 codes, and the subqueries
        ' turn those codes into the main, alt and sub unit names.
        Rs1.Open("SELECT  (select name from master1 as m1 where m1.code = master1.v1) as Mainqty, (select name from master1 as m1 where m1.code = master1.v4) as Altqty, (select name from master1 as m1 where m1.code = master1.v8) as SubQty from master1 where code = " & ItemMasterCode, GlobalConntion.KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
        If Rs1.RecordCount > 0 Then
            ' Three layouts: all three unit names equal shows one figure; main different from an
            ' alt that equals sub shows main and alt; main different from both alt and sub shows
            ' all three. When main equals alt but differs from sub, no branch matches and
            ' StkBalanceString stays unset.
            If Rs1.Fields("Mainqty").Value = Rs1.Fields("Altqty").Value And Rs1.Fields("Mainqty").Value = Rs1.Fields("SubQty").Value Then
                ' Display figures always use 2 places, whatever MainDec is. Example: 93.46 in unit
                ' "Pcs" gives "93.46 Pcs".
                If BothMC = False Then GetStk_Balance.StkBalanceString = FormatNumber(GetStk_Balance.MainStkBalance, 2) & " " & Rs1.Fields("Mainqty").Value
                ' The second bracket shows MainStkBalance2 under the AltQ1 label, using the same
                ' main unit name.
                If BothMC = True Then GetStk_Balance.StkBalanceString = "( " & MainQty1 & " : " & FormatNumber(GetStk_Balance.MainStkBalance, 2) & " " & Rs1.Fields("Mainqty").Value & " )( " & AltQ1 & " : " & FormatNumber(GetStk_Balance.MainStkBalance2, 2) & " " & Rs1.Fields("Mainqty").Value & " )"
            ElseIf Rs1.Fields("Mainqty").Value <> Rs1.Fields("Altqty").Value And Rs1.Fields("Altqty").Value = Rs1.Fields("SubQty").Value Then
                ' The alt figure here comes from the opnstock2 and freeqty2 sums.
                If BothMC = False Then GetStk_Balance.StkBalanceString = "( " & MainQty1 & " : " & FormatNumber(GetStk_Balance.MainStkBalance, 2) & " " & Rs1.Fields("Mainqty").Value & " " & FormatNumber(GetStk_Balance.AltStkBalance, 2) & " " & Rs1.Fields("Altqty").Value & ")"
                If BothMC = True Then GetStk_Balance.StkBalanceString = "( " & MainQty1 & " : " & FormatNumber(GetStk_Balance.MainStkBalance, 2) & " " & Rs1.Fields("Mainqty").Value & " " & FormatNumber(GetStk_Balance.AltStkBalance, 2) & " " & Rs1.Fields("Altqty").Value & ")( " & AltQ1 & " : " & FormatNumber(GetStk_Balance.MainStkBalance2, 2) & " " & Rs1.Fields("Mainqty").Value & " " & FormatNumber(GetStk_Balance.AltStkBalance2, 2) & " " & Rs1.Fields("Altqty").Value & ")"
            ElseIf Rs1.Fields("Mainqty").Value <> Rs1.Fields("Altqty").Value And Rs1.Fields("Mainqty").Value <> Rs1.Fields("SubQty").Value Then
                ' Each figure is labelled with its own unit name, in the order main, alt, sub.
                If BothMC = False Then GetStk_Balance.StkBalanceString = "( " & MainQty1 & " : " & FormatNumber(GetStk_Balance.MainStkBalance, 2) & " " & Rs1.Fields("Mainqty").Value & " " & FormatNumber(GetStk_Balance.AltStkBalance, 2) & " " & Rs1.Fields("Altqty").Value & " " & FormatNumber(GetStk_Balance.SubStkBalance, 2) & " " & Rs1.Fields("SubQty").Value & ")"
                If BothMC = True Then GetStk_Balance.StkBalanceString = "( " & MainQty1 & " : " & FormatNumber(GetStk_Balance.MainStkBalance, 2) & " " & Rs1.Fields("Mainqty").Value & " " & FormatNumber(GetStk_Balance.AltStkBalance, 2) & " " & Rs1.Fields("Altqty").Value & " " & FormatNumber(GetStk_Balance.SubStkBalance, 2) & " " & Rs1.Fields("SubQty").Value & ")( " & AltQ1 & " : " & FormatNumber(GetStk_Balance.MainStkBalance2, 2) & " " & Rs1.Fields("Mainqty").Value & " " & FormatNumber(GetStk_Balance.AltStkBalance2, 2) & " " & Rs1.Fields("Altqty").Value & " " & FormatNumber(GetStk_Balance.SubStkBalance2, 2) & " " & Rs1.Fields("SubQty").Value & ")"
            End If
        End If
        Rs1.Close()
        ' Exit Function keeps the normal path from falling into the ErrDesc label.
        Exit Function
' The handler is empty, so after an error the function ends and returns the partly filled
' structure; any recordset still open stays open.
ErrDesc:

    End Function

End Class
