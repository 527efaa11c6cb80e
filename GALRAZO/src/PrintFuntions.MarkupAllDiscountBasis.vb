' Builds short text labels that describe how markup or discount values on one TRAN2 row are
' applied. Each function queries TRAN2 for the row matching a voucher code and serial number with
' TRANTYPE=1. It resolves three names from master1 and one or more natureDisc codes from
' disstructure, then maps each code to a suffix: 0 gives "%", 1 gives "/Amt", and 2 to 4 give "/"
' plus one of the resolved names. All three functions reuse the shared KP_DBFY_Rs recordset on
' KP_DBFY_Conn, so calling any of them discards whatever that recordset held before.
Imports System.Drawing.Printing
Imports ADODB

Partial Public Class PrintFuntions

    Function Markup_Percentage_All(TMPVCHCODE As Long, TMPSRNO As Long, Optional TMPDESCNO As Long = 0) As String
        Dim suffix1 As String = ""
        Dim suffix2 As String = ""
        Dim suffix3 As String = ""
        Dim suffix4 As String = ""
        Dim suffix5 As String = ""
        Dim strAllTax_per As String = ""
        Dim str_Descrptn As String = ""
        Markup_Percentage_All = ""
        Dim strQuery As String
        ' Fields are read by position later, so this column order must be kept: v27 to v31 are
        ' positions 0 to 4 (the values), the names m, A and S are 5 to 7, and dsc1 to dsc5 are 8
        ' to 12. Those five codes come from disstructure rows srno 1 to 5 whose mastercode equals
        ' tran2.v83.
        strQuery = "  SELECT v27,v28,v29,v30,v31,"
        strQuery = strQuery & "(select m.name from master1 as m where m.code = tran2.v4) as m,"
        strQuery = strQuery & "(select a.name from master1 as a where a.code = tran2.v7) as A,"
        strQuery = strQuery & "(select s.name from master1 as s where s.code = tran2.v10) as S,"
        strQuery = strQuery & "(select b1.natureDisc from disstructure as b1 where b1.srno=1 and b1.mastercode =tran2.v83) as dsc1,"
        strQuery = strQuery & "(select b2.natureDisc from disstructure as b2 where b2.srno=2 and b2.mastercode =tran2.v83) as dsc2,"
        strQuery = strQuery & "(select b3.natureDisc from disstructure as b3 where b3.srno=3 and b3.mastercode =tran2.v83) as dsc3,"
        strQuery = strQuery & "(select b4.natureDisc from disstructure as b4 where b4.srno=4 and b4.mastercode =tran2.v83) as dsc4,"
        strQuery = strQuery & "(select b5.natureDisc from disstructure as b5 where b5.srno=5 and b5.mastercode =tran2.v83) as dsc5 "

        ' Both keys are Long, so the concatenation only ever inserts digits into the SQL text.
        strQuery = strQuery & " FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        ' A State of 1 means the recordset is open, and ADO will not open a recordset that is
        ' already open, so it is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        strAllTax_per = ""
        suffix1 = ""
        suffix2 = ""
        suffix3 = ""
        suffix4 = ""
        suffix5 = ""
        str_Descrptn = ""

        ' Only the first matching row is read. When no row matches, every string stays empty and
        ' the function returns "".
        If KP_DBFY_Rs.RecordCount > 0 Then
                ' A null code, or a code outside 0 to 4, leaves suffix1 empty, so the value is
                ' printed bare.
                If Not IsDBNull(KP_DBFY_Rs.Fields(8).Value) Then
                    If KP_DBFY_Rs.Fields(8).Value = 0 Then
                        suffix1 = "%"
                    ElseIf KP_DBFY_Rs.Fields(8).Value = 1 Then
                        suffix1 = "/Amt"
                    ElseIf KP_DBFY_Rs.Fields(8).Value = 2 Then
                        ' Codes 2, 3 and 4 append the master1 name found through tran2.v4, v7 or
                        ' v10 respectively, for example "/" followed by the name in column m.
                        suffix1 = "/" & KP_DBFY_Rs.Fields(5).Value
                    ElseIf KP_DBFY_Rs.Fields(8).Value = 3 Then
                        suffix1 = "/" & KP_DBFY_Rs.Fields(6).Value
                    ElseIf KP_DBFY_Rs.Fields(8).Value = 4 Then
                        suffix1 = "/" & KP_DBFY_Rs.Fields(7).Value
                    End If
                End If
                ' The blocks for slots 2 to 5 repeat the slot 1 mapping against dsc2 to dsc5 and
                ' share the same three name columns.
                If Not IsDBNull(KP_DBFY_Rs.Fields(9).Value) Then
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
                If Not IsDBNull(KP_DBFY_Rs.Fields(10).Value) Then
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
                If Not IsDBNull(KP_DBFY_Rs.Fields(11).Value) Then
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
                If Not IsDBNull(KP_DBFY_Rs.Fields(12).Value) Then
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
                ' Each later block rebuilds the whole chain from slot 1, so the result ends at the
                ' highest-numbered non-zero value. For example, values 10,5,0,0,0 with codes 0 and
                ' 1 give "10%+5/Amt".
                If KP_DBFY_Rs.Fields(0).Value <> 0 Then
                    str_Descrptn = ""
                    str_Descrptn = str_Descrptn & KP_DBFY_Rs.Fields(0).Value & "" & suffix1
                End If

                ' Zero values in earlier slots still appear with their suffixes. For example,
                ' values 10,0,3,0,0 with all codes 0 give "10%+0%+3%".
                If KP_DBFY_Rs.Fields(1).Value <> 0 Then
                    str_Descrptn = ""
                    str_Descrptn = str_Descrptn & KP_DBFY_Rs.Fields(0).Value & "" & suffix1 & "+" & KP_DBFY_Rs.Fields(1).Value & "" & suffix2
                End If
                If KP_DBFY_Rs.Fields(2).Value <> 0 Then
                    str_Descrptn = ""
                    str_Descrptn = str_Descrptn & KP_DBFY_Rs.Fields(0).Value & "" & suffix1 & "+" & KP_DBFY_Rs.Fields(1).Value & "" & suffix2 & "+" & KP_DBFY_Rs.Fields(2).Value & "" & suffix3
                End If
            If KP_DBFY_Rs.Fields(3).Value <> 0 Then
                str_Descrptn = ""
                str_Descrptn = str_Descrptn & KP_DBFY_Rs.Fields(0).Value & "" & suffix1 & "+" & KP_DBFY_Rs.Fields(1).Value & "" & suffix2 & "+" & KP_DBFY_Rs.Fields(2).Value & "" & suffix3 & "+" & KP_DBFY_Rs.Fields(3).Value & "" & suffix4
            End If
            If KP_DBFY_Rs.Fields(4).Value <> 0 Then
                str_Descrptn = ""
                str_Descrptn = str_Descrptn & KP_DBFY_Rs.Fields(0).Value & "" & suffix1 & "+" & KP_DBFY_Rs.Fields(1).Value & "" & suffix2 & "+" & KP_DBFY_Rs.Fields(2).Value & "" & suffix3 & "+" & KP_DBFY_Rs.Fields(3).Value & "" & suffix4 & "+" & KP_DBFY_Rs.Fields(4).Value & "" & suffix5
            End If

        End If

        ' The result is "" when all five values are zero or no row was found.
        Markup_Percentage_All = str_Descrptn
    End Function
    ''' <summary>
    ''' Returns only the suffix for discount slot 1. Unlike Markup_Percentage_All, it looks up
    ''' disstructure through tran2.v82, and the names occupy positions 0 to 2 with the code at
    ''' position 3.
    ''' </summary>
    Function Discount_Basis1(TMPVCHCODE As Long, TMPSRNO As Long, Optional TMPDESCNO As Long = 0) As String
        Dim basisSuffix As String = ""
        Dim strQuery As String
        Dim strAllDisc1 As String

        Discount_Basis1 = ""

        strQuery = " select (select m.name from master1 as m where m.code = tran2.v4) as m,"
        strQuery = strQuery & "(select a.name from master1 as a where a.code = tran2.v7) as A,"
        strQuery = strQuery & "(select s.name from master1 as s where s.code = tran2.v10) as S,"
        strQuery = strQuery & "(select natureDisc from disstructure where srno=1 and mastercode =tran2.v82) as dsc from tran2 where TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & ""
        ' The shared recordset is closed before reopening, for the same reason as in
        ' Markup_Percentage_All.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        strAllDisc1 = ""

        ' With no matching row, or a null code, basisSuffix stays "" and that is the result.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(3).Value) Then
                ' This uses the same code-to-suffix mapping as the markup slots, but the name
                ' columns sit at positions 0 to 2 here. For example, code 3 yields "/" plus the
                ' name looked up through tran2.v7.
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
        ' Any code outside 0 to 4 also returns "".
        Discount_Basis1 = basisSuffix
    End Function

    ''' <summary>
    ''' This matches Discount_Basis1 except that it reads the disstructure row with srno=2, giving
    ''' the suffix for discount slot 2.
    ''' </summary>
    Function Discount_Basis2(TMPVCHCODE As Long, TMPSRNO As Long, Optional TMPDESCNO As Long = 0) As String
        Dim basisSuffix As String = ""
        Dim strQuery As String
        Dim strAllDisc1 As String

        Discount_Basis2 = ""

        strQuery = " select (select m.name from master1 as m where m.code = tran2.v4) as m,"
        strQuery = strQuery & "(select a.name from master1 as a where a.code = tran2.v7) as A,"
        strQuery = strQuery & "(select s.name from master1 as s where s.code = tran2.v10) as S,"
        ' Still keyed on tran2.v82, so slots 1 and 2 come from the same disstructure master.
        strQuery = strQuery & "(select natureDisc from disstructure where srno=2 and mastercode =tran2.v82) as dsc from tran2 where TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & ""
        ' This reuses the shared recordset, so any caller still reading KP_DBFY_Rs loses its rows
        ' here.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        strAllDisc1 = ""

        ' Only the first row is considered, and the code column is at position 3.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(3).Value) Then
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
        ' The result is "" when no row is found, the code is null, or the code falls outside 0 to
        ' 4.
        Discount_Basis2 = basisSuffix
    End Function

End Class
