Partial Public Class PrintFuntions

    ''' <summary>
    ''' Every lookup in this class follows one pattern. It reuses the shared recordset KP_DBFY_Rs
    ''' and reads one column of the master1 row whose code matches. It returns an empty string when
    ''' no row matches or the column is null. The packing conversion factor is returned as stored,
    ''' with no price formatting.
    ''' </summary>
    Public Function Item_Packing_Conversion_Factor_Master(ByVal TMPMASTCODE As Int64) As String
        ' The function name doubles as the return variable, so setting it to "" first makes any
        ' exit that skips a later assignment return the empty string that callers treat as "no
        ' value".
        Item_Packing_Conversion_Factor_Master = ""
        ' Only V13 is selected, so Fields(0) below is that column. TMPMASTCODE is an Int64, so the
        ' concatenation inserts only the number's text. For code 1050 the query ends in "code=
        ' 1050".
        Dim SSQL1 As String = "select V13 from master1 where code= " & TMPMASTCODE & ""
        ' Opening an ADODB recordset that is already open raises an error, so it is closed first.
        ' This also discards whatever a caller had open in KP_DBFY_Rs, so none of these functions
        ' may be called while looping over that recordset.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The query runs on the shared KP_DBFY_Conn, and the recordset stays open after the
        ' function returns. The next lookup's State check closes it. Calls may be chained in one
        ' expression, because each one finishes reading before the next opens. Each lookup is a
        ' separate query, so printing ten fields of one item issues ten queries.
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The result is set to "" again after Open, so the returned value depends only on this
        ' query's row.
        Item_Packing_Conversion_Factor_Master = ""
        ' An unknown item code is not an error. It skips this block and leaves the empty string.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The null test must come before the assignment. Visual Basic raises an error when it
            ' converts DBNull to String, so a null V13 would stop the printout instead of printing
            ' a blank.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The raw field value is converted implicitly to String.
                Item_Packing_Conversion_Factor_Master = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Reads V14. A null price yields "", not a formatted zero, so a blank on the printout means no
    ''' value was stored, which is different from 0.
    ''' </summary>
    Public Function Item_Packing_Sale_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Packing_Sale_Price_Master = ""
        Dim SSQL1 As String = "select V14 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Packing_Sale_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the current row after Open is read. If several master1 rows shared one code,
            ' the row the provider returns first would decide the result.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Sale and purchase prices go through KPPriceFormat, so the caller receives
                ' display text, not a number to calculate with.
                Item_Packing_Sale_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' The body matches the packing sale price except for the column it reads, V15. Keeping null
    ''' handling and formatting the same in both makes the two prices print alike.
    ''' </summary>
    Public Function Item_Packing_Purchase_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Packing_Purchase_Price_Master = ""
        Dim SSQL1 As String = "select V15 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Packing_Purchase_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Packing_Purchase_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Turns the stored unit selector into a label: 0 is Main Unit, 1 is Alt. Unit, 2 is Sub. Unit
    ''' and 3 is All Unit. Any other value returns an empty string, the same as an unknown item.
    ''' </summary>
    Public Function Item_Sale_Price_Applied_On_Master(ByVal TMPMASTCODE As Int64) As String
        ' Reads V16, the first of the three unit selectors V16 to V18.
        Item_Sale_Price_Applied_On_Master = ""
        Dim SSQL1 As String = "select V16 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Sale_Price_Applied_On_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The field value is compared late-bound against integers, one branch at a time.
                ' For a stored 2, the tests for 0 and 1 fail and the result becomes "Sub. Unit".
                ' For a stored 5, no branch matches and the result stays "" from the earlier
                ' reset.
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    Item_Sale_Price_Applied_On_Master = "Main Unit"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    Item_Sale_Price_Applied_On_Master = "Alt. Unit"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    Item_Sale_Price_Applied_On_Master = "Sub. Unit"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    Item_Sale_Price_Applied_On_Master = "All Unit"
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Same 0 to 3 mapping as the sale version, read from V17.
    ''' </summary>
    Public Function Item_Purchase_Price_Applied_On_Master(ByVal TMPMASTCODE As Int64) As String
        ' Apart from the column V17 and the return variable, the body is the same as the sale
        ' mapping.
        Item_Purchase_Price_Applied_On_Master = ""
        Dim SSQL1 As String = "select V17 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Purchase_Price_Applied_On_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' A null V17 never reaches these tests. A blank result can therefore mean a null
                ' field, an unknown item or a code outside 0 to 3, and callers cannot tell these
                ' apart.
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    Item_Purchase_Price_Applied_On_Master = "Main Unit"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    Item_Purchase_Price_Applied_On_Master = "Alt. Unit"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    Item_Purchase_Price_Applied_On_Master = "Sub. Unit"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    Item_Purchase_Price_Applied_On_Master = "All Unit"
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Same 0 to 3 mapping, read from V18. A new unit code has to be added to all three mapping
    ''' functions for the labels to stay consistent.
    ''' </summary>
    Public Function Item_Sub_Price_Applied_On_Master(ByVal TMPMASTCODE As Int64) As String
        ' Reads V18, the last of the three unit selectors.
        Item_Sub_Price_Applied_On_Master = ""
        Dim SSQL1 As String = "select V18 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Sub_Price_Applied_On_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    Item_Sub_Price_Applied_On_Master = "Main Unit"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    Item_Sub_Price_Applied_On_Master = "Alt. Unit"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    Item_Sub_Price_Applied_On_Master = "Sub. Unit"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    Item_Sub_Price_Applied_On_Master = "All Unit"
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Columns V19 to V33 hold five price kinds, each in Main, Alt, Sub order: sale V19 to V21,
    ''' purchase V22 to V24, MRP V25 to V27, minimum V28 to V30 and self V31 to V33. All of them
    ''' share KPPriceFormat.
    ''' </summary>
    Public Function Item_Main_Sale_Price_Master(ByVal TMPMASTCODE As Int64) As String
        ' This is the Main slot of the sale group. Each price function in this block differs only
        ' in its column number and return variable, so a wrong column number would print another
        ' price kind without any error.
        Item_Main_Sale_Price_Master = ""
        Dim SSQL1 As String = "select V19 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Main_Sale_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' A column is found as the group start plus the slot offset (Main 0, Alt 1, Sub
                ' 2). The groups start three columns apart at V19, V22, V25, V28 and V31. For
                ' example, the Alt purchase price is V22 + 1 = V23.
                Item_Main_Sale_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' The opening stock value is formatted with NumToWords.KPCurrencyFormat and argument 2 rather
    ''' than KPPriceFormat, so it can print differently from the price fields.
    ''' </summary>
    Public Function Item_Main_Opning_Stock_Value_Master(ByVal TMPMASTCODE As Int64) As String
        ' V2 lies outside the V13 to V33 block used by the price functions, but it is read from
        ' the same master1 row.
        Item_Main_Opning_Stock_Value_Master = ""
        Dim SSQL1 As String = "select V2 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Main_Opning_Stock_Value_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Main_Opning_Stock_Value_Master = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
    End Function
    ''' <summary>
    ''' This is the Alt slot of the sale group: V19 + 1 = V20.
    ''' </summary>
    Public Function Item_Alt_Sale_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Alt_Sale_Price_Master = ""
        Dim SSQL1 As String = "select V20 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Alt_Sale_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Alt_Sale_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' This is the Sub slot of the sale group: V19 + 2 = V21, the last sale column before the
    ''' purchase group starts at V22.
    ''' </summary>
    Public Function Item_Sub_Sale_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Sub_Sale_Price_Master = ""
        Dim SSQL1 As String = "select V21 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Sub_Sale_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Sub_Sale_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' The purchase group starts at V22, three columns after the sale group's V19.
    ''' </summary>
    Public Function Item_Main_Purchase_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Main_Purchase_Price_Master = ""
        Dim SSQL1 As String = "select V22 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Main_Purchase_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Main_Purchase_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' This is the Alt slot of the purchase group: V22 + 1 = V23.
    ''' </summary>
    Public Function Item_Alt_Purchase_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Alt_Purchase_Price_Master = ""
        Dim SSQL1 As String = "select V23 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Alt_Purchase_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Alt_Purchase_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' This is the Sub slot of the purchase group: V22 + 2 = V24.
    ''' </summary>
    Public Function Item_Sub_Purchase_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Sub_Purchase_Price_Master = ""
        Dim SSQL1 As String = "select V24 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Sub_Purchase_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Sub_Purchase_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' The MRP group starts at V25, that is 22 + 3.
    ''' </summary>
    Public Function Item_Main_MRP_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Main_MRP_Price_Master = ""
        Dim SSQL1 As String = "select V25 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Main_MRP_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Main_MRP_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' This is the Alt slot of the MRP group: V25 + 1 = V26.
    ''' </summary>
    Public Function Item_Alt_MRP_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Alt_MRP_Price_Master = ""
        Dim SSQL1 As String = "select V26 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Alt_MRP_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Alt_MRP_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' This is the Sub slot of the MRP group: V25 + 2 = V27, the last MRP column.
    ''' </summary>
    Public Function Item_Sub_MRP_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Sub_MRP_Price_Master = ""
        Dim SSQL1 As String = "select V27 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Sub_MRP_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Sub_MRP_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' The minimum price group starts at V28, because 25 + 3 = 28.
    ''' </summary>
    Public Function Item_Main_Min_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Main_Min_Price_Master = ""
        Dim SSQL1 As String = "select V28 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Main_Min_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Main_Min_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' This is the Alt slot of the minimum group: V28 + 1 = V29.
    ''' </summary>
    Public Function Item_Alt_Min_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Alt_Min_Price_Master = ""
        Dim SSQL1 As String = "select V29 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Alt_Min_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Alt_Min_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' This is the Sub slot of the minimum group: V28 + 2 = V30. The self group begins right after
    ''' it at V31.
    ''' </summary>
    Public Function Item_Sub_Min_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Sub_Min_Price_Master = ""
        Dim SSQL1 As String = "select V30 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Sub_Min_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Sub_Min_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Like the opening stock value, the opening balance uses the currency formatter, not
    ''' KPPriceFormat.
    ''' </summary>
    Public Function Item_Main_Opening_Bal_Master(ByVal TMPMASTCODE As Int64) As String
        ' V3 sits next to V2, the opening stock value. Both go through KPCurrencyFormat with the
        ' same second argument, so the two print in the same style.
        Item_Main_Opening_Bal_Master = ""
        Dim SSQL1 As String = "select V3 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Main_Opening_Bal_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Main_Opening_Bal_Master = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
    End Function
    ''' <summary>
    ''' The self group starts at V31, that is 28 + 3.
    ''' </summary>
    Public Function Item_Main_Self_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Main_Self_Price_Master = ""
        Dim SSQL1 As String = "select V31 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Main_Self_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Main_Self_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' This is the Alt slot of the self group: V31 + 1 = V32.
    ''' </summary>
    Public Function Item_Alt_Self_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Alt_Self_Price_Master = ""
        Dim SSQL1 As String = "select V32 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Alt_Self_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Alt_Self_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' V33 ends the block. Five kinds times three slots give 15 columns, and 19 + 15 - 1 = 33.
    ''' </summary>
    Public Function Item_Sub_Self_Price_Master(ByVal TMPMASTCODE As Int64) As String
        Item_Sub_Self_Price_Master = ""
        Dim SSQL1 As String = "select V33 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Sub_Self_Price_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_Sub_Self_Price_Master = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' V34 of the item holds the code of another master1 row. The account name comes from that row.
    ''' </summary>
    Public Function Item_Sales_Account_Name_Master(ByVal TMPMASTCODE As Int64) As String
        ' The result starts empty, so a missing linked row and a null name both print blank, just
        ' as an unknown item does.
        Item_Sales_Account_Name_Master = ""
        ' The inner select is compared with "=", so it must yield at most one row. If the item is
        ' unknown or its V34 is null, the outer query finds no row and the result is empty.
        Dim SSQL1 As String = "select m.name from master1 as m where m.code=(select V34 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The recordset holds the linked row, not the item row, so Fields(0) is that row's name.
        ' For example, if item 1050 stores 4 in V34, the outer query returns the name of master1
        ' row 4.
        KP_DBFY_Rs.Open(SSQL1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Item_Sales_Account_Name_Master = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The null test matters here as well. A linked row whose name is null would otherwise
            ' fail the implicit String conversion below instead of leaving the result blank.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The account name is returned unformatted.
                Item_Sales_Account_Name_Master = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function


End Class
