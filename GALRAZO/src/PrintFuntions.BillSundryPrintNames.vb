' Reads a bill-sundry row of TRAN2 (TRANTYPE 2) for one voucher code and turns one stored value
' into print text: a sign-free formatted amount, a master's print name, a linked account name, or
' a basis label. Every function runs its query through the shared recordset KP_DBFY_Rs on
' KP_DBFY_Conn, closing it first if it is open, and builds its return value from the first field
' of the first row. Each call therefore discards the previous call's result set and leaves its own
' open. Numbered functions fix SRNO in the SQL and ignore TMPSRNO, while BS_ functions use
' TMPSRNO. No row or a NULL field gives an empty string.
Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the v3 value of sundry slot 9 as a positive figure formatted by
    ''' NumToWords.KPCurrencyFormat with argument 2. TMPSRNO is not used because the slot number is
    ''' written into the SQL.
    ''' </summary>
    Function Bill_Sundry9_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry9_Amount = ""
        ' TMPVCHCODE is a Long, so it is concatenated as plain decimal digits, and the trailing
        ' empty string adds nothing to the text.
        Dim sSQL As String = "SELECT v3 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=9  AND VCHCODE=" & TMPVCHCODE & ""
        ' State 1 is the open state. ADO refuses Open on a recordset that is still open from an
        ' earlier lookup, so it is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The dynamic, optimistic-lock cursor is used here only to read one field, and nothing in
        ' these functions writes back through it.
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Bill_Sundry9_Amount = ""
        ' Only the current row right after Open, which is the first row, is read. With no row, the
        ' empty string set above is returned, and a NULL v3 also leaves it empty.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The sign is dropped before formatting: for v3 = -250.75 the Else branch passes
                ' 250.75, and for 250.75 the value passes unchanged. Zero also takes the Else
                ' branch and is passed as 0, so a zero row yields a formatted zero rather than an
                ' empty string.
                If KP_DBFY_Rs.Fields(0).Value > 0 Then
                    Bill_Sundry9_Amount = NumToWords.KPCurrencyFormat(CType(KP_DBFY_Rs.Fields(0).Value, Double), 2)
                Else
                    Bill_Sundry9_Amount = NumToWords.KPCurrencyFormat(CType(KP_DBFY_Rs.Fields(0).Value * -1, Double), 2)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Same as Bill_Sundry9_Amount but for sundry slot 10: v3 is read, stripped of its sign and
    ''' formatted with argument 2. TMPSRNO is again unused.
    ''' </summary>
    Function Bill_Sundry10_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry10_Amount = ""
        Dim sSQL As String = "SELECT v3 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=10  AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Bill_Sundry10_Amount = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                If KP_DBFY_Rs.Fields(0).Value > 0 Then
                    Bill_Sundry10_Amount = NumToWords.KPCurrencyFormat(CType(KP_DBFY_Rs.Fields(0).Value, Double), 2)
                Else
                    Bill_Sundry10_Amount = NumToWords.KPCurrencyFormat(CType(KP_DBFY_Rs.Fields(0).Value * -1, Double), 2)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Resolves a name in two hops. The MASTER1 row named by TRAN2.MASTERCODE1 for this voucher and
    ''' TMPSRNO holds in column v5 the code of another MASTER1 row, and that row's name is returned.
    ''' </summary>
    Function BS_Sale_Party_Account_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        BS_Sale_Party_Account_Name = ""
        ' The IN subqueries accept several matches. If more than one name results, only the one
        ' the recordset is positioned on first is returned, and the query sets no ordering among
        ' them.
        Dim sSQL As String = "select name from master1 where code in (SELECT v5 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=" & TMPSRNO & "  AND VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        BS_Sale_Party_Account_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Relies on implicit conversion of the field value to String.
                BS_Sale_Party_Account_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Same two-hop lookup as BS_Sale_Party_Account_Name, but through column v7 of the sundry
    ''' master.
    ''' </summary>
    Function BS_Purchase_Party_Account_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        BS_Purchase_Party_Account_Name = ""
        Dim sSQL As String = "select name from master1 where code in (SELECT v7 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=" & TMPSRNO & "  AND VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        BS_Purchase_Party_Account_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                BS_Purchase_Party_Account_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Follows column v4 of the sundry master to reach the sales account.
    ''' </summary>
    Function BS_Sales_Account_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' If the sundry master's v4 is NULL or matches no MASTER1 code, the outer query returns no
        ' row and the result stays empty.
        BS_Sales_Account_Name = ""
        Dim sSQL As String = "select name from master1 where code in (SELECT v4 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=" & TMPSRNO & "  AND VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        BS_Sales_Account_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                BS_Sales_Account_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Two-hop lookup through column v6 of the sundry master, otherwise identical to the other
    ''' account-name functions.
    ''' </summary>
    Function BS_Purchase_Account_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        BS_Purchase_Account_Name = ""
        ' Only the column read from the inner MASTER1 row differs between the four account-name
        ' functions: v4, v5, v6 or v7.
        Dim sSQL As String = "select name from master1 where code in (SELECT v6 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=" & TMPSRNO & "  AND VCHCODE=" & TMPVCHCODE & ")) "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        BS_Purchase_Account_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                BS_Purchase_Account_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the PRINTNAME of the master referenced directly by TRAN2.MASTERCODE1 for the voucher
    ''' and the slot given in TMPSRNO. The numbered print-name functions below do the same with a
    ''' fixed slot.
    ''' </summary>
    Function BS_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        BS_Print_Name = ""
        ' Only one hop is made: the MASTER1 code stored in TRAN2 is looked up directly, with no
        ' v-column in between.
        Dim sSQL As String = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=" & TMPSRNO & "  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        BS_Print_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                BS_Print_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Print name of sundry slot 1. TMPSRNO is not used because SRNO=1 is written into the SQL.
    ''' </summary>
    Function Bill_Sundry1_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry1_Print_Name = ""
        ' The inner query picks MASTERCODE1 of slot 1 for the voucher, and the PRINTNAME of that
        ' master is returned as stored.
        Dim sSQL As String = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=1  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Bill_Sundry1_Print_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Bill_Sundry1_Print_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Slot 2 counterpart of Bill_Sundry1_Print_Name. A voucher without a second sundry row returns
    ''' an empty string.
    ''' </summary>
    Function Bill_Sundry2_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry2_Print_Name = ""
        Dim sSQL As String = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=2  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Bill_Sundry2_Print_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Bill_Sundry2_Print_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Slot 3 counterpart of Bill_Sundry1_Print_Name, with TMPSRNO ignored.
    ''' </summary>
    Function Bill_Sundry3_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry3_Print_Name = ""
        Dim sSQL As String = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=3  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Bill_Sundry3_Print_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Bill_Sundry3_Print_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Slot 4 counterpart of Bill_Sundry1_Print_Name. A NULL PRINTNAME gives an empty string.
    ''' </summary>
    Function Bill_Sundry4_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry4_Print_Name = ""
        Dim sSQL As String = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=4  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Bill_Sundry4_Print_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Bill_Sundry4_Print_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Slot 5 counterpart of Bill_Sundry1_Print_Name, with the slot fixed in the SQL.
    ''' </summary>
    Function Bill_Sundry5_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry5_Print_Name = ""
        Dim sSQL As String = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=5 AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Bill_Sundry5_Print_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Bill_Sundry5_Print_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Slot 6 counterpart of Bill_Sundry1_Print_Name.
    ''' </summary>
    Function Bill_Sundry6_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry6_Print_Name = ""
        Dim sSQL As String = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=6  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Bill_Sundry6_Print_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Bill_Sundry6_Print_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Slot 7 counterpart of Bill_Sundry1_Print_Name.
    ''' </summary>
    Function Bill_Sundry7_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry7_Print_Name = ""
        Dim sSQL As String = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=7  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Bill_Sundry7_Print_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Bill_Sundry7_Print_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Slot 8 counterpart of Bill_Sundry1_Print_Name.
    ''' </summary>
    Function Bill_Sundry8_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry8_Print_Name = ""
        Dim sSQL As String = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=8  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Bill_Sundry8_Print_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Bill_Sundry8_Print_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function


    ''' <summary>
    ''' Slot 9 print name, pairing with Bill_Sundry9_Amount, which reads v3 of the same TRAN2 row.
    ''' </summary>
    Function Bill_Sundry9_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry9_Print_Name = ""
        Dim sSQL As String = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=9  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Bill_Sundry9_Print_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Bill_Sundry9_Print_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Slot 10 print name, pairing with Bill_Sundry10_Amount, which reads v3 of the same TRAN2 row.
    ''' </summary>
    Function Bill_Sundry10_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry10_Print_Name = ""
        Dim sSQL As String = "SELECT PRINTNAME FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=10  AND VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Bill_Sundry10_Print_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Bill_Sundry10_Print_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Maps the numeric basis code in V13 of the sundry row chosen by TMPSRNO to a short label.
    ''' </summary>
    Function BS_Basis(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        BS_Basis = ""
        ' TMPSRNO selects the row, so the caller decides which sundry slot's basis is shown.
        Dim sSQL As String = "SELECT V13 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=" & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        BS_Basis = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then '''CHANGED ON 20/6/2007 BCOZ, WHILE SELECTING THE BILL BASIS IN SUNDRY MASTER NOTHING,PMU,PAU,% IS CHHOSED THEN BELOW CONDITIONS WILL WORK LIKE,NOTHING,PMU,PAU,%
                    ' Code 0 yields a single space here, not the empty string. Bill_Sundry1_Basis
                    ' returns an empty string for the same code, so callers that test for empty
                    ' text treat the two differently.
                    BS_Basis = " "
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    BS_Basis = "PMU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    BS_Basis = "PAU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    BS_Basis = "%"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 5 Then
                    ' Code 5 has its own label, while code 4 falls through to the Else branch.
                    BS_Basis = "PSU"
                Else
                    ' Any other code, including 4, also yields a single space. Only a missing row
                    ' or a NULL V13 gives the empty string.
                    BS_Basis = " "
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Slot 1 version of BS_Basis, with SRNO fixed at 1 and TMPSRNO unused.
    ''' </summary>
    Function Bill_Sundry1_Basis(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry1_Basis = ""
        Dim sSQL As String = "SELECT V13 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Bill_Sundry1_Basis = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    ' Unlike BS_Basis, code 0 returns the empty string here. For V13 = 3 both
                    ' functions return "%".
                    Bill_Sundry1_Basis = ""
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    Bill_Sundry1_Basis = "PMU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    Bill_Sundry1_Basis = "PAU"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    Bill_Sundry1_Basis = "%"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 5 Then
                    Bill_Sundry1_Basis = "PSU"
                Else
                    ' Unlisted codes such as 4 still return a single space, matching BS_Basis, so
                    ' only code 0 differs between the two functions.
                    Bill_Sundry1_Basis = " "
                End If
            End If
        End If
    End Function

End Class
