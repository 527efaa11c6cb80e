' Computes a stock value for one item and one mastercode1 as of a date, with optional filters on
' five parameter strings, batch number, BCN and lot number. It first settles which cost method to
' use: the Configuration2 value, replaced by the item's own value in master1 when the item flag
' allows it. It then reads quantities and amounts from itemparameterdetails and prices them
' according to that method. Every query runs on KP_DBFY_Conn through one reused client-side
' recordset, RSTemp, plus RS for method 0. Each recordset is closed before it is reopened, and
' both are closed in Finally. A cost method outside 0, 1, 2, 3 and 5 leaves the value at zero.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.math
Partial Public Class MasterService

#Region "Table: ItemParam"

    ''' <summary>
    ''' Each filter string that is Nothing, empty or only spaces adds no condition, because
    ''' Len(Trim(Nothing)) is 0 in VB. Passing blanks therefore widens the match to every value of
    ''' that column. Every query repeats the same filter block, so a new filter has to be added to
    ''' each of them.
    ''' </summary>
    Public Function ItemParamCostingValue(ByVal ItemCode As Long, ByVal MCCode As Long, ByVal Dated As Date, ByVal qty As Double, ByVal Param1 As String, ByVal Param2 As String, ByVal Param3 As String, ByVal Param4 As String, ByVal Param5 As String, Optional ByVal vchcode As Double = 0, Optional ByVal BatchNo As String = "", Optional ByVal BCN As String = "", Optional ByVal LotNo As String = "") As Double

        ' Sets the default result to 0. An exception from any query still propagates to the caller
        ' once Finally has closed the recordsets.
        ItemParamCostingValue = 0

        Dim RSTemp As ADODB.Recordset
        Dim Query As String
        Dim RS As Recordset
        ' Stays 0 when Configuration2 has no matching row, which sends the code to the
        ' receipt-walk branch further down.
        Dim CostMethod As Integer = 0
        Try

        Query = "Select v1 FROM Configuration2 where masterCode = 6 and MasterType = 6"

        RSTemp = New Recordset
        ' A client-side cursor makes RecordCount report the real row count. Every later check of
        ' RecordCount > 0 depends on this.
        RSTemp.CursorLocation = CursorLocationEnum.adUseClient
        ' State 1 is adStateOpen. ADO raises an error when Open is called on a recordset that is
        ' already open, so the same close-before-open step comes before every query.
        If RSTemp.State = 1 Then RSTemp.Close()
        RSTemp.Open(Query, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If RSTemp.RecordCount > 0 Then CostMethod = RSTemp.Fields("v1").Value

        Query = "Select b23,v56 FROM master1 where code = " & ItemCode & ""
        If RSTemp.State = 1 Then RSTemp.Close()
        RSTemp.Open(Query, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If RSTemp.RecordCount > 0 Then
            ' The item's v56 replaces the global method only when b23 is exactly -1. Any other
            ' value keeps the Configuration2 method.
            If RSTemp.Fields("b23").Value = -1 Then
                CostMethod = RSTemp.Fields("v56").Value
            End If
        End If

        ' OpnQty is the quantity being valued. InQty holds a per-unit rate (amount divided by
        ' quantity) in methods 1 and 2, not a quantity. StockVal is the figure that gets formatted
        ' at the end.
        Dim OpnQty As Double = 0, InQty As Double = 0, StockVal As Double = 0
        ' The running-total queries use this list to keep the listed voucher types out of their
        ' first arm. Type 0 is in the list, so opening rows are not counted a second time. Types 9
        ' and 2 are added back by a second arm that carries its own adjrectype condition.
        Dim VchOnlyPureQry As String = "and vchtype not in (12,13,26,27,30,31,32,39,9,2,0,36)" '25/02/2021
        RS = New Recordset
        Dim Query1 As String = ""

        ' Doubles single quotes so each value can sit inside a quoted SQL literal. This is done
        ' once here, so every query below reuses the escaped values.
        If Param1 IsNot Nothing Then Param1 = Param1.Replace("'", "''")
        If Param2 IsNot Nothing Then Param2 = Param2.Replace("'", "''")
        If Param3 IsNot Nothing Then Param3 = Param3.Replace("'", "''")
        If Param4 IsNot Nothing Then Param4 = Param4.Replace("'", "''")
        If Param5 IsNot Nothing Then Param5 = Param5.Replace("'", "''")
        If BatchNo IsNot Nothing Then BatchNo = BatchNo.Replace("'", "''")
        If BCN IsNot Nothing Then BCN = BCN.Replace("'", "''")
        If LotNo IsNot Nothing Then LotNo = LotNo.Replace("'", "''")

        ' Only methods 1, 5 and 2 price a quantity on hand. Method 0 costs the qty argument
        ' instead, and method 3 tracks its own running balance.
        If CostMethod = 1 Or CostMethod = 5 Or CostMethod = 2 Then

            ' Opening stock is the sum of vchtype 0 rows with no date limit. The sum is null when
            ' no rows match, and the null check leaves OpnQty at 0 in that case.
            Query1 = "select sum(MainQty) as MainOpnStock,sum(v5) as MainOpnAmt from itemparameterdetails where vchtype=0 and  Itemcode=" & ItemCode & " and mastercode1=" & MCCode & " "
            If Len(Trim(Param1)) > 0 Then Query1 += " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Query1 += " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Query1 += " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Query1 += " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Query1 += " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Query1 += " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Query1 += " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Query1 += " and LotNo ='" & LotNo & "'"
            If RSTemp.State = 1 Then RSTemp.Close()
            RSTemp.Open(Query1, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If RSTemp.RecordCount > 0 Then
                If Not IsDBNull(RSTemp.Fields("MainOpnStock").Value) Then OpnQty = RSTemp.Fields("MainOpnStock").Value
            End If

            Query1 = ""
            ' UNION ALL keeps duplicate rows, so identical movements from both arms are each
            ' counted. The first arm also drops vouchers whose tran1 series code is in the listed
            ' set.
            Query1 += "select sum(MainQty) as T_Main from ( "
            Query1 += "select MainQty from itemparameterdetails where   Itemcode=" & ItemCode & "  and dated <= " & KP_DateQry(Dated, 0) & " " & VchOnlyPureQry & " and mastercode1=" & MCCode & " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)) "
            If Len(Trim(Param1)) > 0 Then Query1 += " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Query1 += " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Query1 += " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Query1 += " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Query1 += " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Query1 += " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Query1 += " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Query1 += " and LotNo ='" & LotNo & "'"
            Query1 += " union all "
            Query1 += "select MainQty from itemparameterdetails where   Itemcode=" & ItemCode & " and dated <= " & KP_DateQry(Dated, 0) & " and mastercode1=" & MCCode & " and vchtype in (9,2) and adjrectype not in (25,8) "
            If Len(Trim(Param1)) > 0 Then Query1 += " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Query1 += " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Query1 += " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Query1 += " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Query1 += " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Query1 += " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Query1 += " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Query1 += " and LotNo ='" & LotNo & "'"
            Query1 += " ) as v "

            If RSTemp.State = 1 Then RSTemp.Close()
            RSTemp.Open(Query1, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If RSTemp.RecordCount > 0 Then
                ' Adds the net movement up to Dated to the opening quantity. For example, opening
                ' 100 plus movements summing to -30 gives OpnQty 70.
                If Not IsDBNull(RSTemp.Fields("T_Main").Value) Then OpnQty += RSTemp.Fields("T_Main").Value
            End If
        Else
            OpnQty = 0
        End If
        Query1 = ""
        If CostMethod = 1 Then
            ' Method 1 starts from the opening rate, which is the opening amount divided by the
            ' opening quantity. The aggregate returns a single row.
            Query1 = "select sum(MainQty) as MQty,Sum(v5) as MAmt from itemparameterdetails where vchtype=0 and Itemcode=" & ItemCode & "   and mastercode1=" & MCCode & " "
            If Len(Trim(Param1)) > 0 Then Query1 += " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Query1 += " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Query1 += " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Query1 += " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Query1 += " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Query1 += " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Query1 += " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Query1 += " and LotNo ='" & LotNo & "'"
            If RSTemp.State = 1 Then RSTemp.Close()
            RSTemp.Open(Query1, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If RSTemp.RecordCount > 0 Then
                While Not RSTemp.EOF
                    ' A null or zero MQty leaves the rate unchanged.
                    If Not IsDBNull(RSTemp.Fields("MQty").Value) AndAlso Not RSTemp.Fields("MQty").Value = 0 Then InQty = RSTemp.Fields("MAmt").Value / RSTemp.Fields("MQty").Value
                    RSTemp.MoveNext()
                End While
            End If

            ' The latest vchtype 2 row on or before Dated replaces the opening rate. For example,
            ' an opening of 500 over 50 gives 10, then a row with V5 240 and MainQty 20 gives 12.
            ' With OpnQty 70, StockVal is 840. When two rows share the latest date, the database
            ' decides which one TOP 1 returns.
            Query1 = "select top 1 MainQty ,V5 from itemparameterdetails where Itemcode=" & ItemCode & " and vchtype=2 and dated <= " & KP_DateQry(Dated, 0) & " "
            Query1 += " and mastercode1=" & MCCode & " "
            If Len(Trim(Param1)) > 0 Then Query1 += " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Query1 += " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Query1 += " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Query1 += " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Query1 += " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Query1 += " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Query1 += " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Query1 += " and LotNo ='" & LotNo & "'"
            Query1 += " order by dated desc "
            If RSTemp.State = 1 Then RSTemp.Close()
            RSTemp.Open(Query1, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If RSTemp.RecordCount > 0 Then
                While Not RSTemp.EOF
                    If Not IsDBNull(RSTemp.Fields("MainQty").Value) Then InQty = RSTemp.Fields("V5").Value / RSTemp.Fields("MainQty").Value
                    RSTemp.MoveNext()
                End While
            End If
            ' When no rate was found, InQty stays 0 and StockVal stays 0.
            If InQty <> 0 Then StockVal = OpnQty * InQty

        ElseIf CostMethod = 5 Then

            ' Method 5 prices the quantity on hand at the item's fixed v31 value from master1.
            Query1 = "select v31 from master1 where code=" & ItemCode & " "
            If RSTemp.State = 1 Then RSTemp.Close()
            RSTemp.Open(Query1, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If RSTemp.RecordCount > 0 Then
                While Not RSTemp.EOF
                    StockVal = OpnQty * RSTemp.Fields("v31").Value
                    RSTemp.MoveNext()
                End While
            End If
        ElseIf CostMethod = 2 Then

            ' Method 2 takes its rate from the latest vchtype 9 row on or before Dated.
            Query1 = "select top 1 MainQty ,V5 from itemparameterdetails where Itemcode=" & ItemCode & " and vchtype=9 and dated <= " & KP_DateQry(Dated, 0) & " "
            Query1 += " and mastercode1=" & MCCode & " "
            If Len(Trim(Param1)) > 0 Then Query1 += " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Query1 += " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Query1 += " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Query1 += " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Query1 += " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Query1 += " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Query1 += " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Query1 += " and LotNo ='" & LotNo & "'"
            Query1 += " order by dated desc "
            If RSTemp.State = 1 Then RSTemp.Close()
            RSTemp.Open(Query1, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If RSTemp.RecordCount > 0 Then
                While Not RSTemp.EOF
                    ' Divides by the negated quantity. A row with MainQty -5 and V5 60 gives a
                    ' rate of 12, while a positive MainQty would give a negative rate.
                    If Not IsDBNull(RSTemp.Fields("MainQty").Value) Then InQty = RSTemp.Fields("V5").Value / (RSTemp.Fields("MainQty").Value * -1)
                    RSTemp.MoveNext()
                End While
            End If
            If InQty <> 0 Then StockVal = OpnQty * InQty
        ElseIf CostMethod = 0 Then

            ' Method 0 reads receipt rows of vchtype 2 and 0, filtered on vchdate rather than
            ' dated. It leaves out vouchers that tran1 marks with adjrectype 25 or 8, and walks
            ' the rows in vchcode order so that lower codes are used up first.
            Query1 = " select MainQty,AltQty,SubQty,v5,vchcode from itemparameterdetails where ItemCode=" & ItemCode & " and vchtype in (2,0) and vchdate <= " & KP_DateQry(Dated, 0)
            Query1 += " and mastercode1=" & MCCode & " and  vchcode not in (select vchcode from tran1 where adjrectype in (25,8) and  vchtype in (" & 9 & "," & 2 & ")) "
            If Len(Trim(Param1)) > 0 Then Query1 += " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Query1 += " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Query1 += " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Query1 += " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Query1 += " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Query1 += " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Query1 += " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Query1 += " and LotNo ='" & LotNo & "'"
            Query1 += " order by vchcode asc "

            If RS.State = 1 Then RS.Close()
            RS.Open(Query1, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' TotQty is the part of qty still to be costed, and BilledQty is the quantity taken
            ' from the current receipt. RcptRate holds either a single rate or a running value,
            ' depending on ChkFlag.
            Dim RcptQty As Double = 0, TotQty As Double = 0, RcptVal As Double = 0, RcptRate As Double = 0, ChkFlag As Double = 0, BilledQty As Double
            BilledQty = qty
            TotQty = qty
            If RS.RecordCount > 0 Then
                While Not RS.EOF
                    ' If no receipt has been taken yet and this one alone covers the quantity, it
                    ' sets the rate from that receipt and ends the walk.
                    If ChkFlag = 0 And RS.Fields("MainQty").Value - BilledQty >= 0 Then
                        RcptRate = RS.Fields("v5").Value / RS.Fields("MainQty").Value
                        ChkFlag = 0
                        Exit While
                    ElseIf RS.Fields("MainQty").Value - TotQty <= 0 And TotQty <> 0 Then
                        If ChkFlag = 0 Then
                            TotQty = BilledQty - RS.Fields("MainQty").Value
                            BilledQty = RS.Fields("MainQty").Value
                            ChkFlag = 1
                        Else
                            TotQty = TotQty - RS.Fields("MainQty").Value
                            BilledQty = RS.Fields("MainQty").Value
                        End If
                        RcptVal = (RS.Fields("v5").Value / RS.Fields("MainQty").Value) * BilledQty
                        RcptRate += RcptVal
                        OpnQty += RS.Fields("MainQty").Value
                        ChkFlag = 1
                    ElseIf RS.Fields("MainQty").Value - TotQty >= 0 And TotQty <> 0 Then
                        OpnQty += RS.Fields("MainQty").Value
                        TotQty = (RS.Fields("v5").Value / RS.Fields("MainQty").Value) * TotQty
                        RcptRate += TotQty
                        TotQty = 0
                        ChkFlag = 1
                    End If
                    RS.MoveNext()
                End While
            End If
            ' ChkFlag 0 means the walk stopped on one covering receipt, so RcptRate is a rate;
            ' otherwise RcptRate holds the summed value.
            If ChkFlag = 0 Then StockVal = RcptRate * qty Else StockVal = RcptRate

        ElseIf CostMethod = 3 Then
            ' Method 3 starts from the opening quantity and value. It then rolls a running balance
            ' forward one voucher at a time.
            Query1 = ""
            Query1 += "select sum(MainQty) as MainOpnStock,sum(v5) as OpnValue from itemparameterdetails where  ItemCode=" & ItemCode & " and mastercode1=" & MCCode & " and vchtype=0 "
            If Len(Trim(Param1)) > 0 Then Query1 += " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Query1 += " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Query1 += " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Query1 += " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Query1 += " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Query1 += " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Query1 += " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Query1 += " and LotNo='" & LotNo & "'"
            If RSTemp.State = 1 Then RSTemp.Close()
            RSTemp.Open(Query1, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' CurrCumOpnStock is the balance after the current voucher, and PrevRunStock is the
            ' balance before it. PrdOpnVal is the running value, and ValPerQty keeps the last rate
            ' worked out on an outflow.
            Dim PrdInQty As Double = 0, ValPerQty As Double = 0, CurrCumOpnStock As Double = 0, PrevRunStock As Double = 0, PrdOpnVal As Double = 0, PrdInVal As Double = 0
            If RSTemp.RecordCount > 0 Then
                If Not IsDBNull(RSTemp.Fields("MainOpnStock").Value) Then CurrCumOpnStock = RSTemp.Fields("MainOpnStock").Value
                If Not IsDBNull(RSTemp.Fields("MainOpnStock").Value) Then PrevRunStock = RSTemp.Fields("MainOpnStock").Value
                If Not IsDBNull(RSTemp.Fields("OpnValue").Value) Then PrdOpnVal = RSTemp.Fields("OpnValue").Value
            End If

            ' Groups movements per voucher and orders them by date, vchno and vchcode, so the
            ' balance is replayed in that sequence. The two union arms match those of the method
            ' 1, 5 and 2 quantity query.
            Query1 = "select dated,vchcode,vchno,vchtype"
            Query1 += ",sum(MainQty) as T_Main,sum(V5) as T_Total from ("
            Query1 += " select dated,vchcode,vchno,vchtype"
            Query1 += ",MainQty,V5 from itemparameterdetails where   ItemCode=" & ItemCode & "  and dated <= " & KP_DateQry(Dated, 0) & " " & VchOnlyPureQry & " and mastercode1=" & MCCode & " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  "
            If Len(Trim(Param1)) > 0 Then Query1 += " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Query1 += " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Query1 += " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Query1 += " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Query1 += " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Query1 += " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Query1 += " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Query1 += " and LotNo='" & LotNo & "'"
            Query1 += " union all "
            Query1 += " select dated,vchcode,vchno,vchtype"
            Query1 += ",MainQty,V5 from itemparameterdetails where   ItemCode=" & ItemCode & " and dated <= " & KP_DateQry(Dated, 0) & " and mastercode1=" & MCCode & " and vchtype in (9,2) and adjrectype not in (25,8) "
            If Len(Trim(Param1)) > 0 Then Query1 += " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Query1 += " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Query1 += " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Query1 += " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Query1 += " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Query1 += " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Query1 += " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Query1 += " and LotNo='" & LotNo & "'"
            Query1 += " ) as v group by dated,vchcode,vchno,vchtype order by dated,vchno,vchcode"
            If RSTemp.State = 1 Then RSTemp.Close()
            RSTemp.Open(Query1, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            While Not RSTemp.EOF
                ' PrdInVal is cleared for each voucher so that a null total adds nothing.
                PrdInVal = 0
                If Not IsDBNull(RSTemp.Fields("T_Main").Value) Then PrdInQty = RSTemp.Fields("T_Main").Value
                If Not IsDBNull(RSTemp.Fields("T_Total").Value) Then PrdInVal = RSTemp.Fields("T_Total").Value
                CurrCumOpnStock += PrdInQty

                ' For a positive movement, other voucher types add their own value. For example,
                ' opening 10 worth 100, plus 5 worth 60, gives 15 worth 160.
                If PrdInQty > 0 Then
                    ' When the balance and the value are both negative, a receipt reprices the
                    ' whole new balance at the receipt's rate. For types 9 and 3, the previous
                    ' value is spread over the receipt quantity instead.
                    If PrevRunStock < 0 And PrdOpnVal < 0 Then
                        If RSTemp.Fields("vchtype").Value = 9 Or RSTemp.Fields("vchtype").Value = 3 Then
                            PrdOpnVal = PrdOpnVal
                        Else
                            PrdOpnVal = PrdInVal
                        End If
                        PrdOpnVal = (PrdOpnVal / PrdInQty) * CurrCumOpnStock
                    Else
                        ' For types 9 and 3, the voucher's own value is ignored and the previous
                        ' per-unit value is carried onto the new balance. When the previous
                        ' balance is 0, the last outflow rate is used.
                        If RSTemp.Fields("vchtype").Value = 9 Or RSTemp.Fields("vchtype").Value = 3 Then
                            PrdOpnVal = PrdOpnVal
                            If PrevRunStock <> 0 Then
                                PrdOpnVal = (PrdOpnVal / PrevRunStock) * CurrCumOpnStock
                            Else
                                PrdOpnVal = ValPerQty * CurrCumOpnStock
                            End If
                        Else
                            PrdOpnVal += PrdInVal
                        End If
                    End If
                    PrevRunStock = CurrCumOpnStock
                Else
                    ' For an outflow, the current average is worked out and applied to the reduced
                    ' balance. Continuing the example, 160 over 15 gives about 10.667, and after
                    ' -3 the 12 units left are worth 128.
                    If PrevRunStock < 0 And PrdOpnVal < 0 Then
                        PrdOpnVal = PrdOpnVal
                    Else
                        If PrevRunStock <> 0 Then
                            ValPerQty = PrdOpnVal / PrevRunStock
                        End If
                        PrevRunStock = CurrCumOpnStock
                        PrdOpnVal = ValPerQty * CurrCumOpnStock
                    End If
                End If
                ' Keeps the value's sign in line with a negative balance, so that the next voucher
                ' can find the negative-stock case above.
                If CurrCumOpnStock < 0 And PrdOpnVal > 0 Then
                    PrdOpnVal = PrdOpnVal * (-1)
                End If
                RSTemp.MoveNext()
            End While
            ' The final running value is the stock value as of Dated.
            StockVal = PrdOpnVal

        End If
        ' Both paths format the result to 2 decimals, and the zero path formats a literal 0.
        If StockVal <> 0 Then
            ItemParamCostingValue = NumToWords.KPCurrencyFormat(StockVal, 2)
        Else
            ItemParamCostingValue = NumToWords.KPCurrencyFormat(0, 2)
        End If
        Finally
            ' Runs after success and after an exception, closing whichever recordset was left
            ' open.
            If RSTemp IsNot Nothing AndAlso RSTemp.State = 1 Then RSTemp.Close()
            If RS IsNot Nothing AndAlso RS.State = 1 Then RS.Close()
        End Try
    End Function

#End Region

End Class
