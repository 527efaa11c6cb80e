' Each public function looks up one value for a single voucher line item and returns it as a
' string, or an empty string when nothing is found. Batch_Description4 through Batch_Description20
' read the matching DescN column from the batch row with Srno = 1 in BatchDetails, keyed by
' voucher code and item serial. Serial_No, Serial_No_Price and Serial_No_Qty_Main read the grid
' row with GridSN = 1 in ItemSerialNumer in the same way. Every function shares the one recordset
' GlobalConntion.KP_DBFY_Rs on GlobalConntion.KP_DBFY_Conn and closes and reopens it with its own
' query, so each call replaces the rows left by the previous call. The price and quantity
' functions pass the value through KPPriceFormat or KPMainQtyFormat and show a negative value as
' its absolute value.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Reads Desc4 of the first batch row of one voucher item; the steps here are repeated by every
    ''' other function in this class, with only the selected column and table keys changing.
    ''' </summary>
    Public Function Batch_Description4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        ' Presetting the result to an empty string makes every path that finds no row or a NULL
        ' value return an empty string rather than Nothing.
        Batch_Description4 = ""
        Dim TMPCMD As String
        ' Both keys are Long values concatenated as plain digits, so TMPVCHCODE = 125 and TMPSRNO
        ' = 3 give "select Desc4 from BatchDetails where  Vchcode=125 and  ItemSrno=3 and Srno = 1
        ' ". The Srno = 1 filter means batch rows after the first for the same item are never
        ' read.
        TMPCMD = "select Desc4 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        ' State 1 is adStateOpen. Opening a recordset that is already open raises an error, so the
        ' shared recordset is closed first, and this discards whatever another function last
        ' loaded into it.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        ' Reading Fields on a recordset with no rows would fail at EOF, so an empty result skips
        ' straight to the preset empty string.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' A NULL column is treated the same as a missing row, and the function returns an
            ' empty string.
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' Only the current first row is read; if several rows match the keys, the others
                ' are ignored.
                Batch_Description4 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Same lookup as Batch_Description4 but selects Desc5; calling it between another lookup and
    ''' the use of that lookup's recordset replaces those rows.
    ''' </summary>
    Public Function Batch_Description5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description5 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc5 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description5 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns Desc6 for the given voucher code and item serial, again from the batch row with Srno
    ''' = 1 only.
    ''' </summary>
    Public Function Batch_Description6(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description6 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc6 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description6 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns Desc7; the result stays an empty string when the item has no batch row or the column
    ''' is NULL.
    ''' </summary>
    Public Function Batch_Description7(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description7 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc7 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description7 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns Desc8 using the same close-then-open sequence on the shared recordset.
    ''' </summary>
    Public Function Batch_Description8(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description8 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc8 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description8 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns Desc9; the key parameters are embedded in the SQL text rather than bound as
    ''' parameters.
    ''' </summary>
    Public Function Batch_Description9(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description9 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc9 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description9 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns Desc10; from here on the column suffix has two digits, and it is written directly
    ''' into the query text.
    ''' </summary>
    Public Function Batch_Description10(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description10 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc10 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description10 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns Desc11 from the first batch row, or an empty string.
    ''' </summary>
    Public Function Batch_Description11(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description11 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc11 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description11 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns Desc12; a connection that is not open makes the Open call below raise an error to
    ''' the caller.
    ''' </summary>
    Public Function Batch_Description12(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description12 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc12 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description12 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns Desc13 by the same single-column, single-row lookup.
    ''' </summary>
    Public Function Batch_Description13(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description13 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc13 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description13 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns Desc14; the value is converted to String implicitly, so numeric or date contents
    ''' come back as their default string form.
    ''' </summary>
    Public Function Batch_Description14(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description14 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc14 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description14 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns Desc15 for the item identified by TMPVCHCODE and TMPSRNO.
    ''' </summary>
    Public Function Batch_Description15(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description15 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc15 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description15 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns Desc16, reading only the first field of the current row.
    ''' </summary>
    Public Function Batch_Description16(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description16 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc16 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description16 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns Desc17 with the same empty-string default.
    ''' </summary>
    Public Function Batch_Description17(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description17 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc17 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description17 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns Desc18; like the others, it leaves the shared recordset open after returning.
    ''' </summary>
    Public Function Batch_Description18(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description18 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc18 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description18 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns Desc19 from the row with Srno = 1.
    ''' </summary>
    Public Function Batch_Description19(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description19 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc19 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description19 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns Desc20, the highest description column looked up in this class.
    ''' </summary>
    Public Function Batch_Description20(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim KP_SQL As String
        Batch_Description20 = ""
        Dim TMPCMD As String
        TMPCMD = "select Desc20 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Description20 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns the serial number stored for one voucher item. The item keys here are VchCode and
    ''' VchItemSN, and GridSN = 1 selects only the first serial row, so an item with several serials
    ''' yields just that one.
    ''' </summary>
    Public Function Serial_No(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim KP_SQL As String
        Serial_No = ""
        Dim TMPCMD As String
        ' For TMPVCHCODE = 40 and TMPSRNO = 2, the query becomes "select SerialNo from
        ' ItemSerialNumer where  VchCode=40 and  VchItemSN=2 and GridSN = 1 ".
        TMPCMD = "select SerialNo from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        ' This reuses the same shared recordset as the batch-description functions, so any rows
        ' they left open are closed here.
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        KP_SQL = ""

        ' No matching serial row, or a NULL SerialNo, leaves the result as an empty string.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Serial_No = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the V1 value of the first serial row of a voucher item, passed through
    ''' KPPriceFormat.
    ''' </summary>
    Public Function Serial_No_Price(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim KP_SQL As String
        Serial_No_Price = ""
        Dim TMPCMD As String
        ' Same keys and GridSN = 1 filter as Serial_No, but selects V1.
        TMPCMD = "select V1 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        KP_SQL = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' The raw value is formatted first, and this result is kept for zero and positive
                ' values.
                Serial_No_Price = KPPriceFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
                ' A negative value is formatted again after multiplying by -1, so -250.5 is
                ' returned as whatever KPPriceFormat gives for 250.5, and the sign is never shown.
                ' The comparison and multiplication on an Object rely on late binding.
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Serial_No_Price = KPPriceFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1)
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the MainQty value of the first serial row of a voucher item, passed through
    ''' KPMainQtyFormat, using the same keys as Serial_No.
    ''' </summary>
    Public Function Serial_No_Qty_Main(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim KP_SQL As String
        Serial_No_Qty_Main = ""
        Dim TMPCMD As String
        ' Only the MainQty column of the GridSN = 1 row is read; quantities on other serial rows
        ' of the item are not summed.
        TMPCMD = "select MainQty from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPCMD, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        KP_SQL = ""

        ' An empty recordset or a NULL MainQty leaves the result as an empty string rather than a
        ' formatted zero.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' The value is formatted once as stored, and the next line replaces the result
                ' only when it is below zero.
                Serial_No_Qty_Main = KPMainQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
                ' A stored quantity of -3 becomes KPMainQtyFormat(3), so, as with the price,
                ' quantities are always shown without a sign.
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then Serial_No_Qty_Main = KPMainQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1)
            End If
        End If
    End Function

End Class
