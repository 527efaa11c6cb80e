' Reads one field of one item row of a voucher from the tran2 table and returns it as printable
' text, one function per field, first for rows with srno=7 and, from Packed_ItemName_8 on, for
' rows with srno=8. Each function splices the voucher code and item serial into a query that also
' fixes srno and trantype=8, runs it on the shared GlobalConntion.KP_DBFY_Rs recordset over
' KP_DBFY_Conn, and reads only the first column of the first row. Code columns are resolved to
' names through MASTER1, while quantity, parameter and money columns pass through formatting
' helpers. All functions close and reopen the same recordset, so calls must run one after another.
' A missing row or a null value gives an empty string.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the main quantity (column v1) of the srno=7 row whose v153 equals ItemSrno,
    ''' formatted by KPMainQtyFormat, or an empty string when there is no such row or v1 is null.
    ''' </summary>
    Function Packed_MainQty_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        ' With TMPVCHCODE=1205 and ItemSrno=3 this becomes "select v1 from tran2 where
        ' vchcode=1205 and srno=7 and v153=3 and trantype=8". The Long arguments are spliced in as
        ' text, so the query holds plain numbers.
        strSQL = "select v1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8"
        ' The test is evaluated as (State = adStateOpen) = True, so only an open recordset is
        ' closed. The recordset is shared with every other function here, and ADO raises an error
        ' when Open is called on one that is already open.
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        ' Reopening replaces whatever an earlier call left in the shared recordset. A caller must
        ' therefore take the returned string before calling any other function of this class. The
        ' recordset is only read here.
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' Sets the function's return variable to an empty string first. The value actually
        ' returned is getSTR, which is assigned at the end.
        Packed_MainQty_7 = ""
        ' Guards the field read. An empty result leaves getSTR empty, so a voucher or item serial
        ' with no srno=7 row prints as blank text and raises no error.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' A null v1 also gives an empty string, so a row with no quantity prints as blank
            ' rather than as a formatted zero.
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Only the first column of the first row is used. The printed shape of the number
                ' depends entirely on KPMainQtyFormat.
                getSTR = KPMainQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_MainQty_7 = getSTR

    End Function
    ''' <summary>
    ''' Returns the name of the main unit. The V4 code stored on the srno=7 row is looked up in
    ''' MASTER1 and its NAME column is returned.
    ''' </summary>
    Function Packed_MainUnit_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        ' The subquery feeds MASTER1 codes through IN. If several tran2 rows match, several names
        ' may come back and only the first row is read; the query sets no order.
        strSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V4 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8)"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_MainUnit_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The parentheses only group the expression. The field value is converted to
                ' String on assignment, with no formatting.
                getSTR = (GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_MainUnit_7 = getSTR

    End Function
    ''' <summary>
    ''' Returns the alternate quantity from column V5 of the same srno=7 row, formatted by
    ''' KPAltQtyFormat. It follows the same close, open and null rules as Packed_MainQty_7.
    ''' </summary>
    Function Packed_AltQty_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "select V5 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_AltQty_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = KPAltQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_AltQty_7 = getSTR

    End Function
    ''' <summary>
    ''' Returns the MASTER1 name for the V7 code of the srno=7 row, the unit paired with the V5
    ''' quantity. An unknown code matches no MASTER1 row and gives an empty string.
    ''' </summary>
    Function Packed_AltUnit_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V7 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8)"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_AltUnit_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_AltUnit_7 = getSTR

    End Function
    ''' <summary>
    ''' Returns the V8 value of the srno=7 row formatted by KPSubQtyFormat. It is empty when the row
    ''' is missing or V8 is null.
    ''' </summary>
    Function Packed_SubQty_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "select V8 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_SubQty_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = KPSubQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_SubQty_7 = getSTR

    End Function
    ''' <summary>
    ''' Returns the MASTER1 name for the V10 code of the srno=7 row. The lookup works the same way
    ''' as the other unit functions.
    ''' </summary>
    Function Packed_SubUnit_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V10 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8)"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_SubUnit_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = (GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_SubUnit_7 = getSTR

    End Function
    ''' <summary>
    ''' Reads the stored code in T27 and converts it to display text with MasterParameterCode2Name.
    ''' Packed_Param2_7 to Packed_Param5_7 do the same with T28, T29, T30 and T31, so the parameter
    ''' number maps to column T(26+n).
    ''' </summary>
    Function Packed_Param1_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "select T27 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_Param1_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Only a non-null code reaches MasterParameterCode2Name. What the function returns
                ' for a code it cannot resolve is decided inside that helper.
                getSTR = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_Param1_7 = getSTR

    End Function
    ''' <summary>
    ''' Same as Packed_Param1_7, but reads column T28.
    ''' </summary>
    Function Packed_Param2_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "select T28 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_Param2_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_Param2_7 = getSTR

    End Function
    ''' <summary>
    ''' Same as Packed_Param1_7, but reads column T29.
    ''' </summary>
    Function Packed_Param3_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "select T29 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_Param3_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_Param3_7 = getSTR

    End Function
    ''' <summary>
    ''' Same as Packed_Param1_7, but reads column T30.
    ''' </summary>
    Function Packed_Param4_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "select T30 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_Param4_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_Param4_7 = getSTR

    End Function
    ''' <summary>
    ''' Same as Packed_Param1_7, but reads column T31, the last of the five parameter columns.
    ''' </summary>
    Function Packed_Param5_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "select T31 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_Param5_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_Param5_7 = getSTR

    End Function
    ''' <summary>
    ''' Returns column V56 of the srno=7 row, passed to NumToWords.KPCurrencyFormat with a second
    ''' argument of 2. A null V56 gives an empty string rather than a formatted zero.
    ''' </summary>
    Function Packed_MRP_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "select V56 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_MRP_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Packed_MRP_7 = getSTR

    End Function
    ''' <summary>
    ''' Resolves the V35 code of the srno=7 row to a name from master1 and returns that name
    ''' unformatted. If several rows match, the IN subquery behaves as it does in the unit
    ''' functions.
    ''' </summary>
    Function Packed_Supplier_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "select name from master1 where code in (select V35 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8)"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_Supplier_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_Supplier_7 = getSTR

    End Function
    ''' <summary>
    ''' Returns the raw T25 text of the srno=7 row. No master lookup or formatting is applied.
    ''' </summary>
    Function Packed_LotNo_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "select T25 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_LotNo_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_LotNo_7 = getSTR

    End Function
    ''' <summary>
    ''' Reads the TrackId column rather than one of the numbered T or V columns, and returns it
    ''' converted to text.
    ''' </summary>
    Function Packed_TrackingId_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "select TrackId from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_TrackingId_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The TrackId value is converted to String on assignment. A non-null value is
                ' returned exactly as stored.
                getSTR = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_TrackingId_7 = getSTR

    End Function
    ''' <summary>
    ''' Returns the raw T26 text of the srno=7 row, with the same empty-string result for a missing
    ''' row or a null value.
    ''' </summary>
    Function Packed_BCN_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "select T26 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_BCN_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_BCN_7 = getSTR
    End Function
    ''' <summary>
    ''' Returns column V19 of the srno=7 row formatted by NumToWords.KPCurrencyFormat with 2. The
    ''' result is identical in form to Packed_MRP_7.
    ''' </summary>
    Function Packed_Amount_7(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "select V19 from tran2 where vchcode=" & TMPVCHCODE & " and srno=7 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_Amount_7 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Packed_Amount_7 = getSTR

    End Function

    ''' <summary>
    ''' From here on, the functions read the srno=8 row for the same voucher and item serial. This
    ''' one looks up the item's mastercode1 in MASTER1 and returns its NAME.
    ''' </summary>
    Function Packed_ItemName_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        ' With TMPVCHCODE=1205 and ItemSrno=3, the subquery selects mastercode1 from the row with
        ' vchcode=1205, srno=8, v153=3 and trantype=8. The outer query then returns that code's
        ' NAME.
        strSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8)"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_ItemName_8 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_ItemName_8 = getSTR

    End Function
    ''' <summary>
    ''' Uses the same mastercode1 lookup as Packed_ItemName_8 but returns the Alias column. A null
    ''' alias gives an empty string.
    ''' </summary>
    Function Packed_ItemAlias_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "SELECT Alias FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8)"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_ItemAlias_8 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_ItemAlias_8 = getSTR

    End Function
    ''' <summary>
    ''' Uses the same srno=8 master lookup but returns the PrintName column. A caller that wants a
    ''' name to fall back on when this is empty must call Packed_ItemName_8 separately.
    ''' </summary>
    Function Packed_ItemPrintName_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "SELECT PrintName FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8)"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_ItemPrintName_8 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_ItemPrintName_8 = getSTR

    End Function
    ''' <summary>
    ''' Same as Packed_MainQty_7 but for the srno=8 row. Column v1 is formatted by KPMainQtyFormat,
    ''' and a missing row or null value gives an empty string.
    ''' </summary>
    Function Packed_MainQty_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String

        Dim getSTR As String = ""
        Dim strSQL As String = ""
        strSQL = "select v1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8"
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If
        GlobalConntion.KP_DBFY_Rs.Open(strSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Packed_MainQty_8 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                getSTR = KPMainQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_MainQty_8 = getSTR

    End Function

End Class
