' Builds the text printed beside one voucher line's discounts: a basis suffix for discount slots
' 3, 4 and 5, a joined suffix for all five slots, and formatted discount amounts. Every function
' looks up a single TRAN2 row by TRANTYPE=1, SRNO and VCHCODE, then reads only its first record.
' They all reuse the shared KP_DBFY_Rs recordset on KP_DBFY_Conn, closing it first if it is open
' and leaving it open on return, so calling one replaces whatever another caller had open there. A
' basis comes from the natureDisc code in disstructure for the row's v82 master, and amounts go
' through NumToWords.KPCurrencyFormat with 2 as its second argument.
Imports ADODB
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns the basis suffix for discount slot 3, meaning the disstructure row with srno=3 for
    ''' this line's v82 master. It returns "" when there is no matching row, when natureDisc is
    ''' null, or when the code is outside 0 to 4.
    ''' </summary>
    Public Function Discount_Basis3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim basisSuffix As String = ""
        Dim tDscb As String
        Dim strQuery As String = " select (select m.name from master1 as m where m.code = tran2.v4) as m,"
        strQuery = strQuery & "(select a.name from master1 as a where a.code = tran2.v7) as A,"
        strQuery = strQuery & "(select s.name from master1 as s where s.code = tran2.v10) as S,"
        ' Field order matters for the reads below: index 0 is the master1 name for v4, 1 is the
        ' name for v7, 2 is the name for v10 and 3 is the natureDisc code. TMPSRNO and TMPVCHCODE
        ' are Long values, so they go straight into the text as plain numbers.
        strQuery = strQuery & "(select natureDisc from disstructure where srno=3 and mastercode =tran2.v82) as dsc from tran2 where TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & ""
        ' ADO will not open a recordset that is already open, and this recordset is shared with
        ' the other functions, so any earlier result is closed first.
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tDscb = ""

        ' Only the first returned record is used. When no TRAN2 row matches, the suffix stays "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A null code means disstructure has no srno=3 row for this master, so no suffix is
            ' built.
            If IsDBNull(KP_DBFY_Rs.Fields(3).Value) = False Then
                ' The code picks the suffix: 0 gives "%" and 1 gives "/Amt". Codes 2, 3 and 4 give
                ' "/" followed by the name for v4, v7 or v10. For example, code 3 with a v7 name
                ' of Box yields "/Box".
                If KP_DBFY_Rs.Fields(3).Value = 0 Then
                    basisSuffix = "%"
                ElseIf KP_DBFY_Rs.Fields(3).Value = 1 Then
                    basisSuffix = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(3).Value = 2 Then
                    ' VB's & treats a DBNull name as empty, so a missing master1 name still gives
                    ' just "/".
                    basisSuffix = "/" & KP_DBFY_Rs.Fields(0).Value
                ElseIf KP_DBFY_Rs.Fields(3).Value = 3 Then
                    basisSuffix = "/" & KP_DBFY_Rs.Fields(1).Value
                ElseIf KP_DBFY_Rs.Fields(3).Value = 4 Then
                    basisSuffix = "/" & KP_DBFY_Rs.Fields(2).Value
                End If
            End If
        End If
        Return basisSuffix
    End Function
    ''' <summary>
    ''' Works exactly like Discount_Basis3 but reads disstructure srno=4, the fourth discount slot.
    ''' It returns "" in the same no-row, null-code and unknown-code cases.
    ''' </summary>
    Public Function Discount_Basis4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim basisSuffix As String = ""
        Dim tDscb As String
        Dim strQuery As String = " select (select m.name from master1 as m where m.code = tran2.v4) as m,"
        strQuery = strQuery & "(select a.name from master1 as a where a.code = tran2.v7) as A,"
        strQuery = strQuery & "(select s.name from master1 as s where s.code = tran2.v10) as S,"
        ' As in the slot 3 query, indexes 0 to 2 are the v4, v7 and v10 names and index 3 is the
        ' slot 4 natureDisc code.
        strQuery = strQuery & "(select natureDisc from disstructure where srno=4 and mastercode =tran2.v82) as dsc from tran2 where TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tDscb = ""

        ' Decoding matches slot 3: 0 gives "%", 1 gives "/Amt", and 2 to 4 give "/" plus the v4,
        ' v7 or v10 name.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(3).Value) = False Then
                If KP_DBFY_Rs.Fields(3).Value = 0 Then
                    basisSuffix = "%"
                ElseIf KP_DBFY_Rs.Fields(3).Value = 1 Then
                    basisSuffix = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(3).Value = 2 Then
                    basisSuffix = "/" & KP_DBFY_Rs.Fields(0).Value
                ElseIf KP_DBFY_Rs.Fields(3).Value = 3 Then
                    basisSuffix = "/" & KP_DBFY_Rs.Fields(1).Value
                ElseIf KP_DBFY_Rs.Fields(3).Value = 4 Then
                    basisSuffix = "/" & KP_DBFY_Rs.Fields(2).Value
                End If
            End If
        End If
        Return basisSuffix
    End Function
    ''' <summary>
    ''' Same lookup for discount slot 5 (disstructure srno=5). Only the srno in the subquery differs
    ''' from the slot 3 and slot 4 versions.
    ''' </summary>
    Public Function Discount_Basis5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim basisSuffix As String = ""
        Dim tDscb As String
        Dim strQuery As String = " select (select m.name from master1 as m where m.code = tran2.v4) as m,"
        strQuery = strQuery & "(select a.name from master1 as a where a.code = tran2.v7) as A,"
        strQuery = strQuery & "(select s.name from master1 as s where s.code = tran2.v10) as S,"
        ' Indexes 0 to 2 hold names and index 3 holds the slot 5 code, matching the reads below.
        strQuery = strQuery & "(select natureDisc from disstructure where srno=5 and mastercode =tran2.v82) as dsc from tran2 where TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        tDscb = ""

        ' If no row matches or the slot 5 code is null, the function returns "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(3).Value) = False Then
                If KP_DBFY_Rs.Fields(3).Value = 0 Then
                    basisSuffix = "%"
                ElseIf KP_DBFY_Rs.Fields(3).Value = 1 Then
                    basisSuffix = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(3).Value = 2 Then
                    basisSuffix = "/" & KP_DBFY_Rs.Fields(0).Value
                ElseIf KP_DBFY_Rs.Fields(3).Value = 3 Then
                    basisSuffix = "/" & KP_DBFY_Rs.Fields(1).Value
                ElseIf KP_DBFY_Rs.Fields(3).Value = 4 Then
                    basisSuffix = "/" & KP_DBFY_Rs.Fields(2).Value
                End If
            End If
        End If
        Return basisSuffix
    End Function
    ''' <summary>
    ''' Builds one string joining the suffixes of all five discount slots with "+", in a single
    ''' query instead of five calls. How many slots appear depends on the five amounts v22 to v26
    ''' checked at the end.
    ''' </summary>
    Public Function Discount_Basis_All(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim suffix1 As String = ""
        Dim suffix2 As String = ""
        Dim suffix3 As String = ""
        Dim suffix4 As String = ""
        Dim suffix5 As String = ""
        Dim allSuffixes As String

        ' The indexes used below follow this layout: 0 to 4 are v22 to v26, 5 to 7 are the v4, v7
        ' and v10 names, and 8 to 12 are the natureDisc codes for srno 1 to 5.
        Dim strQuery As String = "  SELECT v22,v23,v24,v25,v26,"
        strQuery = strQuery & "(select m.name from master1 as m where m.code = tran2.v4) as m,"
        strQuery = strQuery & "(select a.name from master1 as a where a.code = tran2.v7) as A,"
        strQuery = strQuery & "(select s.name from master1 as s where s.code = tran2.v10) as S,"
        strQuery = strQuery & "(select b1.natureDisc from disstructure as b1 where b1.srno=1 and b1.mastercode =tran2.v82) as dsc1,"
        strQuery = strQuery & "(select b2.natureDisc from disstructure as b2 where b2.srno=2 and b2.mastercode =tran2.v82) as dsc2,"
        strQuery = strQuery & "(select b3.natureDisc from disstructure as b3 where b3.srno=3 and b3.mastercode =tran2.v82) as dsc3,"
        strQuery = strQuery & "(select b4.natureDisc from disstructure as b4 where b4.srno=4 and b4.mastercode =tran2.v82) as dsc4,"
        strQuery = strQuery & "(select b5.natureDisc from disstructure as b5 where b5.srno=5 and b5.mastercode =tran2.v82) as dsc5 "
        ' Each disstructure subquery picks the row for its own slot number and the line's v82
        ' master, so the slots can each have a different basis.
        strQuery = strQuery & " FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        allSuffixes = ""
        suffix1 = ""
        suffix2 = ""
        suffix3 = ""
        suffix5 = ""
        suffix4 = ""

        ' Fields 8 to 12 decode into suffix1 to suffix5 by the same 0 to 4 rule as the single-slot
        ' functions, and every slot takes its names from fields 5 to 7. A null code leaves that
        ' slot's suffix as "", which still shows up as an empty part between "+" signs once a
        ' later amount is nonzero.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(8).Value) = False Then
                If KP_DBFY_Rs.Fields(8).Value = 0 Then
                    suffix1 = "%"
                ElseIf KP_DBFY_Rs.Fields(8).Value = 1 Then
                    suffix1 = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(8).Value = 2 Then
                    suffix1 = "/" & KP_DBFY_Rs.Fields(5).Value
                ElseIf KP_DBFY_Rs.Fields(8).Value = 3 Then
                    suffix1 = "/" & KP_DBFY_Rs.Fields(6).Value
                ElseIf KP_DBFY_Rs.Fields(8).Value = 4 Then
                    suffix1 = "/" & KP_DBFY_Rs.Fields(7).Value
                End If
            End If
            ' This reads the slot 2 code (dsc2), so suffix2 can be "" while a later amount still
            ' forces it into the join.
            If IsDBNull(KP_DBFY_Rs.Fields(9).Value) = False Then
                If KP_DBFY_Rs.Fields(9).Value = 0 Then
                    suffix2 = "%"
                ElseIf KP_DBFY_Rs.Fields(9).Value = 1 Then
                    suffix2 = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(9).Value = 2 Then
                    suffix2 = "/" & KP_DBFY_Rs.Fields(5).Value
                ElseIf KP_DBFY_Rs.Fields(9).Value = 3 Then
                    suffix2 = "/" & KP_DBFY_Rs.Fields(6).Value
                ElseIf KP_DBFY_Rs.Fields(9).Value = 4 Then
                    suffix2 = "/" & KP_DBFY_Rs.Fields(7).Value
                End If
            End If
            If IsDBNull(KP_DBFY_Rs.Fields(10).Value) = False Then
                If KP_DBFY_Rs.Fields(10).Value = 0 Then
                    suffix3 = "%"
                ElseIf KP_DBFY_Rs.Fields(10).Value = 1 Then
                    suffix3 = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(10).Value = 2 Then
                    suffix3 = "/" & KP_DBFY_Rs.Fields(5).Value
                ElseIf KP_DBFY_Rs.Fields(10).Value = 3 Then
                    suffix3 = "/" & KP_DBFY_Rs.Fields(6).Value
                ElseIf KP_DBFY_Rs.Fields(10).Value = 4 Then
                    suffix3 = "/" & KP_DBFY_Rs.Fields(7).Value
                End If
            End If
            ' This reads the slot 4 code (dsc4). Its suffix only appears in the result when v25 or
            ' v26 is nonzero.
            If IsDBNull(KP_DBFY_Rs.Fields(11).Value) = False Then
                If KP_DBFY_Rs.Fields(11).Value = 0 Then
                    suffix4 = "%"
                ElseIf KP_DBFY_Rs.Fields(11).Value = 1 Then
                    suffix4 = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(11).Value = 2 Then
                    suffix4 = "/" & KP_DBFY_Rs.Fields(5).Value
                ElseIf KP_DBFY_Rs.Fields(11).Value = 3 Then
                    suffix4 = "/" & KP_DBFY_Rs.Fields(6).Value
                ElseIf KP_DBFY_Rs.Fields(11).Value = 4 Then
                    suffix4 = "/" & KP_DBFY_Rs.Fields(7).Value
                End If
            End If
            If IsDBNull(KP_DBFY_Rs.Fields(12).Value) = False Then
                If KP_DBFY_Rs.Fields(12).Value = 0 Then
                    suffix5 = "%"
                ElseIf KP_DBFY_Rs.Fields(12).Value = 1 Then
                    suffix5 = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(12).Value = 2 Then
                    suffix5 = "/" & KP_DBFY_Rs.Fields(5).Value
                ElseIf KP_DBFY_Rs.Fields(12).Value = 3 Then
                    suffix5 = "/" & KP_DBFY_Rs.Fields(6).Value
                ElseIf KP_DBFY_Rs.Fields(12).Value = 4 Then
                    suffix5 = "/" & KP_DBFY_Rs.Fields(7).Value
                End If
            End If
            ' Each later check clears allSuffixes and rebuilds it, so the highest-numbered nonzero
            ' amount among v22 to v26 decides how many parts are joined. Lower parts are included
            ' even when their own amount is zero. Example: v22=5, v23=0, v24=2, v25=0 and v26=0
            ' with natures 0, 1 and 2 give "%+/Amt+/" followed by the v4 name. If all five amounts
            ' are zero the result is "".
            If KP_DBFY_Rs.Fields(0).Value <> 0 Then
                allSuffixes = ""
                allSuffixes = allSuffixes & suffix1

            End If
            If KP_DBFY_Rs.Fields(1).Value <> 0 Then
                allSuffixes = ""
                allSuffixes = allSuffixes & suffix1 & "+" & suffix2
            End If
            If KP_DBFY_Rs.Fields(2).Value <> 0 Then
                allSuffixes = ""
                allSuffixes = allSuffixes & suffix1 & "+" & suffix2 & "+" & suffix3
            End If
            ' Field 3 is v25, the fourth amount. The parentheses do not change the comparison.
            If (KP_DBFY_Rs.Fields(3).Value) <> 0 Then
                allSuffixes = ""
                allSuffixes = allSuffixes & suffix1 & "+" & suffix2 & "+" & suffix3 & "+" & suffix4
            End If
            ' Field 4 is v26. A nonzero value here always produces all five parts joined by four
            ' "+" signs, whatever the earlier amounts are.
            If KP_DBFY_Rs.Fields(4).Value <> 0 Then
                allSuffixes = ""
                allSuffixes = allSuffixes & suffix1 & "+" & suffix2 & "+" & suffix3 & "+" & suffix4 & "+" & suffix5
            End If
        End If

        Return allSuffixes
    End Function
    ''' <summary>
    ''' Returns the line's five discount amounts V119 to V123, added up by the database, as
    ''' formatted text. Under SQL null arithmetic, a null in any one column makes the sum null, and
    ''' the function then returns "" instead of a partial total.
    ''' </summary>
    Public Function Multiple_Discount_Amount_Item_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim tReturnValue As String = ""
        Dim sReturnValue As String
        Dim strQuery As String

        ' The five columns are the same ones that Discount_Amount1 and Discount_Amount2 read one
        ' at a time. For example, V119=10, V120=5 and the rest 0 pass 15 to the formatter.
        strQuery = "SELECT (V119+V120+V121+V122+V123) as Amt FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        sReturnValue = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' CDbl converts the database value before formatting. The second argument, 2, is
                ' the same one used by the single-amount functions, so totals and parts come out
                ' formatted alike.
                tReturnValue = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
            End If
        End If
        Return tReturnValue
    End Function

    ''' <summary>
    ''' Returns the first discount amount, V119, for the line as formatted text. It returns "" when
    ''' no row matches or V119 is null.
    ''' </summary>
    Public Function Discount_Amount1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim tReturnValue As String = ""
        Dim sReturnValue As String
        Dim strQuery As String

        ' V119 is the first addend of the total built in Multiple_Discount_Amount_Item_Total.
        strQuery = "SELECT V119 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        sReturnValue = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' This uses the same CDbl conversion and KPCurrencyFormat call as the total, so a
                ' zero amount is still formatted and not left blank.
                tReturnValue = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
            End If
        End If
        Return tReturnValue
    End Function
    ''' <summary>
    ''' Returns the second discount amount, V120, formatted the same way. It returns "" when no row
    ''' matches or V120 is null.
    ''' </summary>
    Public Function Discount_Amount2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim tReturnValue As String = ""
        Dim sReturnValue As String
        Dim strQuery As String

        ' V120 is the second addend of the total, and it reuses the same shared recordset as the
        ' other functions.
        strQuery = "SELECT V120 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        sReturnValue = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                tReturnValue = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
            End If
        End If
        Return tReturnValue
    End Function

End Class
