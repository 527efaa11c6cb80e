' Reads one TRAN2 row, always filtered by TRANTYPE=1 plus the caller's SRNO and VCHCODE, and turns
' chosen columns into display strings for printing. Every function shares the class-level
' KP_DBFY_Rs recordset over KP_DBFY_Conn. Each one closes the recordset if it is still open,
' reopens it on its own query and reads field values by position from the current row. Because the
' recordset is shared, each call replaces the rows of the one before, so a caller must take each
' returned string before making the next call. Missing rows and null values give an empty string,
' which prints as a blank field rather than raising an error.
Imports ADODB
Imports System.Data.SqlClient
Partial Public Class PrintFuntions
    '••••••••••••••••••  Discount Amount3  •••••••••••••••••
    Public Function Discount_Amount3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        ' Starts empty so the function yields "" when no row matches or V121 is null.
        Discount_Amount3 = ""
        Dim strQuery As String
        ' SRNO and VCHCODE are Long, so the concatenated text is always plain digits. The row is
        ' picked by both values together with TRANTYPE=1.
        strQuery = "SELECT V121 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        ' State 1 is the ADO open state. Opening a recordset that is already open fails, so the
        ' rows of the previous query must be closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Discount_Amount3 = ""
        ' Only the current row's field is read, so any further matching rows are ignored.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' A non-null V121 goes to KPCurrencyFormat with 2 as its second argument, and that
                ' result is returned as is.
                Discount_Amount3 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
    End Function
    '••••••••••••••••••  Discount Amount4  •••••••••••••••••
    Public Function Discount_Amount4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        ' Same steps as Discount_Amount3, reading V122 instead of V121.
        Discount_Amount4 = ""
        Dim strQuery As String
        strQuery = "SELECT V122 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Discount_Amount4 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Discount_Amount4 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
    End Function
    '••••••••••••••••••  Discount Amount5  •••••••••••••••••
    Public Function Discount_Amount5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        ' Same steps as Discount_Amount3, reading V123 instead of V121.
        Discount_Amount5 = ""
        Dim strQuery As String
        strQuery = "SELECT V123 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Discount_Amount5 = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Discount_Amount5 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
    End Function

    '•••••••••••••••  ALL Discount Amount TRAN2 V22:V26 » V33:V37  ••••••••••••••
    Public Function Discount_Amount_All(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        ' Builds a plus-joined list of V33 to V37 values. The number of values listed is set by
        ' the last non-zero column among V22 to V26.
        Discount_Amount_All = ""
        Dim SQRY As String
        Dim TMP As String


        ' Positions matter below: fields 0 to 4 are v22 to v26, and fields 5 to 9 are v33 to V37.
        SQRY = "SELECT v22,v23,v24,v25,v26,v33,v34,v35,v36,V37 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Discount_Amount_All = ""
        ' TMP stays "" when no row matches or when all of v22 to v26 are zero.
        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Each check that passes throws away the earlier text, so only the highest non-zero
            ' column among v22 to v26 decides the output. For v22=5, v23=0 and v24=3 with v33=10,
            ' v34=2 and v35=4, the v22 check gives "10", v23 is skipped, and v24 overwrites it
            ' with "10+2+4".
            If KP_DBFY_Rs.Fields(0).Value <> 0 Then
                TMP = ""
                TMP = TMP & KP_DBFY_Rs.Fields(5).Value
            End If

            ' A non-zero v23 lists two values, v33 and v34, whatever v22 holds.
            If KP_DBFY_Rs.Fields(1).Value <> 0 Then
                TMP = ""
                TMP = TMP & KP_DBFY_Rs.Fields(5).Value & "+" & KP_DBFY_Rs.Fields(6).Value
            End If

            If KP_DBFY_Rs.Fields(2).Value <> 0 Then
                TMP = ""
                TMP = TMP & KP_DBFY_Rs.Fields(5).Value & "+" & KP_DBFY_Rs.Fields(6).Value & "+" & KP_DBFY_Rs.Fields(7).Value
            End If

            If KP_DBFY_Rs.Fields(3).Value <> 0 Then
                TMP = ""
                TMP = TMP & KP_DBFY_Rs.Fields(5).Value & "+" & KP_DBFY_Rs.Fields(6).Value & "+" & KP_DBFY_Rs.Fields(7).Value & "+" & KP_DBFY_Rs.Fields(8).Value
            End If

            If KP_DBFY_Rs.Fields(4).Value <> 0 Then
                TMP = ""
                ' A non-zero v26 always lists all five values, for example "10+2+4+1+0", whatever
                ' v22 to v25 hold.
                TMP = TMP & KP_DBFY_Rs.Fields(5).Value & "+" & KP_DBFY_Rs.Fields(6).Value & "+" & KP_DBFY_Rs.Fields(7).Value & "+" & KP_DBFY_Rs.Fields(8).Value & "+" & KP_DBFY_Rs.Fields(9).Value
            End If
        End If
        ' The values are joined as their plain text forms, with no currency formatting, unlike the
        ' single-column functions above.
        Discount_Amount_All = TMP

    End Function

    '•••••••••••••  PROVISIONAL  ••••••••••••
    Public Function Nett_Price_After_Discount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        ' Follows the same steps as Discount_Amount3 but reads V21 and formats it with
        ' KPPriceFormat instead of KPCurrencyFormat.
        Nett_Price_After_Discount = ""
        Dim strQuery As String
        strQuery = "SELECT V21 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Nett_Price_After_Discount = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Nett_Price_After_Discount = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    '****************************************
    '****************************************
    '****************************************
    '****************************************
    '*** Below Requirement not finaliazed ***
    '****************************************
    '****************************************
    '****************************************
    '****************************************
    '****************************************
    Public Function Multiple_Discount_Item_Total_Opr_On(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        ' 1.Item.Total is repeat of Item total
        ' 2.Opr On 1,2,3,4,5 
        Multiple_Discount_Item_Total_Opr_On = "PENDING*******"
    End Function

    ''' <summary>
    ''' V27 to V31 are added inside the SQL, as in Multiple_Discount_Amount_Item_Total, so the
    ''' single MARKUP column is the total KPCurrencyFormat receives.
    ''' </summary>
    Public Function Multiple_Markup_Basis_Item_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        'These 5 columns are similar to Multiple Discount.Item Total
        Multiple_Markup_Basis_Item_Total = ""
        Dim strQuery As String
        ' The five columns are added in SQL, so only one value comes back. Under standard SQL
        ' arithmetic a null in any of V27 to V31 makes MARKUP null, and the IsDBNull check below
        ' turns that into "". With V27=10, V28=5 and the rest 0, the value passed on is 15.
        strQuery = "SELECT ( V27 + V28 + V29 + V30 + V31 ) AS MARKUP FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Multiple_Markup_Basis_Item_Total = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Multiple_Markup_Basis_Item_Total = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
    End Function
    '  1/%
    '  2/Amt
    '  3/Mas1
    '  4/Mas2
    '  5/Mas3
    Public Function Markup_Basis1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        ' Builds a suffix for the first markup basis from the nature code of the disstructure
        ' entry with srno=1, linked through tran2.v83.
        Markup_Basis1 = ""
        Dim TMP As String
        Dim SQRY As String
        ' The three subqueries fetch master1 names for the codes held in v4, v7 and v10, at
        ' positions 0, 1 and 2. Position 3 holds the natureDisc code that chooses among them.
        SQRY = " select (select m.name from master1 as m where m.code = tran2.v4) as m,"
        SQRY = SQRY & "(select a.name from master1 as a where a.code = tran2.v7) as A,"
        SQRY = SQRY & "(select s.name from master1 as s where s.code = tran2.v10) as S,"
        ' The disstructure row is matched by mastercode equal to tran2.v83, and the srno literal
        ' chooses which basis entry is read.
        SQRY = SQRY & "(select natureDisc from disstructure where srno=1 and mastercode =tran2.v83) as dsc from tran2 where TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMP = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A null nature code leaves the result "". This also happens when no disstructure row
            ' has srno=1 for that master code.
            If IsDBNull(KP_DBFY_Rs.Fields(3).Value) = False Then
                ' The codes map as 0 to "%", 1 to "/Amt", and 2 to 4 to "/" followed by the name
                ' from v4, v7 or v10. For code 3 and a v7 name of "Box", the result is "/Box".
                If KP_DBFY_Rs.Fields(3).Value = 0 Then
                    TMP = "%"
                ElseIf KP_DBFY_Rs.Fields(3).Value = 1 Then
                    TMP = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(3).Value = 2 Then
                    TMP = "/" & KP_DBFY_Rs.Fields(0).Value
                ElseIf KP_DBFY_Rs.Fields(3).Value = 3 Then
                    TMP = "/" & KP_DBFY_Rs.Fields(1).Value
                ElseIf KP_DBFY_Rs.Fields(3).Value = 4 Then
                    TMP = "/" & KP_DBFY_Rs.Fields(2).Value
                End If

            End If
        End If
        ' TMP is still "" when no row matched, the code was null, or the code fell outside 0 to 4.
        Markup_Basis1 = TMP
    End Function
    '  1/%
    '  2/Amt
    '  3/Mas1
    '  4/Mas2
    '  5/Mas3
    Public Function Markup_Basis2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        ' Identical to Markup_Basis1 except that it reads the disstructure entry with srno=2.
        Markup_Basis2 = ""

        Dim TMP As String
        Dim SQRY As String
        SQRY = " select (select m.name from master1 as m where m.code = tran2.v4) as m,"
        SQRY = SQRY & "(select a.name from master1 as a where a.code = tran2.v7) as A,"
        SQRY = SQRY & "(select s.name from master1 as s where s.code = tran2.v10) as S,"
        ' Only the srno literal differs from Markup_Basis1, so a change to the name subqueries or
        ' the code mapping has to be repeated in all four functions.
        SQRY = SQRY & "(select natureDisc from disstructure where srno=2 and mastercode =tran2.v83) as dsc from tran2 where TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMP = ""

        If KP_DBFY_Rs.RecordCount > 0 Then

            If IsDBNull(KP_DBFY_Rs.Fields(3).Value) = False Then
                ' Same code mapping as Markup_Basis1: 0 gives "%", 1 gives "/Amt", 2 to 4 give "/"
                ' plus a master1 name.
                If KP_DBFY_Rs.Fields(3).Value = 0 Then
                    TMP = "%"
                ElseIf KP_DBFY_Rs.Fields(3).Value = 1 Then
                    TMP = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(3).Value = 2 Then
                    TMP = "/" & KP_DBFY_Rs.Fields(0).Value
                ElseIf KP_DBFY_Rs.Fields(3).Value = 3 Then
                    TMP = "/" & KP_DBFY_Rs.Fields(1).Value
                ElseIf KP_DBFY_Rs.Fields(3).Value = 4 Then
                    TMP = "/" & KP_DBFY_Rs.Fields(2).Value
                End If

            End If
        End If
        Markup_Basis2 = TMP
    End Function

    '  1/%
    '  2/Amt
    '  3/Mas1
    '  4/Mas2
    '  5/Mas3
    Public Function Markup_Basis3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        ' Identical to Markup_Basis1 except that it reads the disstructure entry with srno=3.
        Markup_Basis3 = ""
        Dim TMP As String
        Dim SQRY As String
        SQRY = " select (select m.name from master1 as m where m.code = tran2.v4) as m,"
        SQRY = SQRY & "(select a.name from master1 as a where a.code = tran2.v7) as A,"
        SQRY = SQRY & "(select s.name from master1 as s where s.code = tran2.v10) as S,"
        SQRY = SQRY & "(select natureDisc from disstructure where srno=3 and mastercode =tran2.v83) as dsc from tran2 where TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMP = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(3).Value) = False Then
                ' Same code mapping as Markup_Basis1, applied to the natureDisc value of the third
                ' entry.
                If KP_DBFY_Rs.Fields(3).Value = 0 Then
                    TMP = "%"
                ElseIf KP_DBFY_Rs.Fields(3).Value = 1 Then
                    TMP = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(3).Value = 2 Then
                    TMP = "/" & KP_DBFY_Rs.Fields(0).Value
                ElseIf KP_DBFY_Rs.Fields(3).Value = 3 Then
                    TMP = "/" & KP_DBFY_Rs.Fields(1).Value
                ElseIf KP_DBFY_Rs.Fields(3).Value = 4 Then
                    TMP = "/" & KP_DBFY_Rs.Fields(2).Value
                End If

            End If
        End If
        Markup_Basis3 = TMP
    End Function
    '  1/%
    '  2/Amt
    '  3/Mas1
    '  4/Mas2
    '  5/Mas3
    Public Function Markup_Basis4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        ' Identical to Markup_Basis1 except that it reads the disstructure entry with srno=4.
        Markup_Basis4 = ""
        Dim TMP As String
        Dim SQRY As String
        SQRY = " select (select m.name from master1 as m where m.code = tran2.v4) as m,"
        SQRY = SQRY & "(select a.name from master1 as a where a.code = tran2.v7) as A,"
        SQRY = SQRY & "(select s.name from master1 as s where s.code = tran2.v10) as S,"
        SQRY = SQRY & "(select natureDisc from disstructure where srno=4 and mastercode =tran2.v83) as dsc from tran2 where TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQRY, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMP = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(3).Value) = False Then
                ' Same code mapping as Markup_Basis1, applied to the natureDisc value of the
                ' fourth entry.
                If KP_DBFY_Rs.Fields(3).Value = 0 Then
                    TMP = "%"
                ElseIf KP_DBFY_Rs.Fields(3).Value = 1 Then
                    TMP = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(3).Value = 2 Then
                    TMP = "/" & KP_DBFY_Rs.Fields(0).Value
                ElseIf KP_DBFY_Rs.Fields(3).Value = 3 Then
                    TMP = "/" & KP_DBFY_Rs.Fields(1).Value
                ElseIf KP_DBFY_Rs.Fields(3).Value = 4 Then
                    TMP = "/" & KP_DBFY_Rs.Fields(2).Value
                End If

            End If
        End If
        ' Any code other than 0 to 4 reaches here with TMP still "", so the printed basis is
        ' blank.
        Markup_Basis4 = TMP
    End Function

End Class
