' Looks up printable values for one voucher through the shared ADODB recordset KP_DBFY_Rs on
' KP_DBFY_Conn. The first group returns the caption of additional description slots 8 to 20 from
' MASTERADDFLDDESC, for the series that a given TRAN2 line belongs to. The second group sums the
' text columns t1 to t7 over every TRANTYPE=1 line of a voucher. Every method closes the recordset
' if it is open, reopens it with its own query and reads the first field. A caller must therefore
' finish with one result before calling the next method, and calls cannot overlap.
Imports ADODB


Partial Public Class PrintFuntions





#Region "Item Add Desc Value Prints Name 8 20"

    ''' <summary>
    ''' Returns the caption of description slot 8 for the series of the TRAN2 line with voucher code
    ''' TMPVCHCODE and line number TMPSRNO. There are three outcomes: the caption text, the marker
    ''' {REMOVE_BLANK_ROW} when a caption row exists but its CAPTION is null, or an empty string
    ''' when no caption row matches.
    ''' </summary>
    Public Function Item_Desc8_Name_If_Any_Value _
    (ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String
        Dim ITEM_ADD_DESC8_VALUE As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT " _
                    & "CAPTION " _
                    & "FROM MASTERADDFLDDESC " _
                & "WHERE " _
                    & "SRNO=" & 8 & " AND ADDDESTYPE=1 " _
                    & "AND MASTERCODE IN " _
                    & "(SELECT SERIESCODE FROM TRAN2 " _
                        & "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " _
                        & "AND VCHCODE=" & TMPVCHCODE & ") "
        ' State 1 is adStateOpen. Every method here shares this recordset, and ADO raises an error
        ' when Open is called on an already open recordset, so a result left open by an earlier
        ' call is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC8_VALUE = ""
        ' Only the first row is read. If several series codes match, the caption returned depends
        ' on the row order the database gives.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ITEM_ADD_DESC8_VALUE = KP_DBFY_Rs.Fields(0).Value
            Else
                ' The marker separates a defined slot whose caption is null from a slot that has
                ' no row at all, which leaves the result empty.
                ITEM_ADD_DESC8_VALUE = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return ITEM_ADD_DESC8_VALUE
    End Function
    ''' <summary>
    ''' Same lookup as slot 8, but for caption row 9. Changing the shared query shape means changing
    ''' all thirteen caption methods in the same way.
    ''' </summary>
    Public Function Item_Desc9_Name_If_Any_Value _
    (ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String
        Dim ITEM_ADD_DESC9_VALUE As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT " _
                    & "CAPTION " _
                    & "FROM MASTERADDFLDDESC " _
                & "WHERE " _
                    & "SRNO=" & 9 & " AND ADDDESTYPE=1 " _
                    & "AND MASTERCODE IN " _
                    & "(SELECT SERIESCODE FROM TRAN2 " _
                        & "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " _
                        & "AND VCHCODE=" & TMPVCHCODE & ") "
        ' Closing first also discards any unread rows from a previous method, so callers must keep
        ' each returned string before starting the next lookup.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC9_VALUE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ITEM_ADD_DESC9_VALUE = KP_DBFY_Rs.Fields(0).Value
            Else
                ITEM_ADD_DESC9_VALUE = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return ITEM_ADD_DESC9_VALUE
    End Function
    ''' <summary>
    ''' Caption of slot 10. Both arguments are Long, so the WHERE clause always receives digits, and
    ''' a line that does not exist simply yields an empty string.
    ''' </summary>
    Public Function Item_Desc10_Name_If_Any_Value _
    (ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String
        Dim ITEM_ADD_DESC10_VALUE As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT " _
                    & "CAPTION " _
                    & "FROM MASTERADDFLDDESC " _
                & "WHERE " _
                    & "SRNO=" & 10 & " AND ADDDESTYPE=1 " _
                    & "AND MASTERCODE IN " _
                    & "(SELECT SERIESCODE FROM TRAN2 " _
                        & "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " _
                        & "AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC10_VALUE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ITEM_ADD_DESC10_VALUE = KP_DBFY_Rs.Fields(0).Value
            Else
                ITEM_ADD_DESC10_VALUE = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return ITEM_ADD_DESC10_VALUE
    End Function
    Public Function Item_Desc11_Name_If_Any_Value _
    (ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String
        Dim ITEM_ADD_DESC11_VALUE As String = ""
        TMPSTR = ""
        ' The literal 11 is joined into the SQL, giving SRNO=11 AND ADDDESTYPE=1. The outer SRNO
        ' is the slot number, while the inner SRNO is the voucher line number.
        TMPSTR = "SELECT " _
                    & "CAPTION " _
                    & "FROM MASTERADDFLDDESC " _
                & "WHERE " _
                    & "SRNO=" & 11 & " AND ADDDESTYPE=1 " _
                    & "AND MASTERCODE IN " _
                    & "(SELECT SERIESCODE FROM TRAN2 " _
                        & "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " _
                        & "AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC11_VALUE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ITEM_ADD_DESC11_VALUE = KP_DBFY_Rs.Fields(0).Value
            Else
                ITEM_ADD_DESC11_VALUE = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return ITEM_ADD_DESC11_VALUE
    End Function
    ''' <summary>
    ''' Caption of slot 12, same three outcomes as the other caption methods.
    ''' </summary>
    Public Function Item_Desc12_Name_If_Any_Value _
    (ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String
        Dim ITEM_ADD_DESC12_VALUE As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT " _
                    & "CAPTION " _
                    & "FROM MASTERADDFLDDESC " _
                & "WHERE " _
                    & "SRNO=" & 12 & " AND ADDDESTYPE=1 " _
                    & "AND MASTERCODE IN " _
                    & "(SELECT SERIESCODE FROM TRAN2 " _
                        & "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " _
                        & "AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC12_VALUE = ""
        ' RecordCount must be positive before Fields(0) is read. Reading a field on an empty
        ' result would be at end of file, so this guard leaves the empty string in place.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ITEM_ADD_DESC12_VALUE = KP_DBFY_Rs.Fields(0).Value
            Else
                ITEM_ADD_DESC12_VALUE = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return ITEM_ADD_DESC12_VALUE
    End Function
    ''' <summary>
    ''' Caption of slot 13. Fields(0).Value is an Object, and assigning it to the String variable
    ''' relies on Visual Basic's implicit conversion.
    ''' </summary>
    Public Function Item_Desc13_Name_If_Any_Value _
    (ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String
        Dim ITEM_ADD_DESC13_VALUE As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT " _
                    & "CAPTION " _
                    & "FROM MASTERADDFLDDESC " _
                & "WHERE " _
                    & "SRNO=" & 13 & " AND ADDDESTYPE=1 " _
                    & "AND MASTERCODE IN " _
                    & "(SELECT SERIESCODE FROM TRAN2 " _
                        & "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " _
                        & "AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC13_VALUE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ITEM_ADD_DESC13_VALUE = KP_DBFY_Rs.Fields(0).Value
            Else
                ITEM_ADD_DESC13_VALUE = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return ITEM_ADD_DESC13_VALUE
    End Function
    ''' <summary>
    ''' Caption of slot 14, for the series found through the line's voucher code and line number.
    ''' </summary>
    Public Function Item_Desc14_Name_If_Any_Value _
    (ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String
        Dim ITEM_ADD_DESC14_VALUE As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT " _
                    & "CAPTION " _
                    & "FROM MASTERADDFLDDESC " _
                & "WHERE " _
                    & "SRNO=" & 14 & " AND ADDDESTYPE=1 " _
                    & "AND MASTERCODE IN " _
                    & "(SELECT SERIESCODE FROM TRAN2 " _
                        & "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " _
                        & "AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC14_VALUE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ITEM_ADD_DESC14_VALUE = KP_DBFY_Rs.Fields(0).Value
            Else
                ' Example: if the series has a row for slot 14 whose CAPTION is null, this returns
                ' {REMOVE_BLANK_ROW}. If the series has no row for slot 14, it returns an empty
                ' string.
                ITEM_ADD_DESC14_VALUE = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return ITEM_ADD_DESC14_VALUE
    End Function
    Public Function Item_Desc15_Name_If_Any_Value _
    (ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String
        Dim ITEM_ADD_DESC15_VALUE As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT " _
                    & "CAPTION " _
                    & "FROM MASTERADDFLDDESC " _
                & "WHERE " _
                    & "SRNO=" & 15 & " AND ADDDESTYPE=1 " _
                    & "AND MASTERCODE IN " _
                    & "(SELECT SERIESCODE FROM TRAN2 " _
                        & "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " _
                        & "AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' Resetting to an empty string before the checks makes empty the result whenever the
        ' recordset reports no rows.
        ITEM_ADD_DESC15_VALUE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ITEM_ADD_DESC15_VALUE = KP_DBFY_Rs.Fields(0).Value
            Else
                ITEM_ADD_DESC15_VALUE = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return ITEM_ADD_DESC15_VALUE
    End Function
    ''' <summary>
    ''' Caption of slot 16. TRANTYPE=1 limits the inner lookup to lines of that transaction type, so
    ''' a line of another type returns an empty string.
    ''' </summary>
    Public Function Item_Desc16_Name_If_Any_Value _
    (ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String
        Dim ITEM_ADD_DESC16_VALUE As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT " _
                    & "CAPTION " _
                    & "FROM MASTERADDFLDDESC " _
                & "WHERE " _
                    & "SRNO=" & 16 & " AND ADDDESTYPE=1 " _
                    & "AND MASTERCODE IN " _
                    & "(SELECT SERIESCODE FROM TRAN2 " _
                        & "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " _
                        & "AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC16_VALUE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ITEM_ADD_DESC16_VALUE = KP_DBFY_Rs.Fields(0).Value
            Else
                ITEM_ADD_DESC16_VALUE = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return ITEM_ADD_DESC16_VALUE
    End Function
    Public Function Item_Desc17_Name_If_Any_Value _
    (ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String
        Dim ITEM_ADD_DESC17_VALUE As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT " _
                    & "CAPTION " _
                    & "FROM MASTERADDFLDDESC " _
                & "WHERE " _
                    & "SRNO=" & 17 & " AND ADDDESTYPE=1 " _
                    & "AND MASTERCODE IN " _
                    & "(SELECT SERIESCODE FROM TRAN2 " _
                        & "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " _
                        & "AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC17_VALUE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' A non-null caption is returned as stored, with no trimming, so a caption of
                ' spaces comes back as spaces rather than as the marker.
                ITEM_ADD_DESC17_VALUE = KP_DBFY_Rs.Fields(0).Value
            Else
                ITEM_ADD_DESC17_VALUE = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return ITEM_ADD_DESC17_VALUE
    End Function
    ''' <summary>
    ''' Caption of slot 18. The recordset stays open after returning and holds this result until the
    ''' next method closes it.
    ''' </summary>
    Public Function Item_Desc18_Name_If_Any_Value _
    (ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String
        Dim ITEM_ADD_DESC18_VALUE As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT " _
                    & "CAPTION " _
                    & "FROM MASTERADDFLDDESC " _
                & "WHERE " _
                    & "SRNO=" & 18 & " AND ADDDESTYPE=1 " _
                    & "AND MASTERCODE IN " _
                    & "(SELECT SERIESCODE FROM TRAN2 " _
                        & "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " _
                        & "AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC18_VALUE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ITEM_ADD_DESC18_VALUE = KP_DBFY_Rs.Fields(0).Value
            Else
                ITEM_ADD_DESC18_VALUE = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return ITEM_ADD_DESC18_VALUE
    End Function
    Public Function Item_Desc19_Name_If_Any_Value _
    (ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String
        Dim ITEM_ADD_DESC19_VALUE As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT " _
                    & "CAPTION " _
                    & "FROM MASTERADDFLDDESC " _
                & "WHERE " _
                    & "SRNO=" & 19 & " AND ADDDESTYPE=1 " _
                    & "AND MASTERCODE IN " _
                    & "(SELECT SERIESCODE FROM TRAN2 " _
                        & "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " _
                        & "AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC19_VALUE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ITEM_ADD_DESC19_VALUE = KP_DBFY_Rs.Fields(0).Value
            Else
                ITEM_ADD_DESC19_VALUE = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return ITEM_ADD_DESC19_VALUE
    End Function
    ''' <summary>
    ''' Caption of slot 20, the highest slot number this group queries.
    ''' </summary>
    Public Function Item_Desc20_Name_If_Any_Value _
    (ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String
        Dim ITEM_ADD_DESC20_VALUE As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT " _
                    & "CAPTION " _
                    & "FROM MASTERADDFLDDESC " _
                & "WHERE " _
                    & "SRNO=" & 20 & " AND ADDDESTYPE=1 " _
                    & "AND MASTERCODE IN " _
                    & "(SELECT SERIESCODE FROM TRAN2 " _
                        & "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " " _
                        & "AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC20_VALUE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ITEM_ADD_DESC20_VALUE = KP_DBFY_Rs.Fields(0).Value
            Else
                ITEM_ADD_DESC20_VALUE = "{REMOVE_BLANK_ROW}"
            End If
        End If
        Return ITEM_ADD_DESC20_VALUE
    End Function
#End Region

#Region "ADD DESC ITEMS TOTAL AMOUNT"

    ''' <summary>
    ''' Sums column t1 over every TRAN2 line with TRANTYPE=1 and VCHCODE=TMPVCHCODE, and returns the
    ''' total as text or an empty string. The result is a voucher-wide total, not a figure for one
    ''' line.
    ''' </summary>
    Public Function Item_Desccription1_Total _
    ( _
    ByVal TMPVCHCODE As Long, _
    ByVal TMPSRNO As Long _
    ) As String

        Dim TMPSTR As String
        Dim ITEM_ADD_DESC1_TOTAL As String = ""
        TMPSTR = ""
        ' Val turns each stored text value into a number before SUM adds them. Example: t1 holding
        ' 10 and 2.5 on the voucher's two lines gives 12.5, returned as "12.5".
        TMPSTR = "SELECT sum(val([t1])) " _
                & "FROM TRAN2 " _
                & "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC1_TOTAL = ""
        ' An aggregate query returns one row even when no line matches. SUM then yields Null,
        ' which the IsDBNull check turns into an empty string rather than "0".
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The numeric sum becomes a String by implicit conversion, so the decimal
                ' separator follows the current culture.
                ITEM_ADD_DESC1_TOTAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return ITEM_ADD_DESC1_TOTAL
    End Function
    ''' <summary>
    ''' Voucher-wide total of column t2, built and read the same way as the t1 total.
    ''' </summary>
    Public Function Item_Desccription2_Total _
    ( _
    ByVal TMPVCHCODE As Long, _
    ByVal TMPSRNO As Long _
    ) As String

        Dim TMPSTR As String
        Dim ITEM_ADD_DESC2_TOTAL As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT sum(val([t2])) " _
            & "FROM TRAN2 " _
             & "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        ' Caption lookups and totals share one recordset, so calling a total while still reading
        ' fields of another result would replace that result.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC2_TOTAL = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ITEM_ADD_DESC2_TOTAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return ITEM_ADD_DESC2_TOTAL
    End Function
    Public Function Item_Desccription3_Total _
    ( _
    ByVal TMPVCHCODE As Long, _
    ByVal TMPSRNO As Long _
    ) As String

        Dim TMPSTR As String
        Dim ITEM_ADD_DESC3_TOTAL As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT sum(val([t3])) " _
            & "FROM TRAN2 " _
           & "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC3_TOTAL = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Example: three lines with t3 values 1, 1 and 4 give 6, returned as "6".
                ITEM_ADD_DESC3_TOTAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return ITEM_ADD_DESC3_TOTAL
    End Function
    Public Function Item_Desccription4_Total _
    ( _
    ByVal TMPVCHCODE As Long, _
    ByVal TMPSRNO As Long _
    ) As String

        Dim TMPSTR As String
        Dim ITEM_ADD_DESC4_TOTAL As String = ""
        TMPSTR = ""
        ' Only the bracketed column name changes between the seven total methods. The brackets
        ' make the text read as a field name.
        TMPSTR = "SELECT sum(val([t4])) " _
            & "FROM TRAN2 " _
           & "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC4_TOTAL = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ITEM_ADD_DESC4_TOTAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return ITEM_ADD_DESC4_TOTAL
    End Function
    Public Function Item_Desccription5_Total _
    ( _
    ByVal TMPVCHCODE As Long, _
    ByVal TMPSRNO As Long _
    ) As String

        Dim TMPSTR As String
        Dim ITEM_ADD_DESC5_TOTAL As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT sum(val([t5])) " _
            & "FROM TRAN2 " _
           & "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC5_TOTAL = ""
        ' The RecordCount check comes before the read, so a recordset that reports no rows leaves
        ' the result empty.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ITEM_ADD_DESC5_TOTAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return ITEM_ADD_DESC5_TOTAL
    End Function
    Public Function Item_Desccription6_Total _
    ( _
    ByVal TMPVCHCODE As Long, _
    ByVal TMPSRNO As Long _
    ) As String

        ' The returned string has no fixed format. Whole sums come back without decimals and
        ' fractional sums with them, as the conversion produces.
        Dim TMPSTR As String
        Dim ITEM_ADD_DESC6_TOTAL As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT sum(val([t6])) " _
            & "FROM TRAN2 " _
            & "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC6_TOTAL = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ITEM_ADD_DESC6_TOTAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return ITEM_ADD_DESC6_TOTAL
    End Function
    ''' <summary>
    ''' Total of column t7, the last column summed. Like the others, it is recomputed from TRAN2 on
    ''' each call, with nothing cached between calls.
    ''' </summary>
    Public Function Item_Desccription7_Total _
    ( _
    ByVal TMPVCHCODE As Long, _
    ByVal TMPSRNO As Long _
    ) As String

        Dim TMPSTR As String
        Dim ITEM_ADD_DESC7_TOTAL As String = ""
        TMPSTR = ""
        TMPSTR = "SELECT sum(val([t7])) " _
            & "FROM TRAN2 " _
           & "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ITEM_ADD_DESC7_TOTAL = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ITEM_ADD_DESC7_TOTAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return ITEM_ADD_DESC7_TOTAL
    End Function


#End Region

End Class
