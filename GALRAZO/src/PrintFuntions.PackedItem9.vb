' Reads single stored fields of packed-item rows in tran2 and returns each as print text. Every
' function builds a SELECT filtered on vchcode, a fixed srno of 9 or 10, v153 equal to the item
' serial, and trantype 8. It opens the query on the shared KP_DBFY_Rs recordset and takes the
' first column of the current record. That value is returned raw, passed through a formatting
' helper, or used as a MASTER1 code to fetch a name. Since one recordset is shared, each call
' closes the previous call's results, so calls must run one at a time.
Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Public Class PrintFuntions

#Region "Packed item 9"

    ''' <summary>
    ''' Returns column V5 of the srno 9 row, formatted by KPAltQtyFormat. For example, TMPVCHCODE
    ''' 1200 and ItemSrno 3 build "select V5 from tran2 where vchcode=1200 and srno=9 and v153=3 and
    ''' trantype=8". Both Long arguments are concatenated as plain decimal text.
    ''' </summary>
    Function Packed_AltQty_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "select V5 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8"
        ' State 1 means the recordset is open, and it must be closed before Open can run again.
        ' Closing it throws away whatever rows the previous function left on it.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_AltQty_9 = ""
        ' Only the record current after Open is read, so if several tran2 rows match, only that
        ' one counts. With no positive RecordCount, the empty string is returned.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The IsDBNull test keeps a null column away from the formatter, so a null gives ""
            ' rather than a formatted value.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        ' Assigning to the function name sets the return value. The recordset stays open after
        ' return until the next call's State check closes it.
        Packed_AltQty_9 = PackedQualifier
    End Function

    ''' <summary>
    ''' A subquery picks the V7 code of the matching row, and the outer query returns the NAME of
    ''' MASTER1 rows whose CODE is in that set. If no row matches, or the code has no MASTER1 entry,
    ''' the result is "".
    ''' </summary>
    Function Packed_AltUnit_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V7 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_AltUnit_9 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Fields(0).Value is an Object and is converted implicitly to String by this
            ' assignment.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KP_DBFY_Rs.Fields(0).Value
        End If
        Packed_AltUnit_9 = PackedQualifier
    End Function

    ''' <summary>
    ''' Same filter as the alternate quantity, but reads V8 and formats it with KPSubQtyFormat.
    ''' </summary>
    Function Packed_SubQty_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "select V8 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_SubQty_9 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Packed_SubQty_9 = PackedQualifier
    End Function

    ''' <summary>
    ''' Looks up the V10 code of the srno 9 row in MASTER1 and returns its NAME, or "" when either
    ''' lookup finds nothing.
    ''' </summary>
    Function Packed_SubUnit_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V10 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_SubUnit_9 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KP_DBFY_Rs.Fields(0).Value
        End If
        Packed_SubUnit_9 = PackedQualifier
    End Function

    ''' <summary>
    ''' Reads T27 and maps the stored code to text with MasterParameterCode2Name. The five Param
    ''' functions differ only in the column they read: T27 through T31 for parameters 1 to 5.
    ''' </summary>
    Function Packed_Param1_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "select T27 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_Param1_9 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The helper is reached only for a non-null value, so it never receives DBNull from
            ' this call.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
        Packed_Param1_9 = PackedQualifier
    End Function

    ''' <summary>
    ''' Second parameter, read from T28 and mapped through the same helper.
    ''' </summary>
    Function Packed_Param2_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "select T28 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_Param2_9 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
        Packed_Param2_9 = PackedQualifier
    End Function

    ''' <summary>
    ''' Third parameter, read from T29.
    ''' </summary>
    Function Packed_Param3_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "select T29 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_Param3_9 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
        Packed_Param3_9 = PackedQualifier
    End Function

    ''' <summary>
    ''' Fourth parameter, read from T30.
    ''' </summary>
    Function Packed_Param4_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "select T30 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_Param4_9 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
        Packed_Param4_9 = PackedQualifier
    End Function

    ''' <summary>
    ''' Fifth parameter, read from T31.
    ''' </summary>
    Function Packed_Param5_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "select T31 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_Param5_9 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
        Packed_Param5_9 = PackedQualifier
    End Function

    ''' <summary>
    ''' Reads V56 and formats it with KPCurrencyFormat, passing 2 as the second argument.
    ''' Packed_Amount_9 does the same for V19.
    ''' </summary>
    Function Packed_MRP_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "select V56 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_MRP_9 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
        End If
        Packed_MRP_9 = PackedQualifier
    End Function

    ''' <summary>
    ''' Uses the V35 code of the row to fetch a master1 name, following the same two-step lookup as
    ''' the unit functions.
    ''' </summary>
    Function Packed_Supplier_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "select name from master1 where code in (select V35 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_Supplier_9 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KP_DBFY_Rs.Fields(0).Value
        End If
        Packed_Supplier_9 = PackedQualifier
    End Function

    ''' <summary>
    ''' Returns T25 unformatted, so the text is whatever the column holds once converted to String.
    ''' </summary>
    Function Packed_LotNo_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "select T25 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_LotNo_9 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KP_DBFY_Rs.Fields(0).Value
        End If
        Packed_LotNo_9 = PackedQualifier
    End Function
    ''' <summary>
    ''' Reads the TrackId column instead of a numbered column; the value is returned as stored.
    ''' </summary>
    Function Packed_TrackingId_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "select TrackId from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_TrackingId_9 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KP_DBFY_Rs.Fields(0).Value
        End If
        Packed_TrackingId_9 = PackedQualifier
    End Function
    ''' <summary>
    ''' Returns T26 unformatted, with the same filter and null handling as the lot number.
    ''' </summary>
    Function Packed_BCN_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "select T26 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_BCN_9 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KP_DBFY_Rs.Fields(0).Value
        End If
        Packed_BCN_9 = PackedQualifier
    End Function

    ''' <summary>
    ''' Reads V19 and formats it with KPCurrencyFormat, passing 2 as the second argument.
    ''' </summary>
    Function Packed_Amount_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "select V19 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_Amount_9 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
        End If
        Packed_Amount_9 = PackedQualifier
    End Function


#End Region
#Region "Packed item 10"

    ''' <summary>
    ''' From here srno is 10, while v153 still matches ItemSrno. Item name comes from the MASTER1
    ''' row whose CODE equals the row's mastercode1.
    ''' </summary>
    Function Packed_ItemName_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_ItemName_10 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KP_DBFY_Rs.Fields(0).Value
        End If
        Packed_ItemName_10 = PackedQualifier
    End Function

    ''' <summary>
    ''' Same mastercode1 lookup as the item name, but returns the Alias column of MASTER1.
    ''' </summary>
    Function Packed_ItemAlias_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "SELECT Alias FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_ItemAlias_10 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KP_DBFY_Rs.Fields(0).Value
        End If
        Packed_ItemAlias_10 = PackedQualifier
    End Function

    ''' <summary>
    ''' Same mastercode1 lookup, returning the PrintName column. A null PrintName gives "" rather
    ''' than falling back to the name.
    ''' </summary>
    Function Packed_ItemPrintName_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "SELECT PrintName FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_ItemPrintName_10 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KP_DBFY_Rs.Fields(0).Value
        End If
        Packed_ItemPrintName_10 = PackedQualifier
    End Function

    ''' <summary>
    ''' Reads v1 of the srno 10 row and formats it with KPMainQtyFormat. A null or a missing row
    ''' gives "".
    ''' </summary>
    Function Packed_MainQty_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "select v1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_MainQty_10 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Packed_MainQty_10 = PackedQualifier
    End Function

    ''' <summary>
    ''' Looks up the V4 code in MASTER1 and returns the unit's NAME.
    ''' </summary>
    Function Packed_MainUnit_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V4 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_MainUnit_10 = ""
        ' Only the first matching MASTER1 row is read if several share the code.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KP_DBFY_Rs.Fields(0).Value
        End If
        Packed_MainUnit_10 = PackedQualifier
    End Function

    ''' <summary>
    ''' Identical to Packed_AltQty_9 except for srno=10 in the query. A change to which column or
    ''' formatter is used must be made in both copies.
    ''' </summary>
    Function Packed_AltQty_10(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim PackedQualifier As String = ""
        Dim cmdstring As String = "select V5 from tran2 where vchcode=" & TMPVCHCODE & " and srno=10 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmdstring, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_AltQty_10 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' KPAltQtyFormat receives only non-null V5 values, as in the srno 9 version.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then PackedQualifier = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        ' An empty string here means no row, a null V5, or a formatter result of "". Callers
        ' cannot tell these cases apart.
        Packed_AltQty_10 = PackedQualifier
    End Function


#End Region

End Class
