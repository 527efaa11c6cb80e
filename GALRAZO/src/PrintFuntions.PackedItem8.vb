' Looks up single values for one item line of a voucher in the tran2 table and returns them as
' display strings for printing. Each function selects the row matching vchcode, a fixed srno of 8
' or 9, v153 equal to the item serial and trantype 8, then reads one column. Some functions return
' that column as is, some pass it through a formatter, and some use it as a CODE to fetch NAME,
' Alias or PrintName from MASTER1. Every function shares the KP_DBFY_Rs recordset and KP_DBFY_Conn
' connection, so each call discards whatever that recordset held before.
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic


Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the NAME of the MASTER1 record whose CODE is stored in V4 of the srno 8 line, or an
    ''' empty string when no row matches or the name is null.
    ''' </summary>
    Public Function Packed_MainUnit_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        ' Both arguments are Long, so the concatenated text holds only digits. For example,
        ' TMPVCHCODE 1204 and ItemSrno 3 give "... where vchcode=1204 and srno=8 and v153=3 and
        ' trantype=8".
        sqlStr = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V4 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8)"

        ' State 1 is adStateOpen. Opening a recordset that is already open raises an error, so any
        ' earlier query on the shared recordset is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' Reuses the shared recordset on the shared connection. Any other caller still reading
        ' KP_DBFY_Rs loses its rows at this point.
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        ' When nothing matches, the test fails and the function returns the empty string set at
        ' the start.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Assigning DBNull to a String would fail, so a null column also returns the empty
            ' string.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Only the current first row is read. If the IN subquery matches several MASTER1
                ' codes, the other names are ignored.
                KPITEM_NAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        ' The recordset is left open on return. The next call to any function here closes it
        ' through the State check.
        Packed_MainUnit_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Reads the V5 column directly from the srno 8 line, with no MASTER1 join, and returns it
    ''' after KPAltQtyFormat has formatted it.
    ''' </summary>
    Public Function Packed_AltQty_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        ' With TMPVCHCODE 1204 and ItemSrno 3, only rows with vchcode 1204, srno 8, v153 3 and
        ' trantype 8 qualify, the same filter every function here uses.
        sqlStr = "select V5 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8"


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The formatter runs only on a non-null value, so it is never handed DBNull. A
                ' null V5 gives an empty string, not a formatted zero.
                KPITEM_NAME = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_AltQty_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Works like Packed_MainUnit_8 but takes the MASTER1 code from V7, returning that record's
    ''' NAME or an empty string.
    ''' </summary>
    Public Function Packed_AltUnit_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V7 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_AltUnit_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Reads V8 of the srno 8 line and formats it with KPSubQtyFormat. No row or a null value
    ''' returns an empty string.
    ''' </summary>
    Public Function Packed_SubQty_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "select V8 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8"


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The raw field value goes to the formatter unchanged, so the formatter's own
                ' conversion decides how V8 is rendered.
                KPITEM_NAME = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_SubQty_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Resolves the code in V10 to a MASTER1 NAME, following the same join, null and empty-result
    ''' rules as the other unit lookups.
    ''' </summary>
    Public Function Packed_SubUnit_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V10 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_SubUnit_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Reads T27 and converts it to a name with MasterParameterCode2Name. Packed_Param2_8 to
    ''' Packed_Param5_8 repeat this pattern with T28 to T31.
    ''' </summary>
    Public Function Packed_Param1_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "select T27 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The conversion is skipped for null T27, so MasterParameterCode2Name only
                ' receives non-null values.
                KPITEM_NAME = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_Param1_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Same as Packed_Param1_8 except that the column read is T28.
    ''' </summary>
    Public Function Packed_Param2_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "select T28 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_Param2_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Same as Packed_Param1_8 except that the column read is T29.
    ''' </summary>
    Public Function Packed_Param3_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "select T29 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_Param3_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Same as Packed_Param1_8 except that the column read is T30.
    ''' </summary>
    Public Function Packed_Param4_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "select T30 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_Param4_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Same as Packed_Param1_8 except that the column read is T31.
    ''' </summary>
    Public Function Packed_Param5_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "select T31 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_Param5_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Reads V56 of the srno 8 line and returns the text NumToWords.KPCurrencyFormat produces from
    ''' it, with 2 as the second argument.
    ''' </summary>
    Public Function Packed_MRP_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "select V56 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' A null V56 skips the formatter, so the caller gets an empty string and not a
                ' formatted zero.
                KPITEM_NAME = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Packed_MRP_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Resolves the code held in V35 to a MASTER1 name through the same IN subquery used for units.
    ''' </summary>
    Public Function Packed_Supplier_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "select name from master1 where code in (select V35 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_Supplier_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Returns T25 as stored, with no formatting or lookup, converted to String on assignment.
    ''' </summary>
    Public Function Packed_LotNo_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "select T25 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_LotNo_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Returns the TrackId column of the srno 8 line as stored, or an empty string when it is null
    ''' or no row matches.
    ''' </summary>
    Public Function Packed_TrackingId_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "select TrackId from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_TrackingId_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Returns T26 as stored. Like Packed_LotNo_8 it does no lookup, so the text printed is exactly
    ''' what the line holds.
    ''' </summary>
    Public Function Packed_BCN_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "select T26 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_BCN_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Formats V19 with NumToWords.KPCurrencyFormat and 2 as the second argument, the same call
    ''' Packed_MRP_8 makes.
    ''' </summary>
    Public Function Packed_Amount_8(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "select V19 from tran2 where vchcode=" & TMPVCHCODE & " and srno=8 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Packed_Amount_8 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' From here on the filter uses srno=9 in place of 8. The item's MASTER1 code is taken from
    ''' mastercode1, and its NAME is returned.
    ''' </summary>
    Public Function Packed_ItemName_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        ' For TMPVCHCODE 1204 and ItemSrno 3 the subquery selects mastercode1 where vchcode=1204,
        ' srno=9, v153=3 and trantype=8. The outer query then selects NAME for that CODE.
        sqlStr = "SELECT NAME FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_ItemName_9 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Runs the same mastercode1 lookup as Packed_ItemName_9 but returns the Alias column. A null
    ''' alias gives an empty string, even when the item exists.
    ''' </summary>
    Public Function Packed_ItemAlias_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "SELECT Alias FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_ItemAlias_9 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Runs the same mastercode1 lookup but returns PrintName, with the same null and no-row
    ''' handling.
    ''' </summary>
    Public Function Packed_ItemPrintName_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "SELECT PrintName FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_ItemPrintName_9 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Reads v1 of the srno 9 line and formats it with KPMainQtyFormat. No row or a null value
    ''' returns an empty string.
    ''' </summary>
    Public Function Packed_MainQty_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "select v1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8"


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_MainQty_9 = KPITEM_NAME
    End Function

    ''' <summary>
    ''' Matches Packed_MainUnit_8 except for srno=9: the code in V4 is resolved to a MASTER1 NAME.
    ''' </summary>
    Public Function Packed_MainUnit_9(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim KPITEM_NAME As String
        Dim RsString As String
        Dim sqlStr As String
        KPITEM_NAME = ""
        sqlStr = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V4 from tran2 where vchcode=" & TMPVCHCODE & " and srno=9 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RsString = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                KPITEM_NAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        ' As in every function here, the recordset stays open for the next call to close.
        Packed_MainUnit_9 = KPITEM_NAME
    End Function

End Class
