' Builds fixed-width text fragments and single field values for printed vouchers, reading the
' accounting database through one shared recordset (KP_DBFY_Rs) on a shared connection
' (KP_DBFY_Conn). Each function closes that recordset if it is open, reopens it with SQL built by
' concatenating the voucher code and serial numbers, and reads the first field of the first row,
' returning an empty string when no row or a null comes back. The two bill-by-bill functions look
' up the voucher type, map it to a print-setting code, and read six flags that switch columns on
' or off. They then pad every enabled column to the same fixed width, so the header line and each
' data row line up. The other functions return one text column of MASTER1, either for the party
' named in the voucher's TRAN1 row or for the account on a TRAN2 line. Every call reopens the
' shared recordset, so a caller must read the values it needs before calling another of these
' functions.
Partial Public Class PrintFuntions


    ''' <summary>
    ''' Returns the column-heading line for the bill-by-bill reference table. It must use the same
    ''' flags, column order and widths as Bill_By_Bill_ReferanceNo_Continuous, or the headings will
    ''' not sit above the data.
    ''' </summary>
    Public Function Bill_By_Bill_ReferanceNo_ContinuousHeader(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPSR1 As Long = 1) As String
        '29/1/2010


        Dim str As String = "select vchtype from tran1 where vchcode=" & TMPVCHCODE & " "
        ' Opening an ADO recordset that is already open raises an error, so the shared recordset
        ' is closed first; any earlier results in it are lost here.
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim iVchtype As Integer = 0
        ' If no TRAN1 row matches the voucher code, iVchtype stays 0 and none of the mappings
        ' below apply.
        If KP_DBFY_Rs.RecordCount > 0 Then
            iVchtype = KP_DBFY_Rs(0).Value
        End If

        ' Voucher types 14 to 19 map to setting codes 1355 to 1360, which is the type plus 1341
        ' (for example 16 gives 1357). Any other type leaves the code at 0, and the settings query
        ' then looks up Code = 0.
        Dim TMPVCHCODEDETAIL1 As Long = 0
        If iVchtype = 14 Then TMPVCHCODEDETAIL1 = 1355
        If iVchtype = 19 Then TMPVCHCODEDETAIL1 = 1360
        If iVchtype = 16 Then TMPVCHCODEDETAIL1 = 1357
        If iVchtype = 15 Then TMPVCHCODEDETAIL1 = 1356
        If iVchtype = 17 Then TMPVCHCODEDETAIL1 = 1358
        If iVchtype = 18 Then TMPVCHCODEDETAIL1 = 1359

        ' B60 to B65 are read in this order: ref no, date, amount, ref group, due date, narration.
        ' B63 is the group and B64 the due date, so the assignments below do not follow the order
        ' of the declarations.
        str = "SELECT B60,B61,B62,B63,B64,B65 FROM StandardPrintSetting where [Type] = 1 and  Code = " & TMPVCHCODEDETAIL1 & "  "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim REFNO As Boolean
        Dim DATED As Boolean
        Dim AMOUNT As Boolean
        Dim DUEDATE As Boolean
        Dim REFGRPNAME As Boolean
        Dim Narration As Boolean


        ' When no settings row exists, all six flags keep their default False and the header comes
        ' back as an empty string.
        If KP_DBFY_Rs.RecordCount > 0 Then
            REFNO = KP_DBFY_Rs(0).Value
            DATED = KP_DBFY_Rs(1).Value
            AMOUNT = KP_DBFY_Rs(2).Value
            REFGRPNAME = KP_DBFY_Rs(3).Value
            DUEDATE = KP_DBFY_Rs(4).Value
            Narration = KP_DBFY_Rs(5).Value

        End If


        ' With every flag on, the widths add up to 20+11+20+2+15+11+25 = 104 characters. Amount is
        ' right-aligned and followed by a 2-space gap, and that gap appears only when Amount is
        ' shown.
        Dim TMPSTR As String = ""
        If REFNO Then TMPSTR = "Ref No.".PadRight(20, " ") '20+2
        If DATED Then TMPSTR &= "Ref Date".PadRight(11, " ") ''10+1
        If AMOUNT Then TMPSTR &= "Amount".PadLeft(20, " ") '20+2
        If AMOUNT Then TMPSTR &= "".PadRight(2, " ") '2
        If REFGRPNAME Then TMPSTR &= "Ref Group".PadRight(15, " ") '15+1
        If DUEDATE Then TMPSTR &= "Due Date".PadRight(11, " ") '10+1
        If Narration Then TMPSTR &= "Narration".PadRight(25, " ") '20+2

        Bill_By_Bill_ReferanceNo_ContinuousHeader = TMPSTR

    End Function

    ''' <summary>
    ''' Builds one data row for the masteropening entry picked out by voucher code, srno and
    ''' itemsrno. It uses the same flags and widths as Bill_By_Bill_ReferanceNo_ContinuousHeader so
    ''' each value falls under its heading.
    ''' </summary>
    Public Function Bill_By_Bill_ReferanceNo_Continuous(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPSR1 As Long = 1) As String
        '29/1/2010


        Dim bROWDESC As String = ""
        ' The voucher-type lookup, the type-to-code mapping and the flag read below repeat the
        ' header function step for step. A change to one copy must be made in the other as well.
        Dim str As String = "select vchtype from tran1 where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim iVchtype As Integer = 0
        If KP_DBFY_Rs.RecordCount > 0 Then
            iVchtype = KP_DBFY_Rs(0).Value
        End If

        Dim TMPVCHCODEDETAIL1 As Long = 0
        If iVchtype = 14 Then TMPVCHCODEDETAIL1 = 1355
        If iVchtype = 19 Then TMPVCHCODEDETAIL1 = 1360
        If iVchtype = 16 Then TMPVCHCODEDETAIL1 = 1357
        If iVchtype = 15 Then TMPVCHCODEDETAIL1 = 1356
        If iVchtype = 17 Then TMPVCHCODEDETAIL1 = 1358
        If iVchtype = 18 Then TMPVCHCODEDETAIL1 = 1359

        ' This reuses the shared recordset, so the flag values must be copied into locals before
        ' the masteropening query replaces its contents.
        str = "SELECT B60,B61,B62,B63,B64,B65 FROM StandardPrintSetting where [Type] = 1 and  Code = " & TMPVCHCODEDETAIL1 & "  "
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim REFNO As Boolean
        Dim DATED As Boolean
        Dim AMOUNT As Boolean
        Dim DUEDATE As Boolean
        Dim REFGRPNAME As Boolean
        Dim Narration As Boolean


        If KP_DBFY_Rs.RecordCount > 0 Then
            REFNO = KP_DBFY_Rs(0).Value
            DATED = KP_DBFY_Rs(1).Value
            AMOUNT = KP_DBFY_Rs(2).Value
            REFGRPNAME = KP_DBFY_Rs(3).Value
            DUEDATE = KP_DBFY_Rs(4).Value
            Narration = KP_DBFY_Rs(5).Value

        End If


        ' The Long arguments are converted to text when the String array is filled, and
        ' String.Concat joins the pieces into one query. Field indexes used below are: 0 refno, 1
        ' dated, 2 debitamt, 3 creditamount, 4 dc, 5 ref group name from master1, 6 DueDate, 7
        ' Narration.
        Dim TSQL() As String = {"SELECT refno,dated,debitamt,creditamount,dc,(select name from master1 where code=masteropening.refgrp),DueDate,Narration FROM masteropening WHERE VCHCODE=", TMPVCHCODE, " and srno=", TMPSRNO, " and itemsrno=", TMPSR1, " "}
        str = String.Concat(TSQL)
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim CrAMT As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A row is produced only when refno is not null. If it is null, the whole row is an
            ' empty string even when the other columns hold values.
            If Not IsDBNull(KP_DBFY_Rs(0).Value) Then

                ' PadRight never shortens text, so a reference number longer than 20 characters
                ' pushes every later column to the right of its heading.
                If REFNO Then bROWDESC = KP_DBFY_Rs(0).Value.ToString.PadRight(20, " ")
                If DATED Then bROWDESC &= Format(KP_DBFY_Rs(1).Value, "dd-MM-yyyy").ToString.PadRight(11, " ")
                ' A dc value of 2 selects the credit amount with the suffix " Cr"; any other dc
                ' value selects the debit amount with " Dr". For example, creditamount 1500 with
                ' dc 2 becomes KPCurrencyFormat(1500, 2) followed by " Cr", right-aligned in 20
                ' characters.
                If KP_DBFY_Rs(4).Value = 2 Then
                    CrAMT = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(3).Value, 2) & " Cr"
                    If AMOUNT Then bROWDESC &= CrAMT.ToString.PadLeft(20, " ")
                Else
                    CrAMT = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(2).Value, 2) & " Dr"
                    If AMOUNT Then bROWDESC &= CrAMT.ToString.PadLeft(20, " ")
                End If

                ' CrAMT is cleared so that the 2-space gap after the amount matches the gap that
                ' follows "Amount" in the header.
                CrAMT = ""
                If AMOUNT Then bROWDESC &= CrAMT.ToString.PadRight(2, " ")


                'REFNO, REFDATE, AMT, GroupName, DuDate


                If REFGRPNAME Then bROWDESC &= KP_DBFY_Rs(5).Value.ToString.PadRight(15, " ")
                ' The dd-MM-yyyy date text is 10 characters long, and padding it to 11 leaves one
                ' space, the same as the "Due Date" heading width.
                If DUEDATE Then bROWDESC &= Format(KP_DBFY_Rs(6).Value, "dd-MM-yyyy").ToString.PadRight(11, " ")
                If Narration Then bROWDESC &= KP_DBFY_Rs(7).Value.ToString.PadRight(25, " ")

            End If
        End If

        Bill_By_Bill_ReferanceNo_Continuous = bROWDESC


    End Function

    ''' <summary>
    ''' Returns T72 of the master whose code is the V1 value of the voucher's TRAN1 row. Only the
    ''' first matching row is read, and the result is an empty string when there is no row or the
    ''' value is null.
    ''' </summary>
    Public Function Party_Distance(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim DESCRIPTION As String = ""
        Dim TSQL As String = "SELECT T72 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Temp As String = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) Then
                DESCRIPTION = KP_DBFY_Rs(0).Value
            End If
        End If
        Party_Distance = DESCRIPTION
    End Function

    ''' <summary>
    ''' Returns the same T72 column, but for the account on the TRAN2 line with trantype 0 and the
    ''' given srno of the voucher, rather than for the party in TRAN1.
    ''' </summary>
    Public Function Account_Distance(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim FIELDS As String = ""
        Dim strDescription As String
        Dim tmpstr As String

        Dim TSQL() As String = {"SELECT T72 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=", TMPSRNO, " and VCHCODE=", TMPVCHCODE, ") "}
        tmpstr = String.Concat(TSQL)
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        strDescription = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) Then
                FIELDS = KP_DBFY_Rs(0).Value
            End If
        End If
        Account_Distance = FIELDS

    End Function

    ''' <summary>
    ''' TMPDESCNO picks one of the columns T40 to T49 by appending its digits to "T4", so 3 queries
    ''' T43. Values above 9 return an empty string at once.
    ''' </summary>
    Public Function Party_Note(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String

        Dim FIELDS As String = ""
        If TMPDESCNO > 9 Then
            Party_Note = ""
            Exit Function
        End If
        ' A negative TMPDESCNO skips the query altogether, and FIELDS stays an empty string.
        If TMPDESCNO >= 0 Then
            FIELDS = ""
            Dim TSQL() As String = {"SELECT T4", TMPDESCNO, " FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=", TMPVCHCODE, ") "}
            Dim tmpstr As String
            tmpstr = String.Concat(TSQL)
            If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            Dim Temp As String = ""
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs(0).Value) Then
                    FIELDS = KP_DBFY_Rs(0).Value
                End If
            End If
        End If
        Party_Note = FIELDS


    End Function

    ''' <summary>
    ''' Works like Party_Note, but reads the note column for the TRAN2 account line with trantype 0
    ''' and the given srno instead of the TRAN1 party. The same 0 to 9 range applies, and
    ''' out-of-range values give an empty string.
    ''' </summary>
    Public Function Account_Note(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String

        Dim FIELDS As String = ""
        If TMPDESCNO > 9 Then
            Account_Note = ""
            Exit Function
        End If
        If TMPDESCNO >= 0 Then
            FIELDS = ""

            Dim TSQL() As String = {"SELECT T4", TMPDESCNO, " FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE srno=", TMPSRNO, " and trantype=0 and VCHCODE=", TMPVCHCODE, ") "}
            Dim tmpstr As String
            tmpstr = String.Concat(TSQL)
            If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            Dim Temp As String = ""
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs(0).Value) Then
                    FIELDS = KP_DBFY_Rs(0).Value
                End If
            End If
        End If
        Account_Note = FIELDS

    End Function

    ''' <summary>
    ''' Party_Note1 to Party_Note10 each read one fixed column, T40 to T49, for the voucher's TRAN1
    ''' party; this one reads T40. The query does not use TMPDESCNO, so Party_NoteN returns the same
    ''' value as Party_Note with TMPDESCNO equal to N−1.
    ''' </summary>
    Public Function Party_Note1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim FIELDS As String
        Dim strDescription As String = ""
        Dim TSQL As String = "SELECT T40 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        FIELDS = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) Then
                strDescription = KP_DBFY_Rs(0).Value
            End If
        End If
        Party_Note1 = strDescription
    End Function
    ''' <summary>
    ''' Reads T41, the same value Party_Note gives for TMPDESCNO 1.
    ''' </summary>
    Public Function Party_Note2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim FIELDS As String
        Dim strDescription As String = ""
        Dim TSQL As String = "SELECT T41 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        FIELDS = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) Then
                strDescription = KP_DBFY_Rs(0).Value
            End If
        End If
        Party_Note2 = strDescription
    End Function
    Public Function Party_Note3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim FIELDS As String
        Dim strDescription As String = ""
        Dim TSQL As String = "SELECT T42 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        FIELDS = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) Then
                strDescription = KP_DBFY_Rs(0).Value
            End If
        End If
        Party_Note3 = strDescription
    End Function
    Public Function Party_Note4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim FIELDS As String
        Dim strDescription As String = ""
        Dim TSQL As String = "SELECT T43 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        FIELDS = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) Then
                strDescription = KP_DBFY_Rs(0).Value
            End If
        End If
        Party_Note4 = strDescription
    End Function
    ''' <summary>
    ''' Reads T44, the same value Party_Note gives for TMPDESCNO 4.
    ''' </summary>
    Public Function Party_Note5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim FIELDS As String
        Dim strDescription As String = ""
        Dim TSQL As String = "SELECT T44 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        FIELDS = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) Then
                strDescription = KP_DBFY_Rs(0).Value
            End If
        End If
        Party_Note5 = strDescription
    End Function
    Public Function Party_Note6(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim FIELDS As String
        Dim strDescription As String = ""
        Dim TSQL As String = "SELECT T45 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        FIELDS = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) Then
                strDescription = KP_DBFY_Rs(0).Value
            End If
        End If
        Party_Note6 = strDescription
    End Function
    Public Function Party_Note7(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim FIELDS As String
        Dim strDescription As String = ""
        Dim TSQL As String = "SELECT T46 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        FIELDS = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) Then
                strDescription = KP_DBFY_Rs(0).Value
            End If
        End If
        Party_Note7 = strDescription
    End Function
    Public Function Party_Note8(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim FIELDS As String
        Dim strDescription As String = ""
        Dim TSQL As String = "SELECT T47 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        FIELDS = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) Then
                strDescription = KP_DBFY_Rs(0).Value
            End If
        End If
        Party_Note8 = strDescription
    End Function
    Public Function Party_Note9(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim FIELDS As String
        Dim strDescription As String = ""
        Dim TSQL As String = "SELECT T48 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        FIELDS = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) Then
                strDescription = KP_DBFY_Rs(0).Value
            End If
        End If
        Party_Note9 = strDescription
    End Function
    ''' <summary>
    ''' Reads T49, the last of the ten note columns, the same value Party_Note gives for TMPDESCNO
    ''' 9.
    ''' </summary>
    Public Function Party_Note10(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim FIELDS As String
        Dim strDescription As String = ""
        Dim TSQL As String = "SELECT T49 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        FIELDS = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) Then
                strDescription = KP_DBFY_Rs(0).Value
            End If
        End If
        Party_Note10 = strDescription
    End Function

    ''' <summary>
    ''' Reads T40 for the TRAN2 account line with trantype 0 and the given srno, the same value
    ''' Account_Note gives for TMPDESCNO 0. It returns an empty string when there is no row or the
    ''' value is null.
    ''' </summary>
    Public Function Account_Note1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim FIELDS As String = ""
        Dim strDescription As String

        Dim TSQL() As String = {"SELECT T40 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=", TMPSRNO, " and  VCHCODE=", TMPVCHCODE, ") "}
        Dim tmpstr As String
        tmpstr = String.Concat(TSQL)
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpstr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        strDescription = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) Then
                FIELDS = KP_DBFY_Rs(0).Value
            End If
        End If
        Account_Note1 = FIELDS
    End Function

End Class
