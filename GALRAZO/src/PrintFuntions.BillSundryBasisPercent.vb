' Turns the bill-sundry rows of a voucher into printable strings. Each function queries table
' TRAN2 for the row with TRANTYPE=2, the given voucher code and a serial number, then formats one
' column of that row. Basis functions map the integer in V13 to a short code, percentage functions
' format V7 through NumToWords.KPCurrencyFormat, and BS_Narration and BS_CalculatedOn read
' NARRATION1 and V13 for the row named by TMPSRNO, while the numbered variants fix the serial
' number inside the query text. Every function shares the recordset KP_DBFY_Rs and the connection
' KP_DBFY_Conn, closing the recordset if it is open and reopening it, so a caller must finish
' reading that recordset before calling any of them. When no row matches or the column is null,
' each returns an empty string.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the basis code of sundry row 2: a V13 of 0 gives "", 1 gives "PMU", 2 gives "PAU", 3
    ''' gives "%" and 5 gives "PSU". Any other non-null value, such as 4 or 6, gives a single space,
    ''' which a caller can tell apart from the "" of a missing row or null column.
    ''' </summary>
    Function Bill_Sundry2_Basis(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPSQL As String = "SELECT V13 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=2 AND VCHCODE=" & TMPVCHCODE & ""
        ' ADO raises an error when Open is called on a recordset that is already open (State 1),
        ' so the shared recordset is closed first. Closing it also discards whatever row an
        ' earlier caller was positioned on.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' Arguments 2 and 3 are the ADO cursor type and lock type constants for a dynamic cursor
        ' with optimistic locking. KP_DBFY_Conn must already be open for this call to succeed.
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        Dim TMPST1 As String = ""
        ' With no matching row, TMPST keeps its initial empty string. When several rows match,
        ' only the current row, the first one, is read.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A null V13 is handled like a missing row and returns "".
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The comparisons run on the field's Object value, so a numeric V13 of 3 skips the
                ' first two branches and yields "%".
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    TMPST = ""
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    TMPST = "PMU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    TMPST = "PAU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    TMPST = "%"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 5 Then
                    TMPST = "PSU"
                Else
                    TMPST = " "
                End If
            End If
        End If
        ' Every path reaches this assignment, so the function never returns Nothing.
        Bill_Sundry2_Basis = TMPST
    End Function

    ''' <summary>
    ''' Applies the same mapping as Bill_Sundry2_Basis to sundry row 3; for example, a V13 of 5 on
    ''' that row returns "PSU".
    ''' </summary>
    Function Bill_Sundry3_Basis(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPSQL As String = "SELECT V13 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=3 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        Dim TMPST1 As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    TMPST = ""
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    TMPST = "PMU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    TMPST = "PAU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    TMPST = "%"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 5 Then
                    TMPST = "PSU"
                Else
                    TMPST = " "
                End If
            End If
        End If
        Bill_Sundry3_Basis = TMPST
    End Function

    ''' <summary>
    ''' Applies the same mapping to sundry row 4. Each numbered Basis function holds its own copy of
    ''' the branches, so a change to the code table must be repeated in all of them.
    ''' </summary>
    Function Bill_Sundry4_Basis(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPSQL As String = "SELECT V13 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=4 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        Dim TMPST1 As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    TMPST = ""
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    TMPST = "PMU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    TMPST = "PAU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    TMPST = "%"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 5 Then
                    TMPST = "PSU"
                Else
                    TMPST = " "
                End If
            End If
        End If
        Bill_Sundry4_Basis = TMPST
    End Function

    ''' <summary>
    ''' Row 5 version of the basis mapping; an unlisted V13 such as 4 returns a single space here
    ''' too.
    ''' </summary>
    Function Bill_Sundry5_Basis(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPSQL As String = "SELECT V13 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=5 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        Dim TMPST1 As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    TMPST = ""
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    TMPST = "PMU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    TMPST = "PAU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    TMPST = "%"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 5 Then
                    TMPST = "PSU"
                Else
                    TMPST = " "
                End If
            End If
        End If
        Bill_Sundry5_Basis = TMPST
    End Function

    ''' <summary>
    ''' Row 6 version of the basis mapping.
    ''' </summary>
    Function Bill_Sundry6_Basis(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPSQL As String = "SELECT V13 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=6 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        Dim TMPST1 As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    TMPST = ""
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    TMPST = "PMU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    TMPST = "PAU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    TMPST = "%"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 5 Then
                    TMPST = "PSU"
                Else
                    TMPST = " "
                End If
            End If
        End If
        Bill_Sundry6_Basis = TMPST
    End Function

    Function Bill_Sundry7_Basis(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPSQL As String = "SELECT V13 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=7 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        Dim TMPST1 As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    TMPST = ""
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    TMPST = "PMU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    TMPST = "PAU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    TMPST = "%"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 5 Then
                    TMPST = "PSU"
                Else
                    TMPST = " "
                End If
            End If
        End If
        Bill_Sundry7_Basis = TMPST
    End Function

    ''' <summary>
    ''' Row 8 version of the basis mapping; it reopens the shared recordset just like the others.
    ''' </summary>
    Function Bill_Sundry8_Basis(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPSQL As String = "SELECT V13 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=8 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        Dim TMPST1 As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    TMPST = ""
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    TMPST = "PMU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    TMPST = "PAU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    TMPST = "%"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 5 Then
                    TMPST = "PSU"
                Else
                    TMPST = " "
                End If
            End If
        End If
        Bill_Sundry8_Basis = TMPST
    End Function

    Function Bill_Sundry9_Basis(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPSQL As String = "SELECT V13 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=9 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        Dim TMPST1 As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    TMPST = ""
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    TMPST = "PMU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    TMPST = "PAU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    TMPST = "%"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 5 Then
                    TMPST = "PSU"
                Else
                    TMPST = " "
                End If
            End If
        End If
        Bill_Sundry9_Basis = TMPST
    End Function

    ''' <summary>
    ''' Row 10 version of the basis mapping, the highest sundry row with a fixed-row Basis function
    ''' here.
    ''' </summary>
    Function Bill_Sundry10_Basis(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPSQL As String = "SELECT V13 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=10 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        Dim TMPST1 As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    TMPST = ""
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    TMPST = "PMU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    TMPST = "PAU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    TMPST = "%"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 5 Then
                    TMPST = "PSU"
                Else
                    TMPST = " "
                End If
            End If
        End If
        Bill_Sundry10_Basis = TMPST
    End Function

    ''' <summary>
    ''' Returns NARRATION1 of the sundry row chosen by TMPSRNO, or "" when that row is missing or
    ''' its value is null.
    ''' </summary>
    Function BS_Narration(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPST1 As String
        Dim TMPSQL As String
        ' Both arguments are Long, so concatenation puts plain integers into the WHERE clause. For
        ' TMPSRNO 3 and voucher 150, the filter reads SRNO=3 AND VCHCODE=150.
        TMPSQL = "SELECT NARRATION1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=" & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        TMPST1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Assigning the field's Object value to a String converts any non-null value, so a
                ' non-text narration column comes back as its text form.
                TMPST = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        BS_Narration = TMPST
    End Function

    ''' <summary>
    ''' Returns the value the sundry row's amount is computed on. A positive V13 takes the result
    ''' from BS_SubTotal for the same voucher and row, a V13 of zero or less gives the literal
    ''' "0.0", and a missing row or null V13 gives "".
    ''' </summary>
    Function BS_CalculatedOn(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPST1 As String
        Dim TMPSQL As String
        TMPSQL = "SELECT V13 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=" & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        TMPST1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' V13 is read before BS_SubTotal is called and the recordset is not read
                ' afterwards. Whatever state that call leaves KP_DBFY_Rs in therefore does not
                ' change this result.
                If KP_DBFY_Rs.Fields(0).Value > 0 Then
                    TMPST = BS_SubTotal(TMPVCHCODE, TMPSRNO)
                Else
                    ' For example, a V13 of 0, which the Basis functions show as "", returns "0.0"
                    ' here instead of a subtotal.
                    TMPST = "0.0"
                End If
            End If
        End If
        BS_CalculatedOn = TMPST
    End Function

    ''' <summary>
    ''' Formats V7 of the row chosen by TMPSRNO by passing it, with 2 as the second argument, to
    ''' KPCurrencyFormat, but only when V7 is greater than zero. A zero, negative, null or missing
    ''' value returns "".
    ''' </summary>
    Function BS_Percentage(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPST1 As String
        Dim TMPSQL As String
        TMPSQL = "SELECT V7 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=" & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        TMPST1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The positive check keeps zero percentages off the printout as blanks rather than
                ' formatted zeros.
                If KP_DBFY_Rs.Fields(0).Value > 0 Then
                    TMPST = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                End If
            End If
        End If
        BS_Percentage = TMPST
    End Function


    ''' <summary>
    ''' Works like BS_Percentage fixed to row 1, so a V7 of 0 returns "" rather than a formatted
    ''' zero.
    ''' </summary>
    Function Bill_Sundry1_Percentage(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPSQL As String = "SELECT V7 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        Dim TMPST1 As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                If KP_DBFY_Rs.Fields(0).Value > 0 Then
                    TMPST = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                End If
            End If
        End If
        Bill_Sundry1_Percentage = TMPST
    End Function

    ''' <summary>
    ''' Rows 2 to 4 skip the positive check that row 1 applies. Any non-null V7, including 0 or a
    ''' negative value, is passed to KPCurrencyFormat, and only a missing row or null V7 yields "".
    ''' </summary>
    Function Bill_Sundry2_Percentage(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPSQL As String = "SELECT V7 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=2 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        Dim TMPST1 As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPST = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Bill_Sundry2_Percentage = TMPST
    End Function

    ''' <summary>
    ''' Same as Bill_Sundry2_Percentage for row 3; a V7 of 0 returns whatever KPCurrencyFormat
    ''' produces for zero, not "".
    ''' </summary>
    Function Bill_Sundry3_Percentage(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPSQL As String = "SELECT V7 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=3 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        Dim TMPST1 As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPST = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Bill_Sundry3_Percentage = TMPST
    End Function

    ''' <summary>
    ''' Row 4 version. Because the recordset is shared, calling Bill_Sundry4_Basis and then this
    ''' function runs two separate queries on the same row, one for V13 and one for V7.
    ''' </summary>
    Function Bill_Sundry4_Percentage(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPST As String = ""
        Dim TMPSQL As String = "SELECT V7 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=4 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, 2, 3)
        Dim TMPST1 As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMPST = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Bill_Sundry4_Percentage = TMPST
    End Function

End Class
