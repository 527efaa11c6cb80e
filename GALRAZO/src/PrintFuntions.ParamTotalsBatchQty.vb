' Builds printable fragments for a voucher line from item parameter and batch rows, identified by
' voucher code and item serial number. Most methods query through the shared recordset
' GlobalConntion.KP_DBFY_Rs and close it first if it is open, so each call discards whatever that
' recordset held; a caller must not be iterating it while calling these. Results are either a bare
' formatted value or lines in the {SET_LEFT,*}{TEXT,value,width,alignment} layout, each ended by
' CRLF. Negative quantities and amounts are printed as their magnitude. The two code-to-text
' lookups use their own client-side recordset instead of the shared one.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the summed SubQty of an item's parameter rows as one layout line. An ungrouped SUM
    ''' yields a single row, so the loop emits exactly one line when the provider reports a positive
    ''' RecordCount. For example, a sum of -3.5 prints KPSubQtyFormat(3.5) right-aligned in width
    ''' 16.
    ''' </summary>
    Function Param_Qty_Sub_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Str As String = ""
        Dim TmpCode As String
        Dim Sqlstr As String
        ' The keys are Long values, so only digits are concatenated into the SQL text.
        Sqlstr = "select sum(SubQty) from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & ""
        ' State 1 is adStateOpen; an open recordset must be closed before Open can run again.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Sqlstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpCode = ""
        ' Nothing is emitted unless the provider reports a positive RecordCount, so the result can
        ' be an empty string.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not GlobalConntion.KP_DBFY_Rs.EOF
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                    ' Zero and positive sums take this branch; negatives take the next one, which
                    ' flips the sign.
                    If GlobalConntion.KP_DBFY_Rs.Fields(0).Value >= 0 Then Str = Str & "{SET_LEFT,*}{TEXT," & KPSubQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) & ",16,R}" & vbCrLf
                    If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then
                        Str = Str & "{SET_LEFT,*}{TEXT," & KPSubQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1) & ",16,R}" & vbCrLf
                    End If
                End If
                ' When no parameter rows match, SUM returns NULL. That prints a formatted zero in
                ' a width 40, left-aligned cell rather than the width 16, right-aligned cell used
                ' above.
                If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                    Str = Str & "{SET_LEFT,*}{TEXT," & KPSubQtyFormat(0) & ",40,L}" & vbCrLf
                End If
                GlobalConntion.KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return Str
    End Function

    ''' <summary>
    ''' Same flow as Param_Qty_Sub_Total, but it sums V5 and formats with KPCurrencyFormat to two
    ''' decimals. For example, a sum of -120.5 prints the magnitude 120.5 with two decimals,
    ''' right-aligned in width 16.
    ''' </summary>
    Function Param_Amount_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Str As String = ""
        Dim TmpCode As String
        Dim Sqlstr As String
        Sqlstr = "select sum(V5) from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Sqlstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpCode = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not GlobalConntion.KP_DBFY_Rs.EOF
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                    If GlobalConntion.KP_DBFY_Rs.Fields(0).Value >= 0 Then Str = Str & "{SET_LEFT,*}{TEXT," & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2) & ",16,R}" & vbCrLf
                    If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then
                        Str = Str & "{SET_LEFT,*}{TEXT," & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2) & ",16,R}" & vbCrLf
                    End If
                End If
                If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                    Str = Str & "{SET_LEFT,*}{TEXT," & NumToWords.KPCurrencyFormat(0, 2) & ",40,L}" & vbCrLf
                End If
                GlobalConntion.KP_DBFY_Rs.MoveNext()
            Loop
        End If
        Return Str
    End Function

    ''' <summary>
    ''' Resolves a parameter value to display text. A value starting with the six-character marker
    ''' refers to a PreDefineParameter row. Every occurrence of the marker is removed, and the rest
    ''' must be numeric to serve as MasterCode. Any other value is returned unchanged. A non-numeric
    ''' remainder, no matching row, or a runtime error leaves the result at "".
    ''' </summary>
    Function MasterParameterCode2Name(ByVal Master_Code As String) As String

        ' Any runtime error jumps to ErrLst, so the function returns whatever was last assigned to
        ' it instead of raising.
        On Error GoTo ErrLst
        MasterParameterCode2Name = ""
        Dim Rs As New ADODB.Recordset
        If Left(Master_Code, 6) = "@#@#@#" Then
            ' The check keeps non-numeric text out of the SQL, which embeds the remainder
            ' unquoted.
            If Not IsNumeric(Replace(Master_Code, "@#@#@#", "", 1, -1, CompareMethod.Binary)) Then GoTo ErrLst
            Dim Sqlstr As String = "Select Name  from PreDefineParameter where [MasterCode] = " & Replace(Master_Code, "@#@#@#", "", 1, -1, CompareMethod.Binary) & ""
            Dim Tmpcode As String
            ' A client-side cursor gives an accurate RecordCount, which the test below relies on.
            Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            If Rs.State = 1 Then Rs.Close()
            Rs.Open(Sqlstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            Tmpcode = ""
            If Rs.RecordCount > 0 Then
                ' Only the first row's Name is taken if several rows share the MasterCode.
                MasterParameterCode2Name = Rs.Fields(0).Value
            End If
        Else
            MasterParameterCode2Name = Master_Code
        End If
' Both normal completion and the early jumps reach this label, so the local recordset is closed on
' every path.
ErrLst:
        If Rs.State = 1 Then Rs.Close()
    End Function

    ''' <summary>
    ''' Mirrors MasterParameterCode2Name but returns the Alias column. Marker handling, numeric
    ''' validation, the pass-through for unmarked values and the "" result on failure are identical.
    ''' </summary>
    Function MasterParameterCode2Alias(ByVal Master_Code As String) As String
        On Error GoTo ErrLst
        MasterParameterCode2Alias = ""
        Dim Rs As New ADODB.Recordset
        If Left(Master_Code, 6) = "@#@#@#" Then
            If Not IsNumeric(Replace(Master_Code, "@#@#@#", "", 1, -1, CompareMethod.Binary)) Then GoTo ErrLst
            Dim Sqlstr As String = "Select Alias  from PreDefineParameter where [MasterCode] = " & Replace(Master_Code, "@#@#@#", "", 1, -1, CompareMethod.Binary) & ""
            Dim Tmpcode As String
            Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            If Rs.State = 1 Then Rs.Close()
            Rs.Open(Sqlstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            Tmpcode = ""
            If Rs.RecordCount > 0 Then
                MasterParameterCode2Alias = Rs.Fields(0).Value
            End If
        Else
            MasterParameterCode2Alias = Master_Code
        End If
ErrLst:
        If Rs.State = 1 Then Rs.Close()
    End Function

    ''' <summary>
    ''' Returns the raw BatchNo of the item's first batch row (Srno = 1). It returns "" when that
    ''' row is missing, when its BatchNo is NULL, or when RecordCount is not positive.
    ''' </summary>
    Function Batch_No(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TmpCode As String = ""
        Dim TmpCode2 As String
        Dim Sqlstr As String
        Sqlstr = "select BatchNo from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Sqlstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpCode2 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then TmpCode = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
        End If
        Return TmpCode
    End Function
    ''' <summary>
    ''' Lists every batch of the item, one 80-wide, left-aligned line per batch. BatchNo is always
    ''' shown first, then optional fields joined by " , ". Two Configuration2 rows hold the display
    ''' flags: B82 controls the manufacturing date, B83 the expiry date, B85 MRP, B84 list price,
    ''' B57 both alternate and sub quantity, and B79 V3. Main quantity is shown whenever it is
    ''' non-zero.
    ''' </summary>
    Function Batch_No_Continuous(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TmpCode As String = ""
        Dim Sqlstr As String
        'code for item column display format start 
        Sqlstr = "Select B79,B82,B83,B84,B85 FROM Configuration2 where masterCode = 6 and MasterType = 5"
        ' The flags default to False, so the optional columns stay hidden when a configuration row
        ' is absent.
        Dim bB85, bB79, bB84, bB82, bB83 As Boolean
        Dim Rs_Configuration As New ADODB.Recordset
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Sqlstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            bB85 = GlobalConntion.KP_DBFY_Rs.Fields("B85").Value
            bB79 = GlobalConntion.KP_DBFY_Rs.Fields("B79").Value
            bB84 = GlobalConntion.KP_DBFY_Rs.Fields("B84").Value
            bB82 = GlobalConntion.KP_DBFY_Rs.Fields("B82").Value
            bB83 = GlobalConntion.KP_DBFY_Rs.Fields("B83").Value
        End If
        ' The second query reuses the shared recordset, which the close above ensures is possible.
        Sqlstr = "Select b57,b58 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        Dim bB57, bB58 As Boolean
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Sqlstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            bB57 = GlobalConntion.KP_DBFY_Rs.Fields("b57").Value
            bB58 = GlobalConntion.KP_DBFY_Rs.Fields("b58").Value
        End If
        Dim TmpCode2 As String
        ' Unlike Batch_No, this query has no Srno filter, so every batch row of the item is read.
        Sqlstr = "select BatchNo,MfgDated,ExpDated,MRP,ListPrice,MainQty,AltQty,SubQty,V3 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & ""
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Sqlstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpCode2 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not GlobalConntion.KP_DBFY_Rs.EOF
                ' Each row's text is flushed when the next row starts, and the last row's text is
                ' flushed after the loop. Text that is blank after trimming produces no line.
                If Len(Trim(TmpCode2)) > 0 Then
                    TmpCode = TmpCode & "{SET_LEFT,*}{TEXT," & TmpCode2 & ",80,L}" & vbCrLf
                End If
                TmpCode2 = ""
                'code for item column display format start 
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("BatchNo").Value) Then
                    TmpCode2 = GlobalConntion.KP_DBFY_Rs.Fields("BatchNo").Value
                End If
                ' Dates are rendered as day-month-year with two-digit day and month.
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("MfgDated").Value) And bB82 = True Then
                    TmpCode2 = TmpCode2 & " , " & Format(GlobalConntion.KP_DBFY_Rs.Fields("MfgDated").Value, "dd-MM-yyyy")
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("ExpDated").Value) And bB83 = True Then
                    TmpCode2 = TmpCode2 & " , " & Format(GlobalConntion.KP_DBFY_Rs.Fields("ExpDated").Value, "dd-MM-yyyy")
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("MRP").Value) And bB85 = True Then
                    TmpCode2 = TmpCode2 & " , " & GlobalConntion.KP_DBFY_Rs.Fields("MRP").Value
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("ListPrice").Value) And bB84 = True Then
                    TmpCode2 = TmpCode2 & " , " & GlobalConntion.KP_DBFY_Rs.Fields("ListPrice").Value
                End If
                ' Zero quantities are skipped entirely, and negative ones print their magnitude.
                ' For example, a MainQty of -4 appends " , " plus KPCurrencyFormat(4, 2).
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value) Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value > 0 Then
                        TmpCode2 = TmpCode2 & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value, 2)
                    ElseIf GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value < 0 Then
                        TmpCode2 = TmpCode2 & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("MainQty").Value * -1, 2)
                    End If
                End If
                ' Alternate quantity and sub quantity (below) both depend on the same B57 flag.
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value) And bB57 = True Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value > 0 Then
                        TmpCode2 = TmpCode2 & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value, 2)
                    ElseIf GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value < 0 Then
                        TmpCode2 = TmpCode2 & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("AltQty").Value * -1, 2)
                    End If
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value) And bB57 = True Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value > 0 Then
                        TmpCode2 = TmpCode2 & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value, 2)
                    ElseIf GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value < 0 Then
                        TmpCode2 = TmpCode2 & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("SubQty").Value * -1, 2)
                    End If
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("V3").Value) And bB79 = True Then
                    If GlobalConntion.KP_DBFY_Rs.Fields("V3").Value > 0 Then
                        TmpCode2 = TmpCode2 & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("V3").Value, 2)
                    ElseIf GlobalConntion.KP_DBFY_Rs.Fields("V3").Value < 0 Then
                        TmpCode2 = TmpCode2 & " , " & NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("V3").Value * -1, 2)
                    End If
                End If
                'code for item column display format end
                GlobalConntion.KP_DBFY_Rs.MoveNext()
            Loop
        End If
        ' Emits the text built for the final batch row, which the loop never flushes itself.
        If Len(Trim(TmpCode2)) > 0 Then
            TmpCode = TmpCode & "{SET_LEFT,*}{TEXT," & TmpCode2 & ",80,L}" & vbCrLf
        End If
        Return TmpCode
    End Function
    ''' <summary>
    ''' Always returns an empty string, whatever the arguments.
    ''' </summary>
    Function Batch_No_Continuous_ExpDt(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Return ""
    End Function

    ''' <summary>
    ''' Formats MainQty of the item's first batch row with KPMainQtyFormat. A negative value is
    ''' formatted a second time as its magnitude, so -2 yields KPMainQtyFormat(2). A missing row or
    ''' a NULL value gives "".
    ''' </summary>
    Function Batch_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TmpCode As String = ""
        Dim TmpCode2 As String
        Dim Sqlstr As String
        Sqlstr = "select MainQty from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Sqlstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpCode2 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                TmpCode = KPMainQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then
                    TmpCode = KPMainQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1)
                End If

            End If
        End If
        Return TmpCode
    End Function
    ''' <summary>
    ''' Same as Batch_Main_Qty for AltQty, using KPAltQtyFormat. A negative value is printed as its
    ''' magnitude, and a missing row or NULL gives "".
    ''' </summary>
    Function Batch_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TmpCode As String = ""
        Dim TmpCode2 As String
        Dim Sqlstr As String
        Sqlstr = "select AltQty from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Sqlstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpCode2 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                TmpCode = KPAltQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then
                    TmpCode = KPAltQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1)
                End If

            End If
        End If
        Return TmpCode
    End Function
    ''' <summary>
    ''' Same as Batch_Main_Qty for SubQty, using KPSubQtyFormat. A negative value is printed as its
    ''' magnitude, and a missing row or NULL gives "".
    ''' </summary>
    Function Batch_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TmpCode As String = ""
        Dim TmpCode2 As String
        Dim Sqlstr As String
        Sqlstr = "select SubQty from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Sqlstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpCode2 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                TmpCode = KPSubQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value)
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then
                    TmpCode = KPSubQtyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1)
                End If

            End If
        End If
        Return TmpCode
    End Function
    ''' <summary>
    ''' Returns SalePrice1 of the item's first batch row as currency with two decimals. A negative
    ''' price prints as its magnitude, for example -75 prints 75 with two decimals. A missing row or
    ''' NULL price gives "".
    ''' </summary>
    Function Batch_SalesPrice1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TmpCode As String = ""
        Dim TmpCode2 As String
        Dim Sqlstr As String
        Sqlstr = "select SalePrice1 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(Sqlstr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpCode2 = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                TmpCode = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
                If GlobalConntion.KP_DBFY_Rs.Fields(0).Value < 0 Then
                    TmpCode = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If

            End If
        End If
        Return TmpCode
    End Function

End Class
