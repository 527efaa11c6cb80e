' Looks up a voucher's payment-settlement amounts, account names and narrations, and the names of
' master records, and returns each as a string for printing. Every function builds a SQL string
' from its arguments, closes the shared KP_DBFY_Rs recordset if it is open, and reopens it on
' KP_DBFY_Conn. It then reads only the first row: column 0, or columns 0 to 11 in
' Settelment_Details. Because the recordset is shared, each call replaces the previous result, so
' a caller must copy what it needs before calling another function here. A missing row or a NULL
' value gives an empty string, not an error.
Partial Public Class PrintFuntions


    ''' <summary>
    ''' Returns the voucher's CARD2AMT, passed through NumToWords.KPCurrencyFormat with 2 as its
    ''' second argument. The SQL is the same as in Settelment_Amount3, so both return the same text
    ''' for the same voucher.
    ''' </summary>
    Function Settelment_Amt3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim SQLSTR As String = "SELECT CARD2AMT   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        ' State 1 is ADO's adStateOpen. Closing first is required because ADO raises an error when
        ' Open is called on a recordset that is already open. This also drops whatever an earlier
        ' call left in the shared recordset.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        ' Clears the function's return value before any row is read.
        Settelment_Amt3 = ""
        ' When the voucher has no SETTLEMENT row, TMPSRVC stays "" and that is returned. If
        ' several rows share the VCHCODE, only the first one is read.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The IsDBNull guard keeps a NULL amount away from the formatter. A NULL therefore
            ' comes back as "", while a stored 0 is still formatted.
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(0).Value, 2)
        End If
        Settelment_Amt3 = TMPSRVC
    End Function

    ''' <summary>
    ''' Returns the formatted CARD3AMT, using the same query and rules as Settelment_Amount4.
    ''' </summary>
    Function Settelment_Amt4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim SQLSTR As String = "SELECT CARD3AMT   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        Settelment_Amt4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(0).Value, 2)
        End If
        Settelment_Amt4 = TMPSRVC
    End Function

    ''' <summary>
    ''' Returns the formatted CHEQUEAMT, using the same query and rules as Settelment_Amount5.
    ''' </summary>
    Function Settelment_Amt5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim SQLSTR As String = "SELECT CHEQUEAMT  FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        Settelment_Amt5 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(0).Value, 2)
        End If
        Settelment_Amt5 = TMPSRVC
    End Function


    ''' <summary>
    ''' Returns the formatted PARTYAMT. Settelment_Party_Amount below runs the identical query.
    ''' </summary>
    Function Settelment_Party_Amt(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim SQLSTR As String = "SELECT PARTYAMT  FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        Settelment_Party_Amt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(0).Value, 2)
        End If
        Settelment_Party_Amt = TMPSRVC
    End Function

    ''' <summary>
    ''' Returns the formatted PARTYAMT, the same result as Settelment_Party_Amt for the same
    ''' voucher.
    ''' </summary>
    Function Settelment_Party_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim SQLSTR As String = "SELECT PARTYAMT  FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        Settelment_Party_Amount = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(0).Value, 2)
        End If
        Settelment_Party_Amount = TMPSRVC
    End Function


    ''' <summary>
    ''' Returns the formatted CASHAMT. Like the other amount functions, NULL or no row gives "", but
    ''' zero is still formatted.
    ''' </summary>
    Function Settelment_Amount1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim SQLSTR As String = "SELECT CASHAMT   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        Settelment_Amount1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(0).Value, 2)
        End If
        Settelment_Amount1 = TMPSRVC
    End Function

    ''' <summary>
    ''' Returns the formatted CARD1AMT.
    ''' </summary>
    Function Settelment_Amount2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim SQLSTR As String = "SELECT CARD1AMT   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        Settelment_Amount2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(0).Value, 2)
        End If
        Settelment_Amount2 = TMPSRVC
    End Function

    ''' <summary>
    ''' Returns the formatted CARD2AMT.
    ''' </summary>
    Function Settelment_Amount3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim SQLSTR As String = "SELECT CARD2AMT   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        Settelment_Amount3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(0).Value, 2)
        End If
        Settelment_Amount3 = TMPSRVC
    End Function

    ''' <summary>
    ''' Returns the formatted CARD3AMT.
    ''' </summary>
    Function Settelment_Amount4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim SQLSTR As String = "SELECT CARD3AMT   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        Settelment_Amount4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(0).Value, 2)
        End If
        Settelment_Amount4 = TMPSRVC
    End Function

    ''' <summary>
    ''' Returns the formatted CHEQUEAMT.
    ''' </summary>
    Function Settelment_Amount5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim SQLSTR As String = "SELECT CHEQUEAMT  FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        Settelment_Amount5 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(0).Value, 2)
        End If
        Settelment_Amount5 = TMPSRVC
    End Function

    ''' <summary>
    ''' Joins every non-zero settlement amount with its account name into one line, in the order
    ''' cash, card 1, card 2, card 3, cheque, party. Columns 0 to 5 hold the amounts and columns 6
    ''' to 11 hold the matching MASTER1 names, so amount column k pairs with name column k+6.
    ''' </summary>
    Function Settelment_Details(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim TMPSRVC1 As String = ""
        Dim TMPSRVC2 As String = ""
        Dim TMPSRVC3 As String = ""
        Dim TMPSRVC4 As String = ""
        Dim TMPSRVC5 As String = ""
        Dim TMPSRVC6 As String = ""
        Dim TMPSRVC7 As String = ""
        Dim TMPSRVC8 As String = ""
        Dim TMPSRVC9 As String = ""
        Dim TMPSRVC10 As String = ""
        Dim TMPSRVC11 As String = ""
        Dim TMPSRVC12 As String = ""
        ' The column order here fixes the indexes read below. Inserting or reordering a column
        ' would shift every KP_DBFY_Rs(n) and misalign the amount and name pairs.
        Dim SQLSTR As String = "SELECT CASHAMT , CARD1AMT ,CARD2AMT ,CARD3AMT , CHEQUEAMT , PARTYAMT   "
        ' Each correlated subquery turns an account code stored in SETTLEMENT into its MASTER1
        ' NAME. An account code with no MASTER1 match yields NULL, which becomes an empty name
        ' below.
        SQLSTR = SQLSTR & ",(SELECT M1.NAME FROM MASTER1 AS M1 WHERE M1.CODE=SETTLEMENT.CASHACC) "
        SQLSTR = SQLSTR & ",(SELECT M1.NAME FROM MASTER1 AS M1 WHERE M1.CODE=SETTLEMENT.CARD1ACC) "
        SQLSTR = SQLSTR & ",(SELECT M1.NAME FROM MASTER1 AS M1 WHERE M1.CODE=SETTLEMENT.CARD2ACC) "
        SQLSTR = SQLSTR & ",(SELECT M1.NAME FROM MASTER1 AS M1 WHERE M1.CODE=SETTLEMENT.CARD3ACC) "
        SQLSTR = SQLSTR & ",(SELECT M1.NAME FROM MASTER1 AS M1 WHERE M1.CODE=SETTLEMENT.CHEQUEACC) "
        SQLSTR = SQLSTR & ",(SELECT M1.NAME FROM MASTER1 AS M1 WHERE M1.CODE=SETTLEMENT.PARTYACC) "
        SQLSTR = SQLSTR & " FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        Settelment_Details = ""
        ' With no settlement row, all twelve pieces stay "" and the function returns "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Unlike the single-amount functions, a zero amount is treated like NULL here and left
            ' out. Each kept amount gets a trailing ";" that separates it from the next pair.
            If IsDBNull(KP_DBFY_Rs(0).Value) = False AndAlso KP_DBFY_Rs(0).Value <> 0 Then TMPSRVC1 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(0).Value, 2) & ";" Else TMPSRVC1 = ""
            If IsDBNull(KP_DBFY_Rs(1).Value) = False AndAlso KP_DBFY_Rs(1).Value <> 0 Then TMPSRVC2 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(1).Value, 2) & ";" Else TMPSRVC2 = ""
            If IsDBNull(KP_DBFY_Rs(2).Value) = False AndAlso KP_DBFY_Rs(2).Value <> 0 Then TMPSRVC3 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(2).Value, 2) & ";" Else TMPSRVC3 = ""
            If IsDBNull(KP_DBFY_Rs(3).Value) = False AndAlso KP_DBFY_Rs(3).Value <> 0 Then TMPSRVC4 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(3).Value, 2) & ";" Else TMPSRVC4 = ""
            If IsDBNull(KP_DBFY_Rs(4).Value) = False AndAlso KP_DBFY_Rs(4).Value <> 0 Then TMPSRVC5 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(4).Value, 2) & ";" Else TMPSRVC5 = ""
            If IsDBNull(KP_DBFY_Rs(5).Value) = False AndAlso KP_DBFY_Rs(5).Value <> 0 Then TMPSRVC6 = NumToWords.KPCurrencyFormat(KP_DBFY_Rs(5).Value, 2) & ";" Else TMPSRVC6 = ""
            ' Account names get a " : " suffix so that name and amount read as "name : amount". A
            ' NULL name leaves just the amount and its ";".
            If IsDBNull(KP_DBFY_Rs(6).Value) = False Then TMPSRVC7 = KP_DBFY_Rs(6).Value & " : " Else TMPSRVC7 = ""
            If IsDBNull(KP_DBFY_Rs(7).Value) = False Then TMPSRVC8 = KP_DBFY_Rs(7).Value & " : " Else TMPSRVC8 = ""
            If IsDBNull(KP_DBFY_Rs(8).Value) = False Then TMPSRVC9 = KP_DBFY_Rs(8).Value & " : " Else TMPSRVC9 = ""
            If IsDBNull(KP_DBFY_Rs(9).Value) = False Then TMPSRVC10 = KP_DBFY_Rs(9).Value & " : " Else TMPSRVC10 = ""
            If IsDBNull(KP_DBFY_Rs(10).Value) = False Then TMPSRVC11 = KP_DBFY_Rs(10).Value & " : " Else TMPSRVC11 = ""
            If IsDBNull(KP_DBFY_Rs(11).Value) = False Then TMPSRVC12 = KP_DBFY_Rs(11).Value & " : " Else TMPSRVC12 = ""
        End If
        ' Amounts are appended only when their formatted text is non-empty. A kept amount always
        ' ends in ";", so the Len(Trim()) test is true exactly for the non-zero, non-NULL amounts
        ' kept above.
        TMPSRVC = ""
        ' Example: cash 500 with account "Cash", card amounts 0, and cheque 200 with no account
        ' name. This builds "Cash : " & formatted 500 & ";" followed by formatted 200 & ";". The
        ' card pairs are skipped because their amounts were zero.
        If Len(Trim(TMPSRVC1)) > 0 Then TMPSRVC = TMPSRVC & TMPSRVC7 & TMPSRVC1
        If Len(Trim(TMPSRVC2)) > 0 Then TMPSRVC = TMPSRVC & TMPSRVC8 & TMPSRVC2
        If Len(Trim(TMPSRVC3)) > 0 Then TMPSRVC = TMPSRVC & TMPSRVC9 & TMPSRVC3
        If Len(Trim(TMPSRVC4)) > 0 Then TMPSRVC = TMPSRVC & TMPSRVC10 & TMPSRVC4
        If Len(Trim(TMPSRVC5)) > 0 Then TMPSRVC = TMPSRVC & TMPSRVC11 & TMPSRVC5
        If Len(Trim(TMPSRVC6)) > 0 Then TMPSRVC = TMPSRVC & TMPSRVC12 & TMPSRVC6
        ' The result keeps the final ";". Callers that need a clean end must trim it themselves.
        Settelment_Details = TMPSRVC

    End Function

    ''' <summary>
    ''' Returns the CASHNarr text as stored, without formatting. NULL or no row gives "".
    ''' </summary>
    Function Settelment_Narration1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim SQLSTR As String = "SELECT CASHNarr   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        Settelment_Narration1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The narration value is assigned straight to a String, so a non-text column value
            ' would be converted by VB's implicit conversion.
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = KP_DBFY_Rs(0).Value
        End If
        Settelment_Narration1 = TMPSRVC
    End Function

    ''' <summary>
    ''' Returns the CARD1narr text of the voucher's settlement row, or "".
    ''' </summary>
    Function Settelment_Narration2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim SQLSTR As String = "SELECT CARD1narr   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        Settelment_Narration2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = KP_DBFY_Rs(0).Value
        End If
        Settelment_Narration2 = TMPSRVC
    End Function

    ''' <summary>
    ''' Returns the CARD2narr text, or "" when missing.
    ''' </summary>
    Function Settelment_Narration3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim SQLSTR As String = "SELECT CARD2narr   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        Settelment_Narration3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = KP_DBFY_Rs(0).Value
        End If
        Settelment_Narration3 = TMPSRVC
    End Function

    ''' <summary>
    ''' Returns the CARD3narr text, or "" when missing.
    ''' </summary>
    Function Settelment_Narration4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim SQLSTR As String = "SELECT CARD3narr   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        Settelment_Narration4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = KP_DBFY_Rs(0).Value
        End If
        Settelment_Narration4 = TMPSRVC
    End Function

    ''' <summary>
    ''' Returns the CHEQUEnarr text, or "" when missing.
    ''' </summary>
    Function Settelment_Narration5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim SQLSTR As String = "SELECT CHEQUEnarr  FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        Settelment_Narration5 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = KP_DBFY_Rs(0).Value
        End If
        Settelment_Narration5 = TMPSRVC
    End Function
    ''' <summary>
    ''' Returns a MASTER1 NAME in one of two modes, chosen by the sign of TMPSRNO. A non-negative
    ''' TMPSRNO names the item on that serial line of the voucher. A negative TMPSRNO makes
    ''' TMPVCHCODE a MASTER1 code itself.
    ''' </summary>
    Function Item_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim TMPSRVCCODE As String
        ' Picks the MASTERCODE1 of TRAN2 rows with TRANTYPE=1 for this voucher and serial number.
        ' Example: Item_Name(120, 3) looks up the master used on SRNO 3 of voucher 120.
        Dim SQLSTR As String = "SELECT NAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        ' Example: Item_Name(120, -1) runs SELECT NAME FROM MASTER1 WHERE CODE = 120 and ignores
        ' TRAN2 entirely.
        If TMPSRNO < 0 Then SQLSTR = "SELECT NAME FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        TMPSRVCCODE = ""
        ' If the IN subquery matches several masters, only the name in the first returned row is
        ' used. No match gives "".
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = KP_DBFY_Rs(0).Value
        End If
        Item_Name = TMPSRVC
    End Function
    ''' <summary>
    ''' Works the same way as Item_Name, including the negative-TMPSRNO mode, but returns the
    ''' PRINTNAME column instead of NAME.
    ''' </summary>
    Function Item_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSRVC As String = ""
        Dim TMPSRVCCODE As String
        Dim SQLSTR As String = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        ' A negative serial number treats TMPVCHCODE as the MASTER1 code, as in Item_Name.
        If TMPSRNO < 0 Then SQLSTR = "SELECT PRINTNAME FROM MASTER1 WHERE CODE = " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, -1)
        TMPSRVCCODE = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs(0).Value) = False Then TMPSRVC = KP_DBFY_Rs(0).Value
        End If
        Item_Print_Name = TMPSRVC
    End Function
End Class
