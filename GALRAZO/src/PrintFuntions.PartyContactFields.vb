' Fetches single text fields of a MASTER1 record for printing, each function running one SQL query
' through the shared KP_DBFY_Rs recordset on KP_DBFY_Conn. Party_ functions reach the master row
' through TRAN1.V1 of the voucher, while Account_ functions reach it through TRAN2.mastercode1 of
' the line with the given srno and trantype 0. City, State and Country go one step further: they
' read V18, V19 or V20 of that row as a code and return NAME of the MASTER1 row it points to.
' Every function closes the recordset if it is open, reopens it, and returns the first row's first
' field, or an empty string when no row comes back or the value is DBNull. Because all of them
' share one recordset, each call discards whatever it held before, so callers must finish with its
' previous rows first.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Two-hop lookup: TRAN2 gives the account code for line TMPSRNO of voucher TMPVCHCODE, that
    ''' MASTER1 row gives V18, and the MASTER1 row whose CODE equals V18 supplies NAME. With
    ''' TMPVCHCODE=105 and TMPSRNO=2 the innermost filter reads srno=2 and trantype=0 and
    ''' VCHCODE=105.
    ''' </summary>
    Function Account_City(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Default result, kept when the query finds no row or a null NAME.
        Account_City = ""
        Dim strSQL As String, Temp As String
        ' Both arguments are Long, so concatenation yields plain digits; IN accepts several
        ' matches, and with no ORDER BY whichever row comes first is the one used.
        strSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V18 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE srno=" & TMPSRNO & " and trantype=0 and VCHCODE=" & TMPVCHCODE & ")) "
        ' State 1 is the ADO open state; the recordset must be closed before Open can run a new
        ' query on it.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' Cursor type 2 and lock type 3 are the ADO dynamic cursor and optimistic locking values,
        ' used the same way by every function in this file.
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        ' Only Fields(0) of the current, first row is read; any further rows are ignored.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A DBNull is skipped so the empty default stands; otherwise the value is converted to
            ' String on assignment.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Account_City = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Same two-hop pattern as Account_City, but it starts from TRAN1.V1 of the voucher and follows
    ''' V20; only TMPVCHCODE shapes the query.
    ''' </summary>
    Function Party_Country(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Country = ""

        Dim strSQL As String, Temp As String
        ' If TRAN1 holds more than one row for the voucher, every V1 joins the IN list and the
        ' first NAME returned wins.
        strSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V20 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Party_Country = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Account-side twin of Party_Country: the TRAN2 line chosen by trantype 0, TMPSRNO and
    ''' TMPVCHCODE gives the master code, whose V20 points to the MASTER1 row whose NAME is
    ''' returned.
    ''' </summary>
    Function Account_Country(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Country = ""
        Dim strSQL As String, Temp As String
        strSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V20 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2  WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Account_Country = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Follows V19 instead of V20, otherwise matching Party_Country step for step.
    ''' </summary>
    Function Party_State(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_State = ""
        Dim strSQL As String, Temp As String
        strSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V19 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Party_State = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Pairs with Party_State the way Account_Country pairs with Party_Country, reading V19 of the
    ''' account's master row for line TMPSRNO.
    ''' </summary>
    Function Account_State(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_State = ""
        Dim strSQL As String, Temp As String
        strSQL = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT V19 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE srno=" & TMPSRNO & " and trantype=0 and VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Account_State = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Single-hop lookup: returns column T14 straight from the voucher party's MASTER1 row, with no
    ''' second join through NAME.
    ''' </summary>
    Function Party_Tel_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Tel_Number = ""
        Dim strSQL As String, Temp As String
        strSQL = "SELECT T14 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Party_Tel_Number = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Reads T14 of the master row named by the TRAN2 line; a voucher with no trantype 0 line at
    ''' that srno gives an empty string.
    ''' </summary>
    Function Account_Tel_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Tel_Number = ""
        Dim strSQL As String, Temp As String
        strSQL = "SELECT T14 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE srno=" & TMPSRNO & " and trantype=0 and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Account_Tel_Number = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Like Party_Tel_Number, but it reads T18 of the party's MASTER1 row.
    ''' </summary>
    Function Party_Mobile_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Mobile_Number = ""
        Dim strSQL As String, Temp As String
        strSQL = "SELECT T18 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Party_Mobile_Number = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Account counterpart of Party_Mobile_Number, reading T18 through the TRAN2 line rather than
    ''' TRAN1.
    ''' </summary>
    Function Account_Mobile_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Mobile_Number = ""
        Dim strSQL As String, Temp As String
        strSQL = "SELECT T18 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE srno=" & TMPSRNO & " and trantype=0 and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Account_Mobile_Number = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Returns T6 of the voucher party's MASTER1 row, or an empty string on no row or null.
    ''' </summary>
    Function Party_Contact_Person(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Contact_Person = ""
        Dim strSQL As String, Temp As String
        strSQL = "SELECT T6 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Party_Contact_Person = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Returns T6 of the account row for line TMPSRNO; the trantype=0 filter limits which TRAN2
    ''' rows can supply the code.
    ''' </summary>
    Function Account_Contact_Person(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Contact_Person = ""
        Dim strSQL As String, Temp As String
        strSQL = "SELECT T6 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Account_Contact_Person = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Returns T8 of the voucher party's MASTER1 row.
    ''' </summary>
    Function Party_Email(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Email = ""
        Dim strSQL As String, Temp As String
        strSQL = "SELECT T8 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Party_Email = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Returns T8 of the account row reached through TRAN2 with trantype 0.
    ''' </summary>
    Function Account_Email(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Email = ""
        Dim strSQL As String, Temp As String
        strSQL = "SELECT T8 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Account_Email = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Reads V24 as text; unlike V18 to V20 in the city, state and country lookups, it is returned
    ''' directly instead of being used as a code into MASTER1.
    ''' </summary>
    Function Party_SkypeID(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_SkypeID = ""
        Dim strSQL As String, Temp As String
        strSQL = "SELECT V24 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Party_SkypeID = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Account counterpart of Party_SkypeID, reading V24 of the TRAN2 line's master row.
    ''' </summary>
    Function Account_SkypeID(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_SkypeID = ""
        Dim strSQL As String, Temp As String
        strSQL = "SELECT V24 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Account_SkypeID = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Returns T21 of the voucher party's MASTER1 row.
    ''' </summary>
    Function Party_Website(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Website = ""

        Dim strSQL As String, Temp As String
        strSQL = "SELECT T21 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Party_Website = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Returns T21 of the account row for line TMPSRNO of the voucher.
    ''' </summary>
    Function Account_Website(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Website = ""

        Dim strSQL As String, Temp As String
        strSQL = "SELECT T21 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE srno=" & TMPSRNO & " and trantype=0 and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Account_Website = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' First of four party shipping lines, read from t24; lines two to four come from t25, t26 and
    ''' t27 with the same TRAN1-based query.
    ''' </summary>
    Function Party_Shipping_Add_Line1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Shipping_Add_Line1 = ""

        Dim strSQL As String, Temp As String
        strSQL = "SELECT t24 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Party_Shipping_Add_Line1 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Second party shipping line, column t25.
    ''' </summary>
    Function Party_Shipping_Add_Line2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Shipping_Add_Line2 = ""

        Dim strSQL As String, Temp As String
        strSQL = "SELECT t25 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Party_Shipping_Add_Line2 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Third party shipping line, column t26.
    ''' </summary>
    Function Party_Shipping_Add_Line3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Shipping_Add_Line3 = ""

        Dim strSQL As String, Temp As String
        strSQL = "SELECT t26 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Party_Shipping_Add_Line3 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Fourth party shipping line, column t27.
    ''' </summary>
    Function Party_Shipping_Add_Line4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Shipping_Add_Line4 = ""

        Dim strSQL As String, Temp As String
        strSQL = "SELECT t27 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Party_Shipping_Add_Line4 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Reads t24 from the account row chosen by trantype 0, TMPSRNO and TMPVCHCODE, so it can
    ''' differ from Party_Shipping_Add_Line1 when that line's account is not the voucher party.
    ''' </summary>
    Function Account_Shipping_Add_Line1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Shipping_Add_Line1 = ""

        Dim strSQL As String, Temp As String
        strSQL = "SELECT t24 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strSQL, KP_DBFY_Conn, 2, 3)

        Temp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' As in every function in this file, the recordset stays open on this result after
            ' returning.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then Account_Shipping_Add_Line1 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
End Class
