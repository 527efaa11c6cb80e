' These functions look up one value from the master1 table for a given record code and return it
' as a String, for use in printed output. Most read one column of the row whose code matches the
' argument. Four of them (V44, V5, V9, ParentGrp) instead treat that column as the code of another
' master1 row and return that row's name. Every function reuses the shared recordset KP_DBFY_Rs on
' KP_DBFY_Conn: it closes the recordset if it is open, runs its own query, and leaves the
' recordset open for the next caller. Any other code holding KP_DBFY_Rs therefore loses its rows
' when one of these functions is called. A missing row or a NULL value gives an empty string.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Resolves a two-step reference. For example, if row 101 has V44 = 57 and row 57 is named
    ''' "North", passing 101 returns "North" rather than 57.
    ''' </summary>
    Public Function Party_Salesman_Name3_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTVAL As String = ""
        ' The inner select fetches V44 from the requested row, and the outer select matches that
        ' value against code. If the requested row is absent or its V44 is NULL, the outer select
        ' finds no row.
        Dim TMPSTR As String = "select m.name from master1 as m where m.code=(select V44 from master1 where code= " & TMPMASTCODE & ")"
        ' A State of 1 means the recordset is open. ADO will not Open a Recordset that is already
        ' open, so a result left behind by an earlier call must be closed first.
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        ' The recordset is not closed before returning. Every function here relies on the close
        ' step at its start to release the previous result.
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPMASTNAME As String = ""
        ' Two guards give the empty-string default: a count of zero (no matching row) and a NULL
        ' in the single selected column. Only a non-NULL value replaces the initial "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The assignment converts whatever type the column holds into a String. A numeric
                ' value comes back as its text form.
                TMPMASTVAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTVAL
    End Function

    ''' <summary>
    ''' Returns the raw V46 value of the row, with no second lookup. Callers that need a number must
    ''' handle the "" returned for a missing row or NULL.
    ''' </summary>
    Public Function Party_Salesman_Commission3_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTVAL As String = ""
        ' Because the argument is a Long, the concatenated text is always a numeric literal. For
        ' example, 101 gives "select V46 from master1 where code= 101".
        Dim TMPSTR As String = "select V46 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPMASTNAME As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTVAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTVAL
    End Function

    ''' <summary>
    ''' Reads V47 directly. It and the next two functions cover the consecutive columns V47, V48 and
    ''' V49.
    ''' </summary>
    Public Function Party_Salesman_AppliedOn1_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTVAL As String = ""
        Dim TMPSTR As String = "select V47 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPMASTNAME As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTVAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTVAL
    End Function

    ''' <summary>
    ''' Reads V48 of the requested row as text. The same close, open and null-check sequence
    ''' applies.
    ''' </summary>
    Public Function Party_Salesman_AppliedOn2_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTVAL As String = ""
        Dim TMPSTR As String = "select V48 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPMASTNAME As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTVAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTVAL
    End Function

    ''' <summary>
    ''' Reads V49, the last of the three consecutive columns. An absent code gives "" just as a NULL
    ''' does.
    ''' </summary>
    Public Function Party_Salesman_AppliedOn3_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTVAL As String = ""
        Dim TMPSTR As String = "select V49 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPMASTNAME As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTVAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTVAL
    End Function

    ''' <summary>
    ''' V5 is treated as the code of another master1 row, and the name of that row is returned, not
    ''' the stored code.
    ''' </summary>
    Public Function Party_Default_Sale_Type_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTVAL As String = ""
        ' Same nested shape as the V44 lookup. When V5 points to a code that has no row, the
        ' result is empty.
        Dim TMPSTR As String = "select m.name from master1 as m where m.code=(select V5 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPMASTNAME As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTVAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTVAL
    End Function

    ''' <summary>
    ''' Returns V6 of the row unchanged, with no lookup into another row.
    ''' </summary>
    Public Function Party_Opnening_Balance_DRCR_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTVAL As String = ""
        Dim TMPSTR As String = "select V6 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPMASTNAME As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTVAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTVAL
    End Function

    ''' <summary>
    ''' Returns V8 of the row as stored. The text comes from the column itself, not from another
    ''' record.
    ''' </summary>
    Public Function Party_Previous_Balance_DRCR_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTVAL As String = ""
        Dim TMPSTR As String = "select V8 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPMASTNAME As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTVAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTVAL
    End Function

    ''' <summary>
    ''' Same indirection as the V5 lookup, but through V9. The returned text is the name of the row
    ''' whose code equals V9.
    ''' </summary>
    Public Function Party_Default_Purchase_Type_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTVAL As String = ""
        Dim TMPSTR As String = "select m.name from master1 as m where m.code=(select V9 from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim TMPMASTNAME As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTVAL = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTVAL
    End Function

    ''' <summary>
    ''' Reads the Alias column of the row itself. An empty result cannot tell a missing row apart
    ''' from a row with no alias.
    ''' </summary>
    Public Function Item_AliasName_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select Alias from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Reads the row's own Name. This is the one-step counterpart of the nested queries, which
    ''' return the Name of a referenced row instead.
    ''' </summary>
    Public Function Item_Name_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select Name from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Follows ParentGrp up exactly one level and returns that group's name. Higher ancestors are
    ''' not walked.
    ''' </summary>
    Public Function Item_Parent_Group_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        ' If ParentGrp holds a code with no matching row, the outer select is empty and "" is
        ' returned.
        Dim TMPSTR As String = "select m.name from master1 as m where m.code=(select ParentGrp from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Reads PrintName directly from the row matching the argument.
    ''' </summary>
    Public Function Item_PrintName_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select PrintName from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Reads T1. Descriptions 1 to 4 map to columns T1 to T4 in order.
    ''' </summary>
    Public Function Item_Description1_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select T1 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Reads T2 for the given code.
    ''' </summary>
    Public Function Item_Description2_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select T2 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Reads T3 for the given code.
    ''' </summary>
    Public Function Item_Description3_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select T3 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Reads T4. This is the last description whose column number matches the function's number.
    ''' </summary>
    Public Function Item_Description4_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select T4 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' From here on the column is T(66 + n) for description n. Description 5 reads T71, not T5.
    ''' </summary>
    Public Function Item_Description5_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select T71 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Reads T72, following the 66 + n mapping (6 + 66 = 72).
    ''' </summary>
    Public Function Item_Description6_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select T72 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Reads T73 for description 7.
    ''' </summary>
    Public Function Item_Description7_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select T73 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Reads T74 for description 8.
    ''' </summary>
    Public Function Item_Description8_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select T74 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Reads T75 for description 9.
    ''' </summary>
    Public Function Item_Description9_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select T75 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Reads T76, the last column in the description run (10 + 66 = 76).
    ''' </summary>
    Public Function Item_Description10_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select T76 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Reads T5, which lies between T4 and T71 but is not one of the description columns above.
    ''' </summary>
    Public Function Item_HSN_Code_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select T5 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Reads T51. The three option-field functions map fields 1 to 3 to T51, T52 and T53.
    ''' </summary>
    Public Function Item_Option_Field1_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select T51 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Reads T52 of the given row, with the same empty-string default.
    ''' </summary>
    Public Function Item_Option_Field2_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select T52 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

    ''' <summary>
    ''' Reads T53, the last option field. It uses the same shared recordset, so it also discards
    ''' whatever an earlier caller left open.
    ''' </summary>
    Public Function Item_Option_Field3_Master(ByVal TMPMASTCODE As Long) As String
        Dim TMPMASTNAME As String = ""
        Dim TMPSTR As String = "select T53 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(TMPSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPMASTNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPMASTNAME = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPMASTNAME
    End Function

End Class
