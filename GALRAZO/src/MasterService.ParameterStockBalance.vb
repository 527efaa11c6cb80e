' Computes the stock balance of one item in one bin and one mastercode1 value up to a report date,
' optionally narrowed by parameter, batch, BCN and lot values, and returns it in a
' udtParameterStkBalance. One SQL statement sums main, alternate and sub quantities from
' itemparameterdetails over two groups of voucher types, and the totals are rounded to two
' decimals. A second query, run through the same recordset object, fetches the item's unit names
' from master1 and builds a display string. Both queries use KP_DBFY_Conn, and any error is raised
' again to the caller once the recordset is closed.
Imports ADODB

Partial Public Class MasterService
    ''' <summary>
    ''' ItemMasterCode, MCMasterCode and BinMasterCode always filter the rows, and each optional
    ''' text argument filters only when it is not blank. A nonzero CurrentVchcode leaves out the
    ''' rows stored under that voucher code.
    ''' </summary>
    Function GetParameterStk_Balance(ByVal ItemMasterCode As Long,
                                     ByVal MCMasterCode As Long,
                                     ByVal BinMasterCode As Long,
                                     ByVal RepDate As Date,
                                     Optional ByVal Param1 As String = "",
                                     Optional ByVal Param2 As String = "",
                                     Optional ByVal Param3 As String = "",
                                     Optional ByVal Param4 As String = "",
                                     Optional ByVal Param5 As String = "",
                                     Optional ByVal BatchNo As String = "",
                                     Optional ByVal BCN As String = "",
                                     Optional ByVal CurrentVchcode As Double = 0,
                                     Optional ByVal LotNo As String = "") As udtParameterStkBalance

        ' Any runtime error jumps to ErrPart, which closes the recordset and raises the error to
        ' the caller, so a failure partway through never passes for a balance.
        On Error GoTo ErrPart
        ' StkBalance is the only field set before the query, so it reads 0 even when no rows match
        ' or the sums come back NULL.
        GetParameterStk_Balance.StkBalance = 0

        Dim pStkBalance As Double
        Dim Cond1 As String = ""
        ' A value made only of spaces counts as blank because of Trim, but a value that is kept
        ' goes to C_NMS.KP_StringValue untrimmed. For example, Param1 "Red" and BatchNo "B7" give
        ' Cond1 the form " and para1= ... and batchno= ...", with the other filters left out.
        If Len(Trim(Param1)) > 0 Then
            Cond1 = Cond1 & " and para1= " & C_NMS.KP_StringValue(Param1) & ""
        End If

        If Len(Trim(Param2)) > 0 Then
            Cond1 = Cond1 & " and para2=" & C_NMS.KP_StringValue(Param2) & ""
        End If

        If Len(Trim(Param3)) > 0 Then
            Cond1 = Cond1 & " and para3=" & C_NMS.KP_StringValue(Param3) & ""
        End If

        If Len(Trim(Param4)) > 0 Then
            Cond1 = Cond1 & " and para4=" & C_NMS.KP_StringValue(Param4) & ""
        End If

        If Len(Trim(Param5)) > 0 Then
            Cond1 = Cond1 & " and para5=" & C_NMS.KP_StringValue(Param5) & ""
        End If

        If Len(Trim(BatchNo)) > 0 Then
            Cond1 = Cond1 & " and batchno=" & C_NMS.KP_StringValue(BatchNo) & ""
        End If

        If Len(Trim(BCN)) > 0 Then
            Cond1 = Cond1 & " and bcn=" & C_NMS.KP_StringValue(BCN) & ""
        End If

        If Len(Trim(LotNo)) > 0 Then
            Cond1 = Cond1 & " and LotNo=" & C_NMS.KP_StringValue(LotNo) & " "
        End If

        Dim rsStkBal As ADODB.Recordset
        Dim StrFinalQry As String

        ' Zero means no voucher is excluded. The Else branch builds the same statement with an
        ' extra vchcode<> test at the head of each inner WHERE.
        If CurrentVchcode = 0 Then
            StrFinalQry = " select sum(m1) as mainQty1,sum(a1) as altQty1,sum(s1) as subQty1 from ("
            ' The first group covers transfer memo, receipt note, sales invoice and purchase tax
            ' invoice rows. It drops vouchers whose tran1 AdjRecType is 25 or 8, and keeps only
            ' rows dated on or before RepDate.
            StrFinalQry = StrFinalQry & " select sum(mainqty)" &
                        " as m1,sum(Altqty) as a1,sum(Subqty) as s1 from itemparameterdetails where" &
                        " Itemcode=" & ItemMasterCode & " and mastercode1=" & MCMasterCode & " and" &
                        " Bincode=" & BinMasterCode & " " & Cond1 & " and vchtype in (" & VchType.Transfer_Memo & " , " &
            VchType.Receipt_Note & " ," & VchType.Sales_Invoice & " ," & VchType.Purch_Inv_Tax & ") and vchcode not in (select vchcode from tran1 where AdjRecType in (25,8)) and vchdate<=" & KP_DateQry(RepDate, 0) & ""

            ' UNION ALL keeps both subtotals even when they are equal. With a plain UNION, two
            ' rows of 5 would collapse into one and the outer sum would give 5 instead of 10.
            StrFinalQry = StrFinalQry & " union all"

            ' The second group covers goods issue, repack, transfer in/out, production and vchtype
            ' 0, 40 and 41. Its exclusion list is by tran1 seriescode rather than AdjRecType, and
            ' it uses the same Cond1 and date limit.
            StrFinalQry = StrFinalQry & " select sum(mainqty)" &
                        " as m1,sum(Altqty) as a1,sum(Subqty) as s1 from itemparameterdetails where" &
                        " Itemcode=" & ItemMasterCode & " and mastercode1=" & MCMasterCode & " and" &
                        " Bincode=" & BinMasterCode & " " & Cond1 & "  and vchtype in (" & VchType.GoodsIssue & " ," & VchType.Repack & " ," & VchType.TransferIn & " ," &
            VchType.Production & "  ," & VchType.TransferOut & " ,0,40,41)  and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)) and vchdate<=" & KP_DateQry(RepDate, 0) & ""

            ' The outer SELECT adds the two subtotals column by column. If both are NULL because
            ' neither group matched, the outer sums are NULL too.
            StrFinalQry = StrFinalQry & ") as v "
        Else
            StrFinalQry = " select sum(m1) as mainQty1,sum(a1) as altQty1,sum(s1) as subQty1 from ("
            StrFinalQry = StrFinalQry & " select sum(mainqty) as m1,sum(Altqty) as a1,sum(Subqty) as s1 from itemparameterdetails where vchcode<>" & CurrentVchcode & " and Itemcode=" & ItemMasterCode & " and mastercode1=" & MCMasterCode & " and" &
                        " Bincode=" & BinMasterCode & " " & Cond1 & " and vchtype in (" & VchType.Transfer_Memo & " , " & VchType.Receipt_Note & " ," & VchType.Sales_Invoice & " ," & VchType.Purch_Inv_Tax & ") and vchcode not in (select vchcode from tran1 where AdjRecType in (25,8)) and vchdate<=" & KP_DateQry(RepDate, 0) & ""

            StrFinalQry = StrFinalQry & " union all"

            StrFinalQry = StrFinalQry & " select sum(mainqty) as m1,sum(Altqty) as a1,sum(Subqty) as s1 from itemparameterdetails where vchcode<>" & CurrentVchcode & " and Itemcode=" & ItemMasterCode & " and mastercode1=" & MCMasterCode & " and" &
                        " Bincode=" & BinMasterCode & " " & Cond1 & " and vchtype in (" & VchType.GoodsIssue & " ," & VchType.Repack & " ," & VchType.TransferIn & " ," & VchType.Production & "  ," & VchType.TransferOut & " ,0,40,41)  and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)) and vchdate<=" & KP_DateQry(RepDate, 0) & ""

            StrFinalQry = StrFinalQry & ") as v "
        End If

        rsStkBal = New ADODB.Recordset
        ' A client-side cursor fills RecordCount. The State check on the next line finds a freshly
        ' created recordset closed.
        rsStkBal.CursorLocation = CursorLocationEnum.adUseClient
        If rsStkBal.State = ADODB.ObjectStateEnum.adStateOpen Then rsStkBal.Close()
        rsStkBal.Open(StrFinalQry, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' An aggregate without GROUP BY returns one row, so this test passes whenever the query
        ' succeeds. The NULL test below decides whether any balance is copied.
        If rsStkBal.RecordCount > 0 Then
            pStkBalance = 0
            ' Only mainQty1 is tested for NULL. The alternate and sub sums are read whenever it
            ' holds a value.
            If IsDBNull(rsStkBal.Fields("mainQty1").Value) = False Then
                ' FormatNumber rounds to two decimals and returns text, which is converted to the
                ' structure field's type on assignment.
                GetParameterStk_Balance.StkBalance = FormatNumber(rsStkBal.Fields("mainQty1").Value, 2)
                GetParameterStk_Balance.MainStkBalance = FormatNumber(rsStkBal.Fields("mainQty1").Value, 2)
                GetParameterStk_Balance.AltStkBalance = FormatNumber(rsStkBal.Fields("altQty1").Value, 2)
                GetParameterStk_Balance.SubStkBalance = FormatNumber(rsStkBal.Fields("subQty1").Value, 2)
            End If
        End If

        ' The recordset has to be closed before it can be reopened with the unit-name query below.
        rsStkBal.Close()
        If rsStkBal.State = ADODB.ObjectStateEnum.adStateOpen Then rsStkBal.Close()

        ' The query looks up the item's master1 row and returns the names of the master1 rows
        ' whose codes sit in its v1, v4 and v8 columns, as main, alternate and sub unit names.
        rsStkBal.Open("SELECT  (select name from master1 as m1 where m1.code = master1.v1) as Mainqty, (select name from master1 as m1 where m1.code = master1.v4) as Altqty, (select name from master1 as m1 where m1.code = master1.v8) as SubQty from master1 " & _
        "where code = " & ItemMasterCode, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        ' An item without an alternate or sub unit has no name to compare, and gets no string.
        If rsStkBal.RecordCount > 0 AndAlso Not IsDBNull(rsStkBal.Fields("Altqty").Value) AndAlso Not IsDBNull(rsStkBal.Fields("SubQty").Value) Then
            ' Only units whose names differ are shown. Equal alternate and sub names give a string
            ' like "( Cur .Stock 10.00 U1 2.00 U2)". If main equals sub but not alternate, the
            ' main and alternate units are shown.
            If rsStkBal.Fields("Mainqty").Value = rsStkBal.Fields("Altqty").Value And rsStkBal.Fields("Mainqty").Value = rsStkBal.Fields("SubQty").Value Then
                GetParameterStk_Balance.StkBalanceString = "( Cur .Stock " & FormatNumber(GetParameterStk_Balance.MainStkBalance, 2) & " " & rsStkBal.Fields("Mainqty").Value & ")"

            ElseIf rsStkBal.Fields("Altqty").Value = rsStkBal.Fields("SubQty").Value Or rsStkBal.Fields("Mainqty").Value = rsStkBal.Fields("SubQty").Value Then
                ' This branch also catches main equal to sub with a different alternate unit,
                ' which then shows main and alternate amounts. The next branch is reached only
                ' when alternate and sub differ and main differs from sub.
                GetParameterStk_Balance.StkBalanceString = "( Cur .Stock " & FormatNumber(GetParameterStk_Balance.MainStkBalance, 2) & " " & rsStkBal.Fields("Mainqty").Value & " " & FormatNumber(GetParameterStk_Balance.AltStkBalance, 2) & " " & rsStkBal.Fields("Altqty").Value & ")"

            ElseIf rsStkBal.Fields("Mainqty").Value = rsStkBal.Fields("Altqty").Value Then
                GetParameterStk_Balance.StkBalanceString = "( Cur .Stock " & FormatNumber(GetParameterStk_Balance.MainStkBalance, 2) & " " & rsStkBal.Fields("Mainqty").Value & " " & FormatNumber(GetParameterStk_Balance.SubStkBalance, 2) & " " & rsStkBal.Fields("SubQty").Value & ")"

            ElseIf rsStkBal.Fields("Mainqty").Value <> rsStkBal.Fields("Altqty").Value And rsStkBal.Fields("Mainqty").Value <> rsStkBal.Fields("SubQty").Value Then
                ' Three different names show all three balances, for example "( Cur .Stock 10.00
                ' U1 2.00 U2 5.00 U3)".
                GetParameterStk_Balance.StkBalanceString = "( Cur .Stock " & FormatNumber(GetParameterStk_Balance.MainStkBalance, 2) & " " & rsStkBal.Fields("Mainqty").Value & " " & FormatNumber(GetParameterStk_Balance.AltStkBalance, 2) & " " & rsStkBal.Fields("Altqty").Value & " " & FormatNumber(GetParameterStk_Balance.SubStkBalance, 2) & " " & rsStkBal.Fields("SubQty").Value & ")"

            End If

        End If

        rsStkBal.Close()

        ' Without this exit, execution would fall through into ErrPart and raise again whatever
        ' Err held.
        Exit Function
ErrPart:
        ' The Nothing test covers an error raised before the recordset was created. The State test
        ' avoids closing one that is already closed.
        If rsStkBal IsNot Nothing AndAlso rsStkBal.State = ADODB.ObjectStateEnum.adStateOpen Then rsStkBal.Close()
        ' The original number and description are passed on, so the caller sees the same error;
        ' the source argument is left out.
        Err.Raise(Err.Number, , Err.Description)
    End Function
End Class
