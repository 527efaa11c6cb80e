' Reads accounting and stock tables through ADODB on the shared connection KP_DBFY_Conn to answer
' two lookups: the group number of an opening 'New Ref.' reference, and a per-unit cost for an
' item under an MCCode as of a date. Both functions build their SQL by string concatenation and
' check RecordCount before reading any field. The cost function picks one of five valuation
' methods by number. Each branch runs its own queries in a fixed order, and later results override
' earlier ones. Neither function writes to the database.
Imports ADODB
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum
Partial Public Class MasterService
  Dim _JobProcessing As Boolean


  Dim ErrorCountReuse As Integer
  Dim LastMasterName As String
  Dim LastMasterCode As Long
  Public udtAccBalanceDetails As udtAccBalance

  Dim dd As udtVchSetting

  ''' <summary>
  ''' Returns the refgrp of the masteropening 'New Ref.' row that matches the reference number,
  ''' party and currency, or 0 when no row matches; when several rows match, the first row read
  ''' wins. Apostrophes in tempRefNo are doubled so the value stays inside its SQL string literal,
  ''' while the two Long codes are concatenated as numbers.
  ''' </summary>
  Function getAdjustmentRefGrp(ByVal tempRefNo As String, ByVal tempPartyCode As Long, ByVal tempCurrCode As Long) As Long
    getAdjustmentRefGrp = 0
    Dim Sql As String
    Dim KP_TmpRefRS As New ADODB.Recordset
    Dim KP_TempAdjustmentRS As New ADODB.Recordset
    With KP_TmpRefRS
      .CursorLocation = ADODB.CursorLocationEnum.adUseClient
    End With
    ' A client-side cursor makes RecordCount an exact row count, which the check after the open
    ' relies on.
    With KP_TempAdjustmentRS
      .CursorLocation = ADODB.CursorLocationEnum.adUseClient
    End With
    Sql = "select refgrp from masteropening where refno='" & Replace(tempRefNo, "'", "''") & "' and mastercode=" & tempPartyCode & " and method='New Ref.' and currcode=" & tempCurrCode & ""
    With KP_TempAdjustmentRS
      If .State = 1 Then .Close()
      .Open(Sql, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
    End With
    If KP_TempAdjustmentRS.RecordCount > 0 Then
      getAdjustmentRefGrp = KP_TempAdjustmentRS.Fields("refgrp").Value
    End If
    KP_TempAdjustmentRS.Close()
  End Function

  ''' <summary>
  ''' Returns a per-unit cost for ItemCode within MCCode for movements up to and including Dated.
  ''' StkValueMethod chooses the method, as the branch comments label them: 1 last price, 5 last
  ''' purchase, 2 item average price, 0 FIFO, 3 average stock. Any other method value leaves
  ''' dblAvgPrice at 0, so the result is the formatted zero. Every query reuses the module recordset
  ''' KP_DBFY_Rs, which is closed before each reopen because ADO refuses to open a recordset that is
  ''' already open.
  ''' </summary>
  Public Function CostSheetCostingMCWise(ItemCode As Long, MCCode As Long, ByVal Dated As Date, ByVal StkValueMethod As Integer) As Double
    CostSheetCostingMCWise = 0
    Dim rs_LastCost As New ADODB.Recordset
    Dim ssql As String = ""

    Dim dblMainStock As Double = 0
    Dim dblLastPrice As Double = 0
    Dim dblAvgPrice As Double = 0
    Dim dblStockValue As Double = 0
    Dim dblStockQty As Double = 0
    ' These voucher types are filtered out of the first half of each stock union. Types 9 and 2
    ' are added back in the second half, but only when adjrectype is not 25 or 8.
    Dim SqlTran1VchCod As String = "and vchtype not in (12,13,26,27,30,31,32,39,9,2,36)"

    ' Main stock is the opening quantity from masteropnitem plus the summed v145 movements up to
    ' Dated. It is built only for methods 1, 5 and 2, and stays 0 for the others, including FIFO,
    ' which reads it.
    If StkValueMethod = 1 Or StkValueMethod = 5 Or StkValueMethod = 2 Then
      ssql = "select sum(v1) as MainOpnStock,sum(v4) as MainOpnAmt from masteropnitem where mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " "
      If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
      KP_DBFY_Rs.Open(ssql, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
      If KP_DBFY_Rs.RecordCount > 0 Then
        If IsDBNull(KP_DBFY_Rs.Fields("MainOpnStock").Value) = False Then
          dblMainStock = KP_DBFY_Rs.Fields("MainOpnStock").Value
        End If
      End If
      ssql = ""
      ssql = ssql & "select sum(V145) as T_Main from ( "
      ' Movements from vouchers in the listed series codes are left out of this half of the union.
      ssql = ssql & "select v145 from tran2 where trantype=1 and mastercode1=" & ItemCode & "  and dated <= " & KP_DateQry(Dated) & " " & SqlTran1VchCod & " and mastercode2=" & MCCode & " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  " 'Opning
      ssql = ssql & " union all "
      ssql = ssql & "select v145 from tran2 where trantype=1 and mastercode1=" & ItemCode & " and dated <= " & KP_DateQry(Dated) & " and mastercode2=" & MCCode & " and vchtype in (9,2) and adjrectype not in (25,8) "
      ssql = ssql & " ) as v "
      If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
      KP_DBFY_Rs.Open(ssql, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
      If KP_DBFY_Rs.RecordCount > 0 Then
        If IsDBNull(KP_DBFY_Rs.Fields("T_Main").Value) = False Then
          dblMainStock = dblMainStock + KP_DBFY_Rs.Fields("T_Main").Value
        End If
      End If
    Else
      dblMainStock = 0
    End If

    ssql = ""
    ' Each query below overwrites dblLastPrice when it finds data, so the precedence is: latest
    ' type 2 line, then opening average, then Master1.V22. For example, V22 = 20 with an opening
    ' of 10 units worth 250 gives 25, and a later type 2 line with v151 = 300 and v145 = 12 also
    ' gives 25. Only a nonzero outcome becomes the cost.
    If StkValueMethod = 1 Then 'LastPrice
      ssql = "select V22 from Master1 where Code=" & ItemCode & ""
      If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
      KP_DBFY_Rs.Open(ssql, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
      If KP_DBFY_Rs.RecordCount > 0 Then
        Do While KP_DBFY_Rs.EOF = False
          If IsDBNull(KP_DBFY_Rs.Fields("V22").Value) = False Then
            dblLastPrice = KP_DBFY_Rs.Fields("V22").Value
          End If
          KP_DBFY_Rs.MoveNext()
        Loop
      End If

      ssql = "select sum(v1) as MQty,Sum(v4) as MAmt from masteropnitem where mastercode1=" & ItemCode & "   and mastercode2=" & MCCode & " "
      If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
      KP_DBFY_Rs.Open(ssql, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
      If KP_DBFY_Rs.RecordCount > 0 Then
        Do While KP_DBFY_Rs.EOF = False
          ' The opening average is used only when the summed quantity is non-null and nonzero,
          ' which keeps the division defined.
          If IsDBNull(KP_DBFY_Rs.Fields("MQty").Value) = False AndAlso CDbl(KP_DBFY_Rs.Fields("MQty").Value) <> 0 Then
            dblLastPrice = CDbl(KP_DBFY_Rs.Fields("MAmt").Value) / CDbl(KP_DBFY_Rs.Fields("MQty").Value)
          End If
          KP_DBFY_Rs.MoveNext()
        Loop
      End If

      ' TOP 1 with ORDER BY dated DESC takes the most recent type 2 line on or before Dated; rows
      ' that share that date have no further ordering.
      ssql = "select top 1 v145 ,v151 from tran2 where mastercode1=" & ItemCode & " and vchtype=2 and dated <= " & KP_DateQry(Dated) & " "
      ssql = ssql & " and mastercode2=" & MCCode & " "
      ssql = ssql & " order by dated desc "
      If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
      KP_DBFY_Rs.Open(ssql, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
      If KP_DBFY_Rs.RecordCount > 0 Then
        Do While KP_DBFY_Rs.EOF = False
          If IsDBNull(KP_DBFY_Rs.Fields("v145").Value) = False Then
            dblLastPrice = CDbl(KP_DBFY_Rs.Fields("v151").Value) / CDbl(KP_DBFY_Rs.Fields("v145").Value)
          End If
          KP_DBFY_Rs.MoveNext()
        Loop
      End If
      If dblLastPrice <> 0 Then
        dblAvgPrice = dblLastPrice
      End If
    ElseIf StkValueMethod = 5 Then 'LastPurchase
      ' Method 5 takes Master1.v31 as it stands, and a null leaves the cost at 0.
      ssql = "select v31 from master1 where code=" & ItemCode & " "
      If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
      KP_DBFY_Rs.Open(ssql, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
      If KP_DBFY_Rs.RecordCount > 0 Then
        Do While KP_DBFY_Rs.EOF = False
          If IsDBNull(KP_DBFY_Rs.Fields("v31").Value) = False Then
            dblAvgPrice = KP_DBFY_Rs.Fields("v31").Value
          End If
          KP_DBFY_Rs.MoveNext()
        Loop
      End If
    ElseIf StkValueMethod = 2 Then 'Item Avg Price
      ' Method 2 starts from Master1.V19 and lets the latest type 9 line on or before Dated
      ' override it.
      ssql = "select v19 from Master1 where Code=" & ItemCode & ""
      If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
      KP_DBFY_Rs.Open(ssql, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
      If KP_DBFY_Rs.RecordCount > 0 Then
        Do While KP_DBFY_Rs.EOF = False
          If IsDBNull(KP_DBFY_Rs.Fields("V19").Value) = False Then
            dblLastPrice = KP_DBFY_Rs.Fields("V19").Value
          End If
          KP_DBFY_Rs.MoveNext()
        Loop
      End If

      ssql = "select top 1 v145,v146,v147,v151 from tran2 where mastercode1=" & ItemCode & " and vchtype=9 and dated <= " & KP_DateQry(Dated) & "  "
      ssql = ssql & " and mastercode2=" & MCCode & " "
      ssql = ssql & " order by dated desc "
      If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
      KP_DBFY_Rs.Open(ssql, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
      If KP_DBFY_Rs.RecordCount > 0 Then
        Do While KP_DBFY_Rs.EOF = False
          If IsDBNull(KP_DBFY_Rs.Fields("v145").Value) = False Then
            ' The quantity is negated before dividing, so a type 9 line stored with a negative
            ' v145 gives a positive price: v151 = 500 and v145 = -20 yield 25.
            dblLastPrice = CDbl(KP_DBFY_Rs.Fields("v151").Value) / CDbl(KP_DBFY_Rs.Fields("v145").Value * -1)
          End If
          KP_DBFY_Rs.MoveNext()
        Loop
      End If
      If dblLastPrice <> 0 Then
        dblAvgPrice = dblLastPrice
      End If
    ElseIf StkValueMethod = 0 Then 'FIFO
      ' Opening rows get vchcode 0, so ordering by vchcode puts them ahead of the voucher lines of
      ' types 3, 2, 5, 8, 6 and 4. Vouchers that tran1 flags with adjrectype 25 or 8 and type 9 or
      ' 2 are excluded.
      ssql = " select * from ( select v1,v4,0 as vchcode from masteropnitem where mastercode1=" & ItemCode & ""
      ssql = ssql & " and mastercode2=" & MCCode & " "
      ssql = ssql & "   union all"
      ssql = ssql & " select  v145,v151,vchcode from tran2 where mastercode1=" & ItemCode & " and vchtype in (" & 3 & "," & 2 & "," & 5 & " ," & 8 & "," & 6 & "," & 4 & ") and dated <= " & KP_DateQry(Dated) & ""
      ssql = ssql + " and mastercode2=" & MCCode & " and  vchcode not in (select vchcode from tran1 where adjrectype in (25,8) and  vchtype in (" & 9 & "," & 2 & ")) "
      ssql = ssql & "   ) as v order by vchcode asc"
      If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
      KP_DBFY_Rs.Open(ssql, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
      Dim KpTempPrice As Double = 0
      Dim KpTempTotalQty As Double = 0
      Dim KpTempStockValue As Double = 0
      Dim KpTempStockQty As Double = 0
      Dim kpOpnPrice As Double = 0
      Dim kpadOpnVch As Double = 0
      KpTempStockQty = 0
      If KP_DBFY_Rs.RecordCount > 0 Then
        Do While KP_DBFY_Rs.EOF = False
          ' KpTempStockQty is 0 here, so the first row with a positive quantity sets the price
          ' and ends the loop; rows with negative or zero quantity are skipped.
          If (CDbl(KP_DBFY_Rs.Fields("v1").Value) - KpTempStockQty > 0) Then
            ' The price is that row's value over its quantity; for example, v1 = 8 and v4 = 120
            ' give 15.
            KpTempStockValue = CDbl(KP_DBFY_Rs.Fields("v4").Value) / CDbl(KP_DBFY_Rs.Fields("v1").Value)
            kpadOpnVch = 0
            Exit Do
          ElseIf (CDbl(KP_DBFY_Rs.Fields("v1").Value) - KpTempTotalQty <= 0) And (KpTempTotalQty <> 0) Then
            If kpadOpnVch = 0 Then
              KpTempTotalQty = KpTempStockQty - CDbl(KP_DBFY_Rs.Fields("v1").Value)
              KpTempStockQty = CDbl(KP_DBFY_Rs.Fields("v1").Value) - dblMainStock
              kpadOpnVch = 1
            Else
              KpTempTotalQty = KpTempTotalQty - CDbl(KP_DBFY_Rs.Fields("v1").Value)
              KpTempStockQty = KP_DBFY_Rs.Fields("v1").Value
            End If
            kpOpnPrice = CDbl(KP_DBFY_Rs.Fields("v4").Value) / CDbl(KP_DBFY_Rs.Fields("v1").Value) * KpTempStockQty
            KpTempStockValue = KpTempStockValue + kpOpnPrice
            dblStockQty = dblStockQty + KP_DBFY_Rs.Fields("v1").Value
            kpadOpnVch = 1
          ElseIf (CDbl(KP_DBFY_Rs.Fields("v1").Value) - KpTempTotalQty >= 0) And (KpTempTotalQty <> 0) Then
            dblStockQty = dblStockQty + KP_DBFY_Rs.Fields("v1").Value
            kpOpnPrice = CDbl(KP_DBFY_Rs.Fields("v4").Value) / CDbl(KP_DBFY_Rs.Fields("v1").Value) * KpTempTotalQty
            KpTempStockValue = KpTempStockValue + kpOpnPrice
            KpTempTotalQty = 0
            kpadOpnVch = 1
          End If
          KP_DBFY_Rs.MoveNext()
        Loop
      End If

      ' kpadOpnVch is still 0 when the loop leaves through the first branch, so the cost is that
      ' row's unit price. With no positive-quantity row, KpTempStockValue is still 0 and the
      ' result is the formatted zero.
      If kpadOpnVch = 0 Then
        dblAvgPrice = KpTempStockValue
      ElseIf kpadOpnVch = 1 Then
        If dblStockQty < 0 Then
          dblAvgPrice = KpTempStockValue
        Else
          dblAvgPrice = KpTempStockValue
        End If
      End If

    ElseIf StkValueMethod = 3 Then 'AVGStock
      ' Method 3 keeps a running weighted average. Despite their names, dblStockValue holds the
      ' stock quantity before the current voucher and PrvAVGPrice holds the total stock value.
      ' AVGPrice is the per-unit rate last derived on an outward voucher.
      ssql = ""
      Dim dblTkNewItemQty As Double = 0
      Dim dblTkNewItemAmt As Double = 0
      Dim PrvAVGPrice As Double = 0
      Dim AVGPrice As Double = 0

      ssql = ssql & "select sum(v1) as MainOpnStock,sum(v4) as OpnValue from masteropnitem where mastercode1=" & ItemCode & " and mastercode2=" & MCCode & " "
      If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
      KP_DBFY_Rs.Open(ssql, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
      If KP_DBFY_Rs.RecordCount > 0 Then
        If IsDBNull(KP_DBFY_Rs.Fields("MainOpnStock").Value) = False Then
          dblStockQty = KP_DBFY_Rs.Fields("MainOpnStock").Value
        End If
        If IsDBNull(KP_DBFY_Rs.Fields("MainOpnStock").Value) = False Then
          ' dblStockValue is seeded with the opening quantity, not the opening value, to match its
          ' use as the prior quantity inside the loop.
          dblStockValue = KP_DBFY_Rs.Fields("MainOpnStock").Value
        End If
        If IsDBNull(KP_DBFY_Rs.Fields("OpnValue").Value) = False Then
          PrvAVGPrice = KP_DBFY_Rs.Fields("OpnValue").Value
        End If
      End If

      ssql = "select dated,vchcode,vchno,vchtype"
      ssql = ssql & ",sum(V145) as T_Main,sum(V151) as T_Total from ("
      ssql = ssql & " select dated,vchcode,vchno,vchtype"
      ssql = ssql & ",v145,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & "  and dated <= " & KP_DateQry(Dated) & " " & SqlTran1VchCod & " and mastercode2=" & MCCode & " and vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491))  " 'Opning
      ssql = ssql & " union all "
      ssql = ssql & " select dated,vchcode,vchno,vchtype"
      ssql = ssql & ",v145,v151 from tran2 where trantype=1 and mastercode1=" & ItemCode & " and dated <= " & KP_DateQry(Dated) & " and mastercode2=" & MCCode & " and vchtype in (9,2) and adjrectype not in (25,8) "
      ' Lines are summed per voucher and processed by date, then voucher number, then voucher
      ' code, so each step sees one net quantity and one amount per voucher.
      ssql = ssql & " ) as v group by dated,vchcode,vchno,vchtype order by dated,vchno,vchcode"
      If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
      KP_DBFY_Rs.Open(ssql, KP_DBFY_Conn, adOpenKeyset, adLockOptimistic)
      While KP_DBFY_Rs.EOF = False
        dblTkNewItemAmt = 0
        If IsDBNull(KP_DBFY_Rs.Fields("T_Main").Value) = False Then
          dblTkNewItemQty = KP_DBFY_Rs.Fields("T_Main").Value
        End If
        If IsDBNull(KP_DBFY_Rs.Fields("T_Total").Value) = False Then
          dblTkNewItemAmt = KP_DBFY_Rs.Fields("T_Total").Value
        End If
        dblStockQty = dblStockQty + dblTkNewItemQty
        ' On an inward voucher, types 9 and 3 rescale the value to the new quantity at the
        ' previous per-unit rate, and other types add their amount. When the prior quantity and
        ' the value are both negative, the value becomes a rate over this voucher's quantity times
        ' the new quantity. That rate uses this voucher's amount, or the old value for types 9 and
        ' 3.
        If dblTkNewItemQty > 0 Then 'Purchase
          If dblStockValue < 0 And PrvAVGPrice < 0 Then
            If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 3 Then
              PrvAVGPrice = PrvAVGPrice
            Else
              PrvAVGPrice = dblTkNewItemAmt
            End If
            PrvAVGPrice = PrvAVGPrice / dblTkNewItemQty * dblStockQty
          Else
            If KP_DBFY_Rs.Fields("vchtype").Value = 9 Or KP_DBFY_Rs.Fields("vchtype").Value = 3 Then
              PrvAVGPrice = PrvAVGPrice
              ' A prior quantity of 0 falls back to AVGPrice, which is still 0 if no outward
              ' voucher has been seen.
              If dblStockValue <> 0 Then PrvAVGPrice = PrvAVGPrice / dblStockValue * dblStockQty Else PrvAVGPrice = AVGPrice * dblStockQty
            Else
              PrvAVGPrice = PrvAVGPrice + dblTkNewItemAmt
            End If
          End If
          dblStockValue = dblStockQty
        Else 'sales
          ' An outward or zero-quantity voucher keeps the per-unit rate. For example, an opening
          ' of 10 units worth 200 plus a purchase of 5 for 120 gives 15 units worth 320. A sale of
          ' 6 then sets AVGPrice to 320 / 15 = 21.33 and the value to 9 × 21.33 = 192. When the
          ' prior quantity and the value are both negative, nothing changes, not even the prior
          ' quantity.
          If dblStockValue < 0 And PrvAVGPrice < 0 Then
            PrvAVGPrice = PrvAVGPrice
          Else
            If dblStockValue <> 0 Then
              AVGPrice = PrvAVGPrice / dblStockValue
            End If
            dblStockValue = dblStockQty
            PrvAVGPrice = AVGPrice * dblStockQty
          End If
        End If
        ' The value is kept negative whenever stock is negative, so the final division returns a
        ' positive rate.
        If dblStockQty < 0 And PrvAVGPrice > 0 Then
          PrvAVGPrice = PrvAVGPrice * -1
        End If
        KP_DBFY_Rs.MoveNext()
      End While
      ' The cost is total value over quantity, 192 / 9 = 21.33 in the example above; with zero
      ' quantity, the total value itself is returned.
      If dblStockQty <> 0 Then
        dblAvgPrice = PrvAVGPrice / dblStockQty
      Else
        dblAvgPrice = PrvAVGPrice
      End If
    End If

    ' Both paths go through NumToWords.KPCurrencyFormat with 2, and the result is converted to
    ' Double on return.
    If dblAvgPrice <> 0 Then
      CostSheetCostingMCWise = NumToWords.KPCurrencyFormat(dblAvgPrice, 2)
    Else
      CostSheetCostingMCWise = NumToWords.KPCurrencyFormat(0, 2)
    End If
  End Function


End Class
