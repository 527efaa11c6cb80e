' Returns a cost rate for an item at one location on a given date, using item-parameter voucher
' rows from the financial-year ADO connection. The costing method comes from a global
' configuration row, and an item-level flag on master1 can replace it. The method selects one
' branch: last purchase (1), last row of voucher type 9 (2), a first-in walk over receipt rows
' (0), a running weighted average (3), or the item's stored rate on master1 (5). Each branch uses
' the same optional filters on parameter, batch, BCN and lot values. All branches leave their
' figure in Rate_Val, which is formatted once at the end.
Imports System.Data.SqlClient
Imports ADODB
Partial Public Class MasterService


    ''' <summary>
    ''' Para1 to Para5, batch, BCN and lot columns are filtered only when the matching argument is
    ''' not blank after trimming. vchcode is accepted but never read.
    ''' </summary>
    Public Function ItemParamCosting(ByVal ItemCode As Long, ByVal MCCode As Long, ByVal Dated As Date, ByVal qty As Double, ByVal Param1 As String, ByVal Param2 As String, ByVal Param3 As String, ByVal Param4 As String, ByVal Param5 As String, Optional ByVal vchcode As Double = 0, Optional ByVal BatchNo As String = "", Optional ByVal BCN As String = "", Optional ByVal LotNo As String = "") As Double

        ' Stays 0 when neither the configuration row nor the item override supplies a value, so
        ' the first-in branch is the default.
        Dim CostMethod As Integer = 0
        Dim RsDB As ADODB.Recordset
        Dim sqlText As String
        Dim rsDB1 As ADODB.Recordset
        Dim FIFO_LOOP As Double
        Dim FIFO_OPQTY As Double
        Dim FIFO_OPValue As Double
        Dim FIFo_PerValue As Double
        Dim FIFO_qty As Double, FIFO_Value As Double
        Dim Rate_Main As Double, Rate_Alt As Double, Rate_Sub As Double, Rate_Val As Double
        Dim TR_QTY As Double, TR_BAL As Double
        Dim FIFO_REC_QTY_VALUE As Double, FIFO_REC_VCHCODE As Double
        Dim FIFO_REC_PEND_QTY As Double, PEND_QTY_STATUS As Double
        Dim FIFO_PEND_QTY As Double, FIFO_PEND_VALUE As Double
        Dim FIFO_RTV_PEND_QTY As Double, RTV_STATUS As Double
        Dim Weighted_AVGCost As Double
        Dim WAC_Value As Double, WAC_Qty As Double
        Dim Other_Track_vchtype As String, Other_Track_vchtype1 As String
        Dim W_TDQTY As Double, TDQTY As Double, TOTPQTY As Double
        Dim TPQTY As Double, W_TDVALUE As Double
        Try

        sqlText = "Select v1 FROM Configuration2 where masterCode = 6 and MasterType = 6"

        RsDB = New ADODB.Recordset
        ' A client-side cursor lets RecordCount report the real row count, and every branch below
        ' relies on that count to decide whether any rows came back.
        RsDB.CursorLocation = CursorLocationEnum.adUseClient
        If RsDB.State = ObjectStateEnum.adStateOpen Then RsDB.Close()
        RsDB.Open(sqlText, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        ' With no configuration row, CostMethod keeps its default of 0.
        If RsDB.RecordCount > 0 Then
            CostMethod = RsDB.Fields("v1").Value
        End If

        ' ItemCode is a Long, so it is joined into the SQL text without quoting.
        sqlText = "Select b23,v56 FROM master1 where code = " & ItemCode & ""

        If RsDB.State = ObjectStateEnum.adStateOpen Then RsDB.Close()
        RsDB.Open(sqlText, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        If RsDB.RecordCount > 0 Then
            ' Only items whose b23 is -1 carry their own method in v56, and that value replaces
            ' the global one.
            If RsDB.Fields("b23").Value = -1 Then
                CostMethod = RsDB.Fields("v56").Value
            End If
        End If

        Rate_Main = 0
        Rate_Alt = 0
        Rate_Sub = 0
        FIFO_OPQTY = 0
        FIFO_OPValue = 0
        FIFo_PerValue = 0
        FIFO_REC_QTY_VALUE = 0
        FIFO_PEND_QTY = 0
        FIFO_PEND_VALUE = 0
        FIFO_RTV_PEND_QTY = 0
        PEND_QTY_STATUS = 0
        TOTPQTY = 0
        RTV_STATUS = 0
        Rate_Val = 0
        TR_BAL = 0
        FIFO_REC_VCHCODE = 0
        TR_QTY = 0
        W_TDVALUE = 0
        Other_Track_vchtype = ""

        ' Each apostrophe in the string filters is doubled because these values are placed inside
        ' single-quoted SQL literals in every query below. For example, O'Neil becomes O''Neil.
        Param1 = Replace(Param1, "'", "''")
        Param2 = Replace(Param2, "'", "''")
        Param3 = Replace(Param3, "'", "''")
        Param4 = Replace(Param4, "'", "''")
        Param5 = Replace(Param5, "'", "''")
        BatchNo = Replace(BatchNo, "'", "''")
        BCN = Replace(BCN, "'", "''")
        LotNo = Replace(LotNo, "'", "''")

        ' Sums MainQty over voucher types 9 and 3 up to the date, leaving out vouchers that tran1
        ' marks with adjrectype 25 or 8. The first-in branch subtracts this total from qty. The
        ' other branches compute it but do not use it.
        sqlText = " select sum(MainQty) as mq from itemparameterdetails where Itemcode=" & ItemCode & " and vchtype in (9,3) and vchdate <= " & KP_DateQry(Dated, 0) & ""

        sqlText = sqlText & " and mastercode1=" & MCCode & " and  vchcode not in (select vchcode from tran1 where adjrectype in (25,8) and " & _
                        " vchtype in (" & 9 & "," & 2 & ")) "

        ' Each filter is appended only when its argument has text, so a blank argument matches all
        ' values of that column.
        If Len(Trim(Param1)) > 0 Then sqlText = sqlText & " and para1='" & Param1 & "' "
        If Len(Trim(Param2)) > 0 Then sqlText = sqlText & " and Para2='" & Param2 & "' "
        If Len(Trim(Param3)) > 0 Then sqlText = sqlText & " and Para3='" & Param3 & "' "
        If Len(Trim(Param4)) > 0 Then sqlText = sqlText & " and Para4='" & Param4 & "' "
        If Len(Trim(Param5)) > 0 Then sqlText = sqlText & " and Para5='" & Param5 & "' "
        If Len(Trim(BatchNo)) > 0 Then sqlText = sqlText & " and batchno='" & BatchNo & "' "
        If Len(Trim(BCN)) > 0 Then sqlText = sqlText & " and bcn='" & BCN & "'"
        If Len(Trim(LotNo)) > 0 Then sqlText = sqlText & " and LotNo ='" & LotNo & "'"

        rsDB1 = New ADODB.Recordset
        rsDB1.CursorLocation = CursorLocationEnum.adUseClient
        If rsDB1.State = ObjectStateEnum.adStateOpen Then rsDB1.Close()
        rsDB1.Open(sqlText, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        FIFO_REC_PEND_QTY = 0
        ' A SUM over no rows still returns one row holding NULL, so the DBNull check keeps the
        ' pending quantity at 0.
        If rsDB1.RecordCount > 0 Then
            If IsDBNull(rsDB1.Fields("mq").Value) = False Then
                FIFO_REC_PEND_QTY = rsDB1.Fields("mq").Value
            End If
        End If


        ' Method 1 takes the rate from the latest purchase row (vchtype 2) on or before the date.
        If CostMethod = 1 Then
            sqlText = " select top 1 MainQty,AltQty,SubQty,v5 from itemparameterdetails where ItemCode=" & ItemCode & " and vchtype=2 and vchdate <= " & KP_DateQry(Dated, 0) & ""

            sqlText = sqlText & " and mastercode1=" & MCCode & " and  vchcode not in (select vchcode from tran1 where adjrectype in (25,8) and " & _
                            " vchtype in (" & 9 & "," & 2 & ")) "

            If Len(Trim(Param1)) > 0 Then sqlText = sqlText & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then sqlText = sqlText & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then sqlText = sqlText & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then sqlText = sqlText & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then sqlText = sqlText & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then sqlText = sqlText & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then sqlText = sqlText & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then sqlText = sqlText & " and LotNo ='" & LotNo & "'"

            ' Combined with top 1, the descending date order keeps only the most recent row, so
            ' the loop runs at most once.
            sqlText = sqlText & " order by vchdate desc "

            If rsDB1.State = ObjectStateEnum.adStateOpen Then rsDB1.Close()
            rsDB1.Open(sqlText, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If rsDB1.RecordCount > 0 Then

                Do While rsDB1.EOF = False

                    If IsDBNull(rsDB1.Fields("MainQty").Value) = False Then
                        ' The unit rate is the row value divided by its quantity, e.g. v5 1500
                        ' over MainQty 10 gives 150.
                        Rate_Main = CDbl(rsDB1.Fields("v5").Value) / CDbl(rsDB1.Fields("MainQty").Value)
                    End If
                    If IsDBNull(rsDB1.Fields("AltQty").Value) = False Then
                        Rate_Alt = CDbl(rsDB1.Fields("v5").Value) / CDbl(rsDB1.Fields("AltQty").Value)
                    End If
                    If IsDBNull(rsDB1.Fields("SubQty").Value) = False Then
                        Rate_Sub = CDbl(rsDB1.Fields("v5").Value) / CDbl(rsDB1.Fields("SubQty").Value)
                    End If

                    rsDB1.MoveNext()

                Loop
            End If
            ' This branch returns the total value qty × rate, not a unit rate. For example, qty 4
            ' at rate 150 gives 600. When no rate was found it falls back to FIFO_PEND_VALUE,
            ' which is 0 at this point.
            If Not Rate_Main = 0 Then
                Rate_Val = qty * Rate_Main
            Else
                Rate_Val = FIFO_PEND_VALUE
            End If


        ElseIf CostMethod = 5 Then

            ' Method 5 reads the rate stored in v31 on the item's master row, with no date or
            ' parameter filter.
            sqlText = "select v31 from master1 where code=" & ItemCode & " "

            If rsDB1.State = ObjectStateEnum.adStateOpen Then rsDB1.Close()
            rsDB1.Open(sqlText, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If rsDB1.RecordCount > 0 Then
                ' If several rows came back, the last one read decides Rate_Val.
                Do While rsDB1.EOF = False
                    Rate_Val = rsDB1.Fields("v31").Value
                    rsDB1.MoveNext()
                Loop
            End If

        ElseIf CostMethod = 2 Then
            ' Method 2 mirrors method 1 but uses the latest vchtype 9 row.
            sqlText = " select top 1 MainQty,AltQty,SubQty,v5 from itemparameterdetails where ItemCode=" & ItemCode & " and vchtype=9 and vchdate <= " & KP_DateQry(Dated, 0) & ""

            sqlText = sqlText & " and mastercode1=" & MCCode & " and  vchcode not in (select vchcode from tran1 where adjrectype in (25,8) and " & _
                    " vchtype in (" & 9 & "," & 2 & ")) "

            If Len(Trim(Param1)) > 0 Then sqlText = sqlText & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then sqlText = sqlText & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then sqlText = sqlText & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then sqlText = sqlText & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then sqlText = sqlText & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then sqlText = sqlText & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then sqlText = sqlText & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then sqlText = sqlText & " and LotNo ='" & LotNo & "'"

            sqlText = sqlText & " order by vchdate desc "

            If rsDB1.State = ObjectStateEnum.adStateOpen Then rsDB1.Close()
            rsDB1.Open(sqlText, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If rsDB1.RecordCount > 0 Then
                Do While rsDB1.EOF = False

                    If IsDBNull(rsDB1.Fields("MainQty").Value) = False Then
                        ' The quantity is negated before dividing, so a row with MainQty -10 and
                        ' v5 500 gives a rate of 50.
                        Rate_Main = CDbl(rsDB1.Fields("v5").Value) / CDbl(rsDB1.Fields("MainQty").Value * -1)
                    End If
                    If IsDBNull(rsDB1.Fields("AltQty").Value) = False Then
                        Rate_Alt = CDbl(rsDB1.Fields("v5").Value) / CDbl(rsDB1.Fields("AltQty").Value * -1)
                    End If
                    If IsDBNull(rsDB1.Fields("SubQty").Value) = False Then
                        Rate_Sub = CDbl(rsDB1.Fields("v5").Value) / CDbl(rsDB1.Fields("SubQty").Value * -1)
                    End If

                    rsDB1.MoveNext()

                Loop
            End If
            If Not Rate_Main = 0 Then
                Rate_Val = qty * Rate_Main
            Else
                Rate_Val = FIFO_PEND_VALUE
            End If

        ElseIf CostMethod = 0 Then

            ' Method 0 reads receipt-side rows for voucher types 3, 2, 5, 8, 6, 4 and 0 (opening).
            ' These rows are then consumed in voucher-code order.
            sqlText = " select ItemSrno,MainQty,AltQty,SubQty,v5,vchcode from itemparameterdetails where ItemCode=" & ItemCode & " and vchtype in (" & _
               3 & "," & 2 & "," & 5 & " ," & 8 & "," & 6 & "," & 4 & ",0) and vchdate <= " & KP_DateQry(Dated, 0) & ""

            sqlText = sqlText & " and mastercode1=" & MCCode & " and  vchcode not in (select vchcode from tran1 where adjrectype in (25,8) and " & _
                                       " vchtype in (" & 9 & "," & 2 & ")) "

            If Len(Trim(Param1)) > 0 Then sqlText = sqlText & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then sqlText = sqlText & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then sqlText = sqlText & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then sqlText = sqlText & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then sqlText = sqlText & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then sqlText = sqlText & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then sqlText = sqlText & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then sqlText = sqlText & " and LotNo ='" & LotNo & "'"

            ' Ascending vchcode sets the order in which stock is drawn, so lower voucher codes are
            ' costed first.
            sqlText = sqlText & " order by vchcode asc "

            If rsDB1.State = ObjectStateEnum.adStateOpen Then rsDB1.Close()
            rsDB1.Open(sqlText, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            Dim FIFO_QTY_HALF As Double = 0
            Dim FIFO_qty_Temp As Double = 0
            Dim FIFO_Value_Temp As Double = 0

            FIFO_Value = 0
            FIFO_LOOP = 0

            ' The quantity to cost is qty minus the pending total from the 9/3 sum. FIFO_qty_Temp
            ' tracks how much is still uncovered while rows are walked.
            FIFO_qty = qty + (FIFO_REC_PEND_QTY * -1)

            FIFO_qty_Temp = qty + (FIFO_REC_PEND_QTY * -1)

            If rsDB1.RecordCount > 0 Then

                Do While rsDB1.EOF = False
                    ' Rows with ItemSrno of 1000 or more are skipped, although the cursor still
                    ' advances past them.
                    If rsDB1.Fields("ItemSrno").Value < 1000 Then

                        ' Before any partial row, a row that alone covers FIFO_qty ends the walk
                        ' and returns that row's unit rate, e.g. v5 2400 over MainQty 20 gives
                        ' 120. After the first partial row, later rows go to the branches below.
                        If FIFO_LOOP = 0 And CDbl(rsDB1.Fields("MainQty").Value) - FIFO_qty >= 0 Then


                            FIFO_Value = CDbl(rsDB1.Fields("v5").Value) / CDbl(rsDB1.Fields("MainQty").Value)
                            FIFO_LOOP = 0
                            Exit Do

                        ElseIf CDbl(rsDB1.Fields("MainQty").Value) - FIFO_qty_Temp <= 0 And FIFO_qty_Temp <> 0 Then
                            ' This branch runs when the row is fully used up by the remaining
                            ' need. On the first such row, the remainder is the target minus this
                            ' row. The quantity valued is MainQty plus the pending total, because
                            ' MainQty - (pend × -1) is MainQty + pend.
                            If FIFO_LOOP = 0 Then
                                FIFO_qty_Temp = FIFO_qty - CDbl(rsDB1.Fields("MainQty").Value)
                                FIFO_qty = CDbl(rsDB1.Fields("MainQty").Value) - (FIFO_REC_PEND_QTY * -1)
                                FIFO_LOOP = 1
                            Else
                                ' On later rows the whole row quantity is valued and taken off the
                                ' remainder.
                                FIFO_qty_Temp = FIFO_qty_Temp - CDbl(rsDB1.Fields("MainQty").Value)
                                FIFO_qty = rsDB1.Fields("MainQty").Value
                            End If

                            ' The row's unit rate times the quantity taken from it. For example,
                            ' MainQty 20 with v5 2000 and 20 taken adds 2000.
                            FIFO_Value_Temp = CDbl(rsDB1.Fields("v5").Value) / CDbl(rsDB1.Fields("MainQty").Value) * FIFO_qty


                            FIFO_Value = FIFO_Value + FIFO_Value_Temp
                            ' TR_BAL totals the full quantities of the rows touched. The final
                            ' division uses it when less stock was found than requested.
                            TR_BAL += rsDB1.Fields("MainQty").Value
                            FIFO_LOOP = 1
                        ElseIf CDbl(rsDB1.Fields("MainQty").Value) - FIFO_qty_Temp >= 0 And FIFO_qty_Temp <> 0 Then

                            ' The row covers what is still needed, so only the remainder is valued
                            ' at this row's rate. FIFO_qty_Temp then drops to 0, and no later row
                            ' matches any branch.
                            TR_BAL = TR_BAL + rsDB1.Fields("MainQty").Value

                            ' Worked case: qty 30 with no pending total. A row of 20 at 100 adds
                            ' 2000 and leaves 10. The next row, 25 at 120, takes 10 and adds 1200,
                            ' giving FIFO_Value 3200 and TR_BAL 45.
                            FIFO_qty_Temp = CDbl(rsDB1.Fields("v5").Value) / CDbl(rsDB1.Fields("MainQty").Value) * FIFO_qty_Temp
                            FIFO_Value = FIFO_Value + FIFO_qty_Temp
                            FIFO_qty_Temp = 0
                            FIFO_LOOP = 1
                        End If

                    End If
                    rsDB1.MoveNext()
                Loop

            End If

            ' FIFO_LOOP 0 means either that one row covered everything, so FIFO_Value is already a
            ' unit rate, or that no row matched, so FIFO_Value is 0.
            If FIFO_LOOP = 0 Then
                Rate_Val = FIFO_Value
            ElseIf FIFO_LOOP = 1 Then
                ' The accumulated value is divided by the smaller of rows touched or qty. In the
                ' worked case TR_BAL 45 is not below 30, so the rate is 3200 / 30, about 106.67.
                If TR_BAL < qty Then
                    Rate_Val = FIFO_Value / TR_BAL
                Else
                    Rate_Val = FIFO_Value / qty
                End If
            End If

        ElseIf CostMethod = 3 Then

            ' Method 3 builds a running weighted average. This list excludes opening rows (0) and
            ' types 9 and 2, along with the other listed types, from the main movement query.
            ' Types 9 and 2 are brought back separately below.
            Other_Track_vchtype1 = " and vchtype not in (0,12,13,26,27,30,31,32,39,9,2,36) "
            Other_Track_vchtype = ""
            ' The opening quantity and value come from vchtype 0 rows with no date limit.
            ' Other_Track_vchtype is empty here, so it adds nothing to the front of the SQL.
            sqlText = Other_Track_vchtype & "select sum(MainQty) as MainOpnStock,sum(v5) as OpnValue from itemparameterdetails where ItemCode=" & ItemCode & " and mastercode1=" & MCCode & " and vchtype=0  "


            If Len(Trim(Param1)) > 0 Then sqlText = sqlText & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then sqlText = sqlText & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then sqlText = sqlText & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then sqlText = sqlText & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then sqlText = sqlText & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then sqlText = sqlText & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then sqlText = sqlText & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then sqlText = sqlText & " and LotNo='" & LotNo & "'"

            If rsDB1.State = ObjectStateEnum.adStateOpen Then rsDB1.Close()
            rsDB1.Open(sqlText, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            TDQTY = 0
            Weighted_AVGCost = 0
            W_TDQTY = 0
            WAC_Qty = 0
            WAC_Value = 0
            TPQTY = 0


            ' The opening quantity seeds both the running balance W_TDQTY and the quantity WAC_Qty
            ' behind the current value. The opening value seeds WAC_Value.
            If rsDB1.RecordCount > 0 Then
                If IsDBNull(rsDB1.Fields("MainOpnStock").Value) = False Then
                    W_TDQTY = rsDB1.Fields("MainOpnStock").Value
                End If
                If IsDBNull(rsDB1.Fields("MainOpnStock").Value) = False Then
                    WAC_Qty = rsDB1.Fields("MainOpnStock").Value
                End If
                If IsDBNull(rsDB1.Fields("OpnValue").Value) = False Then
                    WAC_Value = rsDB1.Fields("OpnValue").Value
                End If
            End If


            ' The inner union returns movement rows up to the date. Rows whose voucher in tran1
            ' belongs to the listed series codes are left out.
            sqlText = "select vchdate,vchcode,vchno,vchtype,itemsrno"
            sqlText = sqlText & ",sum(MainQty) as T_Main,sum(v5) as T_Total from ("
            sqlText = sqlText & " select vchdate,vchcode,vchno,vchtype,itemsrno"
            sqlText = sqlText & ",MainQty,v5 from itemparameterdetails where ItemCode=" & ItemCode & " and mastercode1=" & MCCode & "  and vchdate <= " & KP_DateQry(Dated, 0) & " " & Other_Track_vchtype1 & " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)) "


            If Len(Trim(Param1)) > 0 Then sqlText = sqlText & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then sqlText = sqlText & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then sqlText = sqlText & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then sqlText = sqlText & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then sqlText = sqlText & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then sqlText = sqlText & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then sqlText = sqlText & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then sqlText = sqlText & " and LotNo='" & LotNo & "'"

            ' The second half adds types 9 and 2 unless their adjrectype is 25 or 8, matching the
            ' exclusion used by the other branches.
            sqlText = sqlText & " union all "
            sqlText = sqlText & " select vchdate,vchcode,vchno,vchtype,itemsrno"
            sqlText = sqlText & ",MainQty,v5 from itemparameterdetails where ItemCode=" & ItemCode & " and mastercode1=" & MCCode & " and vchdate <= " & KP_DateQry(Dated, 0) & " and vchtype in (9,2) and adjrectype not in (25,8) "

            If Len(Trim(Param1)) > 0 Then sqlText = sqlText & " and para1='" & Param1 & "' "
            If Len(Trim(Param2)) > 0 Then sqlText = sqlText & " and Para2='" & Param2 & "' "
            If Len(Trim(Param3)) > 0 Then sqlText = sqlText & " and Para3='" & Param3 & "' "
            If Len(Trim(Param4)) > 0 Then sqlText = sqlText & " and Para4='" & Param4 & "' "
            If Len(Trim(Param5)) > 0 Then sqlText = sqlText & " and Para5='" & Param5 & "' "
            If Len(Trim(BatchNo)) > 0 Then sqlText = sqlText & " and batchno='" & BatchNo & "' "
            If Len(Trim(BCN)) > 0 Then sqlText = sqlText & " and bcn='" & BCN & "'"
            If Len(Trim(LotNo)) > 0 Then sqlText = sqlText & " and LotNo='" & LotNo & "'"

            ' Rows are grouped per voucher line, so each loop step sees one net quantity and
            ' value. They are processed in date, voucher number, voucher code and serial order.
            sqlText = sqlText & " ) as v group by vchdate,vchcode,vchno,vchtype,itemsrno order by vchdate,vchno,vchcode,itemsrno"

            If rsDB1.State = ObjectStateEnum.adStateOpen Then rsDB1.Close()
            rsDB1.Open(sqlText, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            ' Each row changes the running balance. Inward rows adjust the carried value, and
            ' outward rows revalue the remaining balance at the current average.
            Do While rsDB1.EOF = False
                TPQTY = 0
                If IsDBNull(rsDB1.Fields("T_Main").Value) = False Then
                    TDQTY = rsDB1.Fields("T_Main").Value
                End If
                If IsDBNull(rsDB1.Fields("T_Total").Value) = False Then
                    TPQTY = rsDB1.Fields("T_Total").Value
                End If

                ' W_TDQTY is the stock balance after this row, whether the row is inward
                ' (positive) or outward (negative).
                W_TDQTY = W_TDQTY + TDQTY


                If TDQTY > 0 Then

                    ' When both quantity and value are negative, the row's value (or the carried
                    ' value for types 9 and 3) is scaled by balance over row quantity.
                    If WAC_Qty < 0 And WAC_Value < 0 Then

                        If rsDB1.Fields("vchtype").Value = 9 Or rsDB1.Fields("vchtype").Value = 3 Then
                            WAC_Value = WAC_Value
                        Else
                            WAC_Value = TPQTY
                        End If
                        WAC_Value = WAC_Value / TDQTY * W_TDQTY

                    Else

                        ' Inward types 9 and 3 add no value of their own; the new balance is
                        ' revalued at the existing average. For example, 1000 over 10 with a
                        ' return of 2 gives 1000 / 10 × 12 = 1200.
                        If rsDB1.Fields("vchtype").Value = 9 Or rsDB1.Fields("vchtype").Value = 3 Then
                            WAC_Value = WAC_Value
                            If WAC_Qty <> 0 Then
                                WAC_Value = WAC_Value / WAC_Qty * W_TDQTY
                            Else
                                WAC_Value = Weighted_AVGCost * W_TDQTY
                            End If
                        Else
                            ' Other inward rows add their own value. For example, 10 at 1000 plus
                            ' a receipt of 10 worth 1500 gives 2500 for 20.
                            WAC_Value = WAC_Value + TPQTY
                        End If
                    End If
                    WAC_Qty = W_TDQTY
                Else

                    If WAC_Qty < 0 And WAC_Value < 0 Then
                        WAC_Value = WAC_Value

                    Else
                        ' Outward rows first fix the average from the value and quantity before
                        ' the movement, then value the new balance at it. For example, 2500 / 20 =
                        ' 125, and after issuing 5 the value is 125 × 15 = 1875. A zero WAC_Qty
                        ' keeps the previous average.
                        If WAC_Qty <> 0 Then
                            Weighted_AVGCost = WAC_Value / WAC_Qty
                        End If
                        WAC_Qty = W_TDQTY
                        WAC_Value = (Weighted_AVGCost * W_TDQTY)
                    End If

                End If

                ' The value's sign is kept in step with a negative stock balance.
                If W_TDQTY < 0 And WAC_Value > 0 Then
                    WAC_Value = WAC_Value * -1
                End If

                rsDB1.MoveNext()
            Loop

            ' The rate is value over closing balance, so the example above returns 1875 / 15 =
            ' 125.
            If Not W_TDQTY = 0 Then
                Rate_Val = (WAC_Value / W_TDQTY)
            End If


            ' With a zero balance no division is possible, and the carried value itself becomes
            ' the result.
            If W_TDQTY = 0 Then
                Rate_Val = WAC_Value
            End If

            ' A negative weighted-average rate is reported as 0.
            If Rate_Val < 0 Then Rate_Val = 0

        End If

        ' The value left in Rate_Val by the chosen branch is passed through KPCurrencyFormat with
        ' 2 before being returned. A CostMethod outside 0, 1, 2, 3 and 5 leaves Rate_Val at 0 and
        ' returns the formatted 0.
        If Not Rate_Val = 0 Then
            ItemParamCosting = NumToWords.KPCurrencyFormat(Rate_Val, 2)
        Else
            ItemParamCosting = NumToWords.KPCurrencyFormat(0, 2)
        End If
        Finally
            ' There is no Catch, so a query or conversion error still propagates to the caller,
            ' but only after both recordsets are closed here.
            If RsDB IsNot Nothing AndAlso RsDB.State = ObjectStateEnum.adStateOpen Then RsDB.Close()
            If rsDB1 IsNot Nothing AndAlso rsDB1.State = ObjectStateEnum.adStateOpen Then rsDB1.Close()
        End Try




    End Function

End Class
