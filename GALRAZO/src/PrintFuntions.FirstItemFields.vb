' Builds printable text fields for a voucher, with one public function per field, and each
' function runs a SQL lookup keyed by the voucher code and returns a String. The item functions
' all target the TRAN2 line with TRANTYPE=1 and SRNO=1. They read either that row's numeric
' columns or columns of the MASTER1 record its MASTERCODE1 points to, sometimes one level higher
' through PARENTGRP. Every function reuses the shared recordset GlobalConntion.KP_DBFY_Rs on
' GlobalConntion.KP_DBFY_Conn: it closes that recordset if it is open, reopens it for its own
' query and leaves it open, so a caller must take each result before the next call. A missing row
' or a null value gives an empty string instead of an error.
Partial Public Class PrintFuntions


    '//----------Bill Print
    Public Function Place_Of_Supply(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Stays empty unless one of the two lookups below finds a non-null value, so the caller
        ' gets an empty string rather than Nothing.
        Dim KPRows As String = ""

        ' Local recordset used only by the fallback query; unlike the shared recordset, it is
        ' closed again before the function returns.
        Dim PosRs As New ADODB.Recordset
        ' A client-side cursor gives RecordCount an exact count, which the greater-than-zero test
        ' on this recordset relies on.
        PosRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ' First choice is the station text stored against the voucher in vchtransport.
        Dim MySql_1 As String = "select  station  from vchtransport where vchcode = " & TMPVCHCODE & " "
        ' State 1 is adStateOpen; ADO raises an error when Open is called on an already open
        ' recordset, so whatever query last used the shared recordset is closed first.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        ' The last argument, -1, leaves the command type unspecified, so ADO works out from the
        ' text that this is a SQL statement.
        GlobalConntion.KP_DBFY_Rs.Open(MySql_1, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        ' The fallback runs only when vchtransport has no row for the voucher; a row whose station
        ' is null still wins and leaves the result empty.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        Else
            ' The fallback reads T13 of the MASTER1 records whose code equals V1 in any TRAN1 row
            ' of the voucher; if several match, only the first returned record is read.
            Dim MySql_2 As String = "select t13 from master1 where code in (select v1 from tran1 where vchcode=" & TMPVCHCODE & ")"
            If PosRs.State = 1 Then
                PosRs.Close()
            End If
            ' The fallback runs on the shared connection while the shared recordset still holds
            ' the vchtransport result.
            PosRs.Open(MySql_2, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
            If PosRs.RecordCount > 0 Then
                If IsDBNull(PosRs(0).Value) = False Then
                    KPRows = PosRs(0).Value
                End If
            End If
            ' PosRs is closed here because it is local, while the shared recordset stays open for
            ' the caller and the next function.
            PosRs.Close()
        End If


        ' Example: a voucher with a vchtransport row returns its station, one without such a row
        ' returns T13 from its matching MASTER1 record, and one with neither returns an empty
        ' string.
        Place_Of_Supply = KPRows
    End Function


    ''' <summary>
    ''' Returns NAME of the MASTER1 record referenced by MASTERCODE1 on the voucher's TRAN2 row with
    ''' TRANTYPE=1 and SRNO=1; a missing TRAN2 row makes the IN subquery empty, so no MASTER1 row
    ''' matches and the result is empty.
    ''' </summary>
    Public Function Item_Name_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""


        Dim MySql As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE= " & TMPVCHCODE & " )"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        ' The recordset stays open after this function returns, so its contents belong to
        ' whichever function in this class ran last.
        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        ' Only the first record's first column is read; a RecordCount that is not positive,
        ' including the -1 ADO reports when the count is unknown, is treated as no row.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                ' The field value is converted to String implicitly on assignment.
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Item_Name_First = KPRows
    End Function
    ''' <summary>
    ''' Same item lookup as Item_Name_First, but returns the ALIAS column of the item's MASTER1
    ''' record.
    ''' </summary>
    Public Function Item_Alias_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""


        Dim MySql As String = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE= " & TMPVCHCODE & " )"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        ' No row, or a null ALIAS, leaves the empty default in place.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Item_Alias_First = KPRows
    End Function
    ''' <summary>
    ''' Same item lookup again, returning PRINTNAME instead of NAME or ALIAS.
    ''' </summary>
    Public Function Item_Print_Name_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""


        Dim MySql As String = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE= " & TMPVCHCODE & " )"
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Item_Print_Name_First = KPRows
    End Function

    ''' <summary>
    ''' Reads V5 of the first item line, negated in the SQL, and formats it with KPMainQtyFormat.
    ''' </summary>
    Public Function Item_Qty_Main_Unit_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        ' Multiplying by -1 flips the stored sign before formatting, so a stored -12 is formatted
        ' as 12 and a stored 5 as -5.
        Dim MySql As String = "SELECT V5 * -1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If


        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                ' Because of the null check, the formatter only receives a non-null value; a null
                ' V5 returns an empty string without calling it.
                KPRows = KPMainQtyFormat(GlobalConntion.KP_DBFY_Rs(0).Value)
            End If
        End If
        Item_Qty_Main_Unit_First = KPRows
    End Function
    ''' <summary>
    ''' Sub-unit counterpart of the main quantity: V7 is negated in the SQL and passed to
    ''' KPSubQtyFormat.
    ''' </summary>
    Public Function Item_Qty_Sub_Unit_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        ' Column V7 is used here, while the alternate-unit function below reads V6.
        Dim MySql As String = "SELECT V7 * -1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If


        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = KPSubQtyFormat(GlobalConntion.KP_DBFY_Rs(0).Value)
            End If
        End If
        Item_Qty_Sub_Unit_First = KPRows
    End Function
    ''' <summary>
    ''' Alternate-unit quantity from V6, negated in the SQL in the same way and passed to
    ''' KPAltQtyFormat.
    ''' </summary>
    Public Function Item_Qty_Alt_Unit_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        Dim MySql As String = "SELECT V6 * -1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                ' For example, a stored V6 of -2 reaches KPAltQtyFormat as 2.
                KPRows = KPAltQtyFormat(GlobalConntion.KP_DBFY_Rs(0).Value)
            End If
        End If
        Item_Qty_Alt_Unit_First = KPRows
    End Function

    ''' <summary>
    ''' Price comes from V2 as stored, without the sign flip used for the quantities and the amount,
    ''' and is formatted by KPPriceFormat; a stored 250 reaches the formatter as 250.
    ''' </summary>
    Public Function Item_Price_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        Dim MySql As String = "SELECT V2 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = KPPriceFormat(GlobalConntion.KP_DBFY_Rs(0).Value)
            End If
        End If
        Item_Price_First = KPRows
    End Function

    ''' <summary>
    ''' Amount comes from V3, negated like the quantities, and is passed to
    ''' NumToWords.KPCurrencyFormat with the second argument 2; a stored -1500 reaches the formatter
    ''' as 1500.
    ''' </summary>
    Public Function Item_Amount_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""
        Dim MySql As String = "SELECT V3 * -1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs(0).Value, 2)
            End If
        End If
        Item_Amount_First = KPRows
    End Function

    ''' <summary>
    ''' Walks two levels: TRAN2 gives the item code, that item's MASTER1 row gives PARENTGRP, and
    ''' the NAME of the MASTER1 record with that code is returned.
    ''' </summary>
    Public Function Item_Group_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        ' If PARENTGRP matches no MASTER1 code, or the item has no MASTER1 row, the outer query
        ' returns nothing and the result is empty.
        Dim MySql As String = "SELECT NAME FROM MASTER1 WHERE CODE IN( SELECT PARENTGRP FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ")) "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Item_Group_First = KPRows
    End Function
    ''' <summary>
    ''' Same two-level walk as Item_Group_First, returning the parent record's ALIAS instead of its
    ''' NAME.
    ''' </summary>
    Public Function Item_Group_Alias_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        Dim MySql As String = "SELECT ALIAS FROM MASTER1 WHERE CODE IN( SELECT PARENTGRP FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ")) "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Item_Group_Alias_First = KPRows
    End Function
    ''' <summary>
    ''' Returns column T51 of the first item's MASTER1 record as text; the functions through
    ''' Optional_Field11 repeat this and each reads the next column, so field n maps to column
    ''' T(50+n).
    ''' </summary>
    Public Function Optional_Field1_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        Dim MySql As String = "SELECT T51 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Optional_Field1_Of_First_Item = KPRows
    End Function
    ''' <summary>
    ''' Field 2 maps to T52 of the first item's MASTER1 record.
    ''' </summary>
    Public Function Optional_Field2_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        Dim MySql As String = "SELECT T52 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Optional_Field2_Of_First_Item = KPRows
    End Function
    ''' <summary>
    ''' Field 3 maps to T53, read in the same way.
    ''' </summary>
    Public Function Optional_Field3_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        Dim MySql As String = "SELECT T53 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Optional_Field3_Of_First_Item = KPRows
    End Function
    ''' <summary>
    ''' Field 4 maps to T54; a null value in that column returns an empty string.
    ''' </summary>
    Public Function Optional_Field4_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        Dim MySql As String = "SELECT T54 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Optional_Field4_Of_First_Item = KPRows
    End Function
    ''' <summary>
    ''' Field 5 maps to T55.
    ''' </summary>
    Public Function Optional_Field5_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        Dim MySql As String = "SELECT T55 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Optional_Field5_Of_First_Item = KPRows
    End Function
    ''' <summary>
    ''' Field 6 maps to T56.
    ''' </summary>
    Public Function Optional_Field6_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        Dim MySql As String = "SELECT T56 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Optional_Field6_Of_First_Item = KPRows
    End Function
    ''' <summary>
    ''' Field 7 maps to T57.
    ''' </summary>
    Public Function Optional_Field7_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        Dim MySql As String = "SELECT T57 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Optional_Field7_Of_First_Item = KPRows
    End Function
    ''' <summary>
    ''' Field 8 maps to T58.
    ''' </summary>
    Public Function Optional_Field8_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        Dim MySql As String = "SELECT T58 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Optional_Field8_Of_First_Item = KPRows
    End Function
    ''' <summary>
    ''' Field 9 maps to T59.
    ''' </summary>
    Public Function Optional_Field9_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        Dim MySql As String = "SELECT T59 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Optional_Field9_Of_First_Item = KPRows
    End Function
    ''' <summary>
    ''' Field 10 maps to T60, following the 50-plus-n pattern.
    ''' </summary>
    Public Function Optional_Field10_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        Dim MySql As String = "SELECT T60 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Optional_Field10_Of_First_Item = KPRows
    End Function
    ''' <summary>
    ''' Field 11 maps to T61, the last column read by this group; like every function here, it
    ''' leaves the shared recordset open.
    ''' </summary>
    Public Function Optional_Field11_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KPRows As String = ""

        Dim MySql As String = "SELECT T61 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then
            GlobalConntion.KP_DBFY_Rs.Close()
        End If

        GlobalConntion.KP_DBFY_Rs.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        Dim VchSeries As String = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs(0).Value) = False Then
                ' A null T61, or no first item line, leaves the result as an empty string.
                KPRows = GlobalConntion.KP_DBFY_Rs(0).Value
            End If
        End If
        Optional_Field11_Of_First_Item = KPRows
    End Function

End Class
