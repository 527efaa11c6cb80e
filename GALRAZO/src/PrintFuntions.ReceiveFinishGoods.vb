' Builds printable text for a finished-goods receipt voucher by querying the trackfinishgoods and
' labourcharges tables and turning master1 codes into names. Every function shares the single
' ADODB recordset KP_DBFY_Rs on KP_DBFY_Conn. Each one closes that recordset if it is open and
' reopens it with its own query, so a caller still reading rows from it loses its position after
' any call here. Most functions take a voucher code and a serial number and return one formatted
' value from the first matching row. The last function reads every row of a voucher and emits a
' tagged table with a header, data lines and a total line.
Imports ADODB

Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns one text line per labourcharges row for the voucher line: worker, process, v3, unit,
    ''' v5 and v6 joined by " , ", except that the unit follows v3 after a single space. A null part
    ''' is skipped, and so is a numeric part that equals zero. For example, worker "A", a null
    ''' process, v3 = 0 and unit "Pcs" give "A Pcs". A null worker with a non-null process leaves
    ''' the line starting with " , ".
    ''' </summary>
    Public Function Voucher_Labour_Charges(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP As String
        Dim TMPSQL As String
        Dim RetStr As String = ""

        TMPSQL = "select (select name from master1 where code=labourcharges.v1) as worker,(select name from master1 where code=labourcharges.v2) as process,"
        TMPSQL = TMPSQL & "v3,(select name from master1 where code=labourcharges.v4) as unit,v5,v6 from labourcharges where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMP = ""
        RetStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF()

                ' Rows are buffered. The previous row's text is appended only when the next row
                ' begins, and the last row is flushed after the loop. Text that is blank after
                ' Trim is dropped.
                If Len(Trim(TMP)) > 0 Then RetStr &= TMP & vbCrLf
                TMP = ""
                If Not IsDBNull(KP_DBFY_Rs.Fields("worker").Value) Then TMP &= "" & KP_DBFY_Rs.Fields("worker").Value
                If Not IsDBNull(KP_DBFY_Rs.Fields("process").Value) Then TMP &= " , " & KP_DBFY_Rs.Fields("process").Value
                ' AndAlso keeps the numeric comparison away from DBNull. The zero test is done on
                ' the raw value before any formatting.
                If Not IsDBNull(KP_DBFY_Rs.Fields("v3").Value) AndAlso KP_DBFY_Rs.Fields("v3").Value <> 0 Then TMP &= " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("v3").Value, 2)

                If Not IsDBNull(KP_DBFY_Rs.Fields("unit").Value) Then TMP &= " " & KP_DBFY_Rs.Fields("unit").Value
                If Not IsDBNull(KP_DBFY_Rs.Fields("v5").Value) AndAlso KP_DBFY_Rs.Fields("v5").Value <> 0 Then TMP &= " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("v5").Value, 2)
                If Not IsDBNull(KP_DBFY_Rs.Fields("v6").Value) AndAlso KP_DBFY_Rs.Fields("v6").Value <> 0 Then TMP &= " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("v6").Value, 2)

                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        ' Flushes the final buffered row, so the result ends with a CRLF. When no rows match, it
        ' is an empty string.
        If Len(Trim(TMP)) > 0 Then RetStr &= TMP & vbCrLf

        Voucher_Labour_Charges = RetStr
    End Function


    ''' <summary>
    ''' TMPSRNO is not used; the lookup is voucher-wide. The result is the name in the first row
    ''' returned for any master1 code listed in Tran1.v39 for the voucher. It is empty when nothing
    ''' matches or the name is null.
    ''' </summary>
    Public Function Voucher_Process(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim TMP As String
        Dim TMPSQL As String
        Dim RetStr As String = ""

        TMPSQL = "select name from master1 where code in (select v39 from Tran1 where vchcode=" & TMPVCHCODE & " ) "


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Voucher_Process = RetStr
    End Function

    ''' <summary>
    ''' Returns the first matching row's DueDated as dd-MM-yyyy, or an empty string when no row
    ''' matches the serial and voucher.
    ''' </summary>
    Public Function Recieve_Finish_Goods_DueDate(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim TmpSql As String
        TmpSql = "select DueDated from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            RetStr = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
        End If
        Recieve_Finish_Goods_DueDate = RetStr
    End Function


    ''' <summary>
    ''' The correlated subquery yields null when itemcode has no master1 entry. That null is kept as
    ''' the empty default.
    ''' </summary>
    Public Function Recieve_Finish_Goods_Item_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim RetStr As String = ""
        Dim TmpSql As String
        TmpSql = "select (select name from master1 where code=trackfinishgoods.itemcode) from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Recieve_Finish_Goods_Item_Name = RetStr
    End Function


    ''' <summary>
    ''' Reads the process name through Processcode in the same way as the item name, from the first
    ''' matching row.
    ''' </summary>
    Public Function Recieve_Finish_Goods_Process_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim RetStr As String = ""
        Dim TmpSql As String
        TmpSql = "select (select name from master1 where code=trackfinishgoods.Processcode) from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Recieve_Finish_Goods_Process_Name = RetStr
    End Function


    ''' <summary>
    ''' Returns v1 of the first matching row, formatted with two decimals, or "0" when no row
    ''' exists. Negative values are shown as positive, so v1 = -4 and v1 = 4 print the same.
    ''' </summary>
    Public Function Recieve_Finish_Goods_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim RetStr As String = "0"
        Dim TmpSql As String
        TmpSql = "select v1 from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            RetStr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            ' The value is formatted first and then overwritten with the negated value when it is
            ' below zero.
            If KP_DBFY_Rs.Fields(0).Value < 0 Then RetStr = KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value * -1), 2)

        End If
        Recieve_Finish_Goods_Main_Qty = RetStr
    End Function

    ''' <summary>
    ''' Same path as the main quantity but reads v2: "0" when there is no row, and the sign is
    ''' dropped.
    ''' </summary>
    Public Function Recieve_Finish_Goods_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim RetStr As String = "0"
        Dim TmpSql As String
        TmpSql = "select v2 from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            RetStr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            If KP_DBFY_Rs.Fields(0).Value < 0 Then RetStr = KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value * -1), 2)

        End If
        Recieve_Finish_Goods_Alt_Qty = RetStr
    End Function

    ''' <summary>
    ''' Same path as the main quantity but reads v3.
    ''' </summary>
    Public Function Recieve_Finish_Goods_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim RetStr As String = "0"
        Dim TmpSql As String
        TmpSql = "select v3 from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            RetStr = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            If KP_DBFY_Rs.Fields(0).Value < 0 Then RetStr = KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value * -1), 2)
        End If
        Recieve_Finish_Goods_Sub_Qty = RetStr
    End Function


    ''' <summary>
    ''' Returns JobId of the first matching row unformatted, or "0" when no row exists.
    ''' </summary>
    Public Function Recieve_Finish_Goods_Job_Id(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim RetStr As String = "0"
        Dim TmpSql As String
        TmpSql = "select JobId from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        Recieve_Finish_Goods_Job_Id = RetStr
    End Function


    ''' <summary>
    ''' Reads par1 as a code and passes it through MasterParameterCode2Name to get the printed text.
    ''' The conversion runs even when no row matched.
    ''' </summary>
    Public Function Recieve_Finish_Goods_Param1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim RetStr As String = ""
        Dim TmpSql As String
        TmpSql = "select par1 from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        RetStr = MasterParameterCode2Name(RetStr)
        Recieve_Finish_Goods_Param1 = RetStr
    End Function

    ''' <summary>
    ''' As Param1, but reads par2.
    ''' </summary>
    Public Function Recieve_Finish_Goods_Param2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim RetStr As String = ""
        Dim TmpSql As String
        TmpSql = "select par2 from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        RetStr = MasterParameterCode2Name(RetStr)
        Recieve_Finish_Goods_Param2 = RetStr
    End Function

    ''' <summary>
    ''' As Param1, but reads par3.
    ''' </summary>
    Public Function Recieve_Finish_Goods_Param3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim RetStr As String = ""
        Dim TmpSql As String
        TmpSql = "select par3 from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        RetStr = MasterParameterCode2Name(RetStr)
        Recieve_Finish_Goods_Param3 = RetStr
    End Function

    ''' <summary>
    ''' As Param1, but reads par4.
    ''' </summary>
    Public Function Recieve_Finish_Goods_Param4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim RetStr As String = ""
        Dim TmpSql As String
        TmpSql = "select par4 from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        RetStr = MasterParameterCode2Name(RetStr)
        Recieve_Finish_Goods_Param4 = RetStr
    End Function

    ''' <summary>
    ''' As Param1, but reads par5.
    ''' </summary>
    Public Function Recieve_Finish_Goods_Param5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim RetStr As String = ""
        Dim TmpSql As String
        TmpSql = "select par5 from trackfinishgoods where srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpSql, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            RetStr = KP_DBFY_Rs.Fields(0).Value
        End If
        RetStr = MasterParameterCode2Name(RetStr)
        Recieve_Finish_Goods_Param5 = RetStr
    End Function


    ''' <summary>
    ''' TMPSRNO is not used: every trackfinishgoods row of the voucher is listed in srno order. The
    ''' result is a string of layout tags in the form {TEXT,value,width,alignment}, with bold and
    ''' horizontal-rule markers. The header, the data lines and the total line all use the widths
    ''' 30, 30, 30, 16 and 15, which must stay in step so the columns line up.
    ''' </summary>
    Public Function FG_Items_Receivable_With_Process_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPTrackingNo As String
        Dim TMPDueDate As String
        Dim FinalStr As String
        Dim TMPItemName As String
        Dim ReturnStr As String
        Dim GTSub As Double
        Dim TMPProcessName As String
        Dim TMP1 As String
        Dim tmpcontent As String
        Dim tmpstring As String
        Dim TotalStr As String
        Dim TmpGtr As Double

        FinalStr = ""
        GTSub = 0
        TMPProcessName = ""
        TMPItemName = ""
        TMPDueDate = ""
        tmpstring = ""
        tmpcontent = ""
        TotalStr = ""

        TMP1 = "select DueDated,(select name from master1 where code=trackfinishgoods.itemcode) as ItemName,"
        TMP1 &= "(select name from master1 where code=trackfinishgoods.Processcode) as ProcessName,"
        ' TrackingNo is a scalar subquery on VchItemRef limited to Method = 1. It must return at
        ' most one row per RefCode for the query to succeed.
        TMP1 &= "(select T1 from VchItemRef where RefCode=trackfinishgoods.RefCode and Method=1) as TrackingNo,"
        TMP1 = TMP1 & "v1,v2,v3,par1,par2,par3,par4,par5 from trackfinishgoods where vchcode=" & TMPVCHCODE & " order by srno"


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMP1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        ReturnStr = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF()

                ' The value is rounded through the two-decimal format and converted back to
                ' Double, so the cell prints the rounded figure. A negative v1 such as -4 prints
                ' as 4.
                GTSub = CDbl(KPCurrencyFormat(KP_DBFY_Rs.Fields("v1").Value, 2))
                If KP_DBFY_Rs.Fields("v1").Value < 0 Then GTSub = CDbl(KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields("v1").Value * -1), 2))


                ' These holders are cleared for each row, so a null field prints as empty
                ' for that row.
                TMPProcessName = ""
                ' These holders are reset on every row, so a null field prints as an empty cell
                ' instead of repeating the previous row's value.
                TMPItemName = ""
                TMPDueDate = ""
                TMPTrackingNo = ""
                If Not IsDBNull(KP_DBFY_Rs.Fields("ProcessName").Value) Then TMPProcessName = KP_DBFY_Rs.Fields("ProcessName").Value
                If Not IsDBNull(KP_DBFY_Rs.Fields("ItemName").Value) Then TMPItemName = KP_DBFY_Rs.Fields("ItemName").Value
                If Not IsDBNull(KP_DBFY_Rs.Fields("DueDated").Value) Then TMPDueDate = Format(KP_DBFY_Rs.Fields("DueDated").Value, "dd-MM-yyyy")
                If Not IsDBNull(KP_DBFY_Rs.Fields("TrackingNo").Value) Then TMPTrackingNo = KP_DBFY_Rs.Fields("TrackingNo").Value
                ' Each row emits five cells in header order: tracking, process, item, quantity and
                ' due date. The line is then closed with a CRLF.
                tmpcontent = tmpcontent & "{TEXT," & TMPTrackingNo & ",30,L}"
                tmpcontent = tmpcontent & "{TEXT," & TMPProcessName & ",30,L}"
                tmpcontent = tmpcontent & "{TEXT," & TMPItemName & ",30,L}"
                tmpcontent = tmpcontent & "{TEXT," & GTSub & ",16,R}"
                tmpcontent = tmpcontent & "{TEXT," & TMPDueDate & ",15,C}"

                tmpcontent &= vbCrLf

                KP_DBFY_Rs.MoveNext()
            Loop
        End If

        ' The header is built after the rows but is placed first when FinalStr is assembled.
        tmpstring = "{BOLD_ON}"
        tmpstring &= "{TEXT,Tracking ID,30,L}"
        tmpstring &= "{TEXT,Process Name,30,L}"
        tmpstring &= "{TEXT,Item Name,30,L}"
        tmpstring &= "{TEXT,Main Qty,16,R}"
        tmpstring &= "{TEXT,Due Date,15,C}"

        ' Ends the header with a rule line and a line break, so the data lines start on a fresh
        ' line.
        tmpstring &= "{BOLD_OFF}{HLINE,10,2000} " & vbCrLf

        'Grand Total
        TmpGtr = 0

        ' The total comes from a separate SUM over the raw signed v1 values, not from the printed
        ' row values. With rows of 5 and -2, the lines show 5 and 2 but the total shows 3.
        TMP1 = "select sum(v1) as MT  from trackfinishgoods where vchcode=" & TMPVCHCODE & ""

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMP1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The aggregate returns a single row, so this loop assigns TmpGtr once.
            Do While Not KP_DBFY_Rs.EOF

                TmpGtr = CDbl(KPCurrencyFormat(KP_DBFY_Rs.Fields("MT").Value, 2))

                KP_DBFY_Rs.MoveNext()
            Loop
        End If

        ' The opening rule separates the last data line from the total line. The total line
        ' carries the label and the sum, leaving the other cells blank at the same widths.
        TotalStr &= "{BOLD_OFF}{HLINE,10,2000}" & vbCrLf

        TotalStr &= "{TEXT,Total,30,L}"
        TotalStr &= "{TEXT,,30,L}"
        TotalStr &= "{TEXT,,30,L}"
        TotalStr = TotalStr & "{TEXT," & TmpGtr & ",16,R}"
        TotalStr &= "{TEXT,,15,C}"


        ' A closing rule after the total line ends the table.
        TotalStr &= "{BOLD_OFF}{HLINE,10,2000}" & vbCrLf


        ' Assembles the table in print order: header, then the data lines, then the total block.
        FinalStr = tmpstring & "" & tmpcontent & "" & TotalStr
        FG_Items_Receivable_With_Process_Main_Qty = FinalStr

    End Function


End Class
