' Returns display strings for single fields of one packed item line in a voucher. Each function
' reads from tran2 rows with trantype=8, the given vchcode, and v153 equal to ItemSrno. The first
' function uses srno=2 and every other one uses srno=3. A value is returned in one of three ways:
' straight from a tran2 column, as the NAME, Alias or PrintName of the MASTER1 row whose CODE a
' tran2 column holds, or passed through a number, quantity or parameter formatter. Every function
' shares the one recordset KP_DBFY_Rs on KP_DBFY_Conn. Each closes whatever that recordset holds,
' opens its own query and leaves it open on return, so calls must run one after another and no
' caller can keep a result across another call. A missing row or a null value yields an empty
' string.
Partial Public Class PrintFuntions
    Function Packed_Amount_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' The two Long arguments are joined straight into the SQL text. For example,
        ' TMPVCHCODE=1205 and ItemSrno=4 give "select V19 from tran2 where vchcode=1205 and srno=2
        ' and v153=4 and trantype=8".
        SqlStr = "select V19 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8"
        ' State 1 is ADO's open state. Opening a recordset that is already open raises an error,
        ' so the result left by the previous call has to be closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Amount_2 = ""
        ' Only the current first row is read. If the filter matches more than one tran2 row, the
        ' later rows are ignored.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' V19 goes through KPCurrencyFormat with 2 as its second argument. Packed_MRP_3
                ' and Packed_Amount_3 use the same call, so these three figures print in one
                ' style.
                MainStr = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return MainStr
    End Function
    Function Packed_ItemName_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' The inner select yields the mastercode1 of each matching tran2 row, and MASTER1 is
        ' searched for those codes. If no tran2 row matches, or no master has that code, the
        ' recordset is empty and "" is returned.
        SqlStr = "SELECT NAME FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_ItemName_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Only a non-null NAME is copied, so a master with a null name gives the same
                ' empty result as no master at all.
                MainStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MainStr
    End Function
    Function Packed_ItemAlias_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' The query is the same as in Packed_ItemName_3 with only the selected column changed. A
        ' change to the tran2 filter has to be made in each function, because none of them shares
        ' the query text.
        SqlStr = "SELECT Alias FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_ItemAlias_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' With several matching codes, the query sets no ORDER BY, so which alias comes
                ' first is not fixed.
                MainStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MainStr
    End Function
    Function Packed_ItemPrintName_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' This is the third MASTER1 field looked up through mastercode1, next to NAME and Alias,
        ' and it uses the same srno=3 line.
        SqlStr = "SELECT PrintName FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_ItemPrintName_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MainStr
    End Function
    Function Packed_MainQty_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        SqlStr = "select v1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_MainQty_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The raw field value goes to the formatter only after the null check, so the
                ' formatter never receives DBNull from here.
                MainStr = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return MainStr
    End Function
    Function Packed_MainUnit_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' V4 holds a master code rather than text, and it is turned into the unit's NAME. The same
        ' pairing appears for the alternate unit (V5 quantity, V7 unit) and the sub unit (V8
        ' quantity, V10 unit).
        SqlStr = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V4 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_MainUnit_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MainStr
    End Function
    Function Packed_AltQty_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' V5 is the alternate quantity that pairs with the unit name read from V7 in
        ' Packed_AltUnit_3.
        SqlStr = "select V5 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_AltQty_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return MainStr
    End Function
    Function Packed_AltUnit_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' V7 is looked up through MASTER1 the same way V4 is for the main unit.
        SqlStr = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V7 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_AltUnit_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MainStr
    End Function
    Function Packed_SubQty_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' V8 is the sub quantity that pairs with the unit read from V10 in Packed_SubUnit_3.
        SqlStr = "select V8 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_SubQty_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return MainStr
    End Function
    Function Packed_SubUnit_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' V10 is resolved to a MASTER1 NAME. If no master has that code, the result is "" even
        ' though tran2 holds a value.
        SqlStr = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V10 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_SubUnit_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MainStr
    End Function
    Function Packed_Param1_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' Param1 to Param5 read T27 to T31 in order. Each raw code is turned into text by
        ' MasterParameterCode2Name, and this function adds no formatting of its own.
        SqlStr = "select T27 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Param1_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return MainStr
    End Function
    Function Packed_Param2_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' T28 feeds Param2 and follows the same path as Param1.
        SqlStr = "select T28 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Param2_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return MainStr
    End Function
    Function Packed_Param3_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' T29 feeds Param3.
        SqlStr = "select T29 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Param3_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return MainStr
    End Function
    Function Packed_Param4_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' T30 feeds Param4.
        SqlStr = "select T30 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Param4_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return MainStr
    End Function
    Function Packed_Param5_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' T31 feeds Param5, the last of the five parameter columns.
        SqlStr = "select T31 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Param5_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return MainStr
    End Function
    Function Packed_MRP_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' V56 is formatted exactly like the V19 amounts, with the same second argument of 2.
        SqlStr = "select V56 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_MRP_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return MainStr
    End Function
    Function Packed_Supplier_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' V35 holds a master code that is turned into a MASTER1 name. It comes from the same
        ' srno=3 row as the item's other fields.
        SqlStr = "select name from master1 where code in (select V35 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Supplier_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MainStr
    End Function
    Function Packed_LotNo_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' T25 is returned as stored, with no formatter, so its text appears on the print
        ' unchanged.
        SqlStr = "select T25 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_LotNo_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MainStr
    End Function
    Function Packed_TrackingId_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' TrackId is read by name rather than from a numbered T or V column, and it is returned
        ' unformatted.
        SqlStr = "select TrackId from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_TrackingId_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MainStr
    End Function
    Function Packed_BCN_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' T26 is returned as stored, like the lot number in T25.
        SqlStr = "select T26 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_BCN_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                MainStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return MainStr
    End Function
    Function Packed_Amount_3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim MainStr As String = ""
        Dim SqlStr As String
        ' Only srno differs from Packed_Amount_2. For the same voucher and ItemSrno, the two
        ' functions read V19 from the srno=2 row and the srno=3 row.
        SqlStr = "select V19 from tran2 where vchcode=" & TMPVCHCODE & " and srno=3 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Amount_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Because the formatter call matches Packed_Amount_2, both line amounts come out
                ' in the same form when printed side by side.
                MainStr = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return MainStr
    End Function
End Class
