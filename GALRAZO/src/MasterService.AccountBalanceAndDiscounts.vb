' Works out an account's balance and lists its discount and markup posting heads by running SQL on
' GlobalConntion.KP_DBFY_Conn through client-side ADODB recordsets. The balance adds the master1
' opening value (v12, or v16 for the second currency) to the tran2 total of v3, then to a
' caller-supplied amount. The posting heads are read from DisStructure in Srno order.
Imports ADODB

Partial Public Class MasterService

    Public Function GetAccountBalance(ByVal MasterCode As Long, ByVal RepDate As Date, Optional ByVal CurrentAmt As Double = 0, Optional ByVal CheckTillDate As Boolean = True, Optional ByVal SecondCurrency As Boolean = False) As Double
        Dim SqlStr As String
        Dim Rs As ADODB.Recordset
        Dim dTotAcctBal As Double
        ' Seeding with CurrentAmt adds the caller's amount to the stored balance; CurrentAmt 100
        ' and a query total of 250 return 350.
        dTotAcctBal = CurrentAmt

        If SecondCurrency = False Then
            If CheckTillDate = True Then
                ' The union gives one master1 row and one tran2 sum row, which the outer sum adds.
                ' A NULL from a missing side is ignored. The date filter compares against
                ' getLongDate of RepDate.
                SqlStr = " select sum(AccBal) as AccBalance from (select v12  as AccBal from master1 where code= " & MasterCode & " union all Select sum(v3) as AccBal from tran2 where [Mastercode1]  = " & MasterCode & " and  [dated] <= " & getLongDate(RepDate) & " ) as v"
            Else
                SqlStr = " select sum(AccBal) as AccBalance from (select v12  as AccBal from master1 where code= " & MasterCode & " union all Select sum(v3) as AccBal from tran2 where [Mastercode1]  = " & MasterCode & "   ) as v"
            End If
        Else
            If CheckTillDate = True Then
                SqlStr = " select sum(AccBal) as AccBalance from (select v16  as AccBal from master1 where code= " & MasterCode & " union all Select sum(v3) as AccBal from tran2 where [Mastercode1]  = " & MasterCode & " and  [dated] <= " & getLongDate(RepDate) & " ) as v"
            Else
                SqlStr = " select sum(AccBal) as AccBalance from (select v16  as AccBal from master1 where code= " & MasterCode & " union all Select sum(v3) as AccBal from tran2 where [Mastercode1]  = " & MasterCode & "   ) as v"
            End If
        End If


        Rs = New ADODB.Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        If Rs.State = 1 Then Rs.Close()
        'Remark On - sep 04 2004 - to incude journal
        Rs.Open(SqlStr, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If Rs.RecordCount > 0 Then
            ' AccBalance is NULL only when neither side has a value, and then CurrentAmt is
            ' returned unchanged.
            If Not IsDBNull(Rs.Fields("AccBalance").Value) Then
                dTotAcctBal = Rs.Fields("AccBalance").Value + dTotAcctBal
            End If
        End If

        Rs.Close()

        GetAccountBalance = dTotAcctBal

    End Function


    Public Function GetAllDiscountMarkupAccounts(ByVal MasterCode As Long) As udtDiscountMarkupAccounts

        Dim RS As ADODB.Recordset

        ' Slot 0 stays unused and heads start at index 1, so with no rows the array holds only
        ' element 0. With three rows it holds indices 1 to 3.
        ReDim Preserve GetAllDiscountMarkupAccounts.AccountHeadPost(0)

        Dim LoopCount As Integer


        LoopCount = 1

        RS = New ADODB.Recordset
        RS.CursorLocation = CursorLocationEnum.adUseClient
        If RS.State = 1 Then RS.Close()
        RS.Open("SELECT * FROM DisStructure where MasterCode = " & MasterCode & " order by Srno ", GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If RS.RecordCount > 0 Then
            Do While Not RS.EOF
                ReDim Preserve GetAllDiscountMarkupAccounts.AccountHeadPost(LoopCount)
                GetAllDiscountMarkupAccounts.AccountHeadPost(LoopCount) = RS.Fields("AccHeadPost").Value
                LoopCount = LoopCount + 1
                RS.MoveNext()
            Loop
        End If
        RS.Close()


    End Function

End Class
