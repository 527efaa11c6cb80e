' Fetches single values for one voucher item so that print layouts can show them: extra
' serial-number descriptions, the serial's date and supplier name, and the item's MRP, sale prices
' and amount. Each function builds a SQL query from the voucher code and the item's serial number.
' It runs that query through the shared recordset KP_DBFY_Rs on KP_DBFY_Conn and returns the first
' field as a string. Because every call closes and reopens that one recordset, a caller must
' finish reading its own results before calling any of these functions. The functions return an
' empty string when no row matches or the column is null.
Imports System.Runtime.InteropServices
Partial Public Class PrintFuntions


    ''' <summary>
    ''' Returns column Des10 of the first grid row for the item identified by voucher code
    ''' TMPVCHCODE and item serial TMPSRNO. Functions Serial_No_Description11 to
    ''' Serial_No_Description20 differ only in the column they read.
    ''' </summary>
    Public Function Serial_No_Description10(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Serial_No_Description10 As String = ""
        ' The filter GridSN = 1 restricts the lookup to the first serial line of the item. If
        ' several rows still match, only the record the cursor opens on is read.
        cmd = "select Des10 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        ' State 1 is the ADO open state. A recordset cannot be reopened while open, so it is
        ' closed first, which also discards anything another routine left in it.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' Open uses a dynamic cursor with optimistic locking even though the rows are only read.
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Serial_No_Description10 = ""
        ' Both checks must hold before the value is copied. Otherwise the empty string set at
        ' declaration is returned, so a missing row and a null column give the same result.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The field value is assigned to a String through implicit conversion, so numeric
                ' or date columns come back in their default string form.
                TMP_Serial_No_Description10 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP_Serial_No_Description10
    End Function
    ''' <summary>
    ''' Same pattern as Serial_No_Description10, reading column Des11.
    ''' </summary>
    Public Function Serial_No_Description11(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Serial_No_Description11 As String = ""
        ' The voucher code and item serial are Long values concatenated straight into the SQL
        ' text, so the query only accepts numeric keys.
        cmd = "select Des11 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Serial_No_Description11 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP_Serial_No_Description11 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP_Serial_No_Description11
    End Function
    ''' <summary>
    ''' Reads column Des12 with the same filter on voucher code, item serial and GridSN = 1.
    ''' </summary>
    Public Function Serial_No_Description12(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Serial_No_Description12 As String = ""
        cmd = "select Des12 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Serial_No_Description12 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP_Serial_No_Description12 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP_Serial_No_Description12
    End Function
    ''' <summary>
    ''' Reads column Des13, returning the empty string on no row or null.
    ''' </summary>
    Public Function Serial_No_Description13(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Serial_No_Description13 As String = ""
        cmd = "select Des13 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Serial_No_Description13 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP_Serial_No_Description13 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP_Serial_No_Description13
    End Function
    ''' <summary>
    ''' Reads column Des14, reusing the shared recordset like every other lookup here.
    ''' </summary>
    Public Function Serial_No_Description14(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Serial_No_Description14 As String = ""
        cmd = "select Des14 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Serial_No_Description14 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP_Serial_No_Description14 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP_Serial_No_Description14
    End Function
    ''' <summary>
    ''' Reads column Des15 of the first grid row.
    ''' </summary>
    Public Function Serial_No_Description15(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Serial_No_Description15 As String = ""
        cmd = "select Des15 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Serial_No_Description15 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP_Serial_No_Description15 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP_Serial_No_Description15
    End Function
    ''' <summary>
    ''' Reads column Des16 of the first grid row.
    ''' </summary>
    Public Function Serial_No_Description16(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Serial_No_Description16 As String = ""
        cmd = "select Des16 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Serial_No_Description16 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP_Serial_No_Description16 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP_Serial_No_Description16
    End Function
    ''' <summary>
    ''' Reads column Des17 of the first grid row.
    ''' </summary>
    Public Function Serial_No_Description17(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Serial_No_Description17 As String = ""
        cmd = "select Des17 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Serial_No_Description17 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP_Serial_No_Description17 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP_Serial_No_Description17
    End Function
    ''' <summary>
    ''' Reads column Des18 of the first grid row.
    ''' </summary>
    Public Function Serial_No_Description18(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Serial_No_Description18 As String = ""
        cmd = "select Des18 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Serial_No_Description18 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP_Serial_No_Description18 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP_Serial_No_Description18
    End Function
    ''' <summary>
    ''' Reads column Des19 of the first grid row.
    ''' </summary>
    Public Function Serial_No_Description19(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Serial_No_Description19 As String = ""
        cmd = "select Des19 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Serial_No_Description19 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP_Serial_No_Description19 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP_Serial_No_Description19
    End Function
    ''' <summary>
    ''' Reads column Des20, the last of the description columns handled in this file.
    ''' </summary>
    Public Function Serial_No_Description20(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Serial_No_Description20 As String = ""
        cmd = "select Des20 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Serial_No_Description20 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP_Serial_No_Description20 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP_Serial_No_Description20
    End Function
    ''' <summary>
    ''' Returns the Dated column of the item's first serial row as text rather than as a date value,
    ''' so callers can place it in a printed field directly.
    ''' </summary>
    Public Function Serial_No_In_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Serial_No_In_Date As String = ""
        cmd = "select Dated from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Serial_No_In_Date = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Format pads day and month to two digits and uses a four-digit year, joined by
                ' hyphens. A date on the fifth day of the third month therefore prints as 05-03
                ' followed by the four-digit year.
                TMP_Serial_No_In_Date = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If
        Return TMP_Serial_No_In_Date
    End Function
    ''' <summary>
    ''' Returns the name of the party whose code is stored in column v4 of the item's first serial
    ''' row.
    ''' </summary>
    Public Function Serial_No_Supplier(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Serial_No_Supplier As String = ""
        ' The subquery takes v4 from ItemSerialNumer and matches it against master1.code. An item
        ' with no serial row, or a v4 with no matching master1 code, yields no rows and therefore
        ' an empty string.
        cmd = "select name from master1 where code in (select v4 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Serial_No_Supplier = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' If the IN list matches more than one master1 record, only the first record's
                ' name is returned.
                TMP_Serial_No_Supplier = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP_Serial_No_Supplier
    End Function
    Public Function Serial_No_Image(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Return ""
    End Function
    ''' <summary>
    ''' Returns the MRP of the item's first MRP-wise detail row, formatted as currency with two
    ''' decimals.
    ''' </summary>
    Public Function Item_MRP(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Item_MRP As String = ""
        ' ItemMRPWiseDetails is keyed by Vchcode and ItemSrno. Srno = 1 picks the first MRP line
        ' when an item has several.
        cmd = "select MRP from ItemMRPWiseDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_MRP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The value is formatted once as stored. For a negative value the next line
                ' overwrites that result, so the sign never reaches the returned text.
                TMP_Item_MRP = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' For example, a stored MRP of -120.5 is passed to KPCurrencyFormat as 120.5, and
                ' a positive 120.5 is formatted unchanged.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then TMP_Item_MRP = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)

            End If
        End If
        Return TMP_Item_MRP
    End Function
    ''' <summary>
    ''' Returns SalePrice1 of the item's first MRP-wise detail row, formatted with two decimals and
    ''' the sign dropped.
    ''' </summary>
    Public Function Item_MRP_SalesPrice1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Item_MRP_SalesPrice1 As String = ""
        cmd = "select SalePrice1 from ItemMRPWiseDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_MRP_SalesPrice1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' As in Item_MRP, a negative price is formatted by its absolute value, so -45 and
                ' 45 produce the same text.
                TMP_Item_MRP_SalesPrice1 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then TMP_Item_MRP_SalesPrice1 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)

            End If
        End If
        Return TMP_Item_MRP_SalesPrice1
    End Function
    ''' <summary>
    ''' Returns SalePrice2 of the same row, using the same formatting and sign handling.
    ''' </summary>
    Public Function Item_MRP_SalesPrice2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Item_MRP_SalesPrice2 As String = ""
        cmd = "select SalePrice2 from ItemMRPWiseDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_MRP_SalesPrice2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP_Item_MRP_SalesPrice2 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then TMP_Item_MRP_SalesPrice2 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)

            End If
        End If
        Return TMP_Item_MRP_SalesPrice2
    End Function
    ''' <summary>
    ''' Returns SalePrice3 of the same row, using the same formatting and sign handling.
    ''' </summary>
    Public Function Item_MRP_SalesPrice3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Item_MRP_SalesPrice3 As String = ""
        cmd = "select SalePrice3 from ItemMRPWiseDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_MRP_SalesPrice3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP_Item_MRP_SalesPrice3 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then TMP_Item_MRP_SalesPrice3 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)

            End If
        End If
        Return TMP_Item_MRP_SalesPrice3
    End Function
    ''' <summary>
    ''' Returns column V3 of the item's first MRP-wise detail row as a two-decimal currency string
    ''' with no sign.
    ''' </summary>
    Public Function Item_MRP_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim cmd As String
        Dim TMP_Item_MRP_Amount As String = ""
        cmd = "select V3 from ItemMRPWiseDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(cmd, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_MRP_Amount = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' V3 is formatted exactly like the MRP and sale prices. A null V3 or a missing row
                ' returns the empty string rather than a zero amount.
                TMP_Item_MRP_Amount = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' The negation happens before formatting, so the returned text never carries a
                ' minus sign for a negative amount.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then TMP_Item_MRP_Amount = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)

            End If
        End If
        Return TMP_Item_MRP_Amount
    End Function


End Class
