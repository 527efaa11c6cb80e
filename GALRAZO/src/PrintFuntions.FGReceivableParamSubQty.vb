' Builds a printable text table of the finished-goods lines recorded against one voucher, as a
' string of layout tokens such as {TEXT,value,width,align}, {BOLD_ON} and {HORIZ_LINE_FULL}. It
' first reads how many parameter columns to show and their headings, then walks the voucher's
' lines once to size every column to its widest value. A second walk over the same query emits one
' row per line. A bold header and a totals row are then built with the same widths and wrapped
' around the rows. Every query reuses the shared recordset KP_DBFY_Rs, so each step closes it
' before opening its own query.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Public Class PrintFuntions

    ''' <summary>
    ''' TMPVCHCODE selects the trackfinishgoods lines by vchcode. The returned string is the header,
    ''' then one row per line, then a totals block, each line ending in vbCrLf.
    ''' </summary>
    Public Function FG_Items_Receivable_With_Process_Parameter_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim TmpItemName As String, TmpProcessName As String
        Dim TmpDueDate As String
        Dim TmpQty As Double
        Dim TMPReceiveStr As String, TMPReceiveStr1 As String
        Dim TmpTrackingID As String
        Dim ColWidth1 As Double, ColWidth2 As Double, ColWidth3 As Double, ColWidth4 As Double, ColWidth5 As Double, ColWidth6 As Double
        Dim ColWidth7 As Double, ColWidth8 As Double, ColWidth10 As Double
        Dim TMPTotalStr As String
        Dim TmpItemWaresHouseName As String
        Dim TmpP1 As String, TmpP2 As String, TmpP3 As String, TmpP4 As String, TmpP5 As String
        ' Every text variable starts empty, so a missing heading, configuration row or line leaves
        ' an empty cell rather than unset text.
        FG_Items_Receivable_With_Process_Parameter_Sub_Qty = ""
        TmpQty = 0

        TMPReceiveStr = ""
        TmpP1 = ""
        TMPReceiveStr1 = ""
        TMPTotalStr = ""
        TmpDueDate = ""
        TmpProcessName = ""
        TmpP2 = ""
        TmpP3 = ""
        TmpP4 = ""
        TmpP5 = ""
        TmpItemName = ""

        Dim SqlText As String
        ' ParamColumnCount comes from column v25 of that configuration row. If the row is absent
        ' it stays 0, and every Select Case below then adds no parameter columns.
        SqlText = "Select v25 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        Dim ParamColumnCount As Double
        Dim TMPRS9 As New ADODB.Recordset
        ' State 1 is adStateOpen. The recordset still holds the caller's or an earlier query, and
        ' it must be closed before it can be opened again.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlText, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ParamColumnCount = KP_DBFY_Rs.Fields("v25").Value
        End If

        ' These starting widths are floors: the Qty, Item, Process and Tracking ID columns are
        ' never narrower than these values, even when every value is shorter. The parameter
        ' columns start at 0 and grow only from their headings and values.
        ColWidth5 = 10 'Qty
        ColWidth6 = 10 'Item
        ColWidth2 = 12 'Process
        ColWidth10 = 11 'Tracking ID
        ColWidth1 = 0 'par1
        ColWidth3 = 0 'par2
        ColWidth4 = 0 'par3
        ColWidth7 = 0 'par4
        ColWidth8 = 0 'par5

        Dim TmpPar1 As String, TmpPar2 As String, TmpPar3 As String, TmpPar4 As String, TmpPar5 As String
        TmpPar1 = ""
        TmpPar2 = ""
        TmpPar3 = ""
        TmpPar4 = ""
        TmpPar5 = ""
        ' Parameter headings are read from the row whose itemgrpcode is -1. A NULL heading stays
        ' empty, which also leaves that column's width at 0 until a value widens it.
        SqlText = "select p1,p2,p3,p4,p5 from parameterconfig where itemgrpcode=-1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlText, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields("p1").Value) = False Then TmpPar1 = KP_DBFY_Rs.Fields("p1").Value
            If IsDBNull(KP_DBFY_Rs.Fields("p2").Value) = False Then TmpPar2 = KP_DBFY_Rs.Fields("p2").Value
            If IsDBNull(KP_DBFY_Rs.Fields("p3").Value) = False Then TmpPar3 = KP_DBFY_Rs.Fields("p3").Value
            If IsDBNull(KP_DBFY_Rs.Fields("p4").Value) = False Then TmpPar4 = KP_DBFY_Rs.Fields("p4").Value
            If IsDBNull(KP_DBFY_Rs.Fields("p5").Value) = False Then TmpPar5 = KP_DBFY_Rs.Fields("p5").Value
        End If

        ' Each parameter column starts as wide as its heading. For example, a p1 heading "Colour"
        ' sets ColWidth1 to 6. Row values of "Red" and "Blue" keep it at 6, and the padding later
        ' makes it 8.
        If ColWidth1 <= Len(TmpPar1) Then ColWidth1 = Len(TmpPar1)
        If ColWidth3 <= Len(TmpPar2) Then ColWidth3 = Len(TmpPar2)
        If ColWidth4 <= Len(TmpPar3) Then ColWidth4 = Len(TmpPar3)
        If ColWidth7 <= Len(TmpPar4) Then ColWidth7 = Len(TmpPar4)
        If ColWidth8 <= Len(TmpPar5) Then ColWidth8 = Len(TmpPar5)

        ' Item, process and tracking number are resolved by correlated subqueries, so an unmatched
        ' code comes back as NULL. Ordering by srno fixes the row order for both passes over this
        ' query.
        SqlText = "select DueDated,(select name from master1 where code=trackfinishgoods.itemcode) as ItemName,"
        SqlText = SqlText & "(select name from master1 where code=trackfinishgoods.Processcode) as ProcessName,"
        SqlText = SqlText & "(select T1 from VchItemRef where RefCode=trackfinishgoods.RefCode and Method=1) as TrackingNo,"
        SqlText = SqlText + "v1,v2,v3,par1,par2,par3,par4,par5 from trackfinishgoods where vchcode=" + CStr(TMPVCHCODE) + " order by srno"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlText, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then

            Do While KP_DBFY_Rs.EOF = False
                ' KPCurrencyFormat rounds to two places, and its result is stored back into a
                ' Double.
                TmpQty = NumToWords.KPCurrencyFormat((KP_DBFY_Rs.Fields("v3").Value), 2)
                If IsDBNull(KP_DBFY_Rs.Fields("ProcessName").Value) = False Then TmpProcessName = KP_DBFY_Rs.Fields("ProcessName").Value
                If IsDBNull(KP_DBFY_Rs.Fields("ItemName").Value) = False Then TmpItemName = KP_DBFY_Rs.Fields("ItemName").Value
                If IsDBNull(KP_DBFY_Rs.Fields("DueDated").Value) = False Then TmpDueDate = Format(KP_DBFY_Rs.Fields("DueDated").Value, "dd-MM-yyyy")
                ' MasterParameterCode2Name turns each stored parameter code into the text that is
                ' measured here and printed later.
                If IsDBNull(KP_DBFY_Rs.Fields("par1").Value) = False Then TmpP1 = MasterParameterCode2Name(KP_DBFY_Rs.Fields("par1").Value)
                If IsDBNull(KP_DBFY_Rs.Fields("par2").Value) = False Then TmpP2 = MasterParameterCode2Name(KP_DBFY_Rs.Fields("par2").Value)
                If IsDBNull(KP_DBFY_Rs.Fields("par3").Value) = False Then TmpP3 = MasterParameterCode2Name(KP_DBFY_Rs.Fields("par3").Value)
                If IsDBNull(KP_DBFY_Rs.Fields("par4").Value) = False Then TmpP4 = MasterParameterCode2Name(KP_DBFY_Rs.Fields("par4").Value)
                If IsDBNull(KP_DBFY_Rs.Fields("par5").Value) = False Then TmpP5 = MasterParameterCode2Name(KP_DBFY_Rs.Fields("par5").Value)
                If IsDBNull(KP_DBFY_Rs.Fields("TrackingNo").Value) = False Then TmpTrackingID = KP_DBFY_Rs.Fields("TrackingNo").Value

                ' Each width only ever grows, ending at the longest value seen across all lines.
                ' For example, item names of 8, 18 and 12 characters raise ColWidth6 from its
                ' floor of 10 to 18.
                If ColWidth5 <= Len(TmpQty) Then ColWidth5 = Len(TmpQty)
                If ColWidth2 <= Len(TmpProcessName) Then ColWidth2 = Len(TmpProcessName)
                If ColWidth6 <= Len(TmpItemName) Then ColWidth6 = Len(TmpItemName)
                If ColWidth1 <= Len(TmpP1) Then ColWidth1 = Len(TmpP1)
                If ColWidth3 <= Len(TmpP2) Then ColWidth3 = Len(TmpP2)
                If ColWidth4 <= Len(TmpP3) Then ColWidth4 = Len(TmpP3)
                If ColWidth7 <= Len(TmpP4) Then ColWidth7 = Len(TmpP4)
                If ColWidth8 <= Len(TmpP5) Then ColWidth8 = Len(TmpP5)
                If ColWidth10 <= Len(TmpTrackingID) Then ColWidth10 = Len(TmpTrackingID)

                ' Advancing to the next record is what ends the loop at EOF.
                KP_DBFY_Rs.MoveNext()
            Loop

        End If
        ' Two characters of padding go on every column, so adjacent cells are separated. The
        ' 18-character item column above becomes 20.
        ColWidth5 = ColWidth5 + 2
        ColWidth2 = ColWidth2 + 2
        ColWidth6 = ColWidth6 + 2
        ColWidth1 = ColWidth1 + 2
        ColWidth3 = ColWidth3 + 2
        ColWidth4 = ColWidth4 + 2
        ColWidth7 = ColWidth7 + 2
        ColWidth8 = ColWidth8 + 2
        ColWidth10 = ColWidth10 + 2

        ' Second pass: SqlText still holds the line query from the first pass. Assigning it
        ' anywhere between the two opens would make this pass read a different result set.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlText, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TmpItemWaresHouseName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While KP_DBFY_Rs.EOF = False
                TmpQty = NumToWords.KPCurrencyFormat((KP_DBFY_Rs.Fields("v3").Value), 2)
                ' A negative sub quantity is printed as its magnitude. For example, v3 = -12.5
                ' prints as 12.5.
                If KP_DBFY_Rs.Fields("v3").Value < 0 Then
                    TmpQty = NumToWords.KPCurrencyFormat((KP_DBFY_Rs.Fields("v3").Value * -1), 2)
                End If
                ' These fields are cleared for every line, so a NULL field prints as an empty cell
                ' rather than repeating the previous line's value.
                TmpProcessName = ""
                TmpItemName = ""
                TmpDueDate = ""
                TmpP1 = ""
                TmpP2 = ""
                TmpP3 = ""
                TmpP4 = ""
                TmpP5 = ""
                TmpTrackingID = ""
                If IsDBNull(KP_DBFY_Rs.Fields("ProcessName").Value) = False Then TmpProcessName = KP_DBFY_Rs.Fields("ProcessName").Value
                If IsDBNull(KP_DBFY_Rs.Fields("ItemName").Value) = False Then TmpItemName = KP_DBFY_Rs.Fields("ItemName").Value
                If IsDBNull(KP_DBFY_Rs.Fields("DueDated").Value) = False Then TmpDueDate = Format(KP_DBFY_Rs.Fields("DueDated").Value, "dd-MM-yyyy")
                If IsDBNull(KP_DBFY_Rs.Fields("par1").Value) = False Then TmpP1 = MasterParameterCode2Name(KP_DBFY_Rs.Fields("par1").Value)
                If IsDBNull(KP_DBFY_Rs.Fields("par2").Value) = False Then TmpP2 = MasterParameterCode2Name(KP_DBFY_Rs.Fields("par2").Value)
                If IsDBNull(KP_DBFY_Rs.Fields("par3").Value) = False Then TmpP3 = MasterParameterCode2Name(KP_DBFY_Rs.Fields("par3").Value)
                If IsDBNull(KP_DBFY_Rs.Fields("par4").Value) = False Then TmpP4 = MasterParameterCode2Name(KP_DBFY_Rs.Fields("par4").Value)
                If IsDBNull(KP_DBFY_Rs.Fields("par5").Value) = False Then TmpP5 = MasterParameterCode2Name(KP_DBFY_Rs.Fields("par5").Value)
                If IsDBNull(KP_DBFY_Rs.Fields("TrackingNo").Value) = False Then TmpTrackingID = KP_DBFY_Rs.Fields("TrackingNo").Value

                ' Each cell is a {TEXT,value,width,align} token. L aligns left, R right and C
                ' centre. The Tracking ID, Process and Item columns always come first.
                TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpTrackingID + "," + CStr(ColWidth10) + ",L}"
                TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpProcessName + "," + CStr(ColWidth2) + ",L}"
                TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpItemName + "," + CStr(ColWidth6) + ",L}"
                ' ParamColumnCount decides how many parameter cells follow, always taken in order
                ' from P1. Values other than 1 to 5 add none. The header and totals rows use the
                ' same cases, so the columns stay aligned.
                Select Case ParamColumnCount
                    Case 1
                        TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpP1 + "," + CStr(ColWidth1) + ",L}"

                    Case 2
                        TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpP1 + "," + CStr(ColWidth1) + ",L}"
                        TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpP2 + "," + CStr(ColWidth3) + ",L}"


                    Case 3
                        TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpP1 + "," + CStr(ColWidth1) + ",L}"
                        TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpP2 + "," + CStr(ColWidth3) + ",L}"
                        TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpP3 + "," + CStr(ColWidth4) + ",L}"

                    Case 4
                        TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpP1 + "," + CStr(ColWidth1) + ",L}"
                        TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpP2 + "," + CStr(ColWidth3) + ",L}"
                        TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpP3 + "," + CStr(ColWidth4) + ",L}"
                        TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpP4 + "," + CStr(ColWidth7) + ",L}"

                    Case 5
                        TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpP1 + "," + CStr(ColWidth1) + ",L}"
                        TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpP2 + "," + CStr(ColWidth3) + ",L}"
                        TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpP3 + "," + CStr(ColWidth4) + ",L}"
                        TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpP4 + "," + CStr(ColWidth7) + ",L}"
                        TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpP5 + "," + CStr(ColWidth8) + ",L}"

                End Select
                ' Quantity is right-aligned at the measured width. The due date uses a fixed width
                ' of 15, which fits the ten-character dd-MM-yyyy text.
                TMPReceiveStr = TMPReceiveStr + "{TEXT," + CStr(TmpQty) + "," + CStr(ColWidth5) + ",R}"
                TMPReceiveStr = TMPReceiveStr + "{TEXT," + TmpDueDate + ",15,C}"
                ' vbCrLf closes one printed row per trackfinishgoods line.
                TMPReceiveStr = TMPReceiveStr + vbCrLf
                KP_DBFY_Rs.MoveNext()
            Loop
        End If

        ' The header is built only after both passes, because it needs the final column widths. It
        ' is still placed first in the returned string.
        TMPReceiveStr1 = "{BOLD_ON}"
        ' Header labels are not measured. A label longer than its column, such as "Process Name"
        ' (12) against a width of 14, fits only because of the floor plus padding.
        TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT,Tracking ID," + CStr(ColWidth10) + ",L}"
        TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT,Process Name," + CStr(ColWidth2) + ",L}"
        TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT,Item Name," + CStr(ColWidth6) + ",L}"
        ' The parameter headings read earlier label the same number of columns that each row
        ' emitted.
        Select Case ParamColumnCount
            Case 1
                TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT," + TmpPar1 + "," + CStr(ColWidth1) + ",L}"

            Case 2
                TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT," + TmpPar1 + "," + CStr(ColWidth1) + ",L}"
                TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT," + TmpPar2 + "," + CStr(ColWidth3) + ",L}"


            Case 3
                TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT," + TmpPar1 + "," + CStr(ColWidth1) + ",L}"
                TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT," + TmpPar2 + "," + CStr(ColWidth3) + ",L}"
                TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT," + TmpPar3 + "," + CStr(ColWidth4) + ",L}"

            Case 4
                TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT," + TmpPar1 + "," + CStr(ColWidth1) + ",L}"
                TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT," + TmpPar2 + "," + CStr(ColWidth3) + ",L}"
                TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT," + TmpPar3 + "," + CStr(ColWidth4) + ",L}"
                TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT," + TmpPar4 + "," + CStr(ColWidth7) + ",L}"

            Case 5
                TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT," + TmpPar1 + "," + CStr(ColWidth1) + ",L}"
                TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT," + TmpPar2 + "," + CStr(ColWidth3) + ",L}"
                TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT," + TmpPar3 + "," + CStr(ColWidth4) + ",L}"
                TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT," + TmpPar4 + "," + CStr(ColWidth7) + ",L}"
                TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT," + TmpPar5 + "," + CStr(ColWidth8) + ",L}"

        End Select
        TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT,Sub Qty," + CStr(ColWidth5) + ",R}"
        TMPReceiveStr1 = TMPReceiveStr1 + "{TEXT,Due Date,15,C}"
        ' Bold is switched off before a full-width rule that separates the header from the rows.
        TMPReceiveStr1 = TMPReceiveStr1 + "{BOLD_OFF}{HORIZ_LINE_FULL} " + vbCrLf

        Dim TmpMTTotal As Double
        TmpMTTotal = 0
        ' The total is summed by the database over the signed v3 values. Negative lines therefore
        ' reduce it, even though each of those rows prints a positive magnitude.
        SqlText = "select sum(v3) as MT " & " from trackfinishgoods where vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlText, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' SUM without GROUP BY yields a single row, so this loop assigns TmpMTTotal once.
            Do While KP_DBFY_Rs.EOF = False
                TmpMTTotal = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields("MT").Value, 2)
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        ' The totals block opens with a rule under the last row.
        TMPTotalStr = TMPTotalStr + "{BOLD_OFF}{HORIZ_LINE_FULL}" + vbCrLf
        TMPTotalStr = TMPTotalStr + "{TEXT,Total," + CStr(ColWidth10) + ",L}"
        ' Empty cells with the same widths as the rows keep the total aligned under the quantity
        ' column.
        TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth2) + ",L}"
        TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth6) + ",L}"
        ' These cases mirror the row and header cases, so the blank parameter cells match the
        ' parameter columns above them.
        Select Case ParamColumnCount
            Case 1
                TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth1) + ",L}"

            Case 2
                TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth1) + ",L}"
                TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth3) + ",L}"


            Case 3
                TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth1) + ",L}"
                TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth3) + ",L}"
                TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth4) + ",L}"

            Case 4
                TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth1) + ",L}"
                TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth3) + ",L}"
                TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth4) + ",L}"
                TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth7) + ",L}"

            Case 5
                TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth1) + ",L}"
                TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth3) + ",L}"
                TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth4) + ",L}"
                TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth7) + ",L}"
                TMPTotalStr = TMPTotalStr + "{TEXT,," + CStr(ColWidth8) + ",L}"

        End Select
        ' The total is right-aligned in ColWidth5, like each line's quantity. The due-date slot is
        ' left blank at its fixed width of 15.
        TMPTotalStr = TMPTotalStr + "{TEXT," + CStr(TmpMTTotal) + "," + CStr(ColWidth5) + ",R}"
        TMPTotalStr = TMPTotalStr + "{TEXT,,15,C}"
        TMPTotalStr = TMPTotalStr + "{BOLD_OFF}{HORIZ_LINE_FULL}" + vbCrLf
        ' The pieces are joined in print order: header, line rows, then totals. If there are no
        ' lines, only the header and the totals block remain.
        FG_Items_Receivable_With_Process_Parameter_Sub_Qty = TMPReceiveStr1 & "" & TMPReceiveStr & "" & TMPTotalStr
    End Function


End Class
