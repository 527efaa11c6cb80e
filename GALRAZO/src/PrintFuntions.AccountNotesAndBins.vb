' Builds single text values for printed vouchers by querying the database through one shared ADODB
' recordset, KP_DBFY_Rs, on the connection KP_DBFY_Conn. Each function assembles a SQL string from
' a voucher code and a serial number, closes the shared recordset if it is open, reopens it on the
' new query and returns the first column of the current row, or a default when nothing usable
' comes back. Account lookups reach a MASTER1 record through the type-0 TRAN2 row at the given
' serial number. Party lookups go through the V1 column of TRAN1 for the whole voucher, and bin
' lookups read MASTERBINITEM. Because every call reuses the same recordset, calling any of these
' functions closes whatever another one had open.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns column T41 of the MASTER1 record whose code is the mastercode1 on the type-0 TRAN2
    ''' row for this voucher and serial. It returns an empty string when no row comes back or the
    ''' value is DBNull.
    ''' </summary>
    Public Function Account_Note2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Account_Note2 = ""
        Dim QRY, ST As String
        Dim TMPSTR(4) As String

        ' The query is built from five pieces, and the Long arguments become digits by implicit
        ' conversion. For serial 3 on voucher 120 the text is "SELECT T41 ... WHERE trantype=0 and
        ' srno=3 and  VCHCODE=120) ".
        TMPSTR(0) = "SELECT T41 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno="
        TMPSTR(1) = TMPSRNO
        TMPSTR(2) = " and  VCHCODE="
        TMPSTR(3) = TMPVCHCODE
        TMPSTR(4) = ") "
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4)


        ' State 1 is adStateOpen. The shared recordset has to be closed first because ADODB raises
        ' an error when Open is called on a recordset that is already open.
        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        ' Only the current row is read, so if the IN subquery matches several masters the others
        ' are ignored. The outer query has no ORDER BY, so the SQL does not fix which one comes
        ' first.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Assigning the field to the String result converts it implicitly, so a numeric
                ' column value comes back as its text.
                Account_Note2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Same lookup path as Account_Note2, but on column T42. Each Account_NoteN reads column
    ''' T(39+N), so Account_Note5 reads T44.
    ''' </summary>
    Public Function Account_Note3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Account_Note3 = ""
        Dim QRY, ST As String
        Dim TMPSTR(4) As String

        TMPSTR(0) = "SELECT T42 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno="
        TMPSTR(1) = TMPSRNO
        TMPSTR(2) = " and  VCHCODE="
        TMPSTR(3) = TMPVCHCODE
        TMPSTR(4) = ") "
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4)


        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        ' An empty result means either that no TRAN2 row matched or that T42 is null, and the
        ' caller cannot tell which.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Note3 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Reads column T43 for the master on the type-0 TRAN2 row at the given serial.
    ''' </summary>
    Public Function Account_Note4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Account_Note4 = ""
        Dim QRY, ST As String
        Dim TMPSTR(4) As String

        TMPSTR(0) = "SELECT T43 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno="
        TMPSTR(1) = TMPSRNO
        TMPSTR(2) = " and  VCHCODE="
        TMPSTR(3) = TMPVCHCODE
        TMPSTR(4) = ") "
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4)


        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Note4 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Reads column T44 through the same TRAN2 path; for serial 2 on voucher 55 the subquery filter
    ''' is srno=2 and VCHCODE=55.
    ''' </summary>
    Public Function Account_Note5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Account_Note5 = ""
        Dim QRY, ST As String
        Dim TMPSTR(4) As String

        TMPSTR(0) = "SELECT T44 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno="
        TMPSTR(1) = TMPSRNO
        TMPSTR(2) = " and  VCHCODE="
        TMPSTR(3) = TMPVCHCODE
        TMPSTR(4) = ") "
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4)


        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Note5 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Reads column T45 for the line-level master, and returns an empty string when the value is
    ''' absent or null.
    ''' </summary>
    Public Function Account_Note6(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Account_Note6 = ""
        Dim QRY, ST As String
        Dim TMPSTR(4) As String

        TMPSTR(0) = "SELECT T45 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno="
        TMPSTR(1) = TMPSRNO
        TMPSTR(2) = " and  VCHCODE="
        TMPSTR(3) = TMPVCHCODE
        TMPSTR(4) = ") "
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4)


        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Note6 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Reads column T46 for the master named on the type-0 TRAN2 row.
    ''' </summary>
    Public Function Account_Note7(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Account_Note7 = ""
        Dim QRY, ST As String
        Dim TMPSTR(4) As String

        TMPSTR(0) = "SELECT T46 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno="
        TMPSTR(1) = TMPSRNO
        TMPSTR(2) = " and  VCHCODE="
        TMPSTR(3) = TMPVCHCODE
        TMPSTR(4) = ") "
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4)


        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Note7 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Reads column T47 for the master named on the type-0 TRAN2 row.
    ''' </summary>
    Public Function Account_Note8(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Account_Note8 = ""
        Dim QRY, ST As String
        Dim TMPSTR(4) As String

        TMPSTR(0) = "SELECT T47 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno="
        TMPSTR(1) = TMPSRNO
        TMPSTR(2) = " and  VCHCODE="
        TMPSTR(3) = TMPVCHCODE
        TMPSTR(4) = ") "
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4)


        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Note8 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Reads column T48 for the master named on the type-0 TRAN2 row.
    ''' </summary>
    Public Function Account_Note9(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Account_Note9 = ""
        Dim QRY, ST As String
        Dim TMPSTR(4) As String

        TMPSTR(0) = "SELECT T48 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno="
        TMPSTR(1) = TMPSRNO
        TMPSTR(2) = " and  VCHCODE="
        TMPSTR(3) = TMPVCHCODE
        TMPSTR(4) = ") "
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4)


        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Note9 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Reads column T49. Its query text has one space before VCHCODE instead of two, which SQL
    ''' treats the same way.
    ''' </summary>
    Public Function Account_Note10(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Account_Note10 = ""
        Dim QRY, ST As String
        Dim TMPSTR(4) As String

        TMPSTR(0) = "SELECT T49 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno="
        TMPSTR(1) = TMPSRNO
        TMPSTR(2) = " and VCHCODE="
        TMPSTR(3) = TMPVCHCODE
        TMPSTR(4) = ") "
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4)


        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Note10 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Reads column v6 from the TRAN2 row of type 2 for this voucher and serial, rather than the
    ''' type-0 row the account lookups use. The value is passed through KPCurrencyFormat with the
    ''' argument 2 instead of being returned raw, and an empty string is returned when the value is
    ''' absent or null.
    ''' </summary>
    Public Function BS_Operated_On(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        BS_Operated_On = ""
        Dim QRY, ST As String
        Dim TMPSTR(4) As String

        ' For voucher 120 and serial 3 the query reads "select v6 from tran2 where vchcode=120 and
        ' srno=3 and trantype=2 ".
        TMPSTR(0) = "select v6 from tran2 where vchcode="
        TMPSTR(1) = TMPVCHCODE
        TMPSTR(2) = " and srno="
        TMPSTR(3) = TMPSRNO
        TMPSTR(4) = " and trantype=2 "
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4)


        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                BS_Operated_On = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If

    End Function
    ''' <summary>
    ''' Reads column T71 of the MASTER1 record named by V1 on the voucher's TRAN1 row. The query
    ''' uses only the voucher code, so every serial of one voucher yields the same value.
    ''' </summary>
    Public Function Party_PIN_Code(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_PIN_Code = ""
        Dim QRY, ST As String

        QRY = "SELECT T71 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Party_PIN_Code = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Reads the same column T71 as Party_PIN_Code, but for the master named on the type-0 TRAN2
    ''' row at the given serial. Different lines of one voucher can therefore give different
    ''' results.
    ''' </summary>
    Public Function Account_PIN_Code(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_PIN_Code = ""
        Dim QRY, ST As String
        Dim TMPSTR(4) As String

        TMPSTR(0) = "SELECT T71 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno="
        TMPSTR(1) = TMPSRNO
        TMPSTR(2) = "  and VCHCODE="
        TMPSTR(3) = TMPVCHCODE
        TMPSTR(4) = ") "
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4)


        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_PIN_Code = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function
    ''' <summary>
    ''' Reads column T16 of the voucher-level master found through TRAN1.V1, keyed by the voucher
    ''' code alone.
    ''' </summary>
    Public Function Party_Transport(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Transport = ""
        Dim QRY, ST As String

        QRY = "SELECT T16 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Party_Transport = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads column T16 for the line-level master. The WHERE terms are written in a different order
    ''' (srno, then trantype, then VCHCODE), but they select the same type-0 TRAN2 row as the other
    ''' account lookups.
    ''' </summary>
    Public Function Account_Transport(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Transport = ""
        Dim QRY, ST As String
        Dim TMPSTR(4) As String

        TMPSTR(0) = "SELECT T16 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE srno="
        TMPSTR(1) = TMPSRNO
        TMPSTR(2) = " and trantype=0 and VCHCODE="
        TMPSTR(3) = TMPVCHCODE
        TMPSTR(4) = ") "
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4)


        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Transport = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function

    ''' <summary>
    ''' Reads column T13 of the voucher-level master reached through TRAN1.V1.
    ''' </summary>
    Public Function Party_Station_of_Delivery(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Station_of_Delivery = ""
        Dim QRY, ST As String

        QRY = "SELECT T13 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Party_Station_of_Delivery = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Reads column T13 of the master on the type-0 TRAN2 row for the given serial, the line-level
    ''' counterpart of Party_Station_of_Delivery.
    ''' </summary>
    Public Function Account_Station_of_Delivery(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Station_of_Delivery = ""
        Dim QRY, ST As String
        Dim TMPSTR(4) As String

        TMPSTR(0) = "SELECT T13 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno="
        TMPSTR(1) = TMPSRNO
        TMPSTR(2) = " and VCHCODE="
        TMPSTR(3) = TMPVCHCODE
        TMPSTR(4) = ") "
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4)


        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Station_of_Delivery = KP_DBFY_Rs.Fields(0).Value
            End If
        End If

    End Function

    ''' <summary>
    ''' Runs exactly the same query as Party_Station_of_Delivery, so both return the same text for a
    ''' voucher; if one query changes, the two results diverge.
    ''' </summary>
    Public Function Station(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Station = ""
        Dim QRY, ST As String

        QRY = "SELECT T13 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Station = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the NAME of the master whose code is mastercode2 on a MASTERBINITEM row for this
    ''' voucher and serial (mcsrno). That row's mastercode1 must equal TRAN1.V2 of the same voucher,
    ''' and top 1 with order by srno takes the row with the lowest srno.
    ''' </summary>
    Public Function Source_Bin_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' The default is a single space, not an empty string, so when no bin is found the caller
        ' still receives one blank character.
        Source_Bin_Name = " "
        Dim QRY, ST As String
        Dim TMPSTR(6) As String

        ' The voucher code is inserted twice: once to filter MASTERBINITEM and once inside the
        ' nested TRAN1 subquery. For voucher 120 and serial 3 the text ends "vchcode=120 and
        ' mcsrno =3 and  mastercode1 in ( select v2 from tran1 where vchcode=120) order by srno)
        ' ".
        TMPSTR(0) = "select name as SourceBin from master1 where code in (select top 1 mastercode2 from masterbinitem where vchcode="
        TMPSTR(1) = TMPVCHCODE
        TMPSTR(2) = " and mcsrno ="
        TMPSTR(3) = TMPSRNO
        TMPSTR(4) = " and  mastercode1 in ( select v2 from tran1 where vchcode="
        TMPSTR(5) = TMPVCHCODE
        TMPSTR(6) = ") order by srno) "
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4) & TMPSTR(5) & TMPSTR(6)
        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Source_Bin_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the NAME of the master whose code is the TargetBin on the lowest-srno MASTERBINITEM
    ''' row for this voucher and serial. Unlike Source_Bin_Name, it does not restrict mastercode1 to
    ''' TRAN1.V2, so any item row at that serial qualifies.
    ''' </summary>
    Public Function Target_Bin_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Target_Bin_Name = " "
        Dim QRY, ST As String
        Dim TMPSTR(4) As String

        TMPSTR(0) = "select name as tBin from master1 where code in (select top 1 TargetBin  from masterbinitem where mcsrno ="
        TMPSTR(1) = TMPSRNO
        TMPSTR(2) = " and VchCode="
        TMPSTR(3) = TMPVCHCODE
        TMPSTR(4) = " order by srno)"
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4)
        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Target_Bin_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Collects the names of all masters whose codes appear as MasterCode2 on MASTERBINITEM rows
    ''' for this voucher and serial, instead of stopping at the first one.
    ''' </summary>
    Public Function Bin_Name_Continues(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bin_Name_Continues = " "
        Dim QRY, ST As String
        Dim TMPSTR(4) As String

        TMPSTR(0) = "select name as Bin from master1 where code in (select MasterCode2  from masterbinitem where mcsrno ="
        TMPSTR(1) = TMPSRNO
        TMPSTR(2) = " and VchCode="
        TMPSTR(3) = TMPVCHCODE
        TMPSTR(4) = " order by srno) "
        QRY = TMPSTR(0) & TMPSTR(1) & TMPSTR(2) & TMPSTR(3) & TMPSTR(4)
        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        ' Each non-null name is appended followed by vbCrLf, so the result keeps the leading space
        ' from the default and ends with a line break. Bins named A and B give " A" CRLF "B" CRLF,
        ' and null names are skipped without adding a blank line.
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    Bin_Name_Continues = Bin_Name_Continues & KP_DBFY_Rs.Fields(0).Value & vbCrLf
                End If
                ' MoveNext runs for every row, null or not, which is what lets the loop reach EOF.
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
    End Function
    ''' <summary>
    ''' Returns the NAME of the MASTER1 record found through TRAN1.V1, the same master whose columns
    ''' the Party lookups read. It returns a single space when nothing is found or the name is null.
    ''' </summary>
    Public Function Target_Location_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Target_Location_Name = " "
        Dim QRY, ST As String

        QRY = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State() = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(QRY, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ST = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Target_Location_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
End Class
