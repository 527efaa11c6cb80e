' Looks up, for one voucher, columns of the MASTER1 record that the voucher's TRAN1 rows point to
' through V1, and returns each as a string. Every function builds a SELECT from the voucher code,
' closes the shared recordset KP_DBFY_Rs if it is open, reopens it on KP_DBFY_Conn and returns the
' first column of the first row. The result is an empty string when there is no row or the value
' is null. Because all of them share that one recordset, each call discards whatever an earlier
' call left in it. The group and stock-account lookups take a second hop through MASTER1.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the ALIAS column of the MASTER1 row whose CODE appears as V1 on any TRAN1 row of
    ''' voucher TMPVCHCODE. If the IN subquery matches several MASTER1 rows, only the first row the
    ''' recordset yields is used, and the query has no ORDER BY to fix which one that is.
    ''' </summary>
    Function Target_Location_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String
        Dim fld1 As String : fld1 = "ALIAS" 'alias
        ' TMPVCHCODE is a Long, so its decimal text is spliced straight into the WHERE clause; for
        ' example, 1024 gives VCHCODE=1024.
        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN " & _
                    "(SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        ' State 1 is the ADO open state, and ADO does not allow Open on a recordset that is
        ' already open, so the shared recordset has to be closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' Cursor type 2 and lock type 3 are the ADO dynamic-cursor and optimistic-lock constants;
        ' the recordset stays open after the function returns, until the next lookup closes it.
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        ' With no matching row the function falls through and returns the empty string that RetStr
        ' started with.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A null column also leaves the empty string; a non-null value becomes the String
            ' result through the implicit conversion of Fields(0).Value.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Alias = RetStr

    End Function
    ''' <summary>
    ''' Same lookup as Target_Location_Alias but reads the PrintName column, so a missing row and a
    ''' null print name both give an empty string.
    ''' </summary>
    Function Target_Location_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String
        Dim fld1 As String : fld1 = "PrintName" 'PrintName
        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN " & _
                    "(SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Print_Name = RetStr

    End Function
    ''' <summary>
    ''' Resolves two levels: the voucher's V1 codes pick MASTER1 rows, their ParentGrp codes pick a
    ''' second set of MASTER1 rows, and the NAME of the first of those is returned.
    ''' </summary>
    Function Target_Location_Group(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String
        Dim fld1 As String : fld1 = "NAME" ' PARENTGRP
        ' For example, if a TRAN1 row of the voucher has V1 = 10 and MASTER1 row 10 has ParentGrp
        ' = 3, the outer query returns the NAME of MASTER1 row 3.
        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN " & _
                    "(SELECT ParentGrp FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        ' When the location row's ParentGrp is null or matches no MASTER1 CODE, the outer query
        ' returns no row and the result is an empty string.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Group = RetStr

    End Function
    ''' <summary>
    ''' Uses the same two-level walk as Target_Location_Group, but the second hop follows MASTER1.V1
    ''' instead of ParentGrp, so the name returned belongs to the master that the location row
    ''' itself points to.
    ''' </summary>
    Function Target_Location_Stock_Account(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String
        ' If TRAN1 gives V1 = 10 and MASTER1 row 10 has V1 = 25, the result is the name of MASTER1
        ' row 25; a null or unmatched V1 at either hop leaves no row and an empty result.
        tmpsql = "select name from master1 where code in (SELECT V1 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Stock_Account = RetStr

    End Function

    ''' <summary>
    ''' The four address lookups differ only in the column they read, t1 through t4, from the same
    ''' MASTER1 row that the voucher's V1 selects.
    ''' </summary>
    Function Target_Location_Add1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t1"
        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Add1 = RetStr

    End Function
    ''' <summary>
    ''' Reads column t2, with the same shared-recordset and empty-string rules as
    ''' Target_Location_Add1.
    ''' </summary>
    Function Target_Location_Add2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t2"
        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Add2 = RetStr

    End Function
    ''' <summary>
    ''' Reads column t3 of the same master row.
    ''' </summary>
    Function Target_Location_Add3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t3"
        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Add3 = RetStr

    End Function
    ''' <summary>
    ''' Reads column t4, the last of the four address columns.
    ''' </summary>
    Function Target_Location_Add4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t4"
        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Add4 = RetStr

    End Function
    ''' <summary>
    ''' Returns one optional field when TMPSRNO is 1 to 20. For any other TMPSRNO, including zero
    ''' and negatives, it returns all twenty fields T51 to T70 joined with ' ; '.
    ''' </summary>
    Function Target_Location_Optional_Field(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        ' The in-range test on the next line replaces this starting value with the column that
        ' matches TMPSRNO.
        Dim fld1 As String : fld1 = "T51"
        ' The number maps onto a column name by adding 50: TMPSRNO 1 gives T51, 14 gives T64 and
        ' 20 gives T70.
        If TMPSRNO > 0 And TMPSRNO <= 20 Then fld1 = "T" & (50 + TMPSRNO)

        Dim FIELDING As String
        ' The same range test is repeated here to choose between the single-column query and the
        ' combined one.
        If TMPSRNO > 0 And TMPSRNO <= 20 Then
            FIELDING = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        Else
            ' The & operators sit inside the SQL text, so the database does the joining and
            ' returns a single string column for Fields(0) to read; twenty fields give nineteen '
            ' ; ' separators.
            FIELDING = "SELECT T51 & ' ; ' & T52 & ' ; ' & T53" & _
                            "& ' ; ' & T54" & _
                            "& ' ; ' & T55" & _
                             "& ' ; ' & T56" & _
                             "& ' ; ' & T57" & _
                             "& ' ; ' & T58" & _
                             "& ' ; ' & T59" & _
                              "& ' ; ' & T60" & _
                               "& ' ; ' & T61" & _
                                "& ' ; ' & T62" & _
                                 "& ' ; ' & T63" & _
                                  "& ' ; ' & T64" & _
                                   "& ' ; ' & T65" & _
                                    "& ' ; ' & T66" & _
                                     "& ' ; ' & T67" & _
                                      "& ' ; ' & T68" & _
                                       "& ' ; ' & T69" & _
                                        "& ' ; ' & T70 "

            ' The FROM and WHERE clauses match the single-field branch, so both branches read the
            ' same MASTER1 rows for the voucher.
            FIELDING = FIELDING & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        End If
        tmpsql = FIELDING
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        ' Only the first row is used, so when the voucher's V1 values match several masters, the
        ' combined string still comes from just one of them.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Optional_Field = RetStr

    End Function
    ''' <summary>
    ''' Fixed-column form of the optional-field lookup. Optional_Field1 through Optional_Field14
    ''' read t51 through t64, the same columns Target_Location_Optional_Field returns for TMPSRNO 1
    ''' to 14, written only in a different letter case.
    ''' </summary>
    Function Target_Location_Optional_Field1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t51"

        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Optional_Field1 = RetStr

    End Function
    ''' <summary>
    ''' Reads t52, the column that Target_Location_Optional_Field chooses for TMPSRNO 2.
    ''' </summary>
    Function Target_Location_Optional_Field2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t52"

        ' Like the neighbouring functions, this query matches CODE against TRAN1.V1.
        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Optional_Field2 = RetStr

    End Function
    ''' <summary>
    ''' Reads t53, which matches TMPSRNO 3 in the general lookup.
    ''' </summary>
    Function Target_Location_Optional_Field3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t53"

        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Optional_Field3 = RetStr

    End Function
    ''' <summary>
    ''' Reads t54; it returns an empty string when the voucher has no TRAN1 row or the master's
    ''' value is null.
    ''' </summary>
    Function Target_Location_Optional_Field4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t54" 'optional field

        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Optional_Field4 = RetStr

    End Function
    ''' <summary>
    ''' Reads t55, which matches TMPSRNO 5 in the general lookup.
    ''' </summary>
    Function Target_Location_Optional_Field5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t55" 'optional field

        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Optional_Field5 = RetStr

    End Function
    ''' <summary>
    ''' Reads t56, which matches TMPSRNO 6 in Target_Location_Optional_Field.
    ''' </summary>
    Function Target_Location_Optional_Field6(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t56" 'optional field

        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Optional_Field6 = RetStr

    End Function
    ''' <summary>
    ''' Reads t57; calling it closes any result another lookup left open in KP_DBFY_Rs.
    ''' </summary>
    Function Target_Location_Optional_Field7(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t57" 'optional field

        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Optional_Field7 = RetStr

    End Function
    ''' <summary>
    ''' Reads t58, which matches TMPSRNO 8.
    ''' </summary>
    Function Target_Location_Optional_Field8(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t58" 'optional field

        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Optional_Field8 = RetStr

    End Function
    ''' <summary>
    ''' Reads t59, which matches TMPSRNO 9.
    ''' </summary>
    Function Target_Location_Optional_Field9(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t59" 'optional field

        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Optional_Field9 = RetStr

    End Function
    ''' <summary>
    ''' Reads t60, the tenth optional column, which is 50 plus 10.
    ''' </summary>
    Function Target_Location_Optional_Field10(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t60" 'optional field

        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Optional_Field10 = RetStr

    End Function
    ''' <summary>
    ''' Reads t61, which matches TMPSRNO 11.
    ''' </summary>
    Function Target_Location_Optional_Field11(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t61" 'optional field

        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Optional_Field11 = RetStr

    End Function
    ''' <summary>
    ''' Reads t62, which matches TMPSRNO 12.
    ''' </summary>
    Function Target_Location_Optional_Field12(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t62" 'optional field

        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Optional_Field12 = RetStr

    End Function
    ''' <summary>
    ''' Reads t63, which matches TMPSRNO 13.
    ''' </summary>
    Function Target_Location_Optional_Field13(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t63" 'optional field

        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Optional_Field13 = RetStr

    End Function
    ''' <summary>
    ''' Reads t64, the last of the fixed-column lookups; columns t65 to t70 are reachable only
    ''' through Target_Location_Optional_Field with TMPSRNO 15 to 20, or within its combined string.
    ''' </summary>
    Function Target_Location_Optional_Field14(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim RetStr As String = ""
        Dim tmpsql As String, tmpans As String

        Dim fld1 As String : fld1 = "t64" 'optional field

        tmpsql = "SELECT " & fld1 & " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpsql, KP_DBFY_Conn, 2, 3)
        tmpans = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then RetStr = KP_DBFY_Rs.Fields(0).Value
        End If

        Target_Location_Optional_Field14 = RetStr

    End Function
End Class
