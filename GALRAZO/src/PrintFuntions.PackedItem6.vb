' Looks up single fields of one item row in tran2 so a printed voucher can show them. Each
' function builds a SELECT that filters tran2 by the voucher code, a fixed srno of 6 or 7, v153
' equal to the item serial, and trantype 8. It then returns either the raw column, the column
' passed through a formatting helper, or a MASTER1 text field reached through a subquery on a code
' column. Every function reuses the shared KP_DBFY_Rs recordset on KP_DBFY_Conn, so that
' connection must already be open. No call may run while a caller still needs the rows KP_DBFY_Rs
' holds.
Partial Public Class PrintFuntions


  ''' <summary>
  ''' Returns MASTER1.PrintName for the master whose CODE equals the mastercode1 of the matching
  ''' srno 6 row.
  ''' </summary>
  Public Function Packed_ItemPrintName_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    ' For example, TMPVCHCODE 120 and ItemSrno 3 give "...where vchcode=120 and srno=6 and v153=3
    ' and trantype=8)". Both arguments are Long, so they appear as plain digits. If several tran2
    ' rows match, the IN can return several master rows, and only the record the recordset is
    ' positioned on after opening is read.
    tmpSQLstring = "SELECT PrintName FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8)"


    ' State 1 means the recordset is open. Opening an open recordset raises an error, so it is
    ' closed first, which also discards anything an earlier call or caller left in it.
    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    ' With no row, or a NULL field, TMPSTR keeps its "" initial value, so the caller cannot tell a
    ' missing row from an empty field.
    If KP_DBFY_Rs.RecordCount > 0 Then
      ' Assigning the field to the String variable relies on implicit conversion of the returned
      ' value.
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Returns column v1 of the srno 6 row, passed through KPMainQtyFormat, without any MASTER1
  ''' lookup.
  ''' </summary>
  Public Function Packed_MainQty_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "select v1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      ' The formatter only runs on a non-NULL value, so a NULL quantity prints as "" and not as
      ' whatever the formatter would make of zero.
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Returns the MASTER1 NAME whose CODE equals column V4 of the srno 6 row. The filter is the same
  ''' as in the other functions, and only the selected column differs.
  ''' </summary>
  Public Function Packed_MainUnit_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V4 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8)"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      ' A V4 that matches no MASTER1 CODE yields an empty recordset and therefore "".
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Returns column V5 of the srno 6 row, formatted by KPAltQtyFormat when it is not NULL.
  ''' </summary>
  Public Function Packed_AltQty_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "select V5 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Returns the MASTER1 NAME whose CODE equals column V7 of the srno 6 row.
  ''' </summary>
  Public Function Packed_AltUnit_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V7 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8)"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Returns column V8 of the srno 6 row, formatted by KPSubQtyFormat when it is not NULL.
  ''' </summary>
  Public Function Packed_SubQty_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "select V8 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Returns the MASTER1 NAME whose CODE equals column V10 of the srno 6 row.
  ''' </summary>
  Public Function Packed_SubUnit_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V10 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8)"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Packed_Param1_6 to Packed_Param5_6 read T27, T28, T29, T30 and T31 respectively, and each
  ''' hands the stored value to MasterParameterCode2Name rather than joining MASTER1 in SQL.
  ''' </summary>
  Public Function Packed_Param1_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "select T27 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      ' The conversion to a name happens only for a non-NULL T27, so an unset parameter returns ""
      ' without calling MasterParameterCode2Name.
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Same as Packed_Param1_6, but it reads column T28.
  ''' </summary>
  Public Function Packed_Param2_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "select T28 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Same as Packed_Param1_6, but it reads column T29.
  ''' </summary>
  Public Function Packed_Param3_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "select T29 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Same as Packed_Param1_6, but it reads column T30.
  ''' </summary>
  Public Function Packed_Param4_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "select T30 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Same as Packed_Param1_6, but it reads column T31.
  ''' </summary>
  Public Function Packed_Param5_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "select T31 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Returns column V56 of the srno 6 row, passed to NumToWords.KPCurrencyFormat with 2 as the
  ''' second argument.
  ''' </summary>
  Public Function Packed_MRP_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "select V56 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      ' The raw field value is passed as the first argument, and a NULL V56 returns "" instead of
      ' a formatted figure.
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Returns the name of the master1 row whose code equals column V35 of the srno 6 row.
  ''' </summary>
  Public Function Packed_Supplier_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "select name from master1 where code in (select V35 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8)"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Returns column T25 of the srno 6 row as stored, with no formatting.
  ''' </summary>
  Public Function Packed_LotNo_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "select T25 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Returns the TrackId column of the srno 6 row unchanged. The filter matches the other srno 6
  ''' functions.
  ''' </summary>
  Public Function Packed_TrackingId_6(ByVal TMPVCHCODE As Long,
                                     ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "select TrackId from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8"

    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Returns column T26 of the srno 6 row as stored.
  ''' </summary>
  Public Function Packed_BCN_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "select T26 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Returns column V19 of the srno 6 row, formatted the same way as Packed_MRP_6 through
  ''' NumToWords.KPCurrencyFormat with 2.
  ''' </summary>
  Public Function Packed_Amount_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "select V19 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
    End If
    Return TMPSTR
  End Function


  ''' <summary>
  ''' From here the functions filter on srno=7 instead of 6, with the same vchcode, v153 and
  ''' trantype conditions. This one returns the MASTER1 NAME for that row's mastercode1.
  ''' </summary>
  Public Function Packed_ItemName_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    ' For example, TMPVCHCODE 120 and ItemSrno 3 select the row with vchcode=120, srno=7, v153=3
    ' and trantype=8. Only that row's mastercode1 decides which MASTER1 row is read.
    tmpSQLstring = "SELECT NAME FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8)"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Returns MASTER1.Alias for the same srno 7 item that Packed_ItemName_7 looks up.
  ''' </summary>
  Public Function Packed_ItemAlias_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "SELECT Alias FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8)"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      ' A NULL Alias returns "" even when the item itself exists.
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
    End If
    Return TMPSTR
  End Function
  ''' <summary>
  ''' Returns the srno 7 counterpart of Packed_ItemPrintName_6: MASTER1.PrintName for that row's
  ''' mastercode1.
  ''' </summary>
  Public Function Packed_ItemPrintName_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
    Dim TMPSTR As String = ""
    Dim tmpSQLstring As String
    Dim TMPSTR2 As String
    tmpSQLstring = "SELECT PrintName FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8)"


    If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
    KP_DBFY_Rs.Open(tmpSQLstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
    TMPSTR2 = ""
    If KP_DBFY_Rs.RecordCount > 0 Then
      ' After the call, KP_DBFY_Rs stays open on this query's result until the next function in
      ' this group closes it.
      If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then TMPSTR = KP_DBFY_Rs.Fields(0).Value
    End If
    Return TMPSTR
  End Function
End Class
