' Looks up single values for cheque printing and party details by running a one-column query
' against tran1 or master1 and returning the value from the first row as a string. It returns an
' empty string when no row matches or the value is null. Every method reuses the shared recordset
' KP_DBFY_Rs on KP_DBFY_Conn: it closes the recordset if it is open, reopens it with its own query
' and leaves it open, so each call replaces whatever an earlier call had loaded there, and two
' lookups cannot overlap on it. The date methods read dated or dated2 for a voucher code and
' render it as dd-MM-yyyy. They return either the whole ten-character text or one character from a
' fixed position in it.
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns the first character of the voucher's dated value written as dd-MM-yyyy, which is the
    ''' tens digit of the day; a day of 7 is padded to 07, so the result is 0. Only the first row
    ''' returned is read, and because the query has no ORDER BY, the row that comes first is not
    ''' fixed when vchcode matches several tran1 rows.
    ''' </summary>
    Public Function Date_Char1_Cheque_Vch_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated from tran1 where vchcode= " & TMPVCHCODE & " "
        ' Closing first lets the same recordset object be reopened, because ADO raises an error
        ' when Open is called on a recordset that is already open. Every method below repeats this
        ' step.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        ' With no matching row, or a null dated, mSTR stays empty and the method returns an empty
        ' string instead of raising an error.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The dd-MM-yyyy text always has ten characters: day at positions 1-2, dashes at 3 and
            ' 6, month at 4-5 and year at 7-10. Mid is 1-based, so Mid(s, 1, 1) is the tens digit
            ' of the day. MM means months; lowercase mm would give minutes and shift every month
            ' digit.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 1, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Works like Date_Char1_Cheque_Vch_Date but reads dated2 instead of dated, so it yields the
    ''' tens digit of the day in the second date stored on the tran1 row.
    ''' </summary>
    Public Function Date_Char1_Cheque_PDC_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated2 from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 1, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Returns position 2 of the dd-MM-yyyy text, which is the units digit of the day; for day 23
    ''' the text starts with 23-, so the result is 3.
    ''' </summary>
    Public Function Date_Char2_Cheque_Vch_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 2, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' The dated2 counterpart of Date_Char2_Cheque_Vch_Date: the units digit of the day in dated2.
    ''' </summary>
    Public Function Date_Char2_Cheque_PDC_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated2 from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 2, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Returns position 4, the tens digit of the month, skipping the dash at position 3. Months 1
    ''' to 9 are padded, so month 9 gives 0 and month 11 gives 1.
    ''' </summary>
    Public Function Month_Char1_Cheque_Vch_Month(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 4, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Returns the tens digit of the month from dated2 instead of dated.
    ''' </summary>
    Public Function Month_Char1_Cheque_PDC_Month(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated2 from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 4, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Position 5 is the units digit of the month; month 9, written 09, gives 9, and month 12 gives
    ''' 2.
    ''' </summary>
    Public Function Month_Char2_Cheque_Vch_Month(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 5, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Returns the units digit of the month from dated2, at position 5.
    ''' </summary>
    Public Function Month_Char2_Cheque_PDC_Month(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated2 from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 5, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Position 7 is the first year digit, just after the second dash at position 6. yyyy pads the
    ''' year to four digits, so positions 7 to 10 hold the year from left to right.
    ''' </summary>
    Public Function Year_Char1_Cheque_Vch_Year(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 7, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Returns the first year digit, at position 7, taken from dated2.
    ''' </summary>
    Public Function Year_Char1_Cheque_PDC_Year(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated2 from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 7, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Position 8 is the second year digit, the one after the digit that Year_Char1 returns.
    ''' </summary>
    Public Function Year_Char2_Cheque_Vch_Year(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 8, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Returns the second year digit of dated2, at position 8.
    ''' </summary>
    Public Function Year_Char2_Cheque_PDC_Year(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated2 from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 8, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Position 9 is the tens digit of the year; for a year ending in 47 the result is 4.
    ''' </summary>
    Public Function Year_Char3_Cheque_Vch_Year(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 9, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Returns the tens digit of the year in dated2, at position 9.
    ''' </summary>
    Public Function Year_Char3_Cheque_PDC_Year(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated2 from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 9, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Position 10 is the last character of the text, the units digit of the year; for a year
    ''' ending in 47 the result is 7.
    ''' </summary>
    Public Function Year_Char4_Cheque_Vch_Year(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 10, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Returns the units digit of the year in dated2, at position 10.
    ''' </summary>
    Public Function Year_Char4_Cheque_PDC_Year(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated2 from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Mid(Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy"), 10, 1)
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Returns the complete ten-character dd-MM-yyyy text of dated, the same string the
    ''' single-character methods slice. If this pattern changes, the positions those methods read
    ''' must change with it.
    ''' </summary>
    Public Function Cheque_Vch_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated from tran1 where vchcode= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Returns the full dd-MM-yyyy text of dated2, or an empty string when there is no row or
    ''' dated2 is null.
    ''' </summary>
    Public Function Cheque_PDC_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim mSTR As String = ""
        Dim sqlstr As String = "select dated2 from tran1 where vchcode= " & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sqlstr, KP_DBFY_Conn, 2, 3)
        Dim TMPDATE As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then mSTR = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
        End If
        Return mSTR
    End Function

    ''' <summary>
    ''' Returns master1.alias for the given code, or an empty string when no row has that code or
    ''' alias is null. The field value is assigned to a String, so a value that is not text is
    ''' converted implicitly.
    ''' </summary>
    Public Function Party_AliasName_Master(ByVal TMPMASTCODE As Long) As String
        Dim SSQL As String = ""
        Dim mSTR As String = "select alias from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(mSTR, KP_DBFY_Conn, 2, 3)
        SSQL = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then SSQL = KP_DBFY_Rs.Fields(0).Value
        End If
        Return SSQL
    End Function

    ''' <summary>
    ''' Returns the Name column of the master1 row with this code, with the same empty-string result
    ''' for a missing row or a null value.
    ''' </summary>
    Public Function Party_Name_Master(ByVal TMPMASTCODE As Long) As String
        Dim SSQL As String = ""
        Dim mSTR As String = "select Name from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(mSTR, KP_DBFY_Conn, 2, 3)
        SSQL = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then SSQL = KP_DBFY_Rs.Fields(0).Value
        End If
        Return SSQL
    End Function
    ''' <summary>
    ''' Resolves the parent group name in one query: the inner select fetches ParentGrp from the
    ''' given row, and the outer select finds the master1 row whose code equals it. The result is
    ''' empty if the party is missing, its ParentGrp is null or no row has that code. The inner
    ''' select must yield at most one value because it is compared with =.
    ''' </summary>
    Public Function Party_Parent_Group_Master(ByVal TMPMASTCODE As Long) As String
        Dim SSQL As String = ""
        Dim mSTR As String = "select m.name from master1 as m where m.code=(select ParentGrp from master1 where code= " & TMPMASTCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(mSTR, KP_DBFY_Conn, 2, 3)
        SSQL = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then SSQL = KP_DBFY_Rs.Fields(0).Value
        End If
        Return SSQL
    End Function

    ''' <summary>
    ''' Returns master1.PrintName for the code, or an empty string when there is no row or the value
    ''' is null.
    ''' </summary>
    Public Function Party_PrintName_Master(ByVal TMPMASTCODE As Long) As String
        Dim SSQL As String = ""
        Dim mSTR As String = "select PrintName from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(mSTR, KP_DBFY_Conn, 2, 3)
        SSQL = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then SSQL = KP_DBFY_Rs.Fields(0).Value
        End If
        Return SSQL
    End Function

    ''' <summary>
    ''' Returns master1.T1 as a string for the given code; no check is made on its length or format.
    ''' </summary>
    Public Function Party_AadhaarNo_Master(ByVal TMPMASTCODE As Long) As String
        Dim SSQL As String = ""
        Dim mSTR As String = "select T1 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(mSTR, KP_DBFY_Conn, 2, 3)
        SSQL = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then SSQL = KP_DBFY_Rs.Fields(0).Value
        End If
        Return SSQL
    End Function

    ''' <summary>
    ''' Returns master1.T10 as a string for the given code, or an empty string when the row is
    ''' missing or the column is null.
    ''' </summary>
    Public Function Party_GSTIN_Master(ByVal TMPMASTCODE As Long) As String
        Dim SSQL As String = ""
        Dim mSTR As String = "select T10 from master1 where code= " & TMPMASTCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(mSTR, KP_DBFY_Conn, 2, 3)
        SSQL = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then SSQL = KP_DBFY_Rs.Fields(0).Value
        End If
        Return SSQL
    End Function

End Class
