' Reads serial-number data for one voucher item line from the ItemSerialNumer table and returns it
' as printable text. Each function takes the voucher code and the item's serial position and
' builds a SQL string by concatenating those two numbers. It runs that query through the shared
' recordset KP_DBFY_Rs on KP_DBFY_Conn. Every function closes and reopens that one recordset, so a
' call discards whatever an earlier call left in it, and callers must finish with one result
' before calling the next. All functions except Serial_No_Continuous read only the first row
' matched with GridSN = 1, and return an empty string when no row or a null value is found.
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports ADODB
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the AltQty of the GridSN = 1 row, formatted by KPAltQtyFormat and always without a
    ''' sign: a stored -2.5 is formatted exactly as a stored 2.5 would be.
    ''' </summary>
    Public Function Serial_No_Qty_Alt(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        ' The two Long arguments are concatenated straight into the SQL text; being numeric, they
        ' add only digits and possibly a minus sign to the WHERE clause.
        TMPSTR1 = "select AltQty from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        ' State 1 is the ADO open state. Calling Open on a recordset that is already open raises
        ' an error, so the shared recordset is closed first. It is left open again when the
        ' function returns.
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        ' A dynamic cursor with optimistic locking is requested even though the function only
        ' reads the value.
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' This assignment to the function name is superseded by Return TMP below, and only the
        ' returned value reaches the caller.
        Serial_No_Qty_Alt = ""
        ' Only the first row is read, even if several rows match the filter.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The value is formatted once as stored, then formatted again from its negation
                ' when it is below zero, so the sign never reaches the output.
                TMP = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    TMP = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
                End If
            End If
        End If
        ' TMP is still empty here when the query found no row or the column was null.
        Return TMP
    End Function


    ''' <summary>
    ''' Same flow as Serial_No_Qty_Alt, but it reads SubQty and formats through KPSubQtyFormat;
    ''' negative quantities likewise come back unsigned.
    ''' </summary>
    Public Function Serial_No_Qty_Sub(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        TMPSTR1 = "select SubQty from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_No_Qty_Sub = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                ' A negative value is multiplied by -1 before formatting, so -3 prints as the
                ' formatted form of 3.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    TMP = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
                End If
            End If
        End If
        Return TMP
    End Function

    ''' <summary>
    ''' Joins every serial row of the voucher item into one string, with no GridSN filter. Rows are
    ''' separated by commas, and the non-null fields of each row by slashes, in the order SerialNo,
    ''' MRP, V1, MainQty, AltQty, SubQty, V3. Values are appended in their default string form and
    ''' are not passed through the quantity or currency formatters.
    ''' </summary>
    Public Function Serial_No_Continuous(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        ' The fields are read back by name below, so this column list and the Fields(...) names
        ' must stay in step.
        TMPSTR1 = "select SerialNo, MRP, V1, MainQty, AltQty, SubQty, V3 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_No_Continuous = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                ' A comma is added only once TMP holds non-blank text, so the string never starts
                ' with a comma. A row whose fields are all null still leaves its comma behind:
                ' rows A1, all-null, B2 give "A1,,B2".
                If Len(Trim(TMP)) > 0 Then TMP += ","
                ' A null field is skipped together with its slash, so positions shift. SerialNo
                ' A1, MRP 100 and MainQty 2 with the rest null give "A1/100/2", the same text as a
                ' row with MRP 100 and V1 2.
                If Not IsDBNull(KP_DBFY_Rs.Fields("SerialNo").Value) Then
                    TMP = TMP & "" & KP_DBFY_Rs.Fields("SerialNo").Value
                End If
                ' Fields after SerialNo always carry a leading slash, so a row with a null
                ' SerialNo and MRP 100 starts with "/100".
                If Not IsDBNull(KP_DBFY_Rs.Fields("MRP").Value) Then
                    TMP = TMP & "/" & KP_DBFY_Rs.Fields("MRP").Value
                End If
                If Not IsDBNull(KP_DBFY_Rs.Fields("V1").Value) Then
                    TMP = TMP & "/" & KP_DBFY_Rs.Fields("V1").Value
                End If
                If Not IsDBNull(KP_DBFY_Rs.Fields("MainQty").Value) Then
                    TMP = TMP & "/" & KP_DBFY_Rs.Fields("MainQty").Value
                End If
                If Not IsDBNull(KP_DBFY_Rs.Fields("AltQty").Value) Then
                    TMP = TMP & "/" & KP_DBFY_Rs.Fields("AltQty").Value
                End If
                If Not IsDBNull(KP_DBFY_Rs.Fields("SubQty").Value) Then
                    TMP = TMP & "/" & KP_DBFY_Rs.Fields("SubQty").Value
                End If
                If Not IsDBNull(KP_DBFY_Rs.Fields("V3").Value) Then
                    TMP = TMP & "/" & KP_DBFY_Rs.Fields("V3").Value
                End If
                ' MoveNext must run on every pass; the loop stops at EOF after the last row.
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return TMP
    End Function

    ''' <summary>
    ''' Returns SalePrice1 of the GridSN = 1 row through NumToWords.KPCurrencyFormat with 2 as the
    ''' second argument. A negative price is formatted from its absolute value, so -150 and 150
    ''' print alike.
    ''' </summary>
    Public Function Serial_No_SalesPrice1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        TMPSTR1 = "select SalePrice1 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_No_SalesPrice1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The first call formats the value as stored; the branch below replaces that
                ' result for negatives.
                TMP = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    TMP = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If
        Return TMP
    End Function

    ''' <summary>
    ''' Identical to Serial_No_SalesPrice1, except that the column read is SalePrice2.
    ''' </summary>
    Public Function Serial_No_SalesPrice2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        TMPSTR1 = "select SalePrice2 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_No_SalesPrice2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    TMP = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If
        Return TMP
    End Function

    ''' <summary>
    ''' Identical to Serial_No_SalesPrice1, except that the column read is SalePrice3.
    ''' </summary>
    Public Function Serial_No_SalesPrice3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        TMPSTR1 = "select SalePrice3 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_No_SalesPrice3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    TMP = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If
        Return TMP
    End Function

    ''' <summary>
    ''' Returns MRP for the GridSN = 1 row only, formatted as a currency amount with the sign
    ''' removed. Serial_No_Continuous, by contrast, emits the MRP of every row unformatted.
    ''' </summary>
    Public Function Serial_No_MRP(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        TMPSTR1 = "select MRP from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_No_MRP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    TMP = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If
        Return TMP
    End Function

    ''' <summary>
    ''' Returns the Des1 text of the GridSN = 1 row as stored, with no formatting or trimming; a
    ''' null value or a missing row gives an empty string.
    ''' </summary>
    Public Function Serial_No_Description1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        TMPSTR1 = "select Des1 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_No_Description1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The field value is converted implicitly to String on assignment, so a numeric
                ' column would come back in its default text form.
                TMP = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP
    End Function

    ''' <summary>
    ''' Same as Serial_No_Description1, but it reads the Des2 column.
    ''' </summary>
    Public Function Serial_No_Description2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        TMPSTR1 = "select Des2 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_No_Description2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP
    End Function

    ''' <summary>
    ''' Same as Serial_No_Description1, but it reads the Des3 column.
    ''' </summary>
    Public Function Serial_No_Description3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        TMPSTR1 = "select Des3 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_No_Description3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP
    End Function

    ''' <summary>
    ''' Same as Serial_No_Description1, but it reads the Des4 column.
    ''' </summary>
    Public Function Serial_No_Description4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        TMPSTR1 = "select Des4 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_No_Description4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP
    End Function

    ''' <summary>
    ''' Same as Serial_No_Description1, but it reads the Des5 column.
    ''' </summary>
    Public Function Serial_No_Description5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        TMPSTR1 = "select Des5 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_No_Description5 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP
    End Function

    ''' <summary>
    ''' Same as Serial_No_Description1, but it reads the Des6 column.
    ''' </summary>
    Public Function Serial_No_Description6(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        TMPSTR1 = "select Des6 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_No_Description6 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP
    End Function

    ''' <summary>
    ''' Same as Serial_No_Description1, but it reads the Des7 column.
    ''' </summary>
    Public Function Serial_No_Description7(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        TMPSTR1 = "select Des7 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_No_Description7 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP
    End Function

    ''' <summary>
    ''' Same as Serial_No_Description1, but it reads the Des8 column.
    ''' </summary>
    Public Function Serial_No_Description8(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        TMPSTR1 = "select Des8 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_No_Description8 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP
    End Function

    ''' <summary>
    ''' Same as Serial_No_Description1, but it reads the Des9 column. Like every function here, it
    ''' leaves KP_DBFY_Rs open on its own query for the next caller to close.
    ''' </summary>
    Public Function Serial_No_Description9(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String = ""
        Dim TMPSTR1 As String
        TMPSTR1 = "select Des9 from ItemSerialNumer where  VchCode=" & TMPVCHCODE & " and  VchItemSN=" & TMPSRNO & " and GridSN = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_No_Description9 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMP = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP
    End Function

End Class
