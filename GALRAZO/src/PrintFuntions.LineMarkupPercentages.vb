' Builds printable text for one line of a voucher, read from the TRAN2 row matched by VCHCODE,
' SRNO and TRANTYPE=1. Discount_Percentage_All joins up to five discount values into one string,
' giving each value a unit suffix taken from that line's discount setup. Markup_Percentage1 to
' Markup_Percentage5 each return one markup column after passing it through
' NumToWords.KPCurrencyFormat. Every method runs its own query on the shared KP_DBFY_Rs recordset
' over KP_DBFY_Conn and closes it first if it is open. A call therefore discards whatever that
' recordset held and leaves it open on its own result, and only the first returned row is read.
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns a string such as "10%+5/Amt" for the line, or "" when no row matches or the
    ''' discounts that decide the output are all zero.
    ''' </summary>
    Public Function Discount_Percentage_All(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String

        'v22    - Discount1
        'v23    - Discount2
        'v24    - Discount3
        'v25    - Discount4
        'v26    - Discount5
        'v82    - Discount Setup Code

        Dim TmpStr As String = ""
        Dim Tmp1 As String
        Dim Tmp2 As String
        Dim Tmp3 As String
        Dim Tmp4 As String
        Dim Tmp5 As String
        Dim TmpStr1 As String
        Dim TmpStr2 As String
        ' The code below reads these columns by position. Fields 0-4 are the five discount values,
        ' and fields 5-7 are master1 names looked up from v4, v7 and v10. Fields 8-12 are
        ' natureDisc from the disstructure rows with srno 1 to 5 for the setup code in v82.
        ' Reordering this select list would change every suffix and value. A missing disstructure
        ' row yields a null nature.
        Dim TmpStr3 As String = "  SELECT v22,v23,v24,v25,v26,"
        TmpStr3 = TmpStr3 & "(select m.name from master1 as m where m.code = tran2.v4) as m,"
        TmpStr3 = TmpStr3 & "(select a.name from master1 as a where a.code = tran2.v7) as A,"
        TmpStr3 = TmpStr3 & "(select s.name from master1 as s where s.code = tran2.v10) as S,"
        TmpStr3 = TmpStr3 & "(select b1.natureDisc from disstructure as b1 where b1.srno=1 and b1.mastercode =tran2.v82) as dsc1,"
        TmpStr3 = TmpStr3 & "(select b2.natureDisc from disstructure as b2 where b2.srno=2 and b2.mastercode =tran2.v82) as dsc2,"
        TmpStr3 = TmpStr3 & "(select b3.natureDisc from disstructure as b3 where b3.srno=3 and b3.mastercode =tran2.v82) as dsc3,"
        TmpStr3 = TmpStr3 & "(select b4.natureDisc from disstructure as b4 where b4.srno=4 and b4.mastercode =tran2.v82) as dsc4,"
        TmpStr3 = TmpStr3 & "(select b5.natureDisc from disstructure as b5 where b5.srno=5 and b5.mastercode =tran2.v82) as dsc5 "
        ' The two Long arguments are appended as plain digits to build the filter.
        TmpStr3 = TmpStr3 & " FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "

        ' A State of 1 means the recordset is already open, and ADO will not open a recordset that
        ' is still open, so it is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpStr3, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TmpStr2 = ""

        ' The suffixes start empty, so a null nature or one outside 0-4 leaves that discount
        ' printed with no unit.
        Tmp1 = ""
        Tmp2 = ""
        Tmp3 = ""
        Tmp4 = ""
        Tmp5 = ""
        TmpStr1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Each nature code maps to a suffix. 0 gives "%", 1 gives "/Amt", and 2, 3 and 4 give
            ' "/" followed by the name in field 5, 6 or 7. For example, if dsc1 is 3 and field 6
            ' is "Pcs", Tmp1 becomes "/Pcs".
            If IsDBNull(KP_DBFY_Rs.Fields(8).Value) <> True Then
                If KP_DBFY_Rs.Fields(8).Value = 0 Then
                    Tmp1 = "%"
                ElseIf KP_DBFY_Rs.Fields(8).Value = 1 Then
                    Tmp1 = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(8).Value = 2 Then
                    Tmp1 = "/" & KP_DBFY_Rs.Fields(5).Value
                ElseIf KP_DBFY_Rs.Fields(8).Value = 3 Then
                    Tmp1 = "/" & KP_DBFY_Rs.Fields(6).Value
                ElseIf KP_DBFY_Rs.Fields(8).Value = 4 Then
                    Tmp1 = "/" & KP_DBFY_Rs.Fields(7).Value
                End If
            End If
            ' The same mapping is repeated for dsc2 to dsc5. Each suffix belongs to the discount
            ' in the same position.
            If IsDBNull(KP_DBFY_Rs.Fields(9).Value) <> True Then
                If KP_DBFY_Rs.Fields(9).Value = 0 Then
                    Tmp2 = "%"
                ElseIf KP_DBFY_Rs.Fields(9).Value = 1 Then
                    Tmp2 = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(9).Value = 2 Then
                    Tmp2 = "/" & KP_DBFY_Rs.Fields(5).Value
                ElseIf KP_DBFY_Rs.Fields(9).Value = 3 Then
                    Tmp2 = "/" & KP_DBFY_Rs.Fields(6).Value
                ElseIf KP_DBFY_Rs.Fields(9).Value = 4 Then
                    Tmp2 = "/" & KP_DBFY_Rs.Fields(7).Value
                End If
            End If

            If IsDBNull(KP_DBFY_Rs.Fields(10).Value) <> True Then
                If KP_DBFY_Rs.Fields(10).Value = 0 Then
                    Tmp3 = "%"
                ElseIf KP_DBFY_Rs.Fields(10).Value = 1 Then
                    Tmp3 = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(10).Value = 2 Then
                    Tmp3 = "/" & KP_DBFY_Rs.Fields(5).Value
                ElseIf KP_DBFY_Rs.Fields(10).Value = 3 Then
                    Tmp3 = "/" & KP_DBFY_Rs.Fields(6).Value
                ElseIf KP_DBFY_Rs.Fields(10).Value = 4 Then
                    Tmp3 = "/" & KP_DBFY_Rs.Fields(7).Value
                End If
            End If

            If IsDBNull(KP_DBFY_Rs.Fields(11).Value) <> True Then
                If KP_DBFY_Rs.Fields(11).Value = 0 Then
                    Tmp4 = "%"
                ElseIf KP_DBFY_Rs.Fields(11).Value = 1 Then
                    Tmp4 = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(11).Value = 2 Then
                    Tmp4 = "/" & KP_DBFY_Rs.Fields(5).Value
                ElseIf KP_DBFY_Rs.Fields(11).Value = 3 Then
                    Tmp4 = "/" & KP_DBFY_Rs.Fields(6).Value
                ElseIf KP_DBFY_Rs.Fields(11).Value = 4 Then
                    Tmp4 = "/" & KP_DBFY_Rs.Fields(7).Value
                End If
            End If

            If IsDBNull(KP_DBFY_Rs.Fields(12).Value) <> True Then
                If KP_DBFY_Rs.Fields(12).Value = 0 Then
                    Tmp5 = "%"
                ElseIf KP_DBFY_Rs.Fields(12).Value = 1 Then
                    Tmp5 = "/Amt"
                ElseIf KP_DBFY_Rs.Fields(12).Value = 2 Then
                    Tmp5 = "/" & KP_DBFY_Rs.Fields(5).Value
                ElseIf KP_DBFY_Rs.Fields(12).Value = 3 Then
                    Tmp5 = "/" & KP_DBFY_Rs.Fields(6).Value
                ElseIf KP_DBFY_Rs.Fields(12).Value = 4 Then
                    Tmp5 = "/" & KP_DBFY_Rs.Fields(7).Value
                End If
            End If

            ' Each of the five blocks rebuilds TmpStr1 from the start, so the highest-numbered
            ' non-zero discount decides how many terms appear. Lower terms are printed even when
            ' they are zero. For example, take v22=10 with dsc1=0, v23=0 with dsc2 null, v24=5
            ' with dsc3=1, and v25=v26=0. The third block gives "10%+0+5/Amt", and the fourth and
            ' fifth blocks are skipped.
            If KP_DBFY_Rs.Fields(0).Value <> 0 Then
                'Discount1 -------------------------------
                TmpStr1 = ""
                TmpStr1 = TmpStr1 & KP_DBFY_Rs.Fields(0).Value & "" & Tmp1
            End If

            'Discount2 -------------------------------
            If KP_DBFY_Rs.Fields(1).Value <> 0 Then
                ' This block also writes field 0 and Tmp1 again. It does not build on the earlier
                ' value of TmpStr1.
                TmpStr1 = ""
                TmpStr1 = TmpStr1 & KP_DBFY_Rs.Fields(0).Value & "" & Tmp1 & "+" & KP_DBFY_Rs.Fields(1).Value & "" & Tmp2
            End If

            'Discount3 -------------------------------
            If KP_DBFY_Rs.Fields(2).Value <> 0 Then
                TmpStr1 = ""
                TmpStr1 = TmpStr1 & KP_DBFY_Rs.Fields(0).Value & "" & Tmp1 & "+" & KP_DBFY_Rs.Fields(1).Value & "" & Tmp2 & "+" & KP_DBFY_Rs.Fields(2).Value & "" & Tmp3
            End If

            'Discount4 -------------------------------
            If KP_DBFY_Rs.Fields(3).Value <> 0 Then
                TmpStr1 = ""
                TmpStr1 = TmpStr1 & KP_DBFY_Rs.Fields(0).Value & "" & Tmp1 & "+" & KP_DBFY_Rs.Fields(1).Value & "" & Tmp2 & "+" & KP_DBFY_Rs.Fields(2).Value & "" & Tmp3 & "+" & KP_DBFY_Rs.Fields(3).Value & "" & Tmp4
            End If

            'Discount5 -------------------------------
            If KP_DBFY_Rs.Fields(4).Value <> 0 Then
                ' When v26 is non-zero, all five values and suffixes appear, whatever the values
                ' of the other four.
                TmpStr1 = ""
                TmpStr1 = TmpStr1 & KP_DBFY_Rs.Fields(0).Value & "" & Tmp1 & "+" & KP_DBFY_Rs.Fields(1).Value & "" & Tmp2 & "+" & KP_DBFY_Rs.Fields(2).Value & "" & Tmp3 & "+" & KP_DBFY_Rs.Fields(3).Value & "" & Tmp4 & "+" & KP_DBFY_Rs.Fields(4).Value & "" & Tmp5
            End If


        End If
        ' TmpStr1 is still "" here when no row was found or all five discount values were zero.
        Discount_Percentage_All = TmpStr1
    End Function
    ''' <summary>
    ''' Returns the first markup column of the line as formatted text, or "" when there is no row or
    ''' the value is null.
    ''' </summary>
    Public Function Markup_Percentage1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        'v27    - Markup1
        Dim TmpStr2 As String
        Dim TmpStr1 As String = ""
        ' Only one column is selected, so Fields(0) below is v27.
        Dim TmpStr3 As String = "SELECT v27 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "

        ' The recordset is closed first for the same reason as in Discount_Percentage_All, and
        ' this also discards any earlier result it held.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpStr3, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TmpStr2 = ""

        ' The null check keeps a DBNull value from reaching the formatter, so a missing markup
        ' returns "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) <> True Then
                ' The raw value is passed to NumToWords.KPCurrencyFormat along with the argument
                ' 2.
                TmpStr1 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Markup_Percentage1 = TmpStr1
    End Function
    ''' <summary>
    ''' Follows the same flow and empty-string fallback as Markup_Percentage1, and differs only in
    ''' the column queried.
    ''' </summary>
    Public Function Markup_Percentage2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        'v28    - Markup2
        Dim TmpStr2 As String
        Dim TmpStr1 As String = ""
        Dim TmpStr3 As String = "SELECT v28 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpStr3, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TmpStr2 = ""

        ' A row count of zero skips formatting, and the initial "" is returned.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) <> True Then
                TmpStr1 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Markup_Percentage2 = TmpStr1
    End Function
    ''' <summary>
    ''' Follows the same steps as Markup_Percentage1, with the single selected column as Fields(0).
    ''' </summary>
    Public Function Markup_Percentage3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        'v29    - Markup3
        Dim TmpStr2 As String
        Dim TmpStr1 As String = ""
        Dim TmpStr3 As String = "SELECT v29 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpStr3, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TmpStr2 = ""

        ' Returns "" when there is no matching row or the value is null.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) <> True Then
                TmpStr1 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Markup_Percentage3 = TmpStr1
    End Function
    ''' <summary>
    ''' Follows the same steps as Markup_Percentage1, and reuses and replaces the contents of the
    ''' shared recordset.
    ''' </summary>
    Public Function Markup_Percentage4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        'v30    - Markup4
        Dim TmpStr2 As String
        Dim TmpStr1 As String = ""
        Dim TmpStr3 As String = "SELECT v30 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpStr3, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TmpStr2 = ""

        ' Returns "" when there is no matching row or the value is null.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) <> True Then
                TmpStr1 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Markup_Percentage4 = TmpStr1
    End Function
    ''' <summary>
    ''' Follows the same steps as Markup_Percentage1. Like every method here, calling it while
    ''' another caller is still reading KP_DBFY_Rs replaces that caller's result.
    ''' </summary>
    Public Function Markup_Percentage5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        'v31    - Markup5
        Dim TmpStr2 As String
        Dim TmpStr1 As String = ""
        Dim TmpStr3 As String = "SELECT v31 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TmpStr3, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TmpStr2 = ""

        ' Returns "" when there is no matching row or the value is null.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) <> True Then
                TmpStr1 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        ' The return value is either the formatted markup or "", and never null.
        Markup_Percentage5 = TmpStr1
    End Function
End Class
