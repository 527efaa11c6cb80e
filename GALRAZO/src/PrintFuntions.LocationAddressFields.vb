' Looks up single text values for printing a voucher. Each function takes a voucher code and reads
' one column from a MASTER1 row found through TRAN1. Rows reached through TRAN1.V1 give the
' t65–t70 columns. Rows reached through TRAN1.V2 give the name, alias, print name, parent group,
' the row pointed to by its own V1, address columns t1–t4 and optional columns T51–T70. Every
' function shares the class's KP_DBFY_Rs recordset and KP_DBFY_Conn connection, so each call
' closes and reuses the recordset and replaces whatever rows a previous call left in it.
Partial Public Class PrintFuntions


    ''' <summary>
    ''' Returns column t65 of the MASTER1 row whose CODE matches V1 of a TRAN1 row carrying this
    ''' voucher code. Functions 16 through 20 repeat the same steps for t66 through t70, so the
    ''' column number is the function's suffix plus 50. For example, Field18 gives 18 + 50 = t68.
    ''' </summary>
    Public Function Target_Location_Optional_Field15(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String
        ' Assigning the function name sets the value it returns, so an empty string comes back if
        ' no row matches or the column is null.
        Target_Location_Optional_Field15 = ""

        ' Any TRAN1 row with this VCHCODE is matched, so several TRAN1 rows with different V1
        ' values can select several MASTER1 rows. Only the first row the database returns is read
        ' below.
        SqlStr = "SELECT t65 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        ' A State of 1 means the recordset is open, and opening an already open recordset raises
        ' an error, so it is closed first. This also discards any rows another function left in
        ' the shared recordset.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        ' The nested Ifs read Fields(0) only when a row exists and is not DBNull, because
        ' assigning DBNull to a String would throw. Any other value is converted to its string
        ' form by implicit conversion.
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Target_Location_Optional_Field15 = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' Same lookup as Field15, but reads t66.
    ''' </summary>
    Public Function Target_Location_Optional_Field16(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String
        Target_Location_Optional_Field16 = ""

        SqlStr = "SELECT t66 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Target_Location_Optional_Field16 = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' Same lookup, reading t67.
    ''' </summary>
    Public Function Target_Location_Optional_Field17(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String
        Target_Location_Optional_Field17 = ""

        SqlStr = "SELECT t67 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Target_Location_Optional_Field17 = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' Same lookup, reading t68.
    ''' </summary>
    Public Function Target_Location_Optional_Field18(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String
        Target_Location_Optional_Field18 = ""

        SqlStr = "SELECT t68 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Target_Location_Optional_Field18 = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' Same lookup, reading t69.
    ''' </summary>
    Public Function Target_Location_Optional_Field19(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String
        Target_Location_Optional_Field19 = ""

        SqlStr = "SELECT t69 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Target_Location_Optional_Field19 = KP_DBFY_Rs.Fields(0).Value
    End Function

    ''' <summary>
    ''' Same lookup, reading t70, the last of the V1-based columns.
    ''' </summary>
    Public Function Target_Location_Optional_Field20(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String
        Target_Location_Optional_Field20 = ""

        SqlStr = "SELECT t70 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Target_Location_Optional_Field20 = KP_DBFY_Rs.Fields(0).Value
    End Function


    ''' <summary>
    ''' Returns NAME of the MASTER1 row reached through TRAN1.V2 rather than V1. The functions below
    ''' follow that V2 path for the rest of this file.
    ''' </summary>
    Public Function Location_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' The default is a single space, so a missing row or null NAME yields " " rather than the
        ' empty string the sibling functions return. A NAME that is itself empty still comes back
        ' empty.
        Dim MSTR As String = " "
        Dim SqlStr As String

        SqlStr = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        ' The result goes through the local MSTR so the default and the looked-up value share one
        ' return assignment.
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Name = MSTR
    End Function
    ''' <summary>
    ''' Same V2 lookup, returning ALIAS, with an empty-string default.
    ''' </summary>
    Public Function Location_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = ""
        Dim SqlStr As String

        SqlStr = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Alias = MSTR
    End Function
    ''' <summary>
    ''' Same V2 lookup, returning PrintName.
    ''' </summary>
    Public Function Location_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = ""
        Dim SqlStr As String

        SqlStr = "SELECT PrintName FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Print_Name = MSTR
    End Function
    ''' <summary>
    ''' Takes two hops: from the V2 row to its ParentGrp code, then to that parent row's NAME.
    ''' </summary>
    Public Function Location_Group(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = ""
        Dim SqlStr As String

        ' Trace: TRAN1.V2 gives a CODE, that MASTER1 row's ParentGrp gives another CODE, and the
        ' NAME of the MASTER1 row with that CODE is returned. If either hop finds nothing, the
        ' default empty string is returned.
        SqlStr = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT ParentGrp FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ")) "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Group = MSTR
    End Function
    ''' <summary>
    ''' Also takes two hops, but follows the V1 column of the V2-selected MASTER1 row instead of
    ''' ParentGrp, then returns the NAME of the row that V1 points to.
    ''' </summary>
    Public Function Location_Stock_Account(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = ""
        Dim SqlStr As String

        SqlStr = "select name from master1 where code in (SELECT V1 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ")) "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Stock_Account = MSTR
    End Function
    ''' <summary>
    ''' Returns t1 of the V2-selected row. Add2, Add3 and Add4 read t2, t3 and t4 the same way.
    ''' </summary>
    Public Function Location_Add1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = ""
        Dim SqlStr As String

        SqlStr = "SELECT t1 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Add1 = MSTR
    End Function
    ''' <summary>
    ''' Same lookup, reading t2.
    ''' </summary>
    Public Function Location_Add2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = ""
        Dim SqlStr As String

        SqlStr = "SELECT t2 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Add2 = MSTR
    End Function
    ''' <summary>
    ''' Same lookup, reading t3.
    ''' </summary>
    Public Function Location_Add3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = ""
        Dim SqlStr As String

        SqlStr = "SELECT t3 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Add3 = MSTR
    End Function
    ''' <summary>
    ''' Same lookup, reading t4.
    ''' </summary>
    Public Function Location_Add4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = ""
        Dim SqlStr As String

        SqlStr = "SELECT t4 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Add4 = MSTR
    End Function
    ''' <summary>
    ''' Unlike the fixed-column functions, this one uses TMPSRNO to choose which of T51–T70 to read.
    ''' An in-range value picks one column, and any other value returns all twenty joined together.
    ''' </summary>
    Public Function Location_Optional_Field(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = "T51"
        Dim RETSTR As String
        Dim SqlStr As String

        ' The + is evaluated before &, so TMPSRNO 3 gives 50 + 3 = 53 and MSTR becomes "T53".
        ' TMPSRNO 20 gives "T70", the top of the range.
        If TMPSRNO > 0 And TMPSRNO <= 20 Then MSTR = "T" & 50 + TMPSRNO

        RETSTR = ""
        ' The same range test chooses the query, so only values 1 through 20 select a single
        ' column.
        If TMPSRNO > 0 And TMPSRNO <= 20 Then
            SqlStr = "SELECT " & MSTR & " FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        Else
            ' Zero, negative or above-20 values build one expression joining T51 through T70 with
            ' " ; " between them. It relies on the database accepting & as its string
            ' concatenation operator.
            SqlStr = "SELECT T51 & ' ; ' & T52 & ' ; ' & T53& ' ; ' & T54& ' ; ' & T55& ' ; ' & T56& ' ; ' & T57& ' ; ' & T58& ' ; ' & T59& ' ; ' & T60& ' ; ' & T61& ' ; ' & T62& ' ; ' & T63& ' ; ' & T64& ' ; ' & T65& ' ; ' & T66& ' ; ' & T67& ' ; ' & T68& ' ; ' & T69& ' ; ' & T70  FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        End If


        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        ' Either query yields a single column, so Fields(0) holds the chosen column or the joined
        ' text.
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RETSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Optional_Field = RETSTR
    End Function
    ''' <summary>
    ''' Reads T51 directly. This gives the same query as Location_Optional_Field with TMPSRNO 1,
    ''' apart from letter case.
    ''' </summary>
    Public Function Location_Optional_Field1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = ""
        Dim SqlStr As String

        SqlStr = "SELECT t51 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Optional_Field1 = MSTR
    End Function
    ''' <summary>
    ''' Reads t52, matching the generic function's TMPSRNO 2.
    ''' </summary>
    Public Function Location_Optional_Field2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = ""
        Dim SqlStr As String

        SqlStr = "SELECT t52 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Optional_Field2 = MSTR
    End Function
    ''' <summary>
    ''' Reads t53.
    ''' </summary>
    Public Function Location_Optional_Field3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = ""
        Dim SqlStr As String

        SqlStr = "SELECT t53 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Optional_Field3 = MSTR
    End Function
    ''' <summary>
    ''' Reads t54.
    ''' </summary>
    Public Function Location_Optional_Field4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = ""
        Dim SqlStr As String

        SqlStr = "SELECT t54 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Optional_Field4 = MSTR
    End Function
    ''' <summary>
    ''' Reads t55.
    ''' </summary>
    Public Function Location_Optional_Field5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = ""
        Dim SqlStr As String

        SqlStr = "SELECT t55 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Optional_Field5 = MSTR
    End Function
    ''' <summary>
    ''' Reads t56.
    ''' </summary>
    Public Function Location_Optional_Field6(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = ""
        Dim SqlStr As String

        SqlStr = "SELECT t56 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Optional_Field6 = MSTR
    End Function
    ''' <summary>
    ''' Reads t57, the highest of the fixed optional-field functions here. Higher columns are
    ''' reached through Location_Optional_Field with TMPSRNO 8 to 20.
    ''' </summary>
    Public Function Location_Optional_Field7(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MSTR As String = ""
        Dim SqlStr As String

        SqlStr = "SELECT t57 FROM MASTER1 WHERE CODE IN (SELECT V2 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim TMPSTR As String
        TMPSTR = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then MSTR = KP_DBFY_Rs.Fields(0).Value
        Location_Optional_Field7 = MSTR
    End Function


End Class
