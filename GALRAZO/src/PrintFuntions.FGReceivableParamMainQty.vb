' Builds the print markup for one finished-goods receivable voucher: a bold header, a line for
' each finished-goods row of the voucher, indented lines under it for that row's parameter
' details, and a total line. A first pass over the data measures column widths, and a second pass
' runs the same queries again to print. Because of this, every line, the header and the total
' share one layout. Queries reuse the shared recordset on the shared connection, closing it before
' each open. Each row's parameter details are read through a local recordset so the outer cursor
' keeps its place. A configuration value decides how many parameter columns appear, and only the
' values 1 to 5 add any.
Partial Public Class PrintFuntions
    ''' <summary>
    ''' TMPVCHCODE is joined into every query's text as the voucher filter. The result joins the
    ''' header, the item lines and the total in that order. It is made of tokens of the form
    ''' {TEXT,value,width,alignment} (L, R or C), with each printed line ending in a CRLF.
    ''' </summary>
    Public Function FG_Items_Receivable_With_Process_Parameter_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim BatchNo As String
        Dim ItemPrint As String = ""
        Dim ProcessName As String = ""
        Dim Itemname As String
        Dim DueDate As String
        Dim M1Qty As Double = 0
        ItemName = ""
        DueDate = ""
        Dim P1Head As String = ""
        Dim P2head As String = ""
        Dim P3head As String = ""
        Dim P4head As String = ""
        Dim P5head As String = ""

        Dim P1Title As String
        Dim P2Title As String
        Dim P3Title As String
        Dim P4Title As String
        Dim P5Title As String

        Dim Header1 As String = ""
        Dim Totalstr As String = ""

        Dim SQL As String
        Dim SqlSr As String
        Dim SqlBom As String

        ' Column widths in characters. Each starts at a minimum, grows to the longest value found
        ' in the first pass, and then gains two characters of padding. LotLen sizes the
        ' process-name column and DueLen sizes the Tracking ID column, which holds lot numbers.
        Dim ItLen As Double
        Dim DueLen As Double
        Dim ParaLen1 As Double
        Dim ParaLen2 As Double
        Dim ParaLen3 As Double
        Dim ParaLen4 As Double
        Dim ParaLen5 As Double
        Dim LotLen As Double
        Dim MainLen As Double

        ' Stays 0 when the configuration row is missing. In that case, as with any value outside 1
        ' to 5, no line gets parameter columns.
        Dim ParamColumnCount As Double
        SQL = "Select v25 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        Dim rs1 As New ADODB.Recordset
        ' A State of 1 means the shared recordset is still open from an earlier query, and ADO
        ' raises an error when Open is called on an open recordset, so it is closed first.
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ParamColumnCount = GlobalConntion.KP_DBFY_Rs.Fields("v25").Value
        End If

        MainLen = 10
        LotLen = 12
        ItLen = 10
        DueLen = 11
        ' Parameter widths start at zero and grow only from titles and parameter names, so a slot
        ' that never gets a name ends up just the two padding characters wide.
        ParaLen1 = 0
        ParaLen2 = 0
        ParaLen3 = 0
        ParaLen4 = 0
        ParaLen5 = 0
        P1Title = ""
        P2Title = ""
        P3Title = ""
        P4Title = ""
        P5Title = ""

        ' Column titles come from the parameterconfig row with item group -1. Without that row,
        ' all five titles stay empty and the header cells are blank.
        SQL = "select p1,p2,p3,p4,p5 from parameterconfig where itemgrpcode=-1 "
        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQL, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' Appending an empty string turns a NULL field into empty text, so Len and the header
            ' tokens always get a string.
            P1Title = GlobalConntion.KP_DBFY_Rs.Fields("p1").Value & ""
            P2Title = GlobalConntion.KP_DBFY_Rs.Fields("p2").Value & ""
            P3Title = GlobalConntion.KP_DBFY_Rs.Fields("p3").Value & ""
            P4Title = GlobalConntion.KP_DBFY_Rs.Fields("p4").Value & ""
            P5Title = GlobalConntion.KP_DBFY_Rs.Fields("p5").Value & ""
        End If
        ' Titles seed the parameter widths so a title is never cut off by a narrower data column.
        ' For example, an 8-character title sets width 8, and only a longer parameter name raises
        ' it.
        If ParaLen1 <= Len(P1Title) Then ParaLen1 = Len(P1Title)
        If ParaLen2 <= Len(P2Title) Then ParaLen2 = Len(P2Title)
        If ParaLen3 <= Len(P3Title) Then ParaLen3 = Len(P3Title)
        If ParaLen4 <= Len(P4Title) Then ParaLen4 = Len(P4Title)
        If ParaLen5 <= Len(P5Title) Then ParaLen5 = Len(P5Title)

        ' Returns every finished-goods row of the voucher ordered by srno, with item and process
        ' codes turned into names by subqueries. The printing pass reopens this same text, so both
        ' passes see the rows in the same order.
        SqlBom = "select srno,DueDated,(select name from master1 where code=trackfinishgoods.itemcode) as ItemName"
        SqlBom = SqlBom & ",(select name from master1 where code=trackfinishgoods.Processcode) as ProcessName,v1,v2,v3 "
        SqlBom = SqlBom & " from trackfinishgoods where vchcode=" & TMPVCHCODE & " order by srno"

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        ' First pass: only measures widths and prints nothing.
        GlobalConntion.KP_DBFY_Rs.Open(SqlBom, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            While Not GlobalConntion.KP_DBFY_Rs.EOF
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("v1").Value) Then
                    ' The width pass keeps the sign of v1, but the printing pass prints the
                    ' magnitude. A negative quantity therefore sizes the column one character
                    ' wider than the text later printed.
                    M1Qty = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("v1").Value, 2)
                End If

                ' A NULL field leaves the value from the previous row in place, so a width can
                ' follow a value carried over from an earlier row. The printing pass clears them.
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("ProcessName").Value) Then
                    ProcessName = GlobalConntion.KP_DBFY_Rs.Fields("ProcessName").Value
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("ItemName").Value) Then
                    Itemname = GlobalConntion.KP_DBFY_Rs.Fields("ItemName").Value
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("DueDated").Value) Then
                    DueDate = Format(GlobalConntion.KP_DBFY_Rs.Fields("DueDated").Value, "dd-MM-yyyy")
                End If
                ' Len on the string form of M1Qty measures what gets printed.
                If MainLen <= Len(CStr(M1Qty)) Then MainLen = Len(CStr(M1Qty))
                ' Process names size LotLen and item names size ItLen. Due dates size no column,
                ' because the due-date cell is always 15 wide. For example, a 24-character item
                ' name makes ItLen 24, and 26 after padding.
                If LotLen <= Len(ProcessName) Then LotLen = Len(ProcessName)
                If ItLen <= Len(Itemname) Then ItLen = Len(Itemname)

                ' Detail rows are linked to the item by the voucher code and the item's srno. That
                ' srno is read from the outer recordset, which must still be on the current row.
                SqlSr = "select para1,para2,para3,para4,para5,Mainqty,altqty,subqty,LotNo from fgparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & GlobalConntion.KP_DBFY_Rs.Fields("srno").Value & " order by srno"
                ' A separate recordset is needed because the shared one is partway through the
                ' item rows. Reopening it here would throw away the outer position.
                Dim rssr1 As New ADODB.Recordset
                If rssr1.State = 1 Then rssr1.Close()
                rssr1.Open(SqlSr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                If rssr1.RecordCount > 0 Then
                    While Not rssr1.EOF

                        If Not IsDBNull(rssr1.Fields("para1").Value) Then
                            ' Parameter codes are turned into names first, so the widths measure
                            ' the names that will actually be printed.
                            P1Head = MasterParameterCode2Name(rssr1.Fields("para1").Value)
                        End If
                        If Not IsDBNull(rssr1.Fields("para2").Value) Then
                            P2head = MasterParameterCode2Name(rssr1.Fields("para2").Value)
                        End If
                        If Not IsDBNull(rssr1.Fields("para3").Value) Then
                            P3head = MasterParameterCode2Name(rssr1.Fields("para3").Value)
                        End If
                        If Not IsDBNull(rssr1.Fields("para4").Value) Then
                            P4head = MasterParameterCode2Name(rssr1.Fields("para4").Value)
                        End If
                        If Not IsDBNull(rssr1.Fields("para5").Value) Then
                            P5head = MasterParameterCode2Name(rssr1.Fields("para5").Value)
                        End If

                        If Not IsDBNull(rssr1.Fields("LotNo").Value) Then
                            BatchNo = rssr1.Fields("LotNo").Value
                        End If

                        If ParaLen1 <= Len(P1Head) Then ParaLen1 = Len(P1Head)
                        If ParaLen2 <= Len(P2head) Then ParaLen2 = Len(P2head)
                        If ParaLen3 <= Len(P3head) Then ParaLen3 = Len(P3head)
                        If ParaLen4 <= Len(P4head) Then ParaLen4 = Len(P4head)
                        If ParaLen5 <= Len(P5head) Then ParaLen5 = Len(P5head)
                        ' Lot numbers print in the Tracking ID column, so they widen DueLen. A
                        ' BatchNo that was never assigned has a Len of 0 and leaves the width as
                        ' it is.
                        If DueLen <= Len(BatchNo) Then DueLen = Len(BatchNo)
                        If Not IsDBNull(rssr1.Fields("Mainqty").Value) Then
                            ' Detail quantities print in the Param Qty column, which is also
                            ' MainLen wide. Both quantity columns therefore grow to the longest of
                            ' either kind.
                            M1Qty = NumToWords.KPCurrencyFormat(rssr1.Fields("Mainqty").Value, 2)
                            If MainLen <= Len(CStr(M1Qty)) Then MainLen = Len(CStr(M1Qty))
                        End If

                        rssr1.MoveNext()
                    End While
                End If
                ' Closes this row's detail recordset before moving on; the next row creates its
                ' own.
                If rssr1.State = 1 Then rssr1.Close()
                GlobalConntion.KP_DBFY_Rs.MoveNext()
            End While
        End If
        ' Padding is added once, after all rows are measured. For example, a longest process name
        ' of 15 gives LotLen 17, while shorter names leave it at 12 + 2 = 14.
        MainLen = MainLen + 2
        LotLen = LotLen + 2
        ItLen = ItLen + 2

        ParaLen1 = ParaLen1 + 2
        ParaLen2 = ParaLen2 + 2
        ParaLen3 = ParaLen3 + 2
        ParaLen4 = ParaLen4 + 2
        ParaLen5 = ParaLen5 + 2
        DueLen = DueLen + 2

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        ' Second pass: the same query is reopened now that every width is final, and the lines are
        ' built from its rows.
        GlobalConntion.KP_DBFY_Rs.Open(SqlBom, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim ProcessProcessName As String
        ProcessProcessName = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            While Not GlobalConntion.KP_DBFY_Rs.EOF

                ' Every field is cleared for each row, so a NULL value prints a blank cell instead
                ' of repeating the previous row's text.
                M1Qty = 0
                ProcessName = ""
                Itemname = ""
                DueDate = ""
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("v1").Value) Then
                    M1Qty = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("v1").Value, 2)
                    ' Negative quantities print as their magnitude. A v1 of -12.5 is formatted
                    ' from 12.5, so the sign never appears on the item line.
                    If GlobalConntion.KP_DBFY_Rs.Fields("v1").Value < 0 Then
                        M1Qty = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("v1").Value * -1, 2)
                    End If
                End If

                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("ProcessName").Value) Then
                    ProcessName = GlobalConntion.KP_DBFY_Rs.Fields("ProcessName").Value
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("ItemName").Value) Then
                    Itemname = GlobalConntion.KP_DBFY_Rs.Fields("ItemName").Value
                End If
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("DueDated").Value) Then
                    DueDate = Format(GlobalConntion.KP_DBFY_Rs.Fields("DueDated").Value, "dd-MM-yyyy")
                End If


                ' Item line order is process, item, an empty Tracking ID cell, empty parameter
                ' cells, the main quantity, an empty Param Qty cell and the due date. The empty
                ' cells keep each value under its header.
                ItemPrint = ItemPrint & "{TEXT," & ProcessName & "," & LotLen & ",L}"
                ItemPrint = ItemPrint & "{TEXT," & Itemname & "," & ItLen & ",L}"
                ItemPrint = ItemPrint & "{TEXT," & "," & DueLen & ",L}"
                ' Each branch adds the first N parameter cells. The header and total lines use
                ' matching branches, so all three must change together to keep the columns
                ' aligned.
                If ParamColumnCount = 1 Then
                    ItemPrint = ItemPrint & "{TEXT," & "," & ParaLen1 & ",L}"
                ElseIf ParamColumnCount = 2 Then
                    ItemPrint = ItemPrint & "{TEXT," & "," & ParaLen1 & ",L}"
                    ItemPrint = ItemPrint & "{TEXT," & "," & ParaLen2 & ",L}"
                ElseIf ParamColumnCount = 3 Then
                    ItemPrint = ItemPrint & "{TEXT," & "," & ParaLen1 & ",L}"
                    ItemPrint = ItemPrint & "{TEXT," & "," & ParaLen2 & ",L}"
                    ItemPrint = ItemPrint & "{TEXT," & "," & ParaLen3 & ",L}"
                ElseIf ParamColumnCount = 4 Then
                    ItemPrint = ItemPrint & "{TEXT," & "," & ParaLen1 & ",L}"
                    ItemPrint = ItemPrint & "{TEXT," & "," & ParaLen2 & ",L}"
                    ItemPrint = ItemPrint & "{TEXT," & "," & ParaLen3 & ",L}"
                    ItemPrint = ItemPrint & "{TEXT," & "," & ParaLen4 & ",L}"
                ElseIf ParamColumnCount = 5 Then
                    ItemPrint = ItemPrint & "{TEXT," & "," & ParaLen1 & ",L}"
                    ItemPrint = ItemPrint & "{TEXT," & "," & ParaLen2 & ",L}"
                    ItemPrint = ItemPrint & "{TEXT," & "," & ParaLen3 & ",L}"
                    ItemPrint = ItemPrint & "{TEXT," & "," & ParaLen4 & ",L}"
                    ItemPrint = ItemPrint & "{TEXT," & "," & ParaLen5 & ",L}"
                End If
                ItemPrint = ItemPrint & "{TEXT," & M1Qty & "," & MainLen & ",R}"
                ItemPrint = ItemPrint & "{TEXT," & "," & MainLen & ",R}"
                ' The due date, formatted as dd-MM-yyyy, is centred in a fixed 15-character cell
                ' that no width variable controls.
                ItemPrint = ItemPrint & "{TEXT," & DueDate & ",15,C}"
                ItemPrint = ItemPrint & vbCrLf

                ' Same detail query as the first pass, so these lines match the widths already
                ' measured for them.
                SqlSr = "select para1,para2,para3,para4,para5,Mainqty,altqty,subqty,LotNo from fgparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & GlobalConntion.KP_DBFY_Rs.Fields("srno").Value & " order by srno"
                Dim rssr1 As New ADODB.Recordset
                If rssr1.State = 1 Then rssr1.Close()
                rssr1.Open(SqlSr, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                If rssr1.RecordCount > 0 Then
                    While Not rssr1.EOF

                        ' All detail fields are cleared for each parameter row, so a NULL
                        ' parameter or lot number prints blank.
                        M1Qty = 0
                        P1Head = ""
                        P2head = ""
                        P3head = ""
                        P4head = ""
                        P5head = ""
                        BatchNo = ""
                        If Not IsDBNull(rssr1.Fields("para1").Value) Then
                            P1Head = MasterParameterCode2Name(rssr1.Fields("para1").Value)
                        End If
                        If Not IsDBNull(rssr1.Fields("para2").Value) Then
                            P2head = MasterParameterCode2Name(rssr1.Fields("para2").Value)
                        End If
                        If Not IsDBNull(rssr1.Fields("para3").Value) Then
                            P3head = MasterParameterCode2Name(rssr1.Fields("para3").Value)
                        End If
                        If Not IsDBNull(rssr1.Fields("para4").Value) Then
                            P4head = MasterParameterCode2Name(rssr1.Fields("para4").Value)
                        End If
                        If Not IsDBNull(rssr1.Fields("para5").Value) Then
                            P5head = MasterParameterCode2Name(rssr1.Fields("para5").Value)
                        End If

                        If Not IsDBNull(rssr1.Fields("LotNo").Value) Then
                            BatchNo = rssr1.Fields("LotNo").Value
                        End If

                        If Not IsDBNull(rssr1.Fields("Mainqty").Value) Then
                            M1Qty = NumToWords.KPCurrencyFormat(rssr1.Fields("Mainqty").Value, 2)
                            ' The same magnitude rule as the item line: a Mainqty of -3 prints as
                            ' 3.
                            If rssr1.Fields("Mainqty").Value < 0 Then
                                M1Qty = NumToWords.KPCurrencyFormat(rssr1.Fields("Mainqty").Value * -1, 2)
                            End If
                        End If

                        ' Detail line order is blank process and item cells (which indent it under
                        ' its item line), the lot number under Tracking ID, parameter names, an
                        ' empty Main Qty cell, the detail quantity under Param Qty, and an empty
                        ' due-date cell.
                        ItemPrint = ItemPrint & "{TEXT," & "," & LotLen & ",L}"
                        ItemPrint = ItemPrint & "{TEXT," & "," & ItLen & ",L}"
                        ItemPrint = ItemPrint & "{TEXT," & BatchNo & "," & DueLen & ",L}"
                        If ParamColumnCount = 1 Then
                            ItemPrint = ItemPrint & "{TEXT," & P1Head & "," & ParaLen1 & ",L}"
                        ElseIf ParamColumnCount = 2 Then
                            ItemPrint = ItemPrint & "{TEXT," & P1Head & "," & ParaLen1 & ",L}"
                            ItemPrint = ItemPrint & "{TEXT," & P2head & "," & ParaLen2 & ",L}"
                        ElseIf ParamColumnCount = 3 Then
                            ItemPrint = ItemPrint & "{TEXT," & P1Head & "," & ParaLen1 & ",L}"
                            ItemPrint = ItemPrint & "{TEXT," & P2head & "," & ParaLen2 & ",L}"
                            ItemPrint = ItemPrint & "{TEXT," & P3head & "," & ParaLen3 & ",L}"
                        ElseIf ParamColumnCount = 4 Then
                            ItemPrint = ItemPrint & "{TEXT," & P1Head & "," & ParaLen1 & ",L}"
                            ItemPrint = ItemPrint & "{TEXT," & P2head & "," & ParaLen2 & ",L}"
                            ItemPrint = ItemPrint & "{TEXT," & P3head & "," & ParaLen3 & ",L}"
                            ItemPrint = ItemPrint & "{TEXT," & P4head & "," & ParaLen4 & ",L}"
                        ElseIf ParamColumnCount = 5 Then
                            ItemPrint = ItemPrint & "{TEXT," & P1Head & "," & ParaLen1 & ",L}"
                            ItemPrint = ItemPrint & "{TEXT," & P2head & "," & ParaLen2 & ",L}"
                            ItemPrint = ItemPrint & "{TEXT," & P3head & "," & ParaLen3 & ",L}"
                            ItemPrint = ItemPrint & "{TEXT," & P4head & "," & ParaLen4 & ",L}"
                            ItemPrint = ItemPrint & "{TEXT," & P5head & "," & ParaLen5 & ",L}"
                        End If

                        ItemPrint = ItemPrint & "{TEXT," & "," & MainLen & ",R}"
                        ItemPrint = ItemPrint & "{TEXT," & M1Qty & "," & MainLen & ",R}"
                        ItemPrint = ItemPrint & "{TEXT,,15,C}"
                        ItemPrint = ItemPrint & vbCrLf
                        rssr1.MoveNext()
                    End While
                End If
                If rssr1.State = 1 Then rssr1.Close()

                GlobalConntion.KP_DBFY_Rs.MoveNext()
            End While
        End If
        ' The header is built last but placed first in the result. It uses the final widths and
        ' the same parameter-count branches, so each title sits over its column.
        Header1 = Header1 & "{BOLD_ON}"
        Header1 = Header1 & "{TEXT,Process Name," & LotLen & ",L}"
        Header1 = Header1 & "{TEXT,Item Name," & ItLen & ",L}"
        ' This column is sized by DueLen and holds lot numbers on detail lines; item lines leave
        ' it blank.
        Header1 = Header1 & "{TEXT,Tracking ID," & DueLen & ",L}"
        If ParamColumnCount = 1 Then
            Header1 = Header1 & "{TEXT," & P1Title & "," & ParaLen1 & ",L}"
        ElseIf ParamColumnCount = 2 Then
            Header1 = Header1 & "{TEXT," & P1Title & "," & ParaLen1 & ",L}"
            Header1 = Header1 & "{TEXT," & P2Title & "," & ParaLen2 & ",L}"
        ElseIf ParamColumnCount = 3 Then
            Header1 = Header1 & "{TEXT," & P1Title & "," & ParaLen1 & ",L}"
            Header1 = Header1 & "{TEXT," & P2Title & "," & ParaLen2 & ",L}"
            Header1 = Header1 & "{TEXT," & P3Title & "," & ParaLen3 & ",L}"
        ElseIf ParamColumnCount = 4 Then
            Header1 = Header1 & "{TEXT," & P1Title & "," & ParaLen1 & ",L}"
            Header1 = Header1 & "{TEXT," & P2Title & "," & ParaLen2 & ",L}"
            Header1 = Header1 & "{TEXT," & P3Title & "," & ParaLen3 & ",L}"
            Header1 = Header1 & "{TEXT," & P4Title & "," & ParaLen4 & ",L}"
        ElseIf ParamColumnCount = 5 Then
            Header1 = Header1 & "{TEXT," & P1Title & "," & ParaLen1 & ",L}"
            Header1 = Header1 & "{TEXT," & P2Title & "," & ParaLen2 & ",L}"
            Header1 = Header1 & "{TEXT," & P3Title & "," & ParaLen3 & ",L}"
            Header1 = Header1 & "{TEXT," & P4Title & "," & ParaLen4 & ",L}"
            Header1 = Header1 & "{TEXT," & P5Title & "," & ParaLen5 & ",L}"
        End If
        ' Both quantity titles use MainLen, the same width the item and detail quantities were
        ' measured against.
        Header1 = Header1 & "{TEXT,Main Qty," & MainLen & ",R}"
        Header1 = Header1 & "{TEXT,Param Qty," & MainLen & ",R}"
        Header1 = Header1 & "{TEXT,Due Date,15,C}"
        Header1 = Header1 & "{BOLD_OFF}{HORIZ_LINE_FULL} " & vbCrLf
        Dim Total2 As Double = 0
        ' Sums v1 over every finished-goods row of the voucher as stored, with signs included. The
        ' single aggregate row is NULL when the voucher has no rows, which leaves Total2 at 0.
        SqlBom = "select sum(v1) as MT " & " from trackfinishgoods where vchcode=" & TMPVCHCODE & ""

        If GlobalConntion.KP_DBFY_Rs.State = 1 Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SqlBom, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            While Not GlobalConntion.KP_DBFY_Rs.EOF
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields("MT").Value) Then
                    ' The formatted sum is stored in a Double, so the total cell prints that
                    ' Double's string form.
                    Total2 = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields("MT").Value, 2)
                End If
                GlobalConntion.KP_DBFY_Rs.MoveNext()
            End While
        End If

        Totalstr = Totalstr & "{BOLD_OFF}{HORIZ_LINE_FULL}" & vbCrLf
        ' The total line puts the label in a DueLen cell and then LotLen and ItLen, a different
        ' order from the other lines. The three widths still add up to the same span, for example
        ' 14, 12 and 13 make 39 in either order, so the total still starts under Main Qty.
        Totalstr = Totalstr & "{TEXT,Total," & DueLen & ",L}"
        Totalstr = Totalstr & "{TEXT,," & LotLen & ",L}"
        Totalstr = Totalstr & "{TEXT,," & ItLen & ",L}"

        ' Blank parameter cells, using the same branch rule as the header, keep the total aligned
        ' with the quantity columns.
        If ParamColumnCount = 1 Then
            Totalstr = Totalstr & "{TEXT," & "," & ParaLen1 & ",L}"
        ElseIf ParamColumnCount = 2 Then
            Totalstr = Totalstr & "{TEXT," & "," & ParaLen1 & ",L}"
            Totalstr = Totalstr & "{TEXT," & "," & ParaLen2 & ",L}"
        ElseIf ParamColumnCount = 3 Then
            Totalstr = Totalstr & "{TEXT," & "," & ParaLen1 & ",L}"
            Totalstr = Totalstr & "{TEXT," & "," & ParaLen2 & ",L}"
            Totalstr = Totalstr & "{TEXT," & "," & ParaLen3 & ",L}"
        ElseIf ParamColumnCount = 4 Then
            Totalstr = Totalstr & "{TEXT," & "," & ParaLen1 & ",L}"
            Totalstr = Totalstr & "{TEXT," & "," & ParaLen2 & ",L}"
            Totalstr = Totalstr & "{TEXT," & "," & ParaLen3 & ",L}"
            Totalstr = Totalstr & "{TEXT," & "," & ParaLen4 & ",L}"
        ElseIf ParamColumnCount = 5 Then
            Totalstr = Totalstr & "{TEXT," & "," & ParaLen1 & ",L}"
            Totalstr = Totalstr & "{TEXT," & "," & ParaLen2 & ",L}"
            Totalstr = Totalstr & "{TEXT," & "," & ParaLen3 & ",L}"
            Totalstr = Totalstr & "{TEXT," & "," & ParaLen4 & ",L}"
            Totalstr = Totalstr & "{TEXT," & "," & ParaLen5 & ",L}"
        End If
        ' The total prints under Main Qty, while the Param Qty and due-date cells stay blank.
        Totalstr = Totalstr & "{TEXT," & Total2 & "," & MainLen & ",R}"
        Totalstr = Totalstr & "{TEXT," & "," & MainLen & ",R}"
        Totalstr = Totalstr & "{TEXT,,15,C}"
        Totalstr = Totalstr & "{BOLD_OFF}{HORIZ_LINE_FULL}" & vbCrLf
        ' Joins header, item lines and total. The total brings its own separator lines, and the
        ' item lines end with CRLF, so no extra separators are added.
        FG_Items_Receivable_With_Process_Parameter_Main_Qty = "" & Header1 & "" & ItemPrint & "" & Totalstr & ""
    End Function


End Class
