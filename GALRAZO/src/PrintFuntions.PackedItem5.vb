' Reads single fields of one packed item line of a voucher from tran2 and returns them as strings
' for printing, sometimes resolving a stored code to a MASTER1 Name, Alias or PrintName. Each
' function builds its own query. The query filters on the voucher code argument, a fixed srno (5
' here, 6 for the last two functions), the caller's item serial matched against v153, and
' trantype=8. The query runs on the shared GlobalConntion.KP_DBFY_Rs recordset over KP_DBFY_Conn,
' so that connection must already be open. Every call closes and reopens that one recordset, so
' calls must run one at a time, and whatever a caller still held in it is replaced. No matching
' row, or a null value, gives an empty string.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports GALRAZO.GlobalConntion


Partial Public Class PrintFuntions


    ''' <summary>
    ''' Gets the Alias of the MASTER1 record whose CODE is stored in mastercode1 of the matching
    ''' tran2 line. The IN subquery means that when no tran2 line matches, the outer query simply
    ''' returns no rows instead of failing.
    ''' </summary>
    Public Function Packed_ItemAlias_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_ItemAlias_5 As String = ""
        Dim TmpSQL As String
        ' For example, TMPVCHCODE=120 and ItemSrno=3 give an inner query ending in "where
        ' vchcode=120 and srno=5 and v153=3 and trantype=8". The Long values are joined straight
        ' into the text, so callers control the exact filter values.
        TmpSQL = "SELECT Alias FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8)"

        ' ADO raises an error when Open is called on a recordset that is already open, so the
        ' shared recordset is closed first. This also discards the result left by whichever
        ' function used it last.
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        ' Open is not wrapped in any error handling here. A failing query or a closed connection
        ' therefore raises the error to the caller instead of producing an empty string.
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_ItemAlias_5 = ""
        ' Column 0 is read only when the recordset reports at least one row. If several rows
        ' match, only the current first row is used. With no ORDER BY, the database decides which
        ' row that is.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' Value is an Object, and assigning it to a String works only because Option Strict is
            ' Off. A DBNull value is skipped, so the empty initial value stands.
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_ItemAlias_5 = GlobalConntion.KP_DBFY_Rs(0).Value
        End If
        ' The caller gets an empty string both when nothing matched and when the column was null,
        ' so the two cases cannot be told apart.
        Return TmpPacked_ItemAlias_5
    End Function
    ''' <summary>
    ''' Same lookup path as Packed_ItemAlias_5, but it returns the MASTER1 PrintName column for the
    ''' line's mastercode1.
    ''' </summary>
    Public Function Packed_ItemPrintName_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_ItemPrintName_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "SELECT PrintName FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8)"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_ItemPrintName_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_ItemPrintName_5 = GlobalConntion.KP_DBFY_Rs(0).Value
        End If
        Return TmpPacked_ItemPrintName_5
    End Function
    ''' <summary>
    ''' Reads column v1 of the matching tran2 line directly, with no MASTER1 lookup. The raw value
    ''' is formatted through KPMainQtyFormat, so the shape of the returned text depends entirely on
    ''' that helper.
    ''' </summary>
    Public Function Packed_MainQty_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_MainQty_5 As String = ""
        Dim TmpSQL As String
        ' With TMPVCHCODE=120 and ItemSrno=3, this becomes "select v1 from tran2 where vchcode=120
        ' and srno=5 and v153=3 and trantype=8".
        TmpSQL = "select v1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_MainQty_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' The null test runs before formatting, so KPMainQtyFormat is called only with a real
            ' value and never with DBNull.
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_MainQty_5 = KPMainQtyFormat(GlobalConntion.KP_DBFY_Rs(0).Value)
        End If
        Return TmpPacked_MainQty_5
    End Function
    ''' <summary>
    ''' V4 of the line holds a MASTER1 code, which is turned into that record's NAME through the IN
    ''' subquery. An unmatched code yields an empty string.
    ''' </summary>
    Public Function Packed_MainUnit_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_MainUnit_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V4 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8)"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_MainUnit_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_MainUnit_5 = GlobalConntion.KP_DBFY_Rs(0).Value
        End If
        Return TmpPacked_MainUnit_5
    End Function
    ''' <summary>
    ''' Same path as Packed_MainQty_5, but it reads column V5 and formats it with KPAltQtyFormat
    ''' instead.
    ''' </summary>
    Public Function Packed_AltQty_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_AltQty_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "select V5 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_AltQty_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_AltQty_5 = KPAltQtyFormat(GlobalConntion.KP_DBFY_Rs(0).Value)
        End If
        Return TmpPacked_AltQty_5
    End Function
    ''' <summary>
    ''' Resolves the MASTER1 code kept in V7 to its NAME, the same way Packed_MainUnit_5 does for
    ''' V4.
    ''' </summary>
    Public Function Packed_AltUnit_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_AltUnit_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V7 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8)"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_AltUnit_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_AltUnit_5 = GlobalConntion.KP_DBFY_Rs(0).Value
        End If
        Return TmpPacked_AltUnit_5
    End Function
    ''' <summary>
    ''' Reads column V8 and formats it with KPSubQtyFormat. A null value never reaches the
    ''' formatter.
    ''' </summary>
    Public Function Packed_SubQty_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_SubQty_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "select V8 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_SubQty_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_SubQty_5 = KPSubQtyFormat(GlobalConntion.KP_DBFY_Rs(0).Value)
        End If
        Return TmpPacked_SubQty_5
    End Function
    ''' <summary>
    ''' Resolves the MASTER1 code in V10 to its NAME. Like the other unit lookups, it gives an empty
    ''' string when the code has no MASTER1 record.
    ''' </summary>
    Public Function Packed_SubUnit_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_SubUnit_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V10 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8)"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_SubUnit_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_SubUnit_5 = GlobalConntion.KP_DBFY_Rs(0).Value
        End If
        Return TmpPacked_SubUnit_5
    End Function


    ''' <summary>
    ''' Param1 through Param5 read the consecutive columns T27 to T31 of the same line. Each passes
    ''' the stored value through MasterParameterCode2Name, so what the caller sees is whatever that
    ''' helper returns for the stored value.
    ''' </summary>
    Public Function Packed_Param1_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_Param1_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "select T27 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Param1_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' MasterParameterCode2Name runs a query of its own only if it uses the shared
            ' recordset. Any such use happens after this function's value has already been read,
            ' so it cannot disturb the result.
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_Param1_5 = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs(0).Value)
        End If
        Return TmpPacked_Param1_5
    End Function
    ''' <summary>
    ''' Second parameter, read from column T28 and converted with MasterParameterCode2Name.
    ''' </summary>
    Public Function Packed_Param2_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_Param2_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "select T28 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Param2_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_Param2_5 = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs(0).Value)
        End If
        Return TmpPacked_Param2_5
    End Function
    ''' <summary>
    ''' Third parameter, read from column T29, with the same null handling and conversion as Param1.
    ''' </summary>
    Public Function Packed_Param3_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_Param3_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "select T29 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Param3_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_Param3_5 = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs(0).Value)
        End If
        Return TmpPacked_Param3_5
    End Function
    ''' <summary>
    ''' Fourth parameter, read from column T30 and converted with MasterParameterCode2Name.
    ''' </summary>
    Public Function Packed_Param4_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_Param4_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "select T30 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Param4_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_Param4_5 = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs(0).Value)
        End If
        Return TmpPacked_Param4_5
    End Function
    ''' <summary>
    ''' Fifth parameter, read from column T31. This is the last of the five consecutive T columns.
    ''' </summary>
    Public Function Packed_Param5_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_Param5_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "select T31 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Param5_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_Param5_5 = MasterParameterCode2Name(GlobalConntion.KP_DBFY_Rs(0).Value)
        End If
        Return TmpPacked_Param5_5
    End Function


    ''' <summary>
    ''' Reads column V56 and formats it through NumToWords.KPCurrencyFormat with 2 as the second
    ''' argument, the same call Packed_Amount_5 makes for V19.
    ''' </summary>
    Public Function Packed_MRP_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_MRP_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "select V56 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_MRP_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_MRP_5 = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs(0).Value, 2)
        End If
        Return TmpPacked_MRP_5
    End Function
    ''' <summary>
    ''' V35 holds a MASTER1 code, which is returned as that record's name. The query text is lower
    ''' case, unlike the other lookups, but it follows the same IN subquery pattern.
    ''' </summary>
    Public Function Packed_Supplier_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_Supplier_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "select name from master1 where code in (select V35 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8)"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Supplier_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_Supplier_5 = GlobalConntion.KP_DBFY_Rs(0).Value
        End If
        Return TmpPacked_Supplier_5
    End Function
    ''' <summary>
    ''' Returns column T25 unformatted. Any non-null value is converted to text implicitly because
    ''' Option Strict is Off.
    ''' </summary>
    Public Function Packed_LotNo_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_LotNo_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "select T25 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_LotNo_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_LotNo_5 = GlobalConntion.KP_DBFY_Rs(0).Value
        End If
        Return TmpPacked_LotNo_5
    End Function
    ''' <summary>
    ''' Returns the TrackId column of the matching line as stored, or an empty string when it is
    ''' null or no line matches.
    ''' </summary>
    Public Function Packed_TrackingId_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_TrackingId_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "select TrackId from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_TrackingId_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_TrackingId_5 = GlobalConntion.KP_DBFY_Rs(0).Value
        End If
        Return TmpPacked_TrackingId_5
    End Function
    ''' <summary>
    ''' Returns column T26 as stored, with no code-to-name conversion and no number formatting.
    ''' </summary>
    Public Function Packed_BCN_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_BCN_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "select T26 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_BCN_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_BCN_5 = GlobalConntion.KP_DBFY_Rs(0).Value
        End If
        Return TmpPacked_BCN_5
    End Function
    ''' <summary>
    ''' Reads column V19 and formats it with NumToWords.KPCurrencyFormat, passing 2 as the second
    ''' argument.
    ''' </summary>
    Public Function Packed_Amount_5(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_Amount_5 As String = ""
        Dim TmpSQL As String
        TmpSQL = "select V19 from tran2 where vchcode=" & TMPVCHCODE & " and srno=5 and v153=" & ItemSrno & " and trantype=8"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_Amount_5 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_Amount_5 = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs(0).Value, 2)
        End If
        Return TmpPacked_Amount_5
    End Function

    ''' <summary>
    ''' Starts the srno=6 group of lookups. The query shape is the same as for srno 5, so the same
    ''' item serial in v153 picks a different tran2 line. It returns the MASTER1 NAME for that
    ''' line's mastercode1.
    ''' </summary>
    Public Function Packed_ItemName_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_ItemName_6 As String = ""
        Dim TmpSQL As String
        ' Only the srno literal changes from 5 to 6. For example, vchcode=120 and ItemSrno=3
        ' select the line with srno=6 and v153=3.
        TmpSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8)"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_ItemName_6 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_ItemName_6 = GlobalConntion.KP_DBFY_Rs(0).Value
        End If
        Return TmpPacked_ItemName_6
    End Function
    ''' <summary>
    ''' Alias lookup for the srno=6 line, built the same way as Packed_ItemAlias_5 except for the
    ''' srno value.
    ''' </summary>
    Public Function Packed_ItemAlias_6(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim TmpPacked_ItemAlias_6 As String = ""
        Dim TmpSQL As String
        TmpSQL = "SELECT Alias FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=6 and v153=" & ItemSrno & " and trantype=8)"

        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen = True Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TmpSQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Packed_ItemAlias_6 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then TmpPacked_ItemAlias_6 = GlobalConntion.KP_DBFY_Rs(0).Value
        End If
        Return TmpPacked_ItemAlias_6
    End Function


End Class
