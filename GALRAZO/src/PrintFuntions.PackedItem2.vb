' These functions each fetch one field from the tran2 row that matches a voucher code, trantype 8,
' a fixed srno (1 or 2) and v153 equal to the item serial passed in, and return it as printable
' text. Some return the column as stored, some pass it through a formatting helper, and some use
' it as a code to read NAME, Alias or PrintName from MASTER1. All of them share the KP_DBFY_Rs
' recordset on KP_DBFY_Conn: each closes it if open, reopens it with its own query and leaves it
' open, so only one lookup can be in progress at a time. When no row matches or the first field is
' null, the result is an empty string.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns column T26 of the srno=1 line for the given voucher and item serial. Only this
    ''' function and Packed_Amount_1 filter on srno=1; every other function here reads the srno=2
    ''' line.
    ''' </summary>
    Public Function Packed_BCN_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        ' The Long arguments are joined into the SQL text. For example, TMPVCHCODE=1045 and
        ' ItemSrno=3 give "select T26 from tran2 where vchcode=1045 and srno=1 and v153=3 and
        ' trantype=8".
        strSql = "select T26 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8"
        ' ADO will not open a Recordset that is already open, and the previous lookup leaves this
        ' shared one open, so it has to be closed before the new query runs.
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        ' Only the first field of the current (first) row is read. If the query matches no rows,
        ' retStr keeps its initial empty string.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The field value is assigned to a String by implicit conversion, so a numeric column
            ' comes back in its default string form.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Reads V19 from the srno=1 line and formats it with NumToWords.KPCurrencyFormat, passing 2 as
    ''' the second argument. A null V19 skips the formatting and yields an empty string.
    ''' </summary>
    Public Function Packed_Amount_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "select V19 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' The inner query finds the mastercode1 of the srno=2 line, and the outer query returns that
    ''' code's NAME from MASTER1. Because of IN without ORDER BY, if several codes match, the row
    ''' that is read first is not fixed.
    ''' </summary>
    Public Function Packed_ItemName_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "SELECT NAME FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Built the same way as Packed_ItemName_2 but returns the Alias column of the MASTER1 record;
    ''' an item with no MASTER1 match or a null Alias gives an empty string.
    ''' </summary>
    Public Function Packed_ItemAlias_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "SELECT Alias FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Built the same way as Packed_ItemName_2 but returns the PrintName column of the MASTER1
    ''' record pointed to by mastercode1.
    ''' </summary>
    Public Function Packed_ItemPrintName_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "SELECT PrintName FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Reads v1 from the srno=2 line and returns whatever KPMainQtyFormat makes of it; a null v1 is
    ''' never passed to the formatter.
    ''' </summary>
    Public Function Packed_MainQty_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "select v1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Uses V4 of the srno=2 line as a MASTER1 code and returns that record's NAME, so the stored
    ''' value is a code, not unit text.
    ''' </summary>
    Public Function Packed_MainUnit_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V4 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Reads V5 from the srno=2 line and formats it with KPAltQtyFormat; the unit name for it comes
    ''' separately from Packed_AltUnit_2.
    ''' </summary>
    Public Function Packed_AltQty_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "select V5 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Uses V7 of the srno=2 line as a MASTER1 code and returns its NAME; if V7 matches no MASTER1
    ''' code, the result is empty.
    ''' </summary>
    Public Function Packed_AltUnit_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V7 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Reads V8 from the srno=2 line and formats it with KPSubQtyFormat; a missing row or a null V8
    ''' returns an empty string.
    ''' </summary>
    Public Function Packed_SubQty_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "select V8 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Uses V10 of the srno=2 line as a MASTER1 code and returns its NAME, in the same way as the
    ''' main and alternate unit lookups.
    ''' </summary>
    Public Function Packed_SubUnit_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V10 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Reads T27 from the srno=2 line and returns the result of MasterParameterCode2Name for it.
    ''' The five Param functions share this shape and read T27 to T31 in order.
    ''' </summary>
    Public Function Packed_Param1_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "select T27 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Same as Packed_Param1_2 but reads T28; the stored code is converted by
    ''' MasterParameterCode2Name only when it is not null.
    ''' </summary>
    Public Function Packed_Param2_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "select T28 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Same as Packed_Param1_2 but reads column T29 of the srno=2 line.
    ''' </summary>
    Public Function Packed_Param3_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "select T29 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Same as Packed_Param1_2 but reads column T30 of the srno=2 line.
    ''' </summary>
    Public Function Packed_Param4_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "select T30 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Same as Packed_Param1_2 but reads column T31, the last of the five parameter columns used
    ''' here.
    ''' </summary>
    Public Function Packed_Param5_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "select T31 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Reads V56 from the srno=2 line and formats it with NumToWords.KPCurrencyFormat with 2 as the
    ''' second argument, the same formatting Packed_Amount_1 applies to V19.
    ''' </summary>
    Public Function Packed_MRP_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "select V56 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Uses V35 of the srno=2 line as a MASTER1 code and returns its name. The lowercase table and
    ''' column names here refer to the same objects as the uppercase ones elsewhere in this class.
    ''' </summary>
    Public Function Packed_Supplier_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "select name from master1 where code in (select V35 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8)"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Returns column T25 of the srno=2 line as stored, with no formatting or master lookup.
    ''' </summary>
    Public Function Packed_LotNo_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "select T25 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Returns the TrackId column of the srno=2 line as stored; a null TrackId gives an empty
    ''' string.
    ''' </summary>
    Public Function Packed_TrackingId_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "select TrackId from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return retStr

    End Function

    ''' <summary>
    ''' Same query as Packed_BCN_1 except for srno=2, so the two return T26 from the two different
    ''' lines that share the same voucher and v153 value.
    ''' </summary>
    Public Function Packed_BCN_2(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim retStr As String = ""
        Dim strSql As String
        strSql = "select T26 from tran2 where vchcode=" & TMPVCHCODE & " and srno=2 and v153=" & ItemSrno & " and trantype=8"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Lastid As String
        Lastid = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then retStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Return retStr

    End Function

End Class
