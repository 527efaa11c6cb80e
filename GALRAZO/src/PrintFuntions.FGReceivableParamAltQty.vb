' Builds one printable text block for a voucher's finished-goods receivable rows, written in a
' brace-tag layout where each {TEXT,value,width,align} cell has a fixed character width. The row
' query on trackfinishgoods runs twice: the first pass only measures the longest text for each
' column, and the second pass emits one tagged line per row using those widths. The header and
' total lines are built afterwards with the same widths, so all three parts line up. A configured
' count from 0 to 5 decides how many parameter columns appear, and that same count is applied to
' the header, each row and the total line. The result is the header, then the rows, then the
' total.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.IO.Directory
Imports System.Math
Imports System.Drawing.Printing

Partial Public Class PrintFuntions

    Public Function FG_Items_Receivable_With_Process_Parameter_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        '========================================================
        ' Finished Goods Items Receivable in BOM Format
        '========================================================
        Dim TmpStr As String = ""
        Dim II As Double
        Dim TmpStr1 As String
        Dim TmpStr2 As String
        Dim ItemCodeSize As Double = 0
        Dim ItemCode As String = ""
        Dim TMPDueDated As String = ""
        Dim TMPProcessCode As String = ""
        Dim TMPProcessName As String = ""
        Dim TMPItemName As String = ""
        Dim TMPitemtime As String = ""
        Dim TMPRate As String = ""
        Dim TMPRate1 As String = ""
        Dim TMPRate2 As String = ""
        Dim TMPAmount As Double
        Dim TMPTRACKINGNO As String
        Dim TmpStr3 As String = ""
        Dim TmpStr4 As String
        Dim TmpStr5 As String = ""
        Dim TmpStr6 As String = ""
        Dim TmpStr7 As String = ""
        Dim TmpStr8 As String = ""
        Dim TmpStr9 As String = ""
        Dim tpar(6) As Double
        Dim tcur(6) As String
        Dim TMPQTY As Double
        Dim TMPQTY2 As Double
        Dim TMPQTY3 As Double
        Dim TMPQTY4 As Double
        Dim TMPQTY5 As Double
        Dim TMPtotalAltQty As Double
        Dim tmpline As String = ""
        ' Column widths are counted in characters. Each width starts at a minimum, grows to the
        ' longest text seen in the first pass, and then gets 2 extra characters for spacing.
        Dim TMPAltQty_Width As Double
        Dim TMPProcess_Width As Double
        Dim TMPItemName_With As Double
        Dim TMPTrackingNo_with As Double
        Dim TMPPar1_With As Double
        Dim TMPPar2_With As Double
        Dim TMPPar3_With As Double
        Dim TMPPar4_With As Double
        Dim TMPPar5_With As Double
        Dim TMPCur1 As String
        Dim TMPCur2 As String
        Dim TMPCur3 As String
        Dim TMPCur4 As String
        Dim TMPCur5 As String
        Dim Par1HeaderName As String
        Dim Par2HeaderName As String
        Dim Par3HeaderName As String
        Dim Par4HeaderName As String
        Dim Par5HeaderName As String
        ' These hold the display names looked up for the row's par1 to par5 codes.
        Dim TMPPar1_Name As String = ""
        Dim TMPPar2_Name As String = ""
        Dim TMPPar3_Name As String = ""
        Dim TMPPar4_Name As String = ""
        Dim TMPPar5_Name As String = ""
        Dim TMPTotalStr As String = ""
        ' Value v25 of this row sets how many parameter columns print, from 1 to 5. If no row is
        ' found, ParamColumnCount stays 0. Then 0, or any value outside 1 to 5, prints no parameter
        ' columns in the header, the rows or the totals.
        TmpStr = "Select v25 FROM Configuration2 where masterCode = 6 and MasterType = 6"
        Dim ParamColumnCount As Double
        Dim RsName As New ADODB.Recordset
        ' KP_DBFY_Rs is reused for every query here, so it is closed first whenever it is still
        ' open (ADO State 1 means open) before the next Open.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then ParamColumnCount = KP_DBFY_Rs.Fields!v25.Value

        ' These are minimum widths, so short data still leaves room for the header text. For
        ' example, an item name of 6 characters still gives an Item Name column of 10 + 2 = 12.
        ' The parameter widths start at 0, so only the header names and values set them.
        TMPAltQty_Width = 10
        TMPProcess_Width = 12
        TMPItemName_With = 10
        TMPTrackingNo_with = 11
        TMPPar1_With = 0
        TMPPar2_With = 0
        TMPPar3_With = 0
        TMPPar4_With = 0
        TMPPar5_With = 0

        TMPCur1 = ""
        TMPCur2 = ""
        TMPCur3 = ""
        TMPCur4 = ""
        TMPCur5 = ""

        'Parameter Herder
        TmpStr = "select p1,p2,p3,p4,p5 from parameterconfig where itemgrpcode=-1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' If no parameterconfig row exists, the header names stay Nothing. Len then gives 0 below,
        ' so those columns end up 2 characters wide.
        If KP_DBFY_Rs.RecordCount > 0 Then
            Par1HeaderName = KP_DBFY_Rs.Fields!p1.Value
            Par2HeaderName = KP_DBFY_Rs.Fields!p2.Value
            Par3HeaderName = KP_DBFY_Rs.Fields!p3.Value
            Par4HeaderName = KP_DBFY_Rs.Fields!p4.Value
            Par5HeaderName = KP_DBFY_Rs.Fields!p5.Value
        End If

        ' Each parameter column starts at least as wide as its header caption, so the caption is
        ' not cut off when every value is shorter.
        If TMPPar1_With <= Len(Par1HeaderName) Then TMPPar1_With = Len(Par1HeaderName)
        If TMPPar2_With <= Len(Par2HeaderName) Then TMPPar2_With = Len(Par2HeaderName)
        If TMPPar3_With <= Len(Par3HeaderName) Then TMPPar3_With = Len(Par3HeaderName)
        If TMPPar4_With <= Len(Par4HeaderName) Then TMPPar4_With = Len(Par4HeaderName)
        If TMPPar5_With <= Len(Par5HeaderName) Then TMPPar5_With = Len(Par5HeaderName)

        ' The names and the tracking number come from correlated subqueries. When a code has no
        ' match, the subquery gives NULL, which the IsDBNull checks below skip. The voucher code
        ' is a Long that is concatenated into the SQL, and rows come back in srno order.
        TmpStr = "select DueDated,(select name from master1 where code=trackfinishgoods.itemcode) as ItemName,"
        TmpStr = TmpStr & "(select name from master1 where code=trackfinishgoods.Processcode) as ProcessName,"
        TmpStr = TmpStr & "(select T1 from VchItemRef where RefCode=trackfinishgoods.RefCode and Method=1) as TrackingNo,"
        TmpStr = TmpStr & "v1,v2,v3,par1,par2,par3,par4,par5 from trackfinishgoods where vchcode=" & TMPVCHCODE & " order by srno"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                ' The first pass stores the signed value in a Double, so a negative amount's minus
                ' sign counts toward the Alt. Qty width even though the second pass prints the
                ' absolute value.
                TMPAmount = KPCurrencyFormat(KP_DBFY_Rs.Fields!v2.Value, 2)
                ' A null field does not reset its variable, so a width can follow the value from
                ' the previous row. The second pass clears them for each row.
                If Not IsDBNull(KP_DBFY_Rs.Fields!ProcessName.Value) Then TMPProcessName = KP_DBFY_Rs.Fields!ProcessName.Value
                If Not IsDBNull(KP_DBFY_Rs.Fields!ItemName.Value) Then TMPItemName = KP_DBFY_Rs.Fields!ItemName.Value
                If Not IsDBNull(KP_DBFY_Rs.Fields!DueDated.Value) Then TMPDueDated = Format(KP_DBFY_Rs.Fields!DueDated.Value, "dd-MM-yyyy")

                'Par1
                If Not IsDBNull(KP_DBFY_Rs.Fields!par1.Value) Then TMPPar1_Name = MasterParameterCode2Name(KP_DBFY_Rs.Fields!par1.Value)
                'Par2
                If Not IsDBNull(KP_DBFY_Rs.Fields!par2.Value) Then TMPPar2_Name = MasterParameterCode2Name(KP_DBFY_Rs.Fields!par2.Value)
                'Par3
                If Not IsDBNull(KP_DBFY_Rs.Fields!par3.Value) Then TMPPar3_Name = MasterParameterCode2Name(KP_DBFY_Rs.Fields!par3.Value)
                'Par4
                If Not IsDBNull(KP_DBFY_Rs.Fields!par4.Value) Then TMPPar4_Name = MasterParameterCode2Name(KP_DBFY_Rs.Fields!par4.Value)
                'Par5
                If Not IsDBNull(KP_DBFY_Rs.Fields!par5.Value) Then TMPPar5_Name = MasterParameterCode2Name(KP_DBFY_Rs.Fields!par5.Value)

                If Not IsDBNull(KP_DBFY_Rs.Fields!TrackingNo.Value) Then TMPTrackingNo = KP_DBFY_Rs.Fields!TrackingNo.Value

                ' Here "<=" and "=" keep the running maximum. For example, if amounts of text
                ' length 6, 11 and 8 are seen, the Alt. Qty width ends at 11 (above the default
                ' 10) and becomes 13 after the padding step.
                If TMPAltQty_Width <= Len(CStr(TMPAmount)) Then TMPAltQty_Width = Len(CStr(TMPAmount))
                If TMPProcess_Width <= Len(TMPProcessName) Then TMPProcess_Width = Len(TMPProcessName)
                If TMPItemName_With <= Len(TMPItemName) Then TMPItemName_With = Len(TMPItemName)
                If TMPPar1_With <= Len(TMPPar1_Name) Then TMPPar1_With = Len(TMPPar1_Name)
                If TMPPar2_With <= Len(TMPPar2_Name) Then TMPPar2_With = Len(TMPPar2_Name)
                If TMPPar3_With <= Len(TMPPar3_Name) Then TMPPar3_With = Len(TMPPar3_Name)
                If TMPPar4_With <= Len(TMPPar4_Name) Then TMPPar4_With = Len(TMPPar4_Name)
                If TMPPar5_With <= Len(TMPPar5_Name) Then TMPPar5_With = Len(TMPPar5_Name)
                If TMPTrackingNo_with <= Len(TMPTrackingNo) Then TMPTrackingNo_with = Len(TMPTrackingNo)

                KP_DBFY_Rs.MoveNext()
            Loop
        End If

        ' The 2 characters added here act as the gap between adjacent columns. They are added
        ' once, after all rows are measured, so the header, rows and total all use the same padded
        ' widths.
        TMPAltQty_Width = TMPAltQty_Width + 2
        TMPProcess_Width = TMPProcess_Width + 2
        TMPItemName_With = TMPItemName_With + 2
        TMPPar1_With = TMPPar1_With + 2
        TMPPar2_With = TMPPar2_With + 2
        TMPPar3_With = TMPPar3_With + 2
        TMPPar4_With = TMPPar4_With + 2
        TMPPar5_With = TMPPar5_With + 2
        TMPTrackingNo_with = TMPTrackingNo_with + 2


        ' TmpStr still holds the row query from the first pass, so this reopens the same rows.
        ' TmpStr must not be reassigned between the two passes, or the second pass would read a
        ' different result.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' Tag collects every row line, each ending in CRLF, in the same srno order as the query.
        Dim Tag As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                TMPAmount = KPCurrencyFormat(KP_DBFY_Rs.Fields!v2.Value, 2)
                ' Negative v2 values are printed as positive. For example, -12.5 is formatted from
                ' 12.5 and appears as 12.5 in the right-aligned column.
                If KP_DBFY_Rs.Fields!v2.Value < 0 Then TMPAmount = KPCurrencyFormat(KP_DBFY_Rs.Fields!v2.Value * (-1), 2)
                ' Clearing every field before reading it stops a NULL in this row from showing the
                ' previous row's value.
                TMPProcessName = ""
                TMPItemName = ""
                TMPDueDated = ""
                TMPPar1_Name = ""
                TMPPar2_Name = ""
                TMPPar3_Name = ""
                TMPPar4_Name = ""
                TMPPar5_Name = ""
                TMPTrackingNo = ""
                If Not IsDBNull(KP_DBFY_Rs.Fields!ProcessName.Value) Then TMPProcessName = KP_DBFY_Rs.Fields!ProcessName.Value
                If Not IsDBNull(KP_DBFY_Rs.Fields!ItemName.Value) Then TMPItemName = KP_DBFY_Rs.Fields!ItemName.Value
                If Not IsDBNull(KP_DBFY_Rs.Fields!DueDated.Value) Then TMPDueDated = Format(KP_DBFY_Rs.Fields!DueDated.Value, "dd-MM-yyyy")

                'Par1
                If Not IsDBNull(KP_DBFY_Rs.Fields!par1.Value) Then TMPPar1_Name = MasterParameterCode2Name(KP_DBFY_Rs.Fields!par1.Value)
                'Par2
                If Not IsDBNull(KP_DBFY_Rs.Fields!par2.Value) Then TMPPar2_Name = MasterParameterCode2Name(KP_DBFY_Rs.Fields!par2.Value)
                'Par3
                If Not IsDBNull(KP_DBFY_Rs.Fields!par3.Value) Then TMPPar3_Name = MasterParameterCode2Name(KP_DBFY_Rs.Fields!par3.Value)
                'Par4
                If Not IsDBNull(KP_DBFY_Rs.Fields!par4.Value) Then TMPPar4_Name = MasterParameterCode2Name(KP_DBFY_Rs.Fields!par4.Value)
                'Par5
                If Not IsDBNull(KP_DBFY_Rs.Fields!par5.Value) Then TMPPar5_Name = MasterParameterCode2Name(KP_DBFY_Rs.Fields!par5.Value)

                If Not IsDBNull(KP_DBFY_Rs.Fields!TrackingNo.Value) Then TMPTrackingNo = KP_DBFY_Rs.Fields!TrackingNo.Value

                ' Each cell is the value, then its width, then L, R or C for alignment. Cells must
                ' keep the same order and widths as the header cells built later, or the columns
                ' drift.
                Tag = Tag & "{TEXT," & TMPTrackingNo & "," & TMPTrackingNo_with & ",L}"
                Tag = Tag & "{TEXT," & TMPProcessName & "," & TMPProcess_Width & ",L}"
                Tag = Tag & "{TEXT," & TMPItemName & "," & TMPItemName_With & ",L}"

                ' Only an exact value of 1 to 5 adds parameter cells. Each branch adds columns 1
                ' through N in order, matching the header and total chains below.
                If ParamColumnCount = 1 Then
                    Tag = Tag & "{TEXT," & TMPPar1_Name & "," & TMPPar1_With & ",L}"
                ElseIf ParamColumnCount = 2 Then
                    Tag = Tag & "{TEXT," & TMPPar1_Name & "," & TMPPar1_With & ",L}"
                    Tag = Tag & "{TEXT," & TMPPar2_Name & "," & TMPPar2_With & ",L}"
                ElseIf ParamColumnCount = 3 Then
                    Tag = Tag & "{TEXT," & TMPPar1_Name & "," & TMPPar1_With & ",L}"
                    Tag = Tag & "{TEXT," & TMPPar2_Name & "," & TMPPar2_With & ",L}"
                    Tag = Tag & "{TEXT," & TMPPar3_Name & "," & TMPPar3_With & ",L}"
                ElseIf ParamColumnCount = 4 Then
                    Tag = Tag & "{TEXT," & TMPPar1_Name & "," & TMPPar1_With & ",L}"
                    Tag = Tag & "{TEXT," & TMPPar2_Name & "," & TMPPar2_With & ",L}"
                    Tag = Tag & "{TEXT," & TMPPar3_Name & "," & TMPPar3_With & ",L}"
                    Tag = Tag & "{TEXT," & TMPPar4_Name & "," & TMPPar4_With & ",L}"
                ElseIf ParamColumnCount = 5 Then
                    Tag = Tag & "{TEXT," & TMPPar1_Name & "," & TMPPar1_With & ",L}"
                    Tag = Tag & "{TEXT," & TMPPar2_Name & "," & TMPPar2_With & ",L}"
                    Tag = Tag & "{TEXT," & TMPPar3_Name & "," & TMPPar3_With & ",L}"
                    Tag = Tag & "{TEXT," & TMPPar4_Name & "," & TMPPar4_With & ",L}"
                    Tag = Tag & "{TEXT," & TMPPar5_Name & "," & TMPPar5_With & ",L}"
                End If
                ' The Alt. Qty cell is right-aligned so the decimal values line up. The due date
                ' uses a fixed width of 15, which fits the 10-character dd-MM-yyyy text with room
                ' to spare.
                Tag = Tag & "{TEXT," & TMPAmount & "," & TMPAltQty_Width & ",R}"
                Tag = Tag & "{TEXT," & TMPDueDated & "," & 15 & ",C}"
                Tag = Tag & vbCrLf

                KP_DBFY_Rs.MoveNext()
            Loop
        End If

        ' The header uses the final padded widths, so every caption sits over the column built for
        ' the rows. The branch on ParamColumnCount repeats the row logic exactly.
        TmpStr8 = "{BOLD_ON}"
        TmpStr8 = TmpStr8 & "{TEXT,Tracking ID," & TMPTrackingNo_with & ",L}"
        TmpStr8 = TmpStr8 & "{TEXT,Process Name," & TMPProcess_Width & ",L}"
        TmpStr8 = TmpStr8 & "{TEXT,Item Name," & TMPItemName_With & ",L}"
        ' For example, with ParamColumnCount 2, captions p1 and p2 are added here. The rows then
        ' show only par1 and par2, and par3 to par5 are read but never printed.
        If ParamColumnCount = 1 Then
            TmpStr8 = TmpStr8 & "{TEXT," & Par1HeaderName & "," & TMPPar1_With & ",L}"
        ElseIf ParamColumnCount = 2 Then
            TmpStr8 = TmpStr8 & "{TEXT," & Par1HeaderName & "," & TMPPar1_With & ",L}"
            TmpStr8 = TmpStr8 & "{TEXT," & Par2HeaderName & "," & TMPPar2_With & ",L}"
        ElseIf ParamColumnCount = 3 Then
            TmpStr8 = TmpStr8 & "{TEXT," & Par1HeaderName & "," & TMPPar1_With & ",L}"
            TmpStr8 = TmpStr8 & "{TEXT," & Par2HeaderName & "," & TMPPar2_With & ",L}"
            TmpStr8 = TmpStr8 & "{TEXT," & Par3HeaderName & "," & TMPPar3_With & ",L}"
        ElseIf ParamColumnCount = 4 Then
            TmpStr8 = TmpStr8 & "{TEXT," & Par1HeaderName & "," & TMPPar1_With & ",L}"
            TmpStr8 = TmpStr8 & "{TEXT," & Par2HeaderName & "," & TMPPar2_With & ",L}"
            TmpStr8 = TmpStr8 & "{TEXT," & Par3HeaderName & "," & TMPPar3_With & ",L}"
            TmpStr8 = TmpStr8 & "{TEXT," & Par4HeaderName & "," & TMPPar4_With & ",L}"
        ElseIf ParamColumnCount = 5 Then
            TmpStr8 = TmpStr8 & "{TEXT," & Par1HeaderName & "," & TMPPar1_With & ",L}"
            TmpStr8 = TmpStr8 & "{TEXT," & Par2HeaderName & "," & TMPPar2_With & ",L}"
            TmpStr8 = TmpStr8 & "{TEXT," & Par3HeaderName & "," & TMPPar3_With & ",L}"
            TmpStr8 = TmpStr8 & "{TEXT," & Par4HeaderName & "," & TMPPar4_With & ",L}"
            TmpStr8 = TmpStr8 & "{TEXT," & Par5HeaderName & "," & TMPPar5_With & ",L}"
        End If

        TmpStr8 = TmpStr8 & "{TEXT,Alt. Qty," & TMPAltQty_Width & ",R}"
        TmpStr8 = TmpStr8 & "{TEXT,Due Date,15,C}"
        ' The header ends by turning bold off and drawing a full-width rule before the first row
        ' line.
        TmpStr8 = TmpStr8 & "{BOLD_OFF}{HORIZ_LINE_FULL} " & vbCrLf
        TMPtotalAltQty = 0
        ' The total is a SUM over every trackfinishgoods row of this voucher. It is taken from the
        ' database, not from the values printed in the rows.
        TmpStr = "select sum(v2) as MT  from trackfinishgoods where vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' An aggregate without GROUP BY returns a single row, so this loop reads one value.
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                TMPtotalAltQty = KPCurrencyFormat(KP_DBFY_Rs.Fields!MT.Value, 2)
                KP_DBFY_Rs.MoveNext()
            Loop
        End If


        ' The total block starts with a rule that separates it from the last row.
        TMPTotalStr = TMPTotalStr & "{BOLD_OFF}{HORIZ_LINE_FULL}" & vbCrLf
        ' "Total" sits in the Tracking ID column. The empty cells that follow keep each column's
        ' width, so the total lands under the Alt. Qty column.
        TMPTotalStr = TMPTotalStr & "{TEXT,Total," & TMPTrackingNo_with & ",L}"
        TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPProcess_Width & ",L}"
        TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPItemName_With & ",L}"

        ' The empty parameter cells must match the count used in the header and rows. Otherwise
        ' the total would shift left or right of the Alt. Qty column.
        If ParamColumnCount = 1 Then
            TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPPar1_With & ",L}"
        ElseIf ParamColumnCount = 2 Then
            TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPPar1_With & ",L}"
            TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPPar2_With & ",L}"
        ElseIf ParamColumnCount = 3 Then
            TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPPar1_With & ",L}"
            TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPPar2_With & ",L}"
            TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPPar3_With & ",L}"
        ElseIf ParamColumnCount = 4 Then
            TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPPar1_With & ",L}"
            TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPPar2_With & ",L}"
            TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPPar3_With & ",L}"
            TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPPar4_With & ",L}"
        ElseIf ParamColumnCount = 5 Then
            TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPPar1_With & ",L}"
            TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPPar2_With & ",L}"
            TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPPar3_With & ",L}"
            TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPPar4_With & ",L}"
            TMPTotalStr = TMPTotalStr & "{TEXT,," & TMPPar5_With & ",L}"
        End If

        ' The total is right-aligned at the same width as the row amounts, so its last digit lines
        ' up with theirs.
        TMPTotalStr = TMPTotalStr & "{TEXT," & TMPtotalAltQty & "," & TMPAltQty_Width & ",R}"

        ' An empty 15-wide centred cell fills the Due Date column, and a closing rule ends the
        ' block.
        TMPTotalStr = TMPTotalStr & "{TEXT,,15,C}"
        TMPTotalStr = TMPTotalStr & "{BOLD_OFF}{HORIZ_LINE_FULL}" & vbCrLf

        ' The pieces are joined as header, then rows, then total. With no rows, the result is just
        ' the header followed by the total block.
        FG_Items_Receivable_With_Process_Parameter_Alt_Qty = TmpStr8 & "" & Tag & "" & TMPTotalStr
    End Function

End Class
