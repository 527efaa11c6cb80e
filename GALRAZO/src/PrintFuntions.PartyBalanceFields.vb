' Produces display strings for a voucher: the balance of its party or of one of its account rows,
' as a two-decimal amount with Dr or Cr or as words, plus single fields read from MASTER1 and
' masteropening. Each method builds an SQL string from the voucher code and serial number and runs
' it through the shared KP_DBFY_Rs recordset on KP_DBFY_Conn. Party methods reach the ledger
' through V1 in TRAN1, and Account methods through mastercode1 in the TRAN2 row with trantype 0
' and the given srno. Balance methods pass the ledger code and date to GetAccountBalance or
' GetAccountPrevBalance and format the result with NumToWords. Every method reuses the one
' recordset, so each call replaces what the last one left there, and each returns an empty string
' when no row or a null value comes back.
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Gets the balance of the account on the voucher's trantype 0 row with the given srno, passing
    ''' 0 as the third argument to GetAccountBalance, and spells the amount in words.
    ''' </summary>
    Public Function Account_Balance_In_Words(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MsgStr As String = ""
        Dim Qry As String = "SELECT mastercode1,dated FROM TRAN2 WHERE trantype=0 and  VCHCODE=" & TMPVCHCODE & " and srno=" & TMPSRNO & " "
        Dim AccBal As Double
        ' State 1 is the ADO open state; ADO raises an error when Open is called on an already
        ' open recordset, and the recordset is shared by every method here. Cursor type 2 is
        ' dynamic and lock type 3 is optimistic.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Both columns must be non-null to go on to the balance lookup.
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True And Not IsDBNull(KP_DBFY_Rs(1).Value) = True Then
                AccBal = GetAccountBalance(KP_DBFY_Rs(0).Value, KP_DBFY_Rs(1).Value, 0)
                ' The sign is dropped before conversion, so a balance of -2500 and one of 2500
                ' produce the same words.
                If AccBal < 0 Then
                    MsgStr = NumToWords.AmtInWord(AccBal * -1)
                Else
                    MsgStr = NumToWords.AmtInWord(AccBal)
                End If
            End If
        End If
        Return MsgStr
    End Function
    ''' <summary>
    ''' Unlike the Account methods, this also passes the voucher code from the third column to
    ''' GetAccountPrevBalance, along with the ledger and the date.
    ''' </summary>
    Public Function Party_Previous_Balance(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MsgStr As String = ""
        Dim Qry As String = "SELECT  V1,dated,VCHCODE FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & " "
        Dim AccBal As Double
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True And Not IsDBNull(KP_DBFY_Rs(1).Value) = True Then
                AccBal = GetAccountPrevBalance(KP_DBFY_Rs(0).Value, KP_DBFY_Rs(1).Value, KP_DBFY_Rs(2).Value, 0)
                ' The sign picks the suffix. A balance of -1500.5 becomes KPCurrencyFormat(1500.5,
                ' 2) followed by " Dr", while 1500.5 or exactly 0 gets " Cr".
                If AccBal < 0 Then
                    MsgStr = NumToWords.KPCurrencyFormat((AccBal * -1), 2) & " Dr"
                Else
                    MsgStr = NumToWords.KPCurrencyFormat(AccBal, 2) & " Cr"
                End If
            End If
        End If
        Return MsgStr
    End Function
    ''' <summary>
    ''' Same lookup as Party_Previous_Balance, but only the absolute value is spelled out, so the
    ''' result does not show whether the balance is Dr or Cr.
    ''' </summary>
    Public Function Party_Previous_Balance_In_Words(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MsgStr As String = ""
        Dim Qry As String = "SELECT  V1,dated,VCHCODE FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & " "
        Dim AccBal As Double
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True And Not IsDBNull(KP_DBFY_Rs(1).Value) = True Then
                AccBal = GetAccountPrevBalance(KP_DBFY_Rs(0).Value, KP_DBFY_Rs(1).Value, KP_DBFY_Rs(2).Value, 0)
                If AccBal < 0 Then
                    MsgStr = NumToWords.AmtInWord(AccBal * -1)
                Else
                    MsgStr = NumToWords.AmtInWord(AccBal)
                End If
            End If
        End If
        Return MsgStr
    End Function

    ''' <summary>
    ''' Reads the same TRAN2 row as Account_Balance_In_Words and calls GetAccountBalance. It then
    ''' formats the result like Party_Previous_Balance, with two decimals and a Dr suffix for
    ''' negative balances or a Cr suffix otherwise.
    ''' </summary>
    Public Function Account_Previous_Balance(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MsgStr As String = ""
        Dim Qry As String = "SELECT  mastercode1,dated FROM TRAN2  WHERE trantype=0 and srno=" & TMPSRNO & "  and VCHCODE=" & TMPVCHCODE & " "
        Dim AccBal As Double
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True And Not IsDBNull(KP_DBFY_Rs(1).Value) = True Then
                AccBal = GetAccountBalance(KP_DBFY_Rs(0).Value, KP_DBFY_Rs(1).Value, 0)
                If AccBal < 0 Then
                    MsgStr = NumToWords.KPCurrencyFormat((AccBal * -1), 2) & " Dr"
                Else
                    MsgStr = NumToWords.KPCurrencyFormat(AccBal, 2) & " Cr"
                End If
            End If
        End If
        Return MsgStr
    End Function
    ''' <summary>
    ''' Same query and balance call as Account_Previous_Balance, with the absolute amount given in
    ''' words instead of figures.
    ''' </summary>
    Public Function Account_Previous_Balance_In_Words(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MsgStr As String = ""
        Dim Qry As String = "SELECT  mastercode1,dated FROM TRAN2  WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & " "
        Dim AccBal As Double
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True And Not IsDBNull(KP_DBFY_Rs(1).Value) = True Then
                AccBal = GetAccountBalance(KP_DBFY_Rs(0).Value, KP_DBFY_Rs(1).Value, 0)
                If AccBal < 0 Then
                    MsgStr = NumToWords.AmtInWord(AccBal * -1)
                Else
                    MsgStr = NumToWords.AmtInWord(AccBal)
                End If
            End If
        End If
        Return MsgStr
    End Function
    Public Function Party_DLNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MsgStr As String = ""
        ' The IN subquery can match more than one MASTER1 row, but only the first returned row's
        ' T33 is read.
        Dim Qry As String = "SELECT T33 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        MsgStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True Then
                ' The field value is converted to String on assignment. The null check above
                ' leaves the result empty rather than letting a DBNull reach this line.
                MsgStr = KP_DBFY_Rs(0).Value
            End If
        End If
        Return MsgStr
    End Function


    Public Function Account_DLNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPActMain As String = "", TMPAct As String = ""
        ' Same shape as Party_DLNo, but the code comes from the trantype 0 TRAN2 row that matches
        ' both srno and VCHCODE.
        Dim Qry As String = "SELECT T33 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        TMPAct = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True Then
                TMPActMain = KP_DBFY_Rs(0).Value
            End If
        End If
        Return TMPActMain
    End Function
    Public Function Party_DLNo2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MsgStr As String = ""
        ' Identical to Party_DLNo except that column T34 is read.
        Dim Qry As String = "SELECT T34 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        MsgStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True Then
                MsgStr = KP_DBFY_Rs(0).Value
            End If
        End If
        Return MsgStr
    End Function


    Public Function Account_DLNo2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPActMain As String = "", TMPAct As String = ""
        ' Identical to Account_DLNo except that column T34 is read.
        Dim Qry As String = "SELECT T34 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        TMPAct = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True Then
                TMPActMain = KP_DBFY_Rs(0).Value
            End If
        End If
        Return TMPActMain
    End Function

    Public Function Party_State_Code(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MsgStr As String = ""
        ' Two hops: the party's MASTER1 row supplies V19, and the MASTER1 row whose CODE equals
        ' that V19 supplies v2.
        Dim Qry As String = "select v2 from master1 where code in (SELECT V19 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & "))"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        MsgStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True Then
                ' Pads by numeric value: a stored 7 gives "07" and 27 stays "27". A v2 that is not
                ' numeric makes CDbl throw instead of returning.
                If CDbl(KP_DBFY_Rs(0).Value) < 10 Then
                    MsgStr = "0" & KP_DBFY_Rs(0).Value
                Else
                    MsgStr = KP_DBFY_Rs(0).Value
                End If
            End If
        End If
        Return MsgStr
    End Function
    Public Function Account_State_Code(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPActst As String = "", TMPActstt As String = ""
        ' Same two-hop lookup as Party_State_Code, starting from the account's TRAN2 row instead
        ' of the TRAN1 party.
        Dim Qry As String = "select v2 from master1 where code in (SELECT V19 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE srno=" & TMPSRNO & " and trantype=0 and VCHCODE=" & TMPVCHCODE & "))"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        TMPActstt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True Then
                ' Pads by text length instead of numeric value: "7" becomes "07", and any value of
                ' two or more characters, numeric or not, is returned unchanged.
                If Len(CStr(KP_DBFY_Rs(0).Value)) < 2 Then
                    TMPActst = "0" & KP_DBFY_Rs(0).Value
                Else
                    TMPActst = KP_DBFY_Rs(0).Value
                End If
            End If
        End If
        Return TMPActst
    End Function
    Public Function Party_Type_of_Dealer_GST(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MsgStr As String = ""
        ' Reads V11 of the party's MASTER1 row, first row only.
        Dim Qry As String = "SELECT V11 FROM MASTER1 WHERE CODE IN (SELECT V1 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        MsgStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True Then
                MsgStr = KP_DBFY_Rs(0).Value
            End If
        End If
        Return MsgStr
    End Function
    Public Function Account_Type_of_Dealer_GST(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPActTyp As String = "", TMPActTypp As String = ""
        ' Reads V11 of the account's MASTER1 row, first row only.
        Dim Qry As String = "SELECT V11 FROM MASTER1 WHERE CODE IN (SELECT mastercode1 FROM TRAN2 WHERE srno=" & TMPSRNO & " and trantype=0 and VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        TMPActTypp = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True Then
                TMPActTyp = KP_DBFY_Rs(0).Value
            End If
        End If
        Return TMPActTyp
    End Function
    ''' <summary>
    ''' Uses the same ledger and date lookup as the other party methods but calls GetAccountBalance,
    ''' not GetAccountPrevBalance, and passes no voucher code.
    ''' </summary>
    Public Function Party_Credit_Balance_Available(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MsgStr As String = ""
        Dim Qry As String = "SELECT  V1,dated FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & " "
        Dim AccBal As Double
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True And Not IsDBNull(KP_DBFY_Rs(1).Value) = True Then
                AccBal = GetAccountBalance(KP_DBFY_Rs(0).Value, KP_DBFY_Rs(1).Value, 0)
                ' Only a strictly positive balance produces text. For example, 800 gives the
                ' formatted amount followed by " Cr.", while zero or a negative balance returns an
                ' empty string. The suffix here ends with a period, unlike " Cr" elsewhere.
                If AccBal > 0 Then
                    MsgStr = NumToWords.KPCurrencyFormat(AccBal, 2) & " Cr."
                End If
            End If
        End If
        Return MsgStr
    End Function
    Public Function Account_Credit_Balance_Available(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim MsgStr As String = ""
        ' Account counterpart of Party_Credit_Balance_Available. It keeps the same rule that only
        ' a positive balance yields text.
        Dim Qry As String = "SELECT  mastercode1,dated FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & " "
        Dim AccBal As Double
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True And Not IsDBNull(KP_DBFY_Rs(1).Value) = True Then
                AccBal = GetAccountBalance(KP_DBFY_Rs(0).Value, KP_DBFY_Rs(1).Value, 0)
                If AccBal > 0 Then
                    MsgStr = NumToWords.KPCurrencyFormat(AccBal, 2) & " Cr."
                End If
            End If
        End If
        Return MsgStr
    End Function
    Public Function Due_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPduedate As String = "", TMPduedatee As String = ""
        ' TOP 1 limits the result to a single masteropening row even when several match the
        ' voucher code and srno.
        Dim Qry As String = "SELECT top 1 duedate FROM masteropening WHERE VCHCODE=" & TMPVCHCODE & " and srno=" & TMPSRNO & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        TMPduedatee = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True Then
                ' The "dd-MM-yyyy" pattern gives a two-digit day and month and a four-digit year,
                ' joined by hyphens.
                TMPduedate = Format(KP_DBFY_Rs(0).Value, "dd-MM-yyyy")
            End If
        End If
        Return TMPduedate
    End Function
    Public Function Bill_By_Bill_ReferanceNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPrefno As String = "", TMPrefnoo As String = ""
        ' Same single-row masteropening lookup as Due_Date. Here refno is returned as stored,
        ' without formatting.
        Dim Qry As String = "SELECT top 1 refno FROM masteropening WHERE VCHCODE=" & TMPVCHCODE & " and srno=" & TMPSRNO & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(Qry, KP_DBFY_Conn, 2, 3)
        TMPrefnoo = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs(0).Value) = True Then
                TMPrefno = KP_DBFY_Rs(0).Value
            End If
        End If
        Return TMPrefno
    End Function
End Class
