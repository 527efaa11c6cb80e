' Values a quantity of one item as of a date, narrowed by up to five parameter values and by an
' optional batch, BCN and lot, using one valuation method taken from configuration or from the
' item itself. One recordset is reopened against KP_DBFY_Conn for each step. The code first
' resolves the method, then for methods 1, 5 and 2 totals the stock on hand, and then runs the
' branch for that method to turn quantity into a value. Method 0 walks receipt rows in vchcode
' order for the requested qty, while method 3 replays vouchers as a running average. The value is
' returned through KPCurrencyFormat with 2, and a method number with no branch returns that of
' zero.
Partial Public Class MasterService


#Region " ITEM PARAMETER WISE COSTING "

    ''' <summary>
    ''' Only the method 0 branch reads qty; the other methods value a quantity they compute from the
    ''' table. Each blank filter argument is left out of every WHERE clause, so an empty Param3
    ''' matches rows with any para3.
    ''' </summary>
    Public Function ItemParamCostingValueWithoutMC(ByVal ItemCode As Long, ByVal Dated As Date, ByVal qty As Double, ByVal Param1 As String, ByVal Param2 As String, ByVal Param3 As String, ByVal Param4 As String, ByVal Param5 As String, Optional ByVal vchcode As Double = 0, Optional ByVal BatchNo As String = "", Optional ByVal BCN As String = "", Optional ByVal LotNo As String = "") As Double

        ItemParamCostingValueWithoutMC = 0

        ' Single quotes are doubled before any query text is built, because every string argument
        ' is pasted inside '...' literals below; A'B becomes A''B. This must stay ahead of the
        ' Len(Trim) tests and all query building.
        Param1 = Replace(Param1, "'", "''")
        Param2 = Replace(Param2, "'", "''")
        Param3 = Replace(Param3, "'", "''")
        Param4 = Replace(Param4, "'", "''")
        Param5 = Replace(Param5, "'", "''")
        BatchNo = Replace(BatchNo, "'", "''")
        BCN = Replace(BCN, "'", "''")
        LotNo = Replace(LotNo, "'", "''")

        Dim rsOpt As New ADODB.Recordset
        Dim TQuery As String
        Dim ValuationMethod As Integer = 0

        ' The default method comes from v1 of this configuration row. If the row is missing,
        ' ValuationMethod stays 0, which selects the FIFO branch.
        TQuery = "Select v1 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        ' A client-side cursor makes RecordCount return the real row count, which every
        ' RecordCount > 0 test below depends on. The same recordset object is closed and reopened
        ' for each later query.
        rsOpt.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        If rsOpt.State = ADODB.ObjectStateEnum.adStateOpen Then rsOpt.Close()
        rsOpt.Open(TQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rsOpt.RecordCount > 0 Then
            ValuationMethod = rsOpt.Fields("v1").Value
        End If


        ' An item whose b23 is -1 replaces the configured method with its own v56. Any other b23
        ' value, or a missing item row, keeps the configured method.
        TQuery = "Select b23,v56 FROM master1 where code = " & ItemCode & ""

        If rsOpt.State = ADODB.ObjectStateEnum.adStateOpen Then rsOpt.Close()
        rsOpt.Open(TQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rsOpt.RecordCount > 0 Then
            If rsOpt.Fields("b23").Value = -1 Then
                ValuationMethod = rsOpt.Fields("v56").Value
            End If
        End If

        ' opnstock is the quantity being valued, opnvalue the result, and Rate the per-unit cost
        ' used by methods 1 and 2.
        Dim opnstock As Double = 0
        Dim opnvalue As Double = 0
        Dim Rate As Double = 0

        Dim Str As String
        ' These voucher types are dropped from the general movement query. Types 9 and 2 come back
        ' through a second query with their own adjrectype filter, and type 0 is counted
        ' separately as opening stock.
        Dim VchTypeCheck As String = "and vchtype not in (12,13,26,27,30,31,32,39,9,2,0,36)"

        Dim rsOpStk As New ADODB.Recordset

        Str = ""

        ' Only these three methods value a total on-hand quantity. FIFO and method 3 build their
        ' quantities inside their own branches, so opnstock is 0 when either of them starts.
        If ValuationMethod = 1 Or ValuationMethod = 5 Or ValuationMethod = 2 Then

            ' Opening stock is the sum of vchtype 0 rows under the same filters, with no date
            ' bound.
            Str = "select sum(MainQty) as MainOpnStock,sum(v5) as MainOpnAmt from itemparameterdetails where vchtype=0 and  Itemcode=" & ItemCode & "   "

            ' Each non-blank filter appends an equality test. This same block follows every query
            ' in the function and must be kept the same in all of them.
            If Len(Trim(Param1)) > 0 Then Str = Str & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Str = Str & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Str = Str & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Str = Str & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Str = Str & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Str = Str & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Str = Str & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Str = Str & " and LotNo ='" & LotNo & "'"

            If rsOpt.State = ADODB.ObjectStateEnum.adStateOpen Then rsOpt.Close()
            rsOpt.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            If rsOpt.RecordCount > 0 Then
                If IsDBNull(rsOpt.Fields("MainOpnStock").Value) = False Then
                    opnstock = rsOpt.Fields("MainOpnStock").Value
                End If
            End If

            Str = ""
            ' Movements up to and including Dated are added to the opening stock. The first half
            ' takes the general types, minus vouchers whose series code is listed. The second half
            ' takes vchtype 9 and 2 rows whose adjrectype is not 25 or 8. Union all keeps
            ' identical rows instead of merging them. Example: opening 10 plus movements of +5 and
            ' -3 gives opnstock 12.
            Str = Str & "select sum(MainQty) as T_Main from ( "
            Str = Str & "select MainQty from itemparameterdetails where   Itemcode=" & ItemCode & "  and dated <= " & KP_DateQry(Dated, 0) & " " & VchTypeCheck & " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  "

            If Len(Trim(Param1)) > 0 Then Str = Str & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Str = Str & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Str = Str & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Str = Str & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Str = Str & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Str = Str & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Str = Str & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Str = Str & " and LotNo ='" & LotNo & "'"

            Str = Str & " union all "

            Str = Str & "select MainQty from itemparameterdetails where   Itemcode=" & ItemCode & " and dated <= " & KP_DateQry(Dated, 0) & "   and vchtype in (9,2) and adjrectype not in (25,8) "

            If Len(Trim(Param1)) > 0 Then Str = Str & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Str = Str & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Str = Str & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Str = Str & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Str = Str & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Str = Str & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Str = Str & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Str = Str & " and LotNo ='" & LotNo & "'"


            Str = Str & " ) as v "

            If rsOpt.State = ADODB.ObjectStateEnum.adStateOpen Then rsOpt.Close()
            rsOpt.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If rsOpt.RecordCount > 0 Then
                ' A NULL sum means no movement matched, so opnstock stays at the opening figure.
                If IsDBNull(rsOpt.Fields("T_Main").Value) = False Then opnstock = opnstock + rsOpt.Fields("T_Main").Value
            End If

        Else
            opnstock = 0
        End If

        Str = ""

        If ValuationMethod = 1 Then '    Average Rate Card

            ' Method 1 first sets Rate to opening value divided by opening quantity. The division
            ' is skipped when that quantity is NULL or zero.
            Str = "select sum(MainQty) as MQty,Sum(v5) as MAmt from itemparameterdetails where vchtype=0 and Itemcode=" & ItemCode & " "

            If Len(Trim(Param1)) > 0 Then Str = Str & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Str = Str & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Str = Str & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Str = Str & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Str = Str & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Str = Str & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Str = Str & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Str = Str & " and LotNo ='" & LotNo & "'"

            If rsOpt.State = ADODB.ObjectStateEnum.adStateOpen Then rsOpt.Close()
            rsOpt.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            If rsOpt.RecordCount > 0 Then
                Do While Not rsOpt.EOF
                    If IsDBNull(rsOpt.Fields("MQty").Value) = False AndAlso rsOpt.Fields("MQty").Value <> 0 Then
                        Rate = rsOpt.Fields("MAmt").Value / rsOpt.Fields("MQty").Value
                    End If
                    rsOpt.MoveNext()
                Loop
            End If

            ' The latest vchtype 2 row on or before Dated, if one exists, then replaces that rate
            ' with its own V5 divided by MainQty. Example: an opening of 100 for 10 gives 10, and
            ' a later row of 60 for 4 gives 15, so 12 on hand values to 180.
            Str = "select top 1 MainQty ,V5 from itemparameterdetails where Itemcode=" & ItemCode & " and vchtype=2 and dated <= " & KP_DateQry(Dated, 0) & " "

            If Len(Trim(Param1)) > 0 Then Str = Str & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Str = Str & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Str = Str & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Str = Str & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Str = Str & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Str = Str & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Str = Str & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Str = Str & " and LotNo ='" & LotNo & "'"

            Str = Str & " order by dated desc "


            If rsOpt.State = ADODB.ObjectStateEnum.adStateOpen Then rsOpt.Close()
            rsOpt.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            If rsOpt.RecordCount > 0 Then
                Do While Not rsOpt.EOF
                    If IsDBNull(rsOpt.Fields("MainQty").Value) = False Then
                        Rate = rsOpt.Fields("V5").Value / rsOpt.Fields("MainQty").Value
                    End If
                    rsOpt.MoveNext()
                Loop
            End If

            ' A zero Rate leaves opnvalue at 0 instead of multiplying by it.
            If Rate <> 0 Then
                opnvalue = opnstock * Rate
            End If

        ElseIf ValuationMethod = 5 Then

            ' Method 5 multiplies the on-hand quantity by the fixed rate in the item's v31 column.
            ' With no item row, opnvalue stays 0.
            Str = "select v31 from master1 where code=" & ItemCode & " "

            If rsOpt.State = ADODB.ObjectStateEnum.adStateOpen Then rsOpt.Close()
            rsOpt.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            If rsOpt.RecordCount > 0 Then
                Do While Not rsOpt.EOF
                    opnvalue = opnstock * rsOpt.Fields("v31").Value
                    rsOpt.MoveNext()
                Loop
            End If

        ElseIf ValuationMethod = 2 Then    'Last Purchase Rate

            ' Method 2 takes the latest vchtype 9 row on or before Dated. Its quantity is negated
            ' in the division, so a row with MainQty -4 and V5 80 gives a rate of 20.
            Str = "select top 1 MainQty ,V5 from itemparameterdetails where Itemcode=" & ItemCode & " and vchtype=9 and dated <= " & KP_DateQry(Dated, 0) & " "

            If Len(Trim(Param1)) > 0 Then Str = Str & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Str = Str & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Str = Str & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Str = Str & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Str = Str & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Str = Str & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Str = Str & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Str = Str & " and LotNo ='" & LotNo & "'"

            Str = Str & " order by dated desc "


            If rsOpt.State = ADODB.ObjectStateEnum.adStateOpen Then rsOpt.Close()
            rsOpt.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            If rsOpt.RecordCount > 0 Then
                Do While Not rsOpt.EOF
                    If IsDBNull(rsOpt.Fields("MainQty").Value) = False Then
                        Rate = rsOpt.Fields("V5").Value / (rsOpt.Fields("MainQty").Value * -1)
                    End If
                    rsOpt.MoveNext()
                Loop
            End If

            If Rate <> 0 Then
                opnvalue = opnstock * Rate
            End If


        ElseIf ValuationMethod = 0 Then       ' FIFO
            Dim TaxQty2 As Double
            ' FIFO candidates are opening rows and vchtype 2 rows, bounded on vchdate rather than
            ' dated. Vouchers that tran1 marks with adjrectype 25 or 8 on types 9 or 2 are left
            ' out. Rows are read in ascending vchcode, which serves as their arrival order.
            Str = " select MainQty,AltQty,SubQty,v5,vchcode from itemparameterdetails where ItemCode=" & ItemCode & " and vchtype in (2,0) and vchdate <= " & KP_DateQry(Dated, 0) & ""
            Str = Str & "  and  vchcode not in (select vchcode from tran1 where adjrectype in (25,8) and  vchtype in (" & "9" & "," & "2" & ")) "

            If Len(Trim(Param1)) > 0 Then Str = Str & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Str = Str & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Str = Str & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Str = Str & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Str = Str & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Str = Str & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Str = Str & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Str = Str & " and LotNo ='" & LotNo & "'"

            Str = Str & " order by vchcode asc "

            If rsOpStk.State = ADODB.ObjectStateEnum.adStateOpen Then rsOpStk.Close()
            rsOpStk.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            Dim v As Double = 0
            Dim totqty As Double = 0
            Dim ChkQty As Double = 0
            Dim Var As Double = 0
            Dim ChkIf1 As Double = 0
            ' totqty holds the quantity still to be valued, and ChkQty gathers the value. opnstock
            ' counts the quantity taken, and ChkIf1 becomes 1 once a row has been taken whole.
            TaxQty2 = qty
            totqty = qty
            ' With no rows, ChkIf1 and ChkQty stay 0, so the value is 0. If all rows together hold
            ' less than qty, the value is the sum of their v5 amounts.
            If rsOpStk.RecordCount > 0 Then
                Do While Not rsOpStk.EOF
                    ' If no row has been taken yet and this row's MainQty covers TaxQty2, it ends
                    ' the walk. ChkQty then holds that row's per-unit rate.
                    If ChkIf1 = 0 And rsOpStk.Fields("MainQty").Value - TaxQty2 >= 0 Then
                        ChkQty = rsOpStk.Fields("v5").Value / rsOpStk.Fields("MainQty").Value
                        ChkIf1 = 0
                        Exit Do
                    ElseIf rsOpStk.Fields("MainQty").Value - totqty <= 0 And totqty <> 0 Then
                        If ChkIf1 = 0 Then
                            totqty = TaxQty2 - rsOpStk.Fields("MainQty").Value
                            TaxQty2 = rsOpStk.Fields("MainQty").Value
                            ChkIf1 = 1
                        Else
                            totqty = totqty - rsOpStk.Fields("MainQty").Value
                            TaxQty2 = rsOpStk.Fields("MainQty").Value
                        End If
                        Var = (rsOpStk.Fields("v5").Value / rsOpStk.Fields("MainQty").Value * TaxQty2)
                        ChkQty = ChkQty + Var
                        opnstock = opnstock + rsOpStk.Fields("MainQty").Value
                        ChkIf1 = 1
                    ElseIf rsOpStk.Fields("MainQty").Value - totqty >= 0 And totqty <> 0 Then
                        opnstock = opnstock + rsOpStk.Fields("MainQty").Value
                        totqty = rsOpStk.Fields("v5").Value / rsOpStk.Fields("MainQty").Value * totqty
                        ChkQty = ChkQty + totqty
                        totqty = 0
                        ChkIf1 = 1
                    End If
                    rsOpStk.MoveNext()
                Loop
            End If
            ' ChkIf1 0 means one covering row gave a rate; otherwise ChkQty holds the summed value.
            If ChkIf1 = 0 Then opnvalue = ChkQty * qty Else opnvalue = ChkQty
        ElseIf ValuationMethod = 3 Then
            Str = ""
            ' Method 3 keeps a running average pool seeded from the opening rows. balqty_I is the
            ' running balance, and open_qty and open_amt are the quantity and amount the average
            ' rests on.
            Str = Str & "select sum(MainQty) as MainOpnStock,sum(v5) as OpnValue from itemparameterdetails where  ItemCode=" & ItemCode & "  and vchtype=0 "

            If Len(Trim(Param1)) > 0 Then Str = Str & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Str = Str & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Str = Str & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Str = Str & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Str = Str & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Str = Str & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Str = Str & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Str = Str & " and LotNo='" & LotNo & "'"

            If rsOpt.State = ADODB.ObjectStateEnum.adStateOpen Then rsOpt.Close()
            rsOpt.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            Dim balqty_I As Double = 0
            Dim open_amt As Double = 0
            Dim open_qty As Double = 0
            Dim trans_qty As Double = 0

            If rsOpt.RecordCount > 0 Then
                If IsDBNull(rsOpt.Fields("MainOpnStock").Value) = False Then
                    balqty_I = rsOpt.Fields("MainOpnStock").Value
                End If
                If IsDBNull(rsOpt.Fields("MainOpnStock").Value) = False Then
                    open_qty = rsOpt.Fields("MainOpnStock").Value
                End If
                If IsDBNull(rsOpt.Fields("OpnValue").Value) = False Then
                    open_amt = rsOpt.Fields("OpnValue").Value
                End If
            End If

            ' These are the same movements as the on-hand total, but grouped per voucher so each
            ' voucher moves the pool once. They are applied in date, voucher number and code
            ' order.
            Str = "select dated,vchcode,vchno,vchtype"
            Str = Str & ",sum(MainQty) as T_Main,sum(V5) as T_Total from ("
            Str = Str & " select dated,vchcode,vchno,vchtype"
            Str = Str & ",MainQty,V5 from itemparameterdetails where   ItemCode=" & ItemCode & "  and dated <= " & KP_DateQry(Dated, 0) & " " & VchTypeCheck & "  and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  "

            If Len(Trim(Param1)) > 0 Then Str = Str & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Str = Str & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Str = Str & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Str = Str & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Str = Str & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Str = Str & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Str = Str & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Str = Str & " and LotNo='" & LotNo & "'"

            Str = Str & " union all "

            Str = Str & " select dated,vchcode,vchno,vchtype"
            Str = Str & ",MainQty,V5 from itemparameterdetails where   ItemCode=" & ItemCode & " and dated <= " & KP_DateQry(Dated, 0) & "  and vchtype in (9,2) and adjrectype not in (25,8) "

            If Len(Trim(Param1)) > 0 Then Str = Str & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then Str = Str & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then Str = Str & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then Str = Str & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then Str = Str & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then Str = Str & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then Str = Str & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then Str = Str & " and LotNo='" & LotNo & "'"

            Str = Str & " ) as v group by dated,vchcode,vchno,vchtype order by dated,vchno,vchcode"

            If rsOpt.State = ADODB.ObjectStateEnum.adStateOpen Then rsOpt.Close()
            rsOpt.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            Dim costperqty As Double = 0
            Dim pval As Double = 0

            Do While Not rsOpt.EOF
                pval = 0
                If IsDBNull(rsOpt.Fields("T_Main").Value) = False Then
                    trans_qty = rsOpt.Fields("T_Main").Value
                End If
                If IsDBNull(rsOpt.Fields("T_Total").Value) = False Then
                    pval = rsOpt.Fields("T_Total").Value
                End If

                ' The balance always moves by the voucher's quantity before the pool is adjusted.
                balqty_I = balqty_I + trans_qty

                ' For an inward voucher, its value is normally added to the pool. Types 9 and 3
                ' add no value of their own; they rescale the pool to the new balance at the
                ' current cost per unit, or at the last costperqty when open_qty is 0.
                If trans_qty > 0 Then

                    ' When both pool quantity and amount are negative, the pool restarts at this
                    ' voucher's cost per unit times the new balance. For types 9 and 3 the pool
                    ' amount is used in place of the voucher's value.
                    If open_qty < 0 And open_amt < 0 Then
                        If rsOpt.Fields("vchtype").Value = 9 Or rsOpt.Fields("vchtype").Value = 3 Then
                            open_amt = open_amt
                        Else
                            open_amt = pval
                        End If

                        open_amt = (open_amt / trans_qty) * balqty_I
                    Else
                        If rsOpt.Fields("vchtype").Value = 9 Or rsOpt.Fields("vchtype").Value = 3 Then

                            open_amt = open_amt
                            If open_qty <> 0 Then open_amt = open_amt / open_qty * balqty_I Else open_amt = costperqty * balqty_I
                        Else
                            open_amt = open_amt + pval
                        End If
                    End If

                    open_qty = balqty_I
                Else
                    ' For an outward voucher, the cost per unit is fixed from the pool before the
                    ' quantity changes, and the pool is then revalued at the new balance, so
                    ' issues leave the average unchanged. Example: 20 for 400 then -5 gives 20 per
                    ' unit and 15 for 300. A pool with negative quantity and amount is left
                    ' untouched.
                    If open_qty < 0 And open_amt < 0 Then
                        open_amt = open_amt
                    Else
                        If open_qty <> 0 Then
                            costperqty = open_amt / open_qty
                        End If
                        open_qty = balqty_I
                        open_amt = costperqty * balqty_I
                    End If
                End If

                ' The amount is negated so its sign follows a negative balance.
                If balqty_I < 0 And open_amt > 0 Then open_amt = open_amt * -1

                rsOpt.MoveNext()
            Loop

            ' The pool amount after the last voucher is the value. With no vouchers it is the
            ' opening amount.
            opnvalue = open_amt

        End If

        ' Both recordsets are closed whatever branch ran; only the FIFO branch opens rsOpStk.
        If rsOpStk.State = ADODB.ObjectStateEnum.adStateOpen Then rsOpStk.Close()
        If rsOpt.State = ADODB.ObjectStateEnum.adStateOpen Then rsOpt.Close()

        ' A method number with no branch above reaches this point with opnvalue 0. Both arms pass
        ' through KPCurrencyFormat with 2.
        If opnvalue <> 0 Then
            ItemParamCostingValueWithoutMC = KPCurrencyFormat(opnvalue, 2)
        Else
            ItemParamCostingValueWithoutMC = KPCurrencyFormat(0, 2)
        End If

    End Function


#End Region


End Class
