' Reads one field of the first batch row (Srno = 1) for one item line of a voucher and returns it
' as a string for printing. Every function builds a SELECT from the voucher code and item serial,
' closes the shared recordset KP_DBFY_Rs if it is open, reopens it on KP_DBFY_Conn, and converts
' the first column of the current row to text. Since all of them share that one recordset, each
' call discards what an earlier call left open. A missing row or a null value gives an empty
' string, amounts lose their sign, and dates use fixed patterns.
Imports ADODB
Imports System.Drawing.Printing
Imports System.Windows.Forms
Partial Public Class PrintFuntions

#Region "BATCH Field"


    ''' <summary>
    ''' Returns the SalePrice2 amount of the item's first batch row, formatted to two decimals by
    ''' KPCurrencyFormat and always without a minus sign.
    ''' </summary>
    Public Function Batch_SalesPrice2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        ' Both keys are Long values joined straight into the SQL text. Srno = 1 restricts the
        ' lookup to the first batch row, so other batch rows of the same item line are never read
        ' here.
        SqlStr = "select SalePrice2 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        ' The recordset is shared by every function in this region. Opening it while it is still
        ' open from an earlier call would fail, so it is closed first. That is also why a caller
        ' cannot keep reading one result while calling another of these functions.
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        ' Opened with a dynamic cursor and optimistic locking on the shared connection. The
        ' recordset is left open after the function returns, and the next call closes it.
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        ' If RecordCount is zero or negative, the row is skipped and the initial empty string is
        ' returned.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A null column also leaves RStr empty, so the caller cannot tell "no batch row" from
            ' "field not filled".
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RStr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' Negative amounts are formatted again from their absolute value. For example,
                ' -12.5 is passed to KPCurrencyFormat as 12.5, so the printed value carries no
                ' sign.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    RStr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * (-1), 2)
                End If

            End If

        End If
        ' On every path the result is either the formatted value or the empty string it was set to
        ' at the start.
        Return RStr
    End Function
    ''' <summary>
    ''' Same lookup and sign handling as Batch_SalesPrice2, but reads the SalePrice3 column.
    ''' </summary>
    Public Function Batch_SalesPrice3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        SqlStr = "select SalePrice3 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RStr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    RStr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * (-1), 2)
                End If

            End If

        End If
        Return RStr
    End Function
    ''' <summary>
    ''' Same pattern for the MRP column: two decimals, sign dropped.
    ''' </summary>
    Public Function Batch_MRP(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        SqlStr = "select MRP from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RStr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    RStr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * (-1), 2)
                End If

            End If

        End If
        Return RStr
    End Function
    ''' <summary>
    ''' Returns ExpDated as a full date, or an empty string when there is no row or the value is
    ''' null.
    ''' </summary>
    Public Function Batch_Expiry_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        SqlStr = "select ExpDated from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The pattern gives a two-digit day, a two-digit month and a four-digit year
                ' joined by hyphens. It is applied to whatever value the column holds.
                RStr = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If

        End If
        Return RStr
    End Function
    ''' <summary>
    ''' Same as Batch_Expiry_Date, but for the MfgDated column.
    ''' </summary>
    Public Function Batch_Mfg_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        SqlStr = "select MfgDated from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RStr = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If

        End If
        Return RStr
    End Function
    ''' <summary>
    ''' Returns the batch row's Narration text unchanged.
    ''' </summary>
    Public Function Batch_Narration(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        SqlStr = "select Narration from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The field value is assigned to a String by implicit conversion. No trimming or
                ' formatting is done.
                RStr = KP_DBFY_Rs.Fields(0).Value
            End If

        End If
        Return RStr
    End Function

    ''' <summary>
    ''' Reads the same MfgDated column as Batch_Mfg_Date but keeps only the month and year. The two
    ''' functions differ only in the format pattern.
    ''' </summary>
    Public Function Batch_Mfg_Month_Year(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        SqlStr = "select MfgDated from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' "MM-yyyy" drops the day, so any two dates in the same month print identically.
                RStr = Format(KP_DBFY_Rs.Fields(0).Value, "MM-yyyy")
            End If

        End If
        Return RStr
    End Function
    ''' <summary>
    ''' Month-year counterpart of Batch_Expiry_Date. It reads ExpDated with the "MM-yyyy" pattern.
    ''' </summary>
    Public Function Batch_Expiry_Month_Year(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        SqlStr = "select ExpDated from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RStr = Format(KP_DBFY_Rs.Fields(0).Value, "MM-yyyy")
            End If

        End If
        Return RStr
    End Function
    ''' <summary>
    ''' Returns the DrugLic1 column as stored, with no formatting.
    ''' </summary>
    Public Function Batch_Party_Drug_License1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        SqlStr = "select DrugLic1 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RStr = KP_DBFY_Rs.Fields(0).Value
            End If

        End If
        Return RStr
    End Function
    ''' <summary>
    ''' Same as Batch_Party_Drug_License1, but for DrugLic2.
    ''' </summary>
    Public Function Batch_Party_Drug_License2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        SqlStr = "select DrugLic2 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RStr = KP_DBFY_Rs.Fields(0).Value
            End If

        End If
        Return RStr
    End Function
    ''' <summary>
    ''' Returns ListPrice through KPPriceFormat instead of KPCurrencyFormat. Its decimals are
    ''' therefore set by that function, not fixed at two here.
    ''' </summary>
    Public Function Batch_Price(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        SqlStr = "select ListPrice from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RStr = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
                ' As with the other amounts, a negative list price is formatted from its absolute
                ' value, so -40 is formatted as 40.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    RStr = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value * (-1))
                End If

            End If

        End If
        Return RStr
    End Function
    ''' <summary>
    ''' Discount follows the currency pattern: two decimals and no sign.
    ''' </summary>
    Public Function Batch_Discount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        SqlStr = "select Discount from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RStr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    RStr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * (-1), 2)
                End If

            End If

        End If
        Return RStr
    End Function
    ''' <summary>
    ''' Markup uses the same two-decimal, unsigned formatting as Discount.
    ''' </summary>
    Public Function Batch_Markup(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        SqlStr = "select Markup from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RStr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    RStr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * (-1), 2)
                End If

            End If

        End If
        Return RStr
    End Function
    ''' <summary>
    ''' Resolves the manufacturer stored on the batch row to a display name from master1.
    ''' </summary>
    Public Function Batch_Manufacturer(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        ' The batch column holds a master1 code. The subquery fetches it for the first batch row,
        ' and IN matches it against master1.code. If that code is null or unmatched, no row comes
        ' back and the result is empty.
        SqlStr = "select name from master1 where code in (select ManufactureName from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1) "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        ' Only the current row after opening is read. If more than one master1 row shared the
        ' code, the names of the other rows would be ignored.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RStr = KP_DBFY_Rs.Fields(0).Value
            End If

        End If
        Return RStr
    End Function
    ''' <summary>
    ''' Supplier counterpart of Batch_Manufacturer. It maps the SupplierName code on the batch row
    ''' to a master1 name.
    ''' </summary>
    Public Function Batch_Supplier(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        ' The closing parenthesis sits just after "Srno = 1". This subquery works exactly like the
        ' manufacturer one.
        SqlStr = "select name from master1 where code in (select SupplierName from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 )"
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RStr = KP_DBFY_Rs.Fields(0).Value
            End If

        End If
        Return RStr
    End Function

    ''' <summary>
    ''' Returns the Desc1 text of the first batch row as stored.
    ''' </summary>
    Public Function Batch_Description1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        SqlStr = "select Desc1 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RStr
    End Function
    ''' <summary>
    ''' Same as Batch_Description1, but for the Desc2 column.
    ''' </summary>
    Public Function Batch_Description2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        SqlStr = "select Desc2 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return RStr
    End Function
    ''' <summary>
    ''' Same as Batch_Description1, but for the Desc3 column.
    ''' </summary>
    Public Function Batch_Description3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RStr As String = ""
        Dim SqlStr As String
        SqlStr = "select Desc3 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPTXT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                RStr = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        ' Like the others, this leaves KP_DBFY_Rs open on its own query until the next function in
        ' this region closes it.
        Return RStr
    End Function

#End Region

End Class
