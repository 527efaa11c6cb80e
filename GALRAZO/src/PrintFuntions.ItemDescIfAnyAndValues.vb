' Reads one text column, T1 through T20, from the TRAN2 row that has TRANTYPE 1 and the given
' voucher code and serial number, and returns it as a string. Every function follows the same
' steps on the shared GlobalConntion.KP_DBFY_Rs recordset: close it if it is open, open a
' one-column query on KP_DBFY_Conn, then read the first field of the current row. When the column
' is NULL, the T4 to T20 functions return the "{REMOVE_BLANK_ROW}" marker, while the T1 to T3
' functions return an empty string. When no row matches, every function returns an empty string.
' Because the recordset is shared, each call throws away whatever it held before.
Imports VB = Microsoft.VisualBasic
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Fetches T4 for one line of a type-1 voucher. There are three outcomes: no matching row gives
    ''' "", a NULL T4 gives "{REMOVE_BLANK_ROW}", and any other value comes back as text. This lets
    ''' a caller tell an absent line apart from a present line whose column is NULL.
    ''' </summary>
    Function Item_Desccription4_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        ' Both keys are Long values joined into the text as numbers. For example, VCHCODE 1052 and
        ' SRNO 3 give "SELECT T4 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = 3 AND VCHCODE= 1052 ", and
        ' the trailing space has no effect on the query.
        SQLSTR = "SELECT T4 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        ' ADO raises an error when Open is called on a recordset that is already open, so the
        ' close on the line above has to run first. The cursor is dynamic with optimistic locking,
        ' although this method only reads.
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        ' Only a count above zero counts as a hit. A count of zero or less skips the read and
        ' leaves TMPRET1 at its starting value of "".
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the current row is read, which is the first row after Open. If several rows
            ' share this VCHCODE and SRNO, the others are ignored. A value that is not a string is
            ' turned into text by VB's implicit conversion, so a stored number 12 comes back as
            ' "12".
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                ' The marker is returned exactly as written here. Any code that acts on it must
                ' match the braces and underscores character for character. Each function has its
                ' own copy of the literal, so editing it here changes only the T4 result.
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        ' The recordset stays open after the return. The next call in this class, or any other
        ' user of KP_DBFY_Rs, closes it before opening it again.
        Return TMPRET1
    End Function

    ''' <summary>
    ''' Returns column T5 of the matching type-1 row, with the same three outcomes as the T4 lookup:
    ''' "" for no row, "{REMOVE_BLANK_ROW}" for NULL, and otherwise the stored value.
    ''' </summary>
    Function Item_Desccription5_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T5 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "


        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        ' Worked case: with VCHCODE 77 and SRNO 2 matching a row whose T5 is "Size M", RecordCount
        ' is 1, the NULL test fails, and "Size M" is returned.
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function


    ''' <summary>
    ''' Reads T6 for one voucher line. A call closes whatever KP_DBFY_Rs held, so it must not run
    ''' while other code is still stepping through rows of that same shared recordset.
    ''' </summary>
    Function Item_Desccription6_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T6 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                ' Only a true NULL produces the marker. An empty string stored in T6 is not NULL,
                ' so it comes back as "", which is the same text as the no-row result.
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function

    ''' <summary>
    ''' Reads T7 of the type-1 row keyed by TMPVCHCODE and TMPSRNO. Only the column name in the
    ''' query differs between these numbered lookups, so any change to the common steps has to be
    ''' repeated in every copy.
    ''' </summary>
    Function Item_Desccription7_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T7 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        ' Open sends the query text straight over KP_DBFY_Conn. Nothing here catches errors, so
        ' any database error, such as an unknown column name, comes out of this call as an
        ' exception to the caller.
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function

    ''' <summary>
    ''' Reads T8. The result starts as "" before the query runs, and that is what the caller gets
    ''' whenever RecordCount is not positive.
    ''' </summary>
    Function Item_Desccription8_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T8 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                ' A row exists but T8 holds NULL, so the marker is returned instead of an empty
                ' string.
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function

    ''' <summary>
    ''' Reads T9 for the voucher line. A zero or negative key is written into the WHERE clause
    ''' unchanged, for example "SRNO = -1", and simply matches no row, which gives "".
    ''' </summary>
    Function Item_Desccription9_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T9 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function


    ''' <summary>
    ''' Reads T10 of the matching type-1 row. SRNO goes into the WHERE clause first and VCHCODE
    ''' second. Both parameters are Long, so swapping the arguments at a call site would quietly
    ''' query a different line without any error.
    ''' </summary>
    Function Item_Desccription10_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T10 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The value of Fields(0) is taken as a string at this point. The recordset can be
                ' closed by the next lookup without affecting the text already held in TMPRET1.
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function

    ''' <summary>
    ''' Reads T11. Each call makes its own round trip to the database, so fetching T1 through T20
    ''' for one line opens the shared recordset twenty times in a row, each call closing the
    ''' previous result.
    ''' </summary>
    Function Item_Desccription11_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T11 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function

    ''' <summary>
    ''' Reads T12 and returns the stored text when there is any. A caller sees "{REMOVE_BLANK_ROW}"
    ''' only when the row exists and its T12 is NULL.
    ''' </summary>
    Function Item_Desccription12_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T12 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function

    ''' <summary>
    ''' Reads T13 with the same close, open and read sequence. The NULL test runs only after
    ''' RecordCount is confirmed positive, so Fields(0) is never read when the query returned no
    ''' row.
    ''' </summary>
    Function Item_Desccription13_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T13 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function

    ''' <summary>
    ''' Reads T14 for the given voucher line. The marker for a NULL column and "" for a missing row
    ''' let a caller treat the two results differently for the same SRNO.
    ''' </summary>
    Function Item_Desccription14_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T14 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function

    ''' <summary>
    ''' Reads T15. TRANTYPE is fixed at 1 inside the query, so rows with any other TRANTYPE are
    ''' never returned, whatever keys are passed in.
    ''' </summary>
    Function Item_Desccription15_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T15 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function

    ''' <summary>
    ''' Reads T16 of the type-1 row. If two rows match, the result comes from whichever row the
    ''' provider places first, because only the first row is ever read.
    ''' </summary>
    Function Item_Desccription16_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T16 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function

    ''' <summary>
    ''' Reads T17. This function depends on KP_DBFY_Conn already being open when it is called,
    ''' because it opens the recordset on that connection without checking it.
    ''' </summary>
    Function Item_Desccription17_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T17 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function


    ''' <summary>
    ''' Reads T18 for the voucher line. The method changes only the shared recordset and its return
    ''' value; it writes nothing back to TRAN2.
    ''' </summary>
    Function Item_Desccription18_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T18 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function

    ''' <summary>
    ''' Reads T19 with the common lookup. The "{REMOVE_BLANK_ROW}" text here must stay identical to
    ''' the other copies if callers are to treat every column's marker the same way.
    ''' </summary>
    Function Item_Desccription19_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T19 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function

    ''' <summary>
    ''' Reads T20, the highest column these functions cover. The steps and the three outcomes match
    ''' the T4 lookup, with only the selected column changed.
    ''' </summary>
    Function Item_Desccription20_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T20 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value
            Else
                TMPRET1 = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return TMPRET1
    End Function
    ''' <summary>
    ''' Reads T1 like the numbered lookups but has no marker branch. A missing row and a NULL T1
    ''' both return "", so a caller cannot tell these two cases apart from the result.
    ''' </summary>
    Function Item_Description1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T1 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            ' This single-line If has no Else. When Fields(0) is NULL, TMPRET1 keeps its starting
            ' "", whereas the T4 to T20 functions return "{REMOVE_BLANK_ROW}" in that case.
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value

        End If
        Return TMPRET1
    End Function
    ''' <summary>
    ''' Reads T2 with the same rule as T1: a missing row and a NULL column both give "", and any
    ''' other value is returned as text.
    ''' </summary>
    Function Item_Description2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T2 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value

        End If
        Return TMPRET1
    End Function
    ''' <summary>
    ''' Reads T3, following the T1 and T2 pattern. A NULL column yields "" rather than the blank-row
    ''' marker used from T4 upward.
    ''' </summary>
    Function Item_Description3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPRET1 As String = ""
        Dim TMPUSER As String
        Dim SQLSTR As String
        SQLSTR = "SELECT T3 " & _
             "FROM TRAN2 " & _
             "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " & _
             "AND VCHCODE= " & TMPVCHCODE & " "

        'Open The Recordset
        If GlobalConntion.KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(SQLSTR, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPUSER = ""
        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) = False Then TMPRET1 = GlobalConntion.KP_DBFY_Rs.Fields(0).Value

        End If
        ' The recordset is still open when the method returns. The next lookup on KP_DBFY_Rs
        ' closes it before running its own query.
        Return TMPRET1
    End Function


End Class
