' Reads single text values for a voucher from the MASTER1 table by following the MASTERCODE1 links
' stored in TRAN2 rows. Every function builds a SELECT whose subquery picks TRAN2 rows by VCHCODE,
' TRANTYPE and SRNO, then reads column 0 of the first returned row. All of them share the
' KP_DBFY_Rs recordset over KP_DBFY_Conn: each call closes it if it is open and reopens it with
' its own query. Any caller still reading rows from that recordset loses them when one of these
' functions runs. None of them throws for a missing row or a null column; the caller gets ""
' instead.
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns column T62 of the MASTER1 record linked from the TRAN2 row with TRANTYPE=1 and
    ''' SRNO=1 of the given voucher, or "" when there is no such row or the value is null. The query
    ''' fixes SRNO to 1, so TMPSRNO does not affect the result.
    ''' </summary>
    Public Function Optional_Field12_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        ' TMPVCHCODE is a Long, so it is concatenated as a bare numeral. For voucher 57 the
        ' subquery becomes "... TRANTYPE=1 AND SRNO=1 AND VCHCODE=57". If the subquery returns
        ' several MASTERCODE1 values, the IN clause can give several MASTER1 rows.
        TMPSTR = "SELECT T62 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        ' State 1 is ADO's open state. Calling Open on a recordset that is already open raises an
        ' error, so the shared recordset is closed first whenever an earlier call left it open.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The recordset is left open after the function returns. The next call to any of these
        ' functions closes it at the check above.
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        ' Only the first row of the result is read. With several matching MASTER1 rows, the other
        ' rows are ignored.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A DBNull column leaves TMP1 at its initial "" rather than failing the assignment to
            ' String.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The field value is converted to String on assignment, so a non-text column comes
                ' back as its string form.
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        ' TMP1 is "" for an empty result, a null value, or a matching row whose column is empty.
        ' Callers cannot tell these three cases apart.
        Return TMP1
    End Function

    ''' <summary>
    ''' Same lookup as Optional_Field12_Of_First_Item, but reads column T63. Each FieldN variant
    ''' reads column T(50+N), so Field13 reads T63.
    ''' </summary>
    Public Function Optional_Field13_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT T63 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Reads column T64 (14+50) of the MASTER1 record linked from the voucher's TRANTYPE=1, SRNO=1
    ''' row. Returns "" when there is no such row or the value is null.
    ''' </summary>
    Public Function Optional_Field14_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT T64 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Reads column T65 (15+50) for the voucher's TRANTYPE=1, SRNO=1 link. Returns "" on no row or
    ''' a null value.
    ''' </summary>
    Public Function Optional_Field15_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT T65 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Reads column T66 (16+50) through the same fixed TRANTYPE=1, SRNO=1 subquery.
    ''' </summary>
    Public Function Optional_Field16_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT T66 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Reads column T67 (17+50) through the same fixed TRANTYPE=1, SRNO=1 subquery.
    ''' </summary>
    Public Function Optional_Field17_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT T67 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Reads column T68 (18+50) through the same fixed TRANTYPE=1, SRNO=1 subquery.
    ''' </summary>
    Public Function Optional_Field18_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT T68 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Reads column T69 (19+50) through the same fixed TRANTYPE=1, SRNO=1 subquery.
    ''' </summary>
    Public Function Optional_Field19_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT T69 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Reads column T70 (20+50), the highest column in this FieldN series, through the same fixed
    ''' TRANTYPE=1, SRNO=1 subquery.
    ''' </summary>
    Public Function Optional_Field20_Of_First_Item(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT T70 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Returns column t1 of the MASTER1 record linked from the voucher's TRANTYPE=2 row at serial
    ''' TMPSRNO. Unlike the FieldN functions, the serial number here comes from the argument.
    ''' </summary>
    Public Function BS_SubTotal_Heading(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        ' Both Long arguments are spliced in as numerals. For TMPSRNO 3 and voucher 57 the
        ' subquery is "... TRANTYPE=2 AND SRNO=3 AND VCHCODE=57". A serial with no TRAN2 row gives
        ' an empty result and so "".
        TMPSTR = "SELECT t1 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=" & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            Else
                TMP1 = ""
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Returns the NAME column of the MASTER1 record linked from the voucher's TRANTYPE=2 row at
    ''' serial TMPSRNO. Calling it with serial N returns the same value as Bill_SundryN_Name for N
    ''' from 1 to 10.
    ''' </summary>
    Public Function BS_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        ' Same subquery shape as BS_SubTotal_Heading; only the selected column differs.
        TMPSTR = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=" & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            Else
                TMP1 = ""
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Returns NAME for the TRANTYPE=2 row with serial fixed at 1, equal to BS_Name(TMPVCHCODE, 1).
    ''' The TMPSRNO argument does not enter the query.
    ''' </summary>
    Public Function Bill_Sundry1_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        ' For voucher 57 the subquery reads "... TRANTYPE=2 AND SRNO=1 AND VCHCODE=57". Only the
        ' first MASTER1 row returned is used.
        TMPSTR = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            Else
                TMP1 = ""
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Same as Bill_Sundry1_Name with the serial fixed at 2, matching BS_Name(TMPVCHCODE, 2).
    ''' </summary>
    Public Function Bill_Sundry2_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=2 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            Else
                TMP1 = ""
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Serial fixed at 3, matching BS_Name(TMPVCHCODE, 3). Returns "" when the voucher has fewer
    ''' than three such rows or the name is null.
    ''' </summary>
    Public Function Bill_Sundry3_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=3 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            Else
                TMP1 = ""
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Serial fixed at 4, matching BS_Name(TMPVCHCODE, 4).
    ''' </summary>
    Public Function Bill_Sundry4_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=4 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            Else
                TMP1 = ""
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Serial fixed at 5, matching BS_Name(TMPVCHCODE, 5).
    ''' </summary>
    Public Function Bill_Sundry5_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=5 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            Else
                TMP1 = ""
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Serial fixed at 6, matching BS_Name(TMPVCHCODE, 6).
    ''' </summary>
    Public Function Bill_Sundry6_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=6 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            Else
                TMP1 = ""
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Serial fixed at 7, matching BS_Name(TMPVCHCODE, 7).
    ''' </summary>
    Public Function Bill_Sundry7_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=7 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            Else
                TMP1 = ""
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Serial fixed at 8, matching BS_Name(TMPVCHCODE, 8).
    ''' </summary>
    Public Function Bill_Sundry8_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=8 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            Else
                TMP1 = ""
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Serial fixed at 9, matching BS_Name(TMPVCHCODE, 9).
    ''' </summary>
    Public Function Bill_Sundry9_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=9 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            Else
                TMP1 = ""
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Serial fixed at 10, the last fixed-serial variant. A voucher with more TRANTYPE=2 rows needs
    ''' BS_Name with an explicit serial.
    ''' </summary>
    Public Function Bill_Sundry10_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        TMPSTR = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=10 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            Else
                TMP1 = ""
            End If
        End If
        Return TMP1
    End Function

    ''' <summary>
    ''' Returns the ALIAS column of the MASTER1 record linked from the voucher's TRANTYPE=2 row at
    ''' serial TMPSRNO. Like the others, it replaces the shared recordset's contents.
    ''' </summary>
    Public Function BS_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMP1 As String = ""
        Dim TMPSTR As String
        Dim TMP As String
        ' The query differs from BS_Name only in the selected column. A row with a null ALIAS
        ' returns "", the same as a missing row.
        TMPSTR = "SELECT ALIAS FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=" & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((TMPSTR), KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                TMP1 = KP_DBFY_Rs.Fields(0).Value
            Else
                TMP1 = ""
            End If
        End If
        Return TMP1
    End Function

End Class
