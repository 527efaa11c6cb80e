' The lookup functions each return one text column of a MASTER1 row linked to a voucher, or an
' empty string when nothing is found or the value is null. Party_ functions find that row through
' V1 of the voucher's TRAN1 rows and ignore TMPSRNO. Account_ functions find it through
' mastercode1 of the voucher's TRAN2 rows with the given srno and trantype 0. City, State and
' Country lookups take one more hop: they read V21, V22 or V23 of that row as the CODE of a second
' MASTER1 row and return its NAME. Every lookup reuses the shared KP_DBFY_Rs recordset on
' KP_DBFY_Conn, closing it first if it is open, so calls must run one at a time and no caller can
' keep KP_DBFY_Rs open across them; Type_Of_Dealer runs no query.
Imports System.Data.SqlClient
Partial Public Class PrintFuntions


    ''' <summary>
    ''' Returns column t25 of the master on line TMPSRNO of voucher TMPVCHCODE. For TMPVCHCODE 500
    ''' and TMPSRNO 2, the query text ends with "srno=2 and VCHCODE=500) ".
    ''' </summary>
    Public Function Account_Shipping_Add_Line2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        ' The function's return variable is set to "" first, so every path that finds no usable
        ' value returns an empty string rather than Nothing.
        Account_Shipping_Add_Line2 = ""
        ' Both keys are Long, so they are concatenated as plain digits. IN is used because the
        ' subquery may yield several mastercode1 values if more than one TRAN2 row matches.
        STRSQL = "SELECT t25 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        ' State 1 is the ADO open state. Calling Open on a recordset that is already open raises
        ' an error, so a recordset left open by an earlier lookup is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' There is no ORDER BY, so if several MASTER1 rows match, the value read comes from
        ' whichever row the server returns first.
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        ' Fields(0) is read only when the recordset reports at least one row; otherwise the empty
        ' result stands.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A null column falls through and leaves the empty string. Any other value is
            ' converted to String on assignment.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Shipping_Add_Line2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function


    ''' <summary>
    ''' This is the same lookup as the t25 function on the same TRAN2 master row, but it returns
    ''' column t26.
    ''' </summary>
    Public Function Account_Shipping_Add_Line3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Account_Shipping_Add_Line3 = ""
        ' The line continuation only splits the literal. The double space it leaves before VCHCODE
        ' does not change the SQL.
        STRSQL = "SELECT t26 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and " & _
                                       " VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Shipping_Add_Line3 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function


    ''' <summary>
    ''' This reads t27 of the same master row. Together with the t25 and t26 functions, it gives
    ''' three neighbouring columns of one row, each fetched by a separate query.
    ''' </summary>
    Public Function Account_Shipping_Add_Line4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Account_Shipping_Add_Line4 = ""
        STRSQL = "SELECT t27 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Shipping_Add_Line4 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' TMPSRNO takes no part in this query; the master is chosen from TRAN1 by the voucher code
    ''' alone.
    ''' </summary>
    Public Function Party_Shipping_City(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Party_Shipping_City = ""
        ' The innermost subquery takes V1 of the voucher's TRAN1 rows, and the middle one reads
        ' V21 of that master. The outer query returns NAME where CODE equals that V21. Example: V1
        ' is 120 and row 120 has V21 = 45, so the NAME of row 45 is returned. A null V21, or one
        ' that matches no CODE, yields no rows and therefore "".
        STRSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V21 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Party_Shipping_City = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' This has the same two-hop shape as Party_Shipping_City but follows V23 instead of V21.
    ''' </summary>
    Public Function Party_Shipping_Country(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Party_Shipping_Country = ""
        STRSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V23 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Party_Shipping_Country = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' This follows V22. The city, state and country lookups differ only in which of V21, V22 and
    ''' V23 they follow.
    ''' </summary>
    Public Function Party_Shipping_State(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Party_Shipping_State = ""
        STRSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V22 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Party_Shipping_State = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' This is a single hop: column T31 of the master taken from TRAN1 V1, with TMPSRNO unused.
    ''' </summary>
    Public Function Party_Shipping_skype_Id(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Party_Shipping_skype_Id = ""
        STRSQL = "SELECT T31 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Party_Shipping_skype_Id = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' This reads the same T31 column as Party_Shipping_skype_Id, but from the master on TRAN2 line
    ''' TMPSRNO, so the two can return different values for one voucher.
    ''' </summary>
    Public Function Account_Shipping_skype_Id(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Account_Shipping_skype_Id = ""
        STRSQL = "SELECT T31 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and " & _
                                       " VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Shipping_skype_Id = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' This reads T28 of the TRAN1 master. Account_Shipping_Tel_Number reads the same column from
    ''' the TRAN2 line's master.
    ''' </summary>
    Public Function Party_Shipping_Tel_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Party_Shipping_Tel_Number = ""
        STRSQL = "SELECT T28 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Party_Shipping_Tel_Number = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' This reads T19 of the TRAN1 master. Account_Shipping_Mobile_Number reads T19 from the TRAN2
    ''' line's master.
    ''' </summary>
    Public Function Party_Shipping_Mobile_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Party_Shipping_Mobile_Number = ""
        STRSQL = "SELECT T19 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Party_Shipping_Mobile_Number = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function


    ''' <summary>
    ''' Two steps through V21 on the master of TRAN2 line TMPSRNO; returns the NAME of the row it
    ''' points to.
    ''' </summary>
    Public Function Account_Shipping_City(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Account_Shipping_City = ""
        ' The innermost subquery keeps only trantype 0 rows on line TMPSRNO of the voucher. A srno
        ' with no such row gives an empty result, not an error.
        STRSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V21 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and " & _
                                         " VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Shipping_City = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' This follows V23 of the TRAN2 line's master to a second MASTER1 row and returns its NAME,
    ''' mirroring Party_Shipping_Country.
    ''' </summary>
    Public Function Account_Shipping_Country(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Account_Shipping_Country = ""
        STRSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V23 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and " & _
                                         " VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Shipping_Country = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' This follows V22 of the TRAN2 line's master, mirroring Party_Shipping_State. A null V22
    ''' yields "".
    ''' </summary>
    Public Function Account_Shipping_State(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Account_Shipping_State = ""
        STRSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V22 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and " & _
                                         " VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Shipping_State = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' This reads T28 of the master on TRAN2 line TMPSRNO with trantype 0.
    ''' </summary>
    Public Function Account_Shipping_Tel_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Account_Shipping_Tel_Number = ""
        STRSQL = "SELECT T28 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and " & _
                                         " VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Shipping_Tel_Number = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' This reads T19 of the master on TRAN2 line TMPSRNO with trantype 0.
    ''' </summary>
    Public Function Account_Shipping_Mobile_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Account_Shipping_Mobile_Number = ""
        STRSQL = "SELECT T19 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and " & _
                                         " VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_Shipping_Mobile_Number = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' This reads T10 of the TRAN1 master for the voucher. Account_GSTNo reads T10 from the TRAN2
    ''' line's master instead.
    ''' </summary>
    Public Function Party_GSTNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Party_GSTNo = ""
        STRSQL = "SELECT T10 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Party_GSTNo = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads T10 of the master on TRAN2 line TMPSRNO with trantype 0.
    ''' </summary>
    Public Function Account_GSTNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Account_GSTNo = ""
        ' Rows on the same srno with any trantype other than 0 are not considered, even when they
        ' name a different master.
        STRSQL = "SELECT T10 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and " & _
                                         " VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_GSTNo = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' This reads T7 of the TRAN1 master. TMPSRNO is accepted only to match the signature of the
    ''' other functions.
    ''' </summary>
    Public Function Party_TINNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Party_TINNo = ""
        STRSQL = "SELECT T7 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Party_TINNo = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function


    ''' <summary>
    ''' This returns the same constant text for any arguments without querying, so unlike the
    ''' lookups it leaves KP_DBFY_Rs as it was.
    ''' </summary>
    Public Function Type_Of_Dealer(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Type_Of_Dealer = "Pending********"
    End Function
    ''' <summary>
    ''' This reads T7 of the master on TRAN2 line TMPSRNO, the Account_ counterpart of Party_TINNo.
    ''' </summary>
    Public Function Account_TINNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Account_TINNo = ""
        ' The conditions are written in a different order from the sibling queries, but they
        ' select the same TRAN2 rows.
        STRSQL = "SELECT T7 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE srno=" & TMPSRNO & " and trantype=0 and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_TINNo = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function


    ''' <summary>
    ''' This reads T1 of the TRAN1 master for the voucher, ignoring TMPSRNO.
    ''' </summary>
    Public Function Party_AadharNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Party_AadharNo = ""
        STRSQL = "SELECT T1 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Party_AadharNo = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function


    ''' <summary>
    ''' This reads T1 of the master on TRAN2 line TMPSRNO with trantype 0.
    ''' </summary>
    Public Function Account_AadharNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Account_AadharNo = ""
        ' VCHCODE and srno appear in the opposite order here; the selected rows are the same as in
        ' the other Account_ queries.
        STRSQL = "SELECT T1 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and VCHCODE=" & TMPVCHCODE & " and srno=" & TMPSRNO & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Account_AadharNo = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function


    ''' <summary>
    ''' This reads T11 of the TRAN1 master. Unlike most columns here, it has no Account_ counterpart
    ''' reading from TRAN2.
    ''' </summary>
    Public Function Party_IEC_Code(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim STRSQL2 As String
        Dim TMPARDESC As String
        Dim STRSQL As String
        Party_IEC_Code = ""
        STRSQL = "SELECT T11 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(STRSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        TMPARDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Party_IEC_Code = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function


End Class
