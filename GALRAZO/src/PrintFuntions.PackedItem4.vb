Partial Public Class PrintFuntions

    ''' <summary>
    ''' Each Packed_*_4 function returns one field of one packed item as display text. It reads the
    ''' tran2 rows with srno 4 and trantype 8 for the given voucher. Every call runs its own query,
    ''' so printing all fields of an item costs one round trip per field.
    ''' </summary>
    Public Function Packed_ItemName_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        ' RetStr is the value that Return hands back, so its empty default is what the caller
        ' receives when no row matches, when the first value is NULL, or when MASTER1 has no entry
        ' for the stored code.
        Dim RetStr As String = ""
        ' Both keys are Long, so they are concatenated as plain numbers. For example, TMPVCHCODE
        ' 1021 and ItemSrno 3 give "vchcode=1021 and srno=4 and v153=3 and trantype=8". srno is
        ' fixed at 4 for every _4 function, and ItemSrno filters v153, not srno.
        Dim SqlStr As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8)"
        ' KP_DBFY_Rs is one shared recordset for every lookup in this class, so it is closed
        ' before reuse (State 1 is adStateOpen). Any caller still reading rows from it loses them,
        ' so these calls cannot be interleaved with other code that uses the same recordset.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' Open runs the statement on KP_DBFY_Conn and places the recordset on the first row, which
        ' is the only row that Fields(0) reads below. The recordset stays open after the function
        ' returns, and the State check in the next helper closes it.
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_ItemName_4 = ""
        ' With no current record, an ADO recordset raises an error when Fields(0).Value is read,
        ' so this count test guards the read. A RecordCount of 0 skips to the Return, which gives
        ' "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the first row is read. If several tran2 rows match the voucher, srno and v153,
            ' or the IN subquery returns several MASTER1 codes, the rest are ignored. No row or a
            ' NULL value gives an empty string.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' The alias uses the same mastercode1 subquery as Packed_ItemName_4 and only selects a
    ''' different MASTER1 column, so the name, alias and print name all describe the item whose code
    ''' is stored in mastercode1.
    ''' </summary>
    Public Function Packed_ItemAlias_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "SELECT Alias FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_ItemAlias_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The field value is an Object assigned to a String, so VB converts it implicitly. A
            ' numeric alias therefore comes back as its digit text.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' The print name comes from the same mastercode1 lookup. When PrintName is NULL the result is
    ''' "" and does not fall back to NAME.
    ''' </summary>
    Public Function Packed_ItemPrintName_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "SELECT PrintName FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_ItemPrintName_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' Unlike the name helpers, the quantity is read straight from the tran2 row with no MASTER1
    ''' join. A packed row whose mastercode1 has no master entry still returns its quantity.
    ''' </summary>
    Public Function Packed_MainQty_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        ' A NULL v1 and a missing row both end as "", so a caller cannot tell them apart from the
        ' returned text alone.
        Dim SqlStr As String = "select v1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_MainQty_4 = ""
        ' KPMainQtyFormat is reached only after the IsDBNull check passes, so from this caller it
        ' never receives DBNull.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The raw quantity goes through KPMainQtyFormat. The alternate and sub quantities
            ' below use their own formatters, so a change to one quantity format does not carry
            ' over to the others.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' The unit is stored on the packed row as a MASTER1 code and not as text. The printed unit is
    ''' whatever NAME that MASTER1 row holds when the query runs.
    ''' </summary>
    Public Function Packed_MainUnit_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        ' The unit name comes from the MASTER1 row whose CODE is stored in V4. The alternate unit
        ' uses V7 instead.
        Dim SqlStr As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V4 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_MainUnit_4 = ""
        ' If V4 is NULL or holds a code absent from MASTER1, the IN subquery matches nothing,
        ' RecordCount is 0 and the main unit comes back as "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' The alternate quantity is taken from V5 of the same packed row, found by the same vchcode,
    ''' srno, v153 and trantype filter as Packed_MainQty_4.
    ''' </summary>
    Public Function Packed_AltQty_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "select V5 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_AltQty_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A stored 0 is not DBNull, so it is still passed to KPAltQtyFormat and returns
            ' whatever that formatter produces for 0. Only NULL gives "".
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' The alternate unit follows the same code-to-name lookup as the main unit but reads the code
    ''' from V7. It has the same empty result when V7 matches no MASTER1 row.
    ''' </summary>
    Public Function Packed_AltUnit_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V7 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_AltUnit_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' The sub quantity is read from V8. Its unit code sits in V10 and is resolved by
    ''' Packed_SubUnit_4 in a separate query on the same recordset.
    ''' </summary>
    Public Function Packed_SubQty_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "select V8 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_SubQty_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' KPSubQtyFormat is only reached when V8 is non-NULL, so a NULL sub quantity returns
            ' "" rather than a formatted zero.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' The sub unit uses V10 as the MASTER1 code, the third unit slot after V4 for the main unit
    ''' and V7 for the alternate unit.
    ''' </summary>
    Public Function Packed_SubUnit_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V10 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_SubUnit_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' The parameter code in T27 is not joined in SQL. The query returns the stored code, and
    ''' MasterParameterCode2Name turns it into text in VB after the read.
    ''' </summary>
    Public Function Packed_Param1_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "select T27 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Param1_4 = ""
        ' The conversion call happens while KP_DBFY_Rs is still open on this row. The row's value
        ' has already been read into the argument before MasterParameterCode2Name runs.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' T27 to T31 hold parameter codes that MasterParameterCode2Name turns into names.
            ' Param1 to Param5 map to T27 to T31 in order.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' Param2 is identical to Param1 apart from the column, T28. Across Param1 to Param5 only the
    ''' selected T column changes.
    ''' </summary>
    Public Function Packed_Param2_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "select T28 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Param2_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' Param3 reads T29 and converts it the same way. An empty result means no matching row or a
    ''' NULL T29.
    ''' </summary>
    Public Function Packed_Param3_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "select T29 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Param3_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' Param4 reads T30, the fourth of the five parameter slots that run from T27 to T31.
    ''' </summary>
    Public Function Packed_Param4_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "select T30 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Param4_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' Param5 reads T31, the last slot. For example, ItemSrno 2 builds "...srno=4 and v153=2 and
    ''' trantype=8" and returns the name for the T31 code on that packed row.
    ''' </summary>
    Public Function Packed_Param5_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "select T31 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Param5_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' The MRP comes from V56 on the packed tran2 row itself, so the value saved with the voucher
    ''' line is the one formatted here.
    ''' </summary>
    Public Function Packed_MRP_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "select V56 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_MRP_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' MRP (V56) and amount (V19) both pass 2 to KPCurrencyFormat, so they print with the
            ' same formatting.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' The supplier name is the only one of these lookups that resolves a party rather than an item
    ''' or unit through MASTER1.
    ''' </summary>
    Public Function Packed_Supplier_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        ' The supplier name is looked up through the MASTER1 code stored in V35.
        Dim SqlStr As String = "select name from master1 where code in (select V35 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Supplier_4 = ""
        ' If V35 is NULL or names no MASTER1 code, the IN subquery returns nothing, this test
        ' fails and the supplier comes back as "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' T25 is assigned without any formatting call, so a text lot number with leading zeros, for
    ''' example "007", is returned as "007".
    ''' </summary>
    Public Function Packed_LotNo_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "select T25 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_LotNo_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Lot number (T25), TrackId and T26 are returned as stored, with no formatting
            ' applied.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' TrackId is selected by its own column name instead of a numbered V or T slot. Like the lot
    ''' number, it is returned without formatting.
    ''' </summary>
    Public Function Packed_TrackingId_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "select TrackId from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_TrackingId_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' This function returns T26 from the packed row, the column after the lot number's T25, and
    ''' applies no formatting.
    ''' </summary>
    Public Function Packed_BCN_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "select T26 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_BCN_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' The amount is read from V19 on the same packed row and goes through the same
    ''' KPCurrencyFormat call with 2 as Packed_MRP_4 does.
    ''' </summary>
    Public Function Packed_Amount_4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        Dim SqlStr As String = "select V19 from tran2 where vchcode=" & TMPVCHCODE & " and srno=4 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Amount_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A zero amount is non-NULL, so it is formatted and printed, while a NULL V19 prints
            ' as "". A caller cannot get a formatted zero for a NULL amount.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
        End If
        Return RetStr
    End Function
    ''' <summary>
    ''' The _5 variant differs only in the srno literal in its SQL. The caller chooses the srno
    ''' group by which function it calls, since srno is not an argument.
    ''' </summary>
    Public Function Packed_ItemName_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim RetStr As String = ""
        ' This works the same as Packed_ItemName_4 but for srno 5. The name suffix follows the
        ' srno used in the query.
        Dim SqlStr As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8)"
        ' Calling this right after a _4 helper closes the recordset that helper left open. Each
        ' result must be taken from the return value, not from KP_DBFY_Rs.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_ItemName_5 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' As in the _4 functions, only the first returned row is read, and NULL or no row
            ' leaves RetStr as "".
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return RetStr
    End Function


End Class
