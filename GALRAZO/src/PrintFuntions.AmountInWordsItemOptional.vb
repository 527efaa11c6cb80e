Imports ADODB
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns the part of the voucher amount in words that comes after the first TempChar
    ''' characters, read from TRAN1.amount. It uses the same query and split as
    ''' Amount_In_Words_Line2. It returns "" when no row matches or the amount is null.
    ''' </summary>
    Public Function Amount_Grand_Total_In_Words_Line2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByRef TempChar As Long = 300) As String
        ' The query keys on the voucher code alone. When TRAN1 holds several rows for one voucher,
        ' only the first row returned is read, and the query sets no order among them.
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        Mstcmd = "SELECT amount " & _
                 "FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & " "
        ' Every helper here reuses the shared KP_DBFY_Rs. It is closed first when still open
        ' (State 1), because ADO will not open a recordset that is already open. Whatever that
        ' recordset held before this call is gone afterwards.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The command text is opened on the shared connection KP_DBFY_Conn. The recordset stays
        ' open after this function returns, until the next helper closes it as its first step.
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A null amount is kept away from AmtInWord, so ss keeps its starting value "".
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Mid starts at character TempChar + 1 and takes at most 300 characters. With
                ' TempChar = 40 and words 95 characters long, this returns characters 41 to 95.
                ' With words only 30 characters long, the start lies past the end and Mid returns
                ' "". TempChar must not be negative, since Mid raises an error for a start below
                ' 1.
                ss = Mid(AmtInWord(KP_DBFY_Rs.Fields(0).Value), TempChar + 1, 300)
            End If
        End If
        ' Joined with Amount_In_Words_Line1 called with the same TempChar, this gives back the
        ' full words as long as they run no longer than TempChar + 300 characters. Any text beyond
        ' that is dropped.
        Amount_Grand_Total_In_Words_Line2 = ss
    End Function

    ''' <summary>
    ''' Sums v11 over the voucher's tran2 rows with TranType 1 and SrNo above 1000, and writes the
    ''' total in words, always without a sign.
    ''' </summary>
    Public Function Consumed_Amount_In_Words(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' The sum comes back as one row. When no tran2 row matches, the sum is null and the
        ' function returns "".
        Mstcmd = "select sum(v11) from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo>1000  "
        ' Closing here also ends any recordset a caller was still reading through KP_DBFY_Rs, for
        ' example one left open by an Item_Opt_Field call.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Null here means that no tran2 row matched, or that every matching v11 was null,
            ' because SQL SUM skips null values.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' For a total of zero or above, this is the final text. A total of 1250 is
                ' converted as it stands.
                ss = AmtInWord(KP_DBFY_Rs.Fields(0).Value)
                ' A negative total is made positive before conversion, so -1250 prints as the
                ' words for 1250. The words from the first call are replaced here.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    ss = AmtInWord(KP_DBFY_Rs.Fields(0).Value * -1)
                End If
            End If
        End If
        ' Because the sign is dropped, totals of -1250 and 1250 give the same text, and the
        ' returned words alone cannot tell them apart.
        Consumed_Amount_In_Words = ss
    End Function

    ''' <summary>
    ''' Whole voucher amount in words, with no split. Only the first matching TRAN1 row is read.
    ''' </summary>
    Public Function Amount_In_Words(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' The query is the same TRAN1 query the Line1 and Line2 helpers use. Here nothing is cut,
        ' so the length of the result depends only on what AmtInWord returns.
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        Mstcmd = "SELECT amount " & _
                 "FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The result is read from the row the recordset is on right after Open, which is the first
        ' row returned.
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ss = AmtInWord(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        ' The result is "" both when the voucher has no TRAN1 row and when its amount is null. The
        ' caller cannot tell these two cases apart from the text.
        Amount_In_Words = ss
    End Function

    ''' <summary>
    ''' Returns the first TempChar characters of the amount in words, 300 by default. TempChar is
    ''' only read here, never changed, although it is passed ByRef.
    ''' </summary>
    Public Function Amount_In_Words_Line1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByRef TempChar As Long = 300) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        Mstcmd = "SELECT amount " & _
                 "FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' This uses the same shared recordset and query as the other amount helpers, so calling
        ' Line1 and then Line2 runs the query twice and reads the same first row each time.
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Mid with a length past the end returns the whole text, so an amount whose words
                ' fit in TempChar characters comes back unsplit.
                ss = Mid(AmtInWord(KP_DBFY_Rs.Fields(0).Value), 1, TempChar)
            End If
        End If
        ' With the default TempChar of 300, this returns characters 1 to 300 and
        ' Amount_In_Words_Line2 returns characters 301 to 600. A negative TempChar makes Mid raise
        ' an error, and zero returns "".
        Amount_In_Words_Line1 = ss
    End Function

    ''' <summary>
    ''' Returns up to 300 characters of the amount in words, starting after the first TempChar
    ''' characters. It uses the same TRAN1 query as Amount_In_Words_Line1, so the two calls split
    ''' one text into two parts. TempChar is only read here, although it is passed ByRef.
    ''' </summary>
    Public Function Amount_In_Words_Line2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByRef TempChar As Long = 300) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        Mstcmd = "SELECT amount " & _
                 "FROM TRAN1 WHERE VCHCODE=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The start is TempChar + 1, so no character is lost or repeated between the two
                ' parts. With TempChar = 300 and words 350 characters long, this returns
                ' characters 301 to 350.
                ss = Mid(AmtInWord(KP_DBFY_Rs.Fields(0).Value), TempChar + 1, 300)
            End If
        End If
        ' When the words fit within TempChar characters, the start lies past the end and Mid gives
        ' "", so this part comes back empty.
        Amount_In_Words_Line2 = ss
    End Function

    ''' <summary>
    ''' Field N reads column t(50 + N) of the item's master1 row, so Field1 reads t51 and Field16
    ''' reads t66. The item is found through tran2.mastercode1 for the given voucher and serial
    ''' number, with trantype 1.
    ''' </summary>
    Public Function Item_Opt_Field1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' If the subquery yields several codes, only the first master1 row returned is used, and
        ' the query sets no order.
        Mstcmd = "select t51 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        ' Each Item_Opt_Field call runs its own query and resets KP_DBFY_Rs. Printing all sixteen
        ' fields for one line therefore sends sixteen separate lookups.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        ' A voucher line with no matching trantype-1 tran2 row and a line whose t51 is null both
        ' return "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The column value is converted to String on assignment. Null values are skipped
                ' above, so they come back as "".
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        ' The value is returned as stored, with no trimming or formatting.
        Item_Opt_Field1 = ss
    End Function

    Public Function Item_Opt_Field2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' For vchcode 5 and srno 2, the subquery keeps tran2 rows with those values and trantype
        ' 1, and their mastercode1 codes pick master1 rows. From those rows only t52 of the first
        ' one returned is used.
        Mstcmd = "select t52 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' A non-null t52 is converted to String on assignment, as in Item_Opt_Field1.
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Item_Opt_Field2 = ss
    End Function

    Public Function Item_Opt_Field3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' This reads t53 through the same tran2-to-master1 lookup as Item_Opt_Field1, with the
        ' same first-row rule and "" for a missing row or a null value.
        Mstcmd = "select t53 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Item_Opt_Field3 = ss
    End Function

    Public Function Item_Opt_Field4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' The column is t54. The only change from its neighbours is the column named in the select
        ' list.
        Mstcmd = "select t54 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Item_Opt_Field4 = ss
    End Function

    Public Function Item_Opt_Field5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' This reads t55. If tran2 holds several trantype-1 rows for this voucher and serial
        ' number, the value can come from any of their items, since no order is set.
        Mstcmd = "select t55 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Item_Opt_Field5 = ss
    End Function

    Public Function Item_Opt_Field6(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' This reads t56. Like every field helper here, it closes the shared recordset before
        ' opening its own.
        Mstcmd = "select t56 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Item_Opt_Field6 = ss
    End Function

    Public Function Item_Opt_Field7(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' This reads t57 under the same rules. A caller gets "" rather than an error when the item
        ' is missing.
        Mstcmd = "select t57 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Item_Opt_Field7 = ss
    End Function

    Public Function Item_Opt_Field8(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' This reads t58. The serial number and voucher code go into the text as plain decimal
        ' digits, because both are Long.
        Mstcmd = "select t58 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Item_Opt_Field8 = ss
    End Function

    Public Function Item_Opt_Field9(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' This reads t59 of the item's master1 row with the same lookup and null handling.
        Mstcmd = "select t59 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Item_Opt_Field9 = ss
    End Function

    Public Function Item_Opt_Field10(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' The column is t60, which is Field10 plus 50, following the numbering rule given on
        ' Item_Opt_Field1.
        Mstcmd = "select t60 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Item_Opt_Field10 = ss
    End Function

    Public Function Item_Opt_Field11(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' This reads t61. The result does not depend on any earlier call, because the recordset is
        ' reopened here.
        Mstcmd = "select t61 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Item_Opt_Field11 = ss
    End Function

    Public Function Item_Opt_Field12(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' This reads t62 under the same lookup, first-row and null rules as the other field
        ' helpers.
        Mstcmd = "select t62 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Item_Opt_Field12 = ss
    End Function

    Public Function Item_Opt_Field13(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' This reads t63. An empty string means either no item was found or the column is null.
        Mstcmd = "select t63 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Item_Opt_Field13 = ss
    End Function

    Public Function Item_Opt_Field14(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' The column is t64 of master1, found through tran2.mastercode1 for trantype 1.
        Mstcmd = "select t64 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Item_Opt_Field14 = ss
    End Function

    Public Function Item_Opt_Field15(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' This reads t65. Any recordset opened by an earlier helper is closed before this one
        ' opens.
        Mstcmd = "select t65 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Item_Opt_Field15 = ss
    End Function

    Public Function Item_Opt_Field16(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim ss As String = "", Mstcmd As String, Mst_Str As String
        ' This reads t66, the last column in the t51 to t66 run the sixteen field helpers cover.
        Mstcmd = "select t66 from master1 where code in (select mastercode1 from tran2 where trantype=1 and srno=" & TMPSRNO & " and vchcode=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Mstcmd, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mst_Str = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ss = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        ' As with the other field helpers, the shared recordset is left open here until the next
        ' helper call closes it.
        Item_Opt_Field16 = ss
    End Function

End Class
