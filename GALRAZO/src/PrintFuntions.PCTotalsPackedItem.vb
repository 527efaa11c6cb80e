' Builds SQL text from a voucher code and serial numbers, runs it through the shared recordset
' KP_DBFY_Rs on KP_DBFY_Conn, and returns the first column of the current row as a string. The
' total functions read trantype=1 rows of tran2 for one voucher. The packed functions read
' trantype=8 rows picked by voucher, srno and v153, either taking a tran2 column directly or using
' it as a code to look up NAME, Alias or PrintName in MASTER1. Every function closes the shared
' recordset if it is open and then reopens it, so calls must run one at a time and each call
' replaces the result of the previous one. Each returns an empty string when no row comes back or
' the value is DBNull.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Collects the distinct V38 codes on the voucher's trantype=1 rows and looks up their MASTER1
    ''' names. More than one matching name gives the literal "Unit", and exactly one gives that
    ''' name. For example, V38 values 5, 5 and 7 group to codes 5 and 7, which match two MASTER1
    ''' rows, so the result is "Unit". Codes with no MASTER1 row are not counted.
    ''' </summary>
    Public Function PC_Total_PackSubUnit(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        PC_Total_PackSubUnit = ""
        ' The IN subquery with GROUP BY means repeated V38 codes count once. The count is taken
        ' over MASTER1 rows found, not over tran2 rows.
        Dim Str As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V38 from tran2 where vchcode=" & TMPVCHCODE & " and trantype=1 group by V38)"

        ' State 1 is ADO's open state. The shared recordset is closed first because opening an
        ' already open recordset raises an error, and because the previous caller's rows are no
        ' longer needed.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        ' No matching MASTER1 row leaves the empty string set at the start.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Several distinct unit names cannot be shown as one name, so a generic label is
            ' returned instead.
            If KP_DBFY_Rs.RecordCount > 1 Then
                PC_Total_PackSubUnit = "Unit"
            Else
                ' A DBNull name also leaves the empty string.
                If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then PC_Total_PackSubUnit = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function

    ''' <summary>
    ''' Adds v39 over all of the voucher's trantype=1 rows and formats the sum with
    ''' NumToWords.KPCurrencyFormat, passing 2. SUM always yields one row, which is NULL when the
    ''' voucher has no such rows, so the DBNull check returns "" in that case.
    ''' </summary>
    Public Function PC_Total_GrossWeight(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        PC_Total_GrossWeight = ""
        ' The filter is the voucher code and trantype alone, so the sum covers every trantype=1
        ' line of the voucher whatever SrNo is passed.
        Dim Str As String = "select sum(v39) from tran2 where vchcode=" & TMPVCHCODE & "   and trantype=1"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Reached when the voucher has at least one trantype=1 row with a non-null v39. For
            ' example, v39 values 10.5 and 4.25 give 14.75 before formatting.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then PC_Total_GrossWeight = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
        End If

    End Function

    ''' <summary>
    ''' Same pattern as the gross weight total, but sums v40 over the voucher's trantype=1 rows and
    ''' formats the result with NumToWords.KPCurrencyFormat, passing 2.
    ''' </summary>
    Public Function PC_Total_Amount(ByVal TMPVCHCODE As Long, ByVal SrNo As Long) As String
        PC_Total_Amount = ""
        Dim Str As String = "select sum(v40) from tran2 where vchcode=" & TMPVCHCODE & " and trantype=1"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A voucher with no trantype=1 rows makes SUM NULL, so the function returns "" rather
            ' than a formatted zero.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then PC_Total_Amount = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
        End If

    End Function

    '****************************************************
    'Pack Item Name
    '****************************************************

    Public Function Packed_ItemName(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        ' Each Packed_ function picks trantype=8 rows by voucher code, srno = SrNo and v153 =
        ' ItemSrno. When SrNo is omitted it defaults to 0, so only rows stored with srno 0 match.
        ' This one maps the row's mastercode1 to its MASTER1 NAME.
        Packed_ItemName = ""
        ' The Long arguments are joined into the SQL as plain digits, for example vchcode=120 and
        ' srno=0 and v153=3.
        Dim Str As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' When the IN list matches several MASTER1 rows, only the row the recordset is
            ' positioned on is read. The query sets no order.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_ItemName = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Same row selection as Packed_ItemName, but returns the Alias column of the MASTER1 record
    ''' for mastercode1.
    ''' </summary>
    Public Function Packed_ItemAlias(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        Packed_ItemAlias = ""
        Dim Str As String = "SELECT Alias FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A DBNull alias leaves the result as "", the same result as when no row is found.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_ItemAlias = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Same row selection again, returning MASTER1 PrintName for mastercode1. The three name
    ''' functions differ only in the column they select.
    ''' </summary>
    Public Function Packed_ItemPrintName(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        Packed_ItemPrintName = ""
        Dim Str As String = "SELECT PrintName FROM MASTER1 WHERE CODE IN ( select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_ItemPrintName = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    '****************************************************
    'Pack Item MainQty(Tran V1)
    '****************************************************
    Public Function Packed_MainQty(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        ' Reads v1 straight from the matched tran2 row, without a MASTER1 lookup, and formats it
        ' with KPMainQtyFormat. If several tran2 rows match, only the current row's value is used.
        Packed_MainQty = ""
        Dim Str As String = "select v1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The formatter is called only for a non-null value, so a missing quantity prints as
            ' "" rather than a formatted zero.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_MainQty = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function
    '****************************************************
    'Pack Item MainUnit
    '****************************************************
    Public Function Packed_MainUnit(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        ' Maps the V4 code of the matched row to its MASTER1 NAME, the unit paired with the v1
        ' quantity read by Packed_MainQty.
        Packed_MainUnit = ""
        Dim Str As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V4 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_MainUnit = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    '****************************************************
    'Pack Item AltQty
    '****************************************************
    Public Function Packed_AltQty(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        ' Reads V5 from the matched tran2 row and formats it with KPAltQtyFormat.
        Packed_AltQty = ""
        Dim Str As String = "select V5 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_AltQty = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function

    '****************************************************
    'Pack Item AltUnit
    '****************************************************
    Public Function Packed_AltUnit(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        ' Maps the V7 code of the matched row to its MASTER1 NAME, the same lookup as for V4.
        Packed_AltUnit = ""
        Dim Str As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V7 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_AltUnit = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    '****************************************************
    'Pack Item SubQty
    '****************************************************
    Public Function Packed_SubQty(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        ' Reads V8 from the matched tran2 row and formats it with KPSubQtyFormat.
        Packed_SubQty = ""
        Dim Str As String = "select V8 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_SubQty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function

    '****************************************************
    'Pack Item SubUnit
    '****************************************************
    Public Function Packed_SubUnit(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        ' Maps the V10 code of the matched row to its MASTER1 NAME.
        Packed_SubUnit = ""
        Dim Str As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V10 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_SubUnit = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    '****************************************************
    'Pack Item Param1
    '****************************************************
    Public Function Packed_Param1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        ' Reads the T27 code and passes it to MasterParameterCode2Name. Param2 to Param5 follow
        ' the same pattern with T28 to T31.
        Packed_Param1 = ""
        Dim Str As String = "select T27 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The conversion runs only for a non-null T27, so rows without the value give ""
            ' without calling MasterParameterCode2Name.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_Param1 = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function

    '****************************************************
    'Pack Item Param2
    '****************************************************
    Public Function Packed_Param2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        ' Same as Packed_Param1, using column T28.
        Packed_Param2 = ""
        Dim Str As String = "select T28 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_Param2 = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function

    '****************************************************
    'Pack Item Param3
    '****************************************************
    Public Function Packed_Param3(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        ' Same as Packed_Param1, using column T29.
        Packed_Param3 = ""
        Dim Str As String = "select T29 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_Param3 = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function

    '****************************************************
    'Pack Item Param4
    '****************************************************
    Public Function Packed_Param4(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        ' Same as Packed_Param1, using column T30.
        Packed_Param4 = ""
        Dim Str As String = "select T30 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_Param4 = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function

    '****************************************************
    'Pack Item Param5
    '****************************************************
    Public Function Packed_Param5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        ' Same as Packed_Param1, using column T31.
        Packed_Param5 = ""
        Dim Str As String = "select T31 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_Param5 = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function

    '****************************************************
    'Pack Item MRP
    '****************************************************
    Public Function Packed_MRP(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        ' Reads V56 from the matched tran2 row and formats it with NumToWords.KPCurrencyFormat,
        ' passing 2, the same formatting the totals use.
        Packed_MRP = ""
        Dim Str As String = "select V56 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_MRP = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
        End If
    End Function

    '****************************************************
    'Pack Item Supplier
    '****************************************************
    Public Function Packed_Supplier(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        Packed_Supplier = ""
        ' V35 holds a MASTER1 code. Its NAME is returned, and a code with no MASTER1 record gives
        ' "".
        Dim Str As String = "select name from master1 where code in (select V35 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_Supplier = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    '****************************************************
    'Pack Item LotNo
    '****************************************************
    Public Function Packed_LotNo(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        ' Returns T25 as stored, with no lookup or formatting. It is converted implicitly to
        ' String when assigned.
        Packed_LotNo = ""
        Dim Str As String = "select T25 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPRETSTR As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Packed_LotNo = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function


End Class
