' Looks up per-voucher print values: the location optional fields, and salesman names, aliases and
' print names. Each value is read from the MASTER1 rows whose CODE is referenced by a column of
' the voucher's TRAN1 rows. Every function follows the same path: build a SELECT with the voucher
' code concatenated in, close the shared KP_DBFY_Rs recordset if it is open, reopen it on
' KP_DBFY_Conn, and copy the first row's value or values into a returned string. Because all
' functions reuse the one recordset, each call discards whatever the previous call left open, so a
' caller must take the returned string before calling the next function. A missing row or a NULL
' value gives an empty string rather than an error.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns column t58 of the MASTER1 record referenced by TRAN1.V2 for the given voucher. The
    ''' sibling functions below keep one numbering rule: Field N reads column t(N+50), so Field12
    ''' reads t62 and Field20 reads t70.
    ''' </summary>
    Public Function Location_Optional_Field8(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        ' Assigning to the function name sets the default return, so any path that finds no row or
        ' a NULL value returns "".
        Location_Optional_Field8 = ""
        ' The IN subquery matches every TRAN1 row of the voucher. If those rows point at different
        ' V2 codes, several MASTER1 rows come back, and with no ORDER BY the database decides
        ' which one is first. Repeated V2 values still match each MASTER1 row only once.
        tmpstr = "SELECT t58 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        ' State 1 is the ADO open state, and opening a recordset that is already open raises an
        ' error, so it is closed first. This also ends any result that another function in this
        ' class left in it.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' Cursor type 2 and lock type 3 are ADO's dynamic cursor and optimistic locking. Nothing
        ' here catches errors, so a failing query, such as one naming a missing column, propagates
        ' to the caller.
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        ' Only the current, first record is read, and any later rows are ignored.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The IsDBNull check keeps the "" default for a NULL column, because converting DBNull
            ' to a String would throw.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Location_Optional_Field8 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    Public Function Location_Optional_Field9(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Location_Optional_Field9 = ""
        ' Same lookup as Field8, reading t59 (9 + 50).
        tmpstr = "SELECT t59 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Location_Optional_Field9 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    Public Function Location_Optional_Field10(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Location_Optional_Field10 = ""
        ' Same lookup, reading t60 (10 + 50).
        tmpstr = "SELECT t60 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Location_Optional_Field10 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    Public Function Location_Optional_Field11(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Location_Optional_Field11 = ""
        ' Same lookup, reading t61 (11 + 50).
        tmpstr = "SELECT t61 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Location_Optional_Field11 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    Public Function Location_Optional_Field12(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Location_Optional_Field12 = ""
        tmpstr = "SELECT t62 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Location_Optional_Field12 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    Public Function Location_Optional_Field13(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Location_Optional_Field13 = ""
        tmpstr = "SELECT t63 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Location_Optional_Field13 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    Public Function Location_Optional_Field14(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Location_Optional_Field14 = ""
        ' Same lookup, reading t64 (14 + 50).
        tmpstr = "SELECT t64 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Location_Optional_Field14 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    Public Function Location_Optional_Field15(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Location_Optional_Field15 = ""
        tmpstr = "SELECT t65 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Location_Optional_Field15 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    Public Function Location_Optional_Field16(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Location_Optional_Field16 = ""
        ' Same lookup, reading t66 (16 + 50).
        tmpstr = "SELECT t66 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Location_Optional_Field16 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    Public Function Location_Optional_Field17(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Location_Optional_Field17 = ""
        tmpstr = "SELECT t67 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Location_Optional_Field17 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    Public Function Location_Optional_Field18(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Location_Optional_Field18 = ""
        tmpstr = "SELECT t68 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Location_Optional_Field18 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    Public Function Location_Optional_Field19(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Location_Optional_Field19 = ""
        tmpstr = "SELECT t69 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Location_Optional_Field19 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    Public Function Location_Optional_Field20(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Location_Optional_Field20 = ""
        ' Last of the series, reading t70 (20 + 50).
        tmpstr = "SELECT t70 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Location_Optional_Field20 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function


    ''' <summary>
    ''' Returns the Name of the MASTER1 record referenced by TRAN1.v7. Salesman2_Name and
    ''' Salesman3_Name do the same with v14 and v19, the same three columns that the _All functions
    ''' below combine.
    ''' </summary>
    Public Function Salesman1_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Salesman1_Name = ""
        ' Same first-row rule as the location lookups, so a voucher whose lines name different
        ' first salesmen returns only one of them.
        tmpstr = "SELECT Name FROM MASTER1 WHERE CODE IN (SELECT v7 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Salesman1_Name = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    Public Function Salesman2_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Salesman2_Name = ""
        ' Reads the second salesman slot, column v14.
        tmpstr = "SELECT Name FROM MASTER1 WHERE CODE IN (SELECT v14 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Salesman2_Name = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    Public Function Salesman3_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Salesman3_Name = ""
        ' Reads the third salesman slot, column v19.
        tmpstr = "SELECT Name FROM MASTER1 WHERE CODE IN (SELECT v19 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Salesman3_Name = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    Public Function Salesman_Name_All(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim tmpstr As String
        Dim tmpstr1 As String
        Salesman_Name_All = ""
        ' One correlated subquery per salesman column returns the three names side by side, one
        ' row per TRAN1 line. A code with no MASTER1 match gives NULL in that column rather than
        ' dropping the row.
        tmpstr = "select " _
                 & "(select name from master1 where code=tran1.v7)," _
                 & "(select name from master1 where code=tran1.v14)," _
                 & "(select name from master1 where code=tran1.v19) " _
                 & "from tran1 where vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        tmpstr1 = ""
        ' Only the first TRAN1 line of the voucher is used, so salesmen named only on later lines
        ' are not included.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then tmpstr1 = KP_DBFY_Rs.Fields(0).Value
            If Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then
                ' The separator is added only after something non-blank has been collected, so
                ' NULL or blank earlier slots leave no leading comma. Names A, NULL, C give "A ,
                ' C", and NULL, B, C give "B , C". A first name made only of spaces is replaced by
                ' the second name instead of being prefixed to it.
                If Len(Trim(tmpstr1)) = 0 Then
                    tmpstr1 = KP_DBFY_Rs.Fields(1).Value
                Else
                    ' Non-null values are appended as they are, without trimming. A blank but
                    ' non-null second name after "A" still adds the separator, giving "A , ".
                    tmpstr1 &= " , " & KP_DBFY_Rs.Fields(1).Value
                End If
            End If
            If Not IsDBNull(KP_DBFY_Rs.Fields(2).Value) Then
                If Len(Trim(tmpstr1)) = 0 Then
                    tmpstr1 = KP_DBFY_Rs.Fields(2).Value
                Else
                    tmpstr1 &= " , " & KP_DBFY_Rs.Fields(2).Value
                End If
            End If
        End If
        ' Stays "" when the voucher has no TRAN1 row or all three slots are NULL.
        Salesman_Name_All = tmpstr1
    End Function
    Public Function Salesman_Alias_All(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim tmpstr As String
        Dim tmpstr1 As String
        Salesman_Alias_All = ""
        ' Same three-slot build as Salesman_Name_All but reading Alias, with identical NULL
        ' skipping and " , " joining.
        tmpstr = "select " _
                 & "(select Alias from master1 where code=tran1.v7)," _
                 & "(select Alias from master1 where code=tran1.v14)," _
                 & "(select Alias from master1 where code=tran1.v19) " _
                 & "from tran1 where vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        tmpstr1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' As in Salesman_Name_All, only the first returned row contributes aliases.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then tmpstr1 = KP_DBFY_Rs.Fields(0).Value
            If Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then
                If Len(Trim(tmpstr1)) = 0 Then
                    tmpstr1 = KP_DBFY_Rs.Fields(1).Value
                Else
                    tmpstr1 &= " , " & KP_DBFY_Rs.Fields(1).Value
                End If
            End If
            If Not IsDBNull(KP_DBFY_Rs.Fields(2).Value) Then
                If Len(Trim(tmpstr1)) = 0 Then
                    tmpstr1 = KP_DBFY_Rs.Fields(2).Value
                Else
                    tmpstr1 &= " , " & KP_DBFY_Rs.Fields(2).Value
                End If
            End If
        End If
        Salesman_Alias_All = tmpstr1
    End Function
    Public Function Salesman_Print_Name_All(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim tmpstr As String
        Dim tmpstr1 As String
        Salesman_Print_Name_All = ""
        ' Same build again for printname; the three _All functions differ only in the MASTER1
        ' column they select.
        tmpstr = "select " _
                 & "(select printname from master1 where code=tran1.v7)," _
                 & "(select printname from master1 where code=tran1.v14)," _
                 & "(select printname from master1 where code=tran1.v19) " _
                 & "from tran1 where vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        tmpstr1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then tmpstr1 = KP_DBFY_Rs.Fields(0).Value
            If Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then
                If Len(Trim(tmpstr1)) = 0 Then
                    tmpstr1 = KP_DBFY_Rs.Fields(1).Value
                Else
                    tmpstr1 &= " , " & KP_DBFY_Rs.Fields(1).Value
                End If
            End If
            If Not IsDBNull(KP_DBFY_Rs.Fields(2).Value) Then
                If Len(Trim(tmpstr1)) = 0 Then
                    tmpstr1 = KP_DBFY_Rs.Fields(2).Value
                Else
                    tmpstr1 &= " , " & KP_DBFY_Rs.Fields(2).Value
                End If
            End If
        End If
        ' Returns the joined print names, or "" when nothing non-null was found.
        Salesman_Print_Name_All = tmpstr1
    End Function

    Public Function Salesman1_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim To_tran1, tmpstr As String
        Salesman1_Alias = ""
        ' Alias counterpart of Salesman1_Name, reading the same v7 reference and returning only
        ' the first matched row's Alias.
        tmpstr = "SELECT Alias FROM MASTER1 WHERE CODE IN (SELECT v7 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, 2, 3)
        To_tran1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Salesman1_Alias = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
End Class
