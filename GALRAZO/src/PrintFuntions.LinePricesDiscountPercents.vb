' Turns the stored values of one voucher line into printable text, one public function per print
' field, each taking a voucher code and a line serial number. Most functions query TRAN2 rows with
' TRANTYPE=1 through the shared KP_DBFY_Rs recordset on KP_DBFY_Conn and format the first row's
' value with KPPriceFormat, NumToWords.KPCurrencyFormat or a plain conversion to String. Each call
' closes and reopens that one recordset, so whatever an earlier call or other caller left in it is
' discarded, and each result must be taken before the next call. A missing row or a null value
' gives an empty string, and a few functions return fixed text without reading the database.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns the line amount as V43 minus V3, computed in SQL and formatted by
    ''' NumToWords.KPCurrencyFormat with 2 passed as its second argument; with V3 = -500 and V43 =
    ''' 50 the query yields 550.
    ''' </summary>
    Public Function Amount_Before_Markup(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Amount_Before_Markup = ""
        Dim sqlstr, TMPFORUSE, TMPUNIT As String
        ' The arithmetic happens in the query, so a null in either V3 or V43 makes the whole
        ' expression NULL, and the IsDBNull check below then leaves the result empty.
        sqlstr = "SELECT (V3 * -1)  + V43 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        ' State 1 means the shared recordset is still open from an earlier query, and Open on an
        ' open recordset raises an error, so it is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPFORUSE = ""
        ' A count of zero or less leaves the empty default; ADO reports -1 when it cannot
        ' determine the count, and that case also returns an empty string.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the first matching row is read, so if several TRAN2 rows share this voucher
            ' code and serial number, the later ones are ignored.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Amount_Before_Markup = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
        End If

    End Function
    ''' <summary>
    ''' Returns an empty string for every line without touching the database; the three cost-price
    ''' functions below do the same.
    ''' </summary>
    Public Function Item_Cost_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Item_Cost_Amount = ""
    End Function
    Public Function Item_Cost_Price_Main_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Item_Cost_Price_Main_Unit = ""
    End Function
    Public Function Item_Cost_Price_Alt_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Item_Cost_Price_Alt_Unit = ""
    End Function
    Public Function Item_Cost_Price_Sub_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Item_Cost_Price_Sub_Unit = ""
    End Function
    ''' <summary>
    ''' Reads V21 and formats it with KPPriceFormat, following the same close, open and null-check
    ''' sequence as Amount_Before_Markup.
    ''' </summary>
    Public Function List_Price_Main_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim sqlstr, TMPFORUSE, TMPUNIT As String
        List_Price_Main_Unit = ""
        sqlstr = "SELECT V21 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPFORUSE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then List_Price_Main_Unit = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
        End If

    End Function
    ''' <summary>
    ''' Reads V2 rather than V21, so for the same line it can differ from the unit-specific list
    ''' prices.
    ''' </summary>
    Public Function List_Price(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim sqlstr, TMPFORUSE, TMPUNIT As String
        List_Price = ""
        sqlstr = "SELECT V2 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPFORUSE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then List_Price = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
        End If

    End Function
    ''' <summary>
    ''' Queries the same V21 column as List_Price_Main_Unit, so for the same line both return
    ''' identical text.
    ''' </summary>
    Public Function List_Price_Alt_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim sqlstr, TMPFORUSE, TMPUNIT As String
        List_Price_Alt_Unit = ""
        sqlstr = "SELECT V21 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPFORUSE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then List_Price_Alt_Unit = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
        End If

    End Function

    ''' <summary>
    ''' Also reads V21, so this function, List_Price_Main_Unit and List_Price_Alt_Unit return the
    ''' same text for a given line.
    ''' </summary>
    Public Function List_Price_Sub_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim sqlstr, TMPFORUSE, TMPUNIT As String
        List_Price_Sub_Unit = ""
        sqlstr = "SELECT V21 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPFORUSE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then List_Price_Sub_Unit = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
        End If

    End Function
    ''' <summary>
    ''' Returns the fixed marker text for every line regardless of its arguments; MRP_Free_Amount
    ''' and Price_Catogery do the same with their own text.
    ''' </summary>
    Public Function MRP_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        MRP_Amount = "Pending********"
    End Function

    ''' <summary>
    ''' Reads V56 and formats it as currency like Amount_Before_Markup, not with KPPriceFormat as
    ''' the price functions use.
    ''' </summary>
    Public Function MRP_Billed_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim sqlstr, TMPFORUSE, TMPUNIT As String
        MRP_Billed_Amount = ""
        sqlstr = "SELECT V56 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPFORUSE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MRP_Billed_Amount = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
        End If

    End Function
    Public Function MRP_Free_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        MRP_Free_Amount = "PENDING *******"
    End Function
    ''' <summary>
    ''' Reads V43 and prints its absolute value, so a stored -250.5 and a stored 250.5 print the
    ''' same.
    ''' </summary>
    Public Function Nett_Price_Main_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim sqlstr, TMPFORUSE, TMPUNIT As String
        Nett_Price_Main_Unit = ""
        sqlstr = "SELECT V43 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPFORUSE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Nett_Price_Main_Unit = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
                ' Fields(0).Value is late-bound under Option Strict Off, so the comparison and the
                ' negation work on whatever numeric type the provider returns.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then Nett_Price_Main_Unit = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value * -1)
            End If
        End If

    End Function
    ''' <summary>
    ''' Both v5 and V151 must be non-null; if either is null the result stays empty rather than
    ''' being treated as zero.
    ''' </summary>
    Public Function Nett_Price_Alt_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim sqlstr, TMPFORUSE, TMPUNIT As String, TMPQTY As Double
        Nett_Price_Alt_Unit = ""
        sqlstr = "SELECT v5,V151 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPFORUSE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then
                ' Net price per alternate unit is V151 divided by v5; with V151 = 600 and v5 = 12
                ' this prints 50. A zero v5 prints a zero price, as Price_Before_GST_Tax_Alt_Unit does.
                TMPQTY = 0
                If KP_DBFY_Rs.Fields(0).Value <> 0 Then TMPQTY = KP_DBFY_Rs.Fields(1).Value / KP_DBFY_Rs.Fields(0).Value
                Nett_Price_Alt_Unit = KPPriceFormat(TMPQTY)
                ' A negative quotient, from a negative V151 or a negative v5, is flipped so the
                ' printed price is never signed.
                If TMPQTY < 0 Then Nett_Price_Alt_Unit = KPPriceFormat(TMPQTY * -1)
            End If
        End If

    End Function
    ''' <summary>
    ''' Works like Nett_Price_Alt_Unit but divides V151 by v8 instead of v5.
    ''' </summary>
    Public Function Nett_Price_Sub_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim sqlstr, TMPFORUSE, TMPUNIT As String, TMPQTY As Double
        Nett_Price_Sub_Unit = ""
        sqlstr = "SELECT v8,V151 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPFORUSE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then
                TMPQTY = 0
                ' With V151 = 600 and v8 = 120 the quotient is 5. A zero v8 skips the division and
                ' prints a zero price instead of raising a divide error.
                If KP_DBFY_Rs.Fields(0).Value <> 0 Then TMPQTY = KP_DBFY_Rs.Fields(1).Value / KP_DBFY_Rs.Fields(0).Value
                Nett_Price_Sub_Unit = KPPriceFormat(TMPQTY)
                ' As in the other net-price functions, the absolute value is printed, so -5 prints
                ' as 5.
                If TMPQTY < 0 Then Nett_Price_Sub_Unit = KPPriceFormat(TMPQTY * -1)
            End If
        End If

    End Function
    Public Function Price_Catogery(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Price_Catogery = "PENDING *******"
    End Function
    ''' <summary>
    ''' Returns v22 unformatted, converted implicitly to String under Option Strict Off; a stored
    ''' 12.5 returns "12.5" and a stored 0 returns "0", not an empty string.
    ''' </summary>
    Public Function Discount_Percentage1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim sqlstr, TMPFORUSE, TMPUNIT As String
        Discount_Percentage1 = ""
        sqlstr = "SELECT v22 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPFORUSE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Only a null column or a missing row yields an empty string; no rounding or percent
            ' sign is added here.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Discount_Percentage1 = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    ''' <summary>
    ''' Same as Discount_Percentage1 but reads v23, the second discount column in the v22 to v26
    ''' run.
    ''' </summary>
    Public Function Discount_Percentage2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim sqlstr, TMPFORUSE, TMPUNIT As String
        Discount_Percentage2 = ""
        sqlstr = "SELECT v23 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPFORUSE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Discount_Percentage2 = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    ''' <summary>
    ''' Same conversion as Discount_Percentage1, reading v24.
    ''' </summary>
    Public Function Discount_Percentage3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim sqlstr, TMPFORUSE, TMPUNIT As String
        Discount_Percentage3 = ""
        sqlstr = "SELECT v24 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPFORUSE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Discount_Percentage3 = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    ''' <summary>
    ''' Same conversion as Discount_Percentage1, reading v25.
    ''' </summary>
    Public Function Discount_Percentage4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim sqlstr, TMPFORUSE, TMPUNIT As String
        Discount_Percentage4 = ""
        sqlstr = "SELECT v25 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPFORUSE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Discount_Percentage4 = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function
    ''' <summary>
    ''' Same conversion as Discount_Percentage1, reading v26, the last of the five discount columns
    ''' this file reads.
    ''' </summary>
    Public Function Discount_Percentage5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim sqlstr, TMPFORUSE, TMPUNIT As String
        Discount_Percentage5 = ""
        sqlstr = "SELECT v26 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPFORUSE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Discount_Percentage5 = KP_DBFY_Rs.Fields(0).Value
        End If

    End Function


End Class
