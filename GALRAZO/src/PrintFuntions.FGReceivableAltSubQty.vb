' Builds two printer-markup tables of the finished-goods tracking rows for one voucher, one
' showing column v2 and the other column v3. Each method queries trackfinishgoods for the voucher
' and adds one {TEXT,value,width,align} cell per column to every row. It then runs a second
' aggregate query for the total and returns the header, the rows and a total line in that order.
' Both methods use the shared KP_DBFY_Rs recordset on KP_DBFY_Conn and close it before each open,
' so it holds the last query's results after a call.
Imports ADODB

Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the v2 table for voucher TMPVCHCODE as a markup string; TMPSRNO is not read, so
    ''' every row of the voucher is printed.
    ''' </summary>
    Public Function FG_Items_Receivable_With_Process_Alt_Qty(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Dname3 As String
        Dim p_Str As String
        Dim notetext As String, TMPQTY As Double
        Dim TMPDUEDATE As String, TMPREFNO As String
        Dim Dname1 As String
        Dim notemessgae As String
        Dim SQL_Str As String
        Dim TOTALALT_QTY As Double

        Dname3 = ""
        TMPDUEDATE = ""
        notemessgae = ""
        notetext = ""
        p_Str = ""

        ' The subqueries turn the item and process codes into names from master1 and fetch the
        ' method-1 reference text from VchItemRef, so the loop needs no further lookups; ordering
        ' by srno sets the printed row order.
        SQL_Str = "select DueDated,(select name from master1 where code=trackfinishgoods.itemcode) as ItemName,"
        SQL_Str = SQL_Str & "(select name from master1 where code=trackfinishgoods.Processcode) as ProcessName,"
        SQL_Str = SQL_Str & "(select T1 from VchItemRef where RefCode=trackfinishgoods.RefCode and Method=1) as TrackingNo,"
        SQL_Str = SQL_Str & "v1,v2,v3,par1,par2,par3,par4,par5 from trackfinishgoods where vchcode=" & TMPVCHCODE & " order by srno"

        ' The recordset is shared, so an open one must be closed first; Open on an already open
        ' recordset raises an error.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL_Str, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Dname1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF

                ' The quantity is formatted with two decimals before the text fields are read, and
                ' it feeds the fourth cell of the row.
                TMPQTY = NumToWords.KPCurrencyFormat(KP_DBFY_Rs("v2").Value, 2)

                ' These fields are cleared per row, so a NULL value leaves that column blank.
                Dname3 = ""
                Dname1 = ""
                TMPDUEDATE = ""
                TMPREFNO = ""
                If Not IsDBNull(KP_DBFY_Rs("ProcessName").Value) Then
                    Dname3 = KP_DBFY_Rs("ProcessName").Value
                End If

                If Not IsDBNull(KP_DBFY_Rs("ItemName").Value) Then
                    Dname1 = KP_DBFY_Rs("ItemName").Value
                End If

                If Not IsDBNull(KP_DBFY_Rs("DueDated").Value) Then
                    TMPDUEDATE = Format(KP_DBFY_Rs("DueDated").Value, "dd-MM-yyyy")
                End If

                If Not IsDBNull(KP_DBFY_Rs("TrackingNo").Value) Then
                    TMPREFNO = KP_DBFY_Rs("TrackingNo").Value
                End If

                ' Each row adds five cells, with widths 30, 30, 30, 16 and 15 and alignments L, L,
                ' L, R and C, which match the header and the total line. Changing one column means
                ' changing all three places.
                notetext = notetext & "{TEXT," & TMPREFNO & ",30,L}"
                notetext = notetext & "{TEXT," & Dname3 & ",30,L}"
                notetext = notetext & "{TEXT," & Dname1 & ",30,L}"
                notetext = notetext & "{TEXT," & TMPQTY & ",16,R}"
                notetext = notetext & "{TEXT," & TMPDUEDATE & ",15,C}"
                notetext = notetext & vbCrLf

                KP_DBFY_Rs.MoveNext()
            Loop
        End If

        ' The header is built after the rows, but the return value places it first.
        notemessgae = "{BOLD_ON}"
        notemessgae = notemessgae & "{TEXT,Tracking ID,30,L}"
        notemessgae = notemessgae & "{TEXT,Process Name,30,L}"
        notemessgae = notemessgae & "{TEXT,Item Name,30,L}"
        notemessgae = notemessgae & "{TEXT,Alt. Qty,16,R}"
        notemessgae = notemessgae & "{TEXT,Due Date,15,C}"
        notemessgae = notemessgae & "{BOLD_OFF}{HLINE,10,2000} " & vbCrLf

        TOTALALT_QTY = 0
        ' The total is the sum of v2 over the whole voucher, read from the single row the
        ' aggregate returns.
        SQL_Str = "select sum(v2) as MT  from trackfinishgoods where vchcode=" & TMPVCHCODE & ""
        ' Reopening the shared recordset drops the detail rows, which have all been read by now.
        ' The loop keeps the value from the last row read, and the aggregate gives a single row.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL_Str, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                TOTALALT_QTY = NumToWords.KPCurrencyFormat(KP_DBFY_Rs("MT").Value, 2)
                KP_DBFY_Rs.MoveNext()
            Loop
        End If

        ' The total line sits between two horizontal-rule tokens, with empty cells under the
        ' tracking, process and date columns so the total lines up with the quantity column.
        p_Str = p_Str & "{BOLD_OFF}{HLINE,10,2000}" & vbCrLf
        p_Str = p_Str & "{TEXT,Total,30,L}"
        p_Str = p_Str & "{TEXT,,30,L}"
        p_Str = p_Str & "{TEXT,,30,L}"
        p_Str = p_Str & "{TEXT," & TOTALALT_QTY & ",16,R}"
        p_Str = p_Str & "{TEXT,,15,C}"
        p_Str = p_Str & "{BOLD_OFF}{HLINE,10,2000}" & vbCrLf

        ' The order is header, then rows, then total. With no matching rows the result is the
        ' header and the total line only.
        FG_Items_Receivable_With_Process_Alt_Qty = notemessgae & "" & notetext & "" & p_Str

    End Function

    ''' <summary>
    ''' Same layout and queries as the v2 table, except that it reads column v3, prints each row's
    ''' quantity without its sign, and labels the column Sub Qty.
    ''' </summary>
    Public Function FG_Items_Receivable_With_Process_Sub_Qty(TMPVCHCODE As Long, TMPSRNO As Long) As String
        Dim Dname3 As String
        Dim p_Str As String
        Dim notetext As String, TMPQTY As Double
        Dim TMPDUEDATE As String, TMPREFNO As String
        Dim Dname1 As String
        Dim notemessgae As String
        Dim SQL_Str As String
        Dim TOTALALT_QTY As Double

        Dname3 = ""
        TMPDUEDATE = ""
        notemessgae = ""
        notetext = ""
        p_Str = ""

        SQL_Str = "select DueDated,(select name from master1 where code=trackfinishgoods.itemcode) as ItemName,"
        SQL_Str = SQL_Str & "(select name from master1 where code=trackfinishgoods.Processcode) as ProcessName,"
        SQL_Str = SQL_Str & "(select T1 from VchItemRef where RefCode=trackfinishgoods.RefCode and Method=1) as TrackingNo,"
        SQL_Str = SQL_Str & "v1,v2,v3,par1,par2,par3,par4,par5 from trackfinishgoods where vchcode=" & TMPVCHCODE & " order by srno"

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL_Str, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        ' TMPQTY is reset once here, and each row then overwrites it before use.
        TMPQTY = 0
        Dname1 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF

                ' A negative v3 is formatted again after multiplying by -1. For example, v3 = -4.5
                ' first formats the negative value, then becomes 4.5, which formats to two
                ' decimals. A positive or zero value keeps the first result.
                TMPQTY = NumToWords.KPCurrencyFormat(KP_DBFY_Rs("v3").Value, 2)
                If KP_DBFY_Rs("v3").Value < 0 Then
                    TMPQTY = NumToWords.KPCurrencyFormat(KP_DBFY_Rs("v3").Value * -1, 2)
                End If

                ' Clearing these per row stops a NULL in one row from showing the previous row's
                ' value.
                Dname3 = ""
                Dname1 = ""
                TMPDUEDATE = ""
                TMPREFNO = ""

                If Not IsDBNull(KP_DBFY_Rs("ProcessName").Value) Then
                    Dname3 = KP_DBFY_Rs("ProcessName").Value
                End If

                If Not IsDBNull(KP_DBFY_Rs("ItemName").Value) Then
                    Dname1 = KP_DBFY_Rs("ItemName").Value
                End If

                If Not IsDBNull(KP_DBFY_Rs("DueDated").Value) Then
                    TMPDUEDATE = Format(KP_DBFY_Rs("DueDated").Value, "dd-MM-yyyy")
                End If

                If Not IsDBNull(KP_DBFY_Rs("TrackingNo").Value) Then
                    TMPREFNO = KP_DBFY_Rs("TrackingNo").Value
                End If

                notetext = notetext & "{TEXT," & TMPREFNO & ",30,L}"
                notetext = notetext & "{TEXT," & Dname3 & ",30,L}"
                notetext = notetext & "{TEXT," & Dname1 & ",30,L}"
                notetext = notetext & "{TEXT," & TMPQTY & ",16,R}"
                notetext = notetext & "{TEXT," & TMPDUEDATE & ",15,C}"
                notetext = notetext & vbCrLf

                KP_DBFY_Rs.MoveNext()
            Loop
        End If

        notemessgae = "{BOLD_ON}"
        notemessgae = notemessgae & "{TEXT,Tracking ID,30,L}"
        notemessgae = notemessgae & "{TEXT,Process Name,30,L}"
        notemessgae = notemessgae & "{TEXT,Item Name,30,L}"
        notemessgae = notemessgae & "{TEXT,Sub Qty,16,R}"
        notemessgae = notemessgae & "{TEXT,Due Date,15,C}"
        notemessgae = notemessgae & "{BOLD_OFF}{HLINE,10,2000} " & vbCrLf

        TOTALALT_QTY = 0
        ' This total sums the v3 shown in the rows.
        SQL_Str = "select sum(v3) as MT  from trackfinishgoods where vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL_Str, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                ' The value is formatted to two decimals, like the row quantities, before it goes
                ' into the total cell.
                TOTALALT_QTY = NumToWords.KPCurrencyFormat(KP_DBFY_Rs("MT").Value, 2)
                KP_DBFY_Rs.MoveNext()
            Loop
        End If

        p_Str = p_Str & "{BOLD_OFF}{HLINE,10,2000}" & vbCrLf
        p_Str = p_Str & "{TEXT,Total,30,L}"
        p_Str = p_Str & "{TEXT,,30,L}"
        p_Str = p_Str & "{TEXT,,30,L}"
        p_Str = p_Str & "{TEXT," & TOTALALT_QTY & ",16,R}"
        p_Str = p_Str & "{TEXT,,15,C}"
        p_Str = p_Str & "{BOLD_OFF}{HLINE,10,2000}" & vbCrLf

        ' The layout matches the v2 method, so both tables print with the same column positions.
        FG_Items_Receivable_With_Process_Sub_Qty = notemessgae & "" & notetext & "" & p_Str

    End Function

End Class
