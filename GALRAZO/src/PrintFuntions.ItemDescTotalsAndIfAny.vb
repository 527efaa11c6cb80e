' Reads voucher line data from the TRAN2 table for printing, and returns each result as a string.
' Every function builds SQL text filtered on TRANTYPE=1 and the given voucher code. It opens that
' text on the shared KP_DBFY_Rs recordset over KP_DBFY_Conn and reads only the first record. The
' _Total functions add up one text column (t8 to t20) across the voucher, the grand and sub totals
' add all twenty columns t1 to t20 into one number, and the _If_Any functions fetch one column of
' one line by serial number. Because all of them reuse one recordset, each call closes whatever an
' earlier call left open in it before opening its own query.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Sums column t8 over every TRANTYPE=1 line of the voucher, whatever serial number is passed.
    ''' An aggregate with no GROUP BY gives one row even when nothing matches, and the sum is then
    ''' null, so the empty string comes back. Example: two lines with t8 "2.5" and "3" give 5.5,
    ''' returned as "5.5".
    ''' </summary>
    Function Item_Desccription8_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Stays empty unless the query yields a non-null sum.
        Dim TMPSTR As String = ""

        ' val turns the stored text into a number before summing, so a column kept as text still
        ' adds up numerically. The voucher code is a Long, so it goes into the SQL as a plain
        ' number literal.
        Dim TMPSQL As String = "SELECT sum(val([t8])) " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        ' Every function in this class part uses this same recordset, so one still open from an
        ' earlier call is closed before it is reused.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        ' The null test is what separates "no matching lines" from a real total of zero or more.
        ' The numeric sum becomes text on assignment.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Same pattern as the t8 total, over column t9 for the whole voucher; "" when the voucher has
    ''' no TRANTYPE=1 lines.
    ''' </summary>
    Function Item_Desccription9_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        Dim TMPSQL As String = "SELECT sum(val([t9])) " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Same pattern as the t8 total, over column t10; "" when nothing matches.
    ''' </summary>
    Function Item_Desccription10_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        Dim TMPSQL As String = "SELECT sum(val([t10])) " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Same pattern as the t8 total, over column t11; "" when nothing matches.
    ''' </summary>
    Function Item_Desccription11_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        Dim TMPSQL As String = "SELECT sum(val([t11])) " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Same pattern as the t8 total, over column t12; "" when nothing matches.
    ''' </summary>
    Function Item_Desccription12_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        Dim TMPSQL As String = "SELECT sum(val([t12])) " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Same pattern as the t8 total, over column t13; "" when nothing matches.
    ''' </summary>
    Function Item_Desccription13_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        Dim TMPSQL As String = "SELECT sum(val([t13])) " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Same pattern as the t8 total, over column t14; "" when nothing matches.
    ''' </summary>
    Function Item_Desccription14_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        Dim TMPSQL As String = "SELECT sum(val([t14])) " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Same pattern as the t8 total, over column t15; "" when nothing matches.
    ''' </summary>
    Function Item_Desccription15_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        Dim TMPSQL As String = "SELECT sum(val([t15])) " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Same pattern as the t8 total, over column t16; "" when nothing matches.
    ''' </summary>
    Function Item_Desccription16_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        Dim TMPSQL As String = "SELECT sum(val([t16])) " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Same pattern as the t8 total, over column t17; "" when nothing matches.
    ''' </summary>
    Function Item_Desccription17_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        Dim TMPSQL As String = "SELECT sum(val([t17])) " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Same pattern as the t8 total, over column t18; "" when nothing matches.
    ''' </summary>
    Function Item_Desccription18_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        Dim TMPSQL As String = "SELECT sum(val([t18])) " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Same pattern as the t8 total, over column t19; "" when nothing matches.
    ''' </summary>
    Function Item_Desccription19_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        Dim TMPSQL As String = "SELECT sum(val([t19])) " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Same pattern as the t8 total, over column t20; "" when nothing matches.
    ''' </summary>
    Function Item_Desccription20_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        Dim TMPSQL As String = "SELECT sum(val([t20])) " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Adds the twenty column sums t1 to t20 of the whole voucher into one number and returns it as
    ''' text. Example: if t1 sums to 10, t2 to 4 and the rest to 0, the result is "14".
    ''' </summary>
    Function Item_Desccription_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        ' Field positions 0 to 19 in the result follow this column order, t1 first and t20 last.
        Dim TMPSQL As String = "SELECT sum(val([t1])),sum(val([t2])),sum(val([t3])),sum(val([t4])),sum(val([t5])),sum(val([t6])),sum(val([t7])),sum(val([t8])),sum(val([t9])),sum(val([t10])),sum(val([t11])),sum(val([t12])),sum(val([t13])),sum(val([t14])),sum(val([t15])),sum(val([t16])),sum(val([t17])),sum(val([t18])),sum(val([t19])),sum(val([t20])) " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the t1 sum is tested for null. When no lines match, every sum is null and the
            ' empty string is returned.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' CDbl makes each sum a Double, so + adds them as numbers. The Double result is
                ' then stored as text.
                TMPSTR = CDbl(KP_DBFY_Rs.Fields(0).Value) + CDbl(KP_DBFY_Rs.Fields(1).Value) + CDbl(KP_DBFY_Rs.Fields(2).Value) + CDbl(KP_DBFY_Rs.Fields(3).Value) + CDbl(KP_DBFY_Rs.Fields(4).Value) + CDbl(KP_DBFY_Rs.Fields(5).Value) + CDbl(KP_DBFY_Rs.Fields(6).Value) + CDbl(KP_DBFY_Rs.Fields(7).Value) + CDbl(KP_DBFY_Rs.Fields(8).Value) + CDbl(KP_DBFY_Rs.Fields(9).Value) + CDbl(KP_DBFY_Rs.Fields(10).Value) + CDbl(KP_DBFY_Rs.Fields(11).Value) + CDbl(KP_DBFY_Rs.Fields(12).Value) + CDbl(KP_DBFY_Rs.Fields(13).Value) + CDbl(KP_DBFY_Rs.Fields(14).Value) + CDbl(KP_DBFY_Rs.Fields(15).Value) + CDbl(KP_DBFY_Rs.Fields(16).Value) + CDbl(KP_DBFY_Rs.Fields(17).Value) + CDbl(KP_DBFY_Rs.Fields(18).Value) + CDbl(KP_DBFY_Rs.Fields(19).Value)
            End If
        End If

        Return TMPSTR
    End Function

    Function Item_Desccription_Sub_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        ' The SRNO <= bound makes the figure cumulative; lines with a higher serial number are
        ' left out.
        Dim TMPSQL As String = "SELECT sum(val([t1])),sum(val([t2])),sum(val([t3])),sum(val([t4])),sum(val([t5])),sum(val([t6])),sum(val([t7])),sum(val([t8]))," & _
                                "sum(val([t9])),sum(val([t10])),sum(val([t11])),sum(val([t12])),sum(val([t13])),sum(val([t14])),sum(val([t15])),sum(val([t16])),sum(val([t17])),sum(val([t18])),sum(val([t19])),sum(val([t20])) " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 And SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' If no line has an SRNO at or below the bound, all sums are null and "" is returned.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Same CDbl addition as the grand total, so the result is a number turned into
                ' text.
                TMPSTR = CDbl(KP_DBFY_Rs.Fields(0).Value) + CDbl(KP_DBFY_Rs.Fields(1).Value) + CDbl(KP_DBFY_Rs.Fields(2).Value) + CDbl(KP_DBFY_Rs.Fields(3).Value) + CDbl(KP_DBFY_Rs.Fields(4).Value) + CDbl(KP_DBFY_Rs.Fields(5).Value) + CDbl(KP_DBFY_Rs.Fields(6).Value) + CDbl(KP_DBFY_Rs.Fields(7).Value) + CDbl(KP_DBFY_Rs.Fields(8).Value) + CDbl(KP_DBFY_Rs.Fields(9).Value) + CDbl(KP_DBFY_Rs.Fields(10).Value) + CDbl(KP_DBFY_Rs.Fields(11).Value) + CDbl(KP_DBFY_Rs.Fields(12).Value) + CDbl(KP_DBFY_Rs.Fields(13).Value) + CDbl(KP_DBFY_Rs.Fields(14).Value) + CDbl(KP_DBFY_Rs.Fields(15).Value) + CDbl(KP_DBFY_Rs.Fields(16).Value) + CDbl(KP_DBFY_Rs.Fields(17).Value) + CDbl(KP_DBFY_Rs.Fields(18).Value) + CDbl(KP_DBFY_Rs.Fields(19).Value)
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Returns column T1 of the voucher line with serial number TMPSRNO, with three outcomes. The
    ''' value comes back as text when present. The marker "{REMOVE_BLANK_ROW}" comes back when the
    ''' line exists but T1 is null. The empty string comes back when no such line exists. If several
    ''' lines share the serial number, only the first record read is used.
    ''' </summary>
    Function Item_Desccription1_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        ' Unlike the totals, the value is returned raw, with no val conversion or summing.
        Dim TMPSQL As String = "SELECT T1 " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            Else
                TMPSTR = "{REMOVE_BLANK_ROW}"
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Same lookup as the T1 version but for column T2, with the same three outcomes: value, marker
    ''' or "".
    ''' </summary>
    Function Item_Desccription2_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        Dim TMPSQL As String = "SELECT T2 " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            Else
                TMPSTR = "{REMOVE_BLANK_ROW}"
            End If
        End If

        Return TMPSTR
    End Function

    ''' <summary>
    ''' Same lookup as the T1 version but for column T3, with the same three outcomes: value, marker
    ''' or "".
    ''' </summary>
    Function Item_Desccription3_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""

        Dim TMPSQL As String = "SELECT T3 " & _
                                "FROM TRAN2 " & _
                                "WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "

        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)

        Dim K As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value
            Else
                TMPSTR = "{REMOVE_BLANK_ROW}"
            End If
        End If

        Return TMPSTR
    End Function

End Class
