' Looks up single values for one packed item on a voucher and returns each as display text for
' printing. Every function builds a query on tran2 rows with trantype=8, matched by voucher code,
' an srno and v153 equal to the item serial. Name, unit and supplier lookups go one step further
' and resolve a code from tran2 into a name in MASTER1 through an IN subquery. All of them reuse
' the shared recordset KP_DBFY_Rs on KP_DBFY_Conn, so calls must not overlap with any other code
' that is still reading that recordset.
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.String
Imports System.Drawing.Printing
Imports System.Printing
Imports System.Windows.Forms.PrintDialog
Imports ADODB
Partial Public Class PrintFuntions


    ''' <summary>
    ''' Returns the TrackId of one packed row. The caller picks the row by voucher code, item serial
    ''' (matched against v153) and SrNo. The result is an empty string when no row matches or the
    ''' column is NULL.
    ''' </summary>
    Function Packed_TrackingId(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        Dim ItemV1 As String = ""
        Dim strsql As String


        ' The numeric arguments are joined straight into the SQL text. For example,
        ' Packed_TrackingId(105, 3) with no SrNo gives "...vchcode=105 and srno=0 and v153=3 and
        ' trantype=8", because SrNo defaults to 0.
        strsql = "select TrackId from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8"

        ' KP_DBFY_Rs is shared across the class. It is closed here if still open (State 1) so it
        ' can be reopened with the new query. Any caller that was iterating it loses its position.
        ' The recordset is left open on return.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_TrackingId = ""

        ' Only the first field of the current row is read. If the query returns several rows, the
        ' rest are ignored. A zero count or a NULL leaves ItemV1 at its initial "", so the caller
        ' gets an empty string rather than an error.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_TrackingId = ItemV1

    End Function

    ''' <summary>
    ''' Same pattern as Packed_TrackingId, but it reads column T26 from the same tran2 row. The same
    ''' SrNo default of 0 applies.
    ''' </summary>
    Function Packed_BCN(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        Dim ItemV1 As String = ""
        Dim strsql As String


        strsql = "select T26 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_BCN = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_BCN = ItemV1

    End Function
    ''' <summary>
    ''' Reads V19 from the selected tran2 row. Unlike the plain text lookups, the value is passed
    ''' through KPCurrencyFormat with 2 as its second argument before it is returned.
    ''' </summary>
    Function Packed_Amount(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long, Optional ByVal SrNo As Long = 0) As String
        Dim ItemV1 As String = ""
        Dim strsql As String


        strsql = "select V19 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & SrNo & " and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_Amount = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The formatting runs only on a non-NULL value. A missing amount therefore comes
                ' back as "" rather than as a formatted zero.
                ItemV1 = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Packed_Amount = ItemV1

    End Function
    'ITEM HELPER FUNCTIONS
    Function Packed_ItemName_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' The _1 helpers below fix srno at 1 instead of taking it as a parameter. This one takes
        ' mastercode1 from that tran2 row and returns the matching MASTER1 NAME. If the subquery
        ' yields more than one code, only the first returned name is used.
        strsql = "SELECT NAME FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_ItemName_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_ItemName_1 = ItemV2

    End Function

    Function Packed_ItemAlias_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' Same MASTER1 lookup as Packed_ItemName_1, but it returns the Alias column.
        strsql = "SELECT Alias FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_ItemAlias_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_ItemAlias_1 = ItemV2

    End Function


    Function Packed_ItemPrintName_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' Same MASTER1 lookup as Packed_ItemName_1, but it returns the PrintName column.
        strsql = "SELECT PrintName FROM MASTER1 WHERE CODE IN (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_ItemPrintName_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_ItemPrintName_1 = ItemV2

    End Function
    ''' <summary>
    ''' Reads quantity column v1 from the srno=1 row. A non-NULL value is formatted by
    ''' KPMainQtyFormat.
    ''' </summary>
    Function Packed_MainQty_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        strsql = "select v1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_MainQty_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_MainQty_1 = ItemV2

    End Function

    Function Packed_MainUnit_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' Resolves the code stored in V4 of the srno=1 row to a MASTER1 NAME. It is the unit
        ' counterpart of the main quantity in v1.
        strsql = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V4 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_MainUnit_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_MainUnit_1 = ItemV2

    End Function

    Function Packed_AltQty_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' Reads V5 and formats it with KPAltQtyFormat. A NULL gives "".
        strsql = "select V5 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_AltQty_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_AltQty_1 = ItemV2

    End Function

    Function Packed_AltUnit_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' Resolves the V7 code to a MASTER1 NAME, pairing it with the quantity from
        ' Packed_AltQty_1.
        strsql = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V7 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_AltUnit_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_AltUnit_1 = ItemV2

    End Function

    Function Packed_SubQty_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' Reads V8 and formats it with KPSubQtyFormat.
        strsql = "select V8 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_SubQty_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_SubQty_1 = ItemV2

    End Function

    Function Packed_SubUnit_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' Resolves the V10 code to a MASTER1 NAME, pairing it with the quantity from
        ' Packed_SubQty_1.
        strsql = "SELECT NAME FROM MASTER1 WHERE CODE IN (select V10 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_SubUnit_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_SubUnit_1 = ItemV2

    End Function

    Function Packed_Param1_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' The five parameter helpers differ only in the tran2 column they read. Param1 to Param5
        ' map to T27 through T31 in order. Each stored value is passed to
        ' MasterParameterCode2Name, and that function's result is what gets returned.
        strsql = "select T27 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_Param1_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_Param1_1 = ItemV2

    End Function

    Function Packed_Param2_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' Parameter 2 reads T28.
        strsql = "select T28 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_Param2_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_Param2_1 = ItemV2

    End Function

    Function Packed_Param3_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' Parameter 3 reads T29.
        strsql = "select T29 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_Param3_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_Param3_1 = ItemV2

    End Function

    Function Packed_Param4_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' Parameter 4 reads T30.
        strsql = "select T30 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_Param4_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_Param4_1 = ItemV2

    End Function

    Function Packed_Param5_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' Parameter 5 reads T31.
        strsql = "select T31 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_Param5_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Packed_Param5_1 = ItemV2

    End Function

    Function Packed_MRP_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' Reads V56 and formats it the same way as Packed_Amount, with KPCurrencyFormat and 2 as
        ' its second argument.
        strsql = "select V56 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_MRP_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Packed_MRP_1 = ItemV2

    End Function

    Function Packed_Supplier_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' Treats V35 of the srno=1 row as a MASTER1 code and returns that master's name. The
        ' master name queries elsewhere in this file write NAME in upper case; here it is lower
        ' case.
        strsql = "select name from master1 where code in (select V35 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8)"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_Supplier_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_Supplier_1 = ItemV2

    End Function

    Function Packed_LotNo_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' Returns T25 unformatted. A NULL gives "".
        strsql = "select T25 from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_LotNo_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_LotNo_1 = ItemV2

    End Function

    Function Packed_TrackingId_1(ByVal TMPVCHCODE As Long, ByVal ItemSrno As Long) As String
        Dim ItemV2 As String = ""
        Dim strsql As String


        ' Reads the same TrackId column as Packed_TrackingId, but always from the srno=1 row.
        ' Packed_TrackingId called without SrNo reads srno=0 instead, so the two can return
        ' different values for the same voucher and item.
        strsql = "select TrackId from tran2 where vchcode=" & TMPVCHCODE & " and srno=1 and v153=" & ItemSrno & " and trantype=8"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strsql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Packed_TrackingId_1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ItemV2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Packed_TrackingId_1 = ItemV2

    End Function


End Class
