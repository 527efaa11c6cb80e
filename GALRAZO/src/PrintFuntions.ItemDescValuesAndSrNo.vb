' Reads single values from TRAN2 rows whose TRANTYPE is 1, picked by a voucher code and a serial
' number, and returns them as strings for printing. Item_Description4 through Item_Description20
' each fetch one column, T4 through T20. Sr_No fetches SRNO itself and shifts values above 1000
' down by 1000. Each lookup builds its query text, closes the recordset KP_DBFY_Rs if it is open,
' reopens it on KP_DBFY_Conn, and reads the first field of the first row. Because every lookup
' reuses that one recordset, each call discards the rows an earlier call left in it, so a caller
' must take each result before making the next call.
Partial Public Class PrintFuntions


    ''' <summary>
    ''' Returns column T4 of the TRAN2 row matching the voucher code and serial number, or an empty
    ''' string when no row matches or T4 is null.
    ''' </summary>
    Public Function Item_Description4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPITEMNAME As String
        ' Starting empty is what makes a missing row or a null field come back as "" rather than
        ' as an unset string.
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' Both Long arguments are spliced into the text, so TMPVCHCODE 42 and TMPSRNO 3 give
        ' "SELECT T4 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = 3 AND VCHCODE= 42 ".
        TMPQRY = "SELECT T4 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        ' A State of 1 is ADO's adStateOpen. Calling Open on a recordset that is already open
        ' raises an error, so the previous lookup's rows must be closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The open recordset is left positioned on its first row, and the lines below read only
        ' from there.
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' Guards the empty result: touching field values when the recordset holds no row would
        ' raise an error instead of returning "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A DBNull cannot be assigned to a String, so a null T4 is skipped and the empty
            ' default stands.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The value is converted implicitly to text, so a numeric 12 becomes "12". If
                ' several rows share this voucher code and serial number, only the first one is
                ' read.
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        ' The recordset is left open here; the next lookup closes it.
        Item_Description4 = TMPITEMNAME
    End Function
    ''' <summary>
    ''' Same lookup as Item_Description4 but for column T5; the same key gives the same row, so T4
    ''' and T5 of one line can be printed side by side.
    ''' </summary>
    Public Function Item_Description5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' Only the selected column differs from the other lookups; TRANTYPE stays fixed at 1.
        TMPQRY = "SELECT T5 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' No matching row means this check fails and "" is returned.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description5 = TMPITEMNAME
    End Function

    ''' <summary>
    ''' Fetches column T6 for the given voucher and serial number, returning "" for a missing row or
    ''' a null value.
    ''' </summary>
    Public Function Item_Description6(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' Changing the voucher code or serial number changes only the WHERE clause, not the column
        ' read.
        TMPQRY = "SELECT T6 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        ' Closing here drops whatever rows the caller obtained from any earlier call on this
        ' recordset.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' Fields(0) is T6, the only column selected.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description6 = TMPITEMNAME
    End Function

    ''' <summary>
    ''' Column T7 lookup, built like Item_Description4.
    ''' </summary>
    Public Function Item_Description7(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' TRANTYPE=1 limits the match, so a row with the same voucher code and serial number under
        ' another TRANTYPE is never returned.
        TMPQRY = "SELECT T7 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' An existing row with a null T7 and no row at all both produce "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description7 = TMPITEMNAME
    End Function

    ''' <summary>
    ''' Column T8 lookup for one voucher line.
    ''' </summary>
    Public Function Item_Description8(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' SRNO and VCHCODE together pick the line; with SRNO 5 and VCHCODE 100, T8 of that line is
        ' returned.
        TMPQRY = "SELECT T8 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' Only the first row is inspected; no loop walks further rows.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description8 = TMPITEMNAME
    End Function
    ''' <summary>
    ''' Column T9 lookup for one voucher line.
    ''' </summary>
    Public Function Item_Description9(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' Same key shape as the other lookups, so a caller can ask for several columns of one line
        ' by calling the lookups in turn.
        TMPQRY = "SELECT T9 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' The row-count check runs before any field access.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description9 = TMPITEMNAME
    End Function
    ''' <summary>
    ''' Column T10 lookup for one voucher line.
    ''' </summary>
    Public Function Item_Description10(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' T10 is the selected column; everything after the SELECT matches the other lookups.
        TMPQRY = "SELECT T10 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' If the recordset holds no row, T10 is never read.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description10 = TMPITEMNAME
    End Function

#Region "ItemFunctionality"

#Region "Item_Description11"

    'ADDED ON 12040606

    Public Function Item_Description11(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Column T11 lookup, with the same flow as the lower-numbered ones.
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' Only T11 is selected, so Fields(0) below refers to it.
        TMPQRY = "SELECT T11 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' Zero rows leave the empty default in place.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description11 = TMPITEMNAME
    End Function

#End Region

#Region "Item_Description12"

    'ADDED ON 12040606

    Public Function Item_Description12(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Column T12 lookup for one voucher line.
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' The query carries a trailing space after the voucher code, which the database ignores.
        TMPQRY = "SELECT T12 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' An empty result and a null T12 are indistinguishable to the caller; both yield "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description12 = TMPITEMNAME
    End Function

#End Region

#Region "Item_Description13"

    'ADDED ON 12040606

    Public Function Item_Description13(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Column T13 lookup for one voucher line.
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' Swapping the column name is the only difference from Item_Description12.
        TMPQRY = "SELECT T13 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' Reading happens only when at least one row came back.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description13 = TMPITEMNAME
    End Function

#End Region

#Region "Item_Description14"

    'ADDED ON 12040606

    Public Function Item_Description14(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Column T14 lookup for one voucher line.
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' With SRNO 2 and VCHCODE 7, this selects T14 from the TRANTYPE 1 row keyed 7 and 2.
        TMPQRY = "SELECT T14 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' The shared recordset now holds this query's rows until the next lookup closes it.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description14 = TMPITEMNAME
    End Function

#End Region

#Region "Item_Description15"

    'ADDED ON 12040606

    Public Function Item_Description15(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Column T15 lookup for one voucher line.
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' T15 is read as text like every other column here, whatever type it holds.
        TMPQRY = "SELECT T15 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' When no row matches, the field collection is never read.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description15 = TMPITEMNAME
    End Function

#End Region

#Region "Item_Description16"

    'ADDED ON 12040606

    Public Function Item_Description16(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Column T16 lookup for one voucher line.
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' Selecting a single column keeps Fields(0) pointing at T16.
        TMPQRY = "SELECT T16 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' Empty results return "" without raising an error.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description16 = TMPITEMNAME
    End Function

#End Region

#Region "Item_Description17"

    'ADDED ON 12040606

    Public Function Item_Description17(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Column T17 lookup for one voucher line.
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' The filter is the same as in the other lookups; only T17 is new.
        TMPQRY = "SELECT T17 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' The check prevents access on an empty recordset.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description17 = TMPITEMNAME
    End Function

#End Region

#Region "Item_Description18"

    'ADDED ON 12040606

    Public Function Item_Description18(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Column T18 lookup for one voucher line.
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' T18 of the matching TRANTYPE 1 line is the only value fetched.
        TMPQRY = "SELECT T18 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' Rows beyond the first are ignored.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description18 = TMPITEMNAME
    End Function

#End Region

#Region "Item_Description19"

    'ADDED ON 12040606

    Public Function Item_Description19(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Column T19 lookup for one voucher line.
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' The key arguments are numbers, so the query text needs no quoting around them.
        TMPQRY = "SELECT T19 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' A missing row falls through to the empty default.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description19 = TMPITEMNAME
    End Function

#End Region

#Region "Item_Description20"

    'ADDED ON 12040606

    Public Function Item_Description20(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Column T20 lookup, the highest of the numbered column lookups.
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' Column T20 is selected; the WHERE clause matches the others.
        TMPQRY = "SELECT T20 FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' A null T20 or no row leaves "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Item_Description20 = TMPITEMNAME
    End Function
#End Region
#End Region

#Region "Sr Number"

    ''' <summary>
    ''' Returns the serial number of the matching TRAN2 line as text, less 1000 when it exceeds
    ''' 1000; TMPDESCNO is accepted but not read.
    ''' </summary>
    Public Function Sr_No(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim TMPITEMNAME As String
        TMPITEMNAME = "" 'LETTERSUNDER
        Dim TMPQRY As String
        ' Because the filter already fixes SRNO to TMPSRNO, a match returns that same number; the
        ' query mainly confirms the row exists under this voucher code and TRANTYPE 1.
        TMPQRY = "SELECT SRNO FROM TRAN2 " & _
        "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & _
        " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPQRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim AssignStr As String
        AssignStr = ""

        ' With no matching row the result is "", even though TMPSRNO itself was supplied.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Stored first as text, so a value of 12 becomes "12".
                TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value
                ' The test is strictly greater than, so 1000 itself stays "1000" while 1001 is
                ' reduced.
                If KP_DBFY_Rs.Fields(0).Value > 1000 Then
                    ' The subtraction runs on the field value and is then converted to text, so
                    ' 1005 gives "5" and 2000 gives "1000".
                    TMPITEMNAME = KP_DBFY_Rs.Fields(0).Value - 1000
                End If

            End If
        End If
        ' The result is either "", the unchanged serial number, or the serial number minus 1000.
        Sr_No = TMPITEMNAME
    End Function

#End Region

#Region "Item_Converrtion_Factor"

#Region "Secondary Unit Voucher"

#Region "Item_Converrtion_Factor_Voucher_AU"


    'ASSUMPTIONS:
    'ACCHUNAUTHA --- TYPE=1
    'TAKING AS IS CUST IS FROM ACCOUNT TABLE CONVERSION FACTOR IN TRAN2 TABLE T15
    'NOW VCHCODE IN BOTH ARE NOT SAME...

    'ADDED ON 12040606

    Public Function Item_Converrtion_Factor_Voucher_AU(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String


        'TMPVCHCODE IS SAME CUST CODE
        'TMPSRNO IS SAME ITEM CODE
        'MATCH CUSTCODE IN TRAN1 AND GET VNO AND CHK ITS TRANTYPE AND DIVCODE
        'TRAN2 HAS SAME TRANTYPE AND VCHCODE
        'TO GET THE REQ VCHCODE AND SRNO GO TO ACMAS

        'THEN MATCH ACC CODE IN TRAN1's CUSTCODE AND GET VCHCODE AND VNO AND DIVCODE AND TRANTYPE
        'THEN MATCH VCHCODE IN TRAN2 WITH VCHCODE OF TRAN1 AND SRNO AND TRANTYPE WITH SB ITEM CODE AND GET RATE UNIT FIELD


        Item_Converrtion_Factor_Voucher_AU = "PENDING ****************"


    End Function
#End Region

#Region "Item_Converrtion_Factor_Voucher_SU"


    'ASSUMPTIONS:
    'VCHCODE IN BOTH ARE NOT SAME---WRONG ASSUM
    'TAKING AS IS ITEM IS FROM ITEM TABLE CONVERSION FACTOR IN TRAN2 TABLE CONVFACT
    'ACCHUNAUTHA --- TYPE=2
    'TAKING AS IS CUST IS FROM ACCOUNT TABLE CONVERSION FACTOR IN TRAN2 TABLE T15

    'ADDED ON 12040606

    Public Function Item_Converrtion_Factor_Voucher_SU(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String


        'TMPVCHCODE IS SAME CUST CODE
        'TMPSRNO IS SAME ITEM CODE
        'MATCH CUSTCODE IN TRAN1 AND GET VNO AND CHK ITS TRANTYPE AND DIVCODE
        'TRAN2 HAS SAME TRANTYPE AND VCHCODE
        'TO GET THE REQ VCHCODE AND SRNO GO TO ACMAS

        'THEN MATCH ACC CODE IN TRAN1's CUSTCODE AND GET VCHCODE AND VNO AND DIVCODE AND TRANTYPE
        'THEN MATCH VCHCODE IN TRAN2 WITH VCHCODE OF TRAN1 AND SRNO AND TRANTYPE WITH SB ITEM CODE AND GET RATE UNIT FIELD


        Item_Converrtion_Factor_Voucher_SU = "PENDING ****************"


    End Function
#End Region

#End Region

#End Region

End Class
