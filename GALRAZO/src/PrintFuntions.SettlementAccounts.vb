' Builds short text fragments for a printed voucher by querying the database with a voucher code
' and returning a string: add/less markers for the bill sundry rows with serial numbers 8, 9 and
' 10, an " @ " separator, the tendered and returned cash amounts, the names of settlement
' accounts, and the cash and first card settlement amounts. Every function uses the class-level
' recordset KP_DBFY_Rs on KP_DBFY_Conn. Each one closes the recordset if it is open, reopens it on
' a freshly built query, reads only the first field of the current row, and leaves it open.
' Because the recordset is shared, a caller must take one function's result before calling
' another, and code that is looping over KP_DBFY_Rs cannot call these functions midway without
' losing its position. A missing row or a null value yields an empty string, so the result can be
' printed directly.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Math
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports CrystalDecisions.[Shared]

Partial Public Class PrintFuntions

    ''' <summary>
    ''' Decides in two stages. First it reads v26 from the TRAN2 row with TRANTYPE 2 and SRNO 8 for
    ''' the voucher, and a zero there returns "*" without running the second query. Otherwise it
    ''' reads v1 from the MASTER1 row that the same TRAN2 row points to through mastercode1, and
    ''' maps 0 to "ADD" and 1 to "LESS". Any other value, a null or no row leaves "". Example: v26 =
    ''' 5 and v1 = 1 gives "LESS"; v26 = 0 gives "*" whatever v1 holds.
    ''' </summary>
    Function Bill_Sundry8_Type_Add_Less(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Result As String = ""
        Dim NAME As String

        Dim ST1 As String = "SELECT v26 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=8 AND VCHCODE=" & TMPVCHCODE & ""
        ' State 1 is the open state in ADO. Closing first is required because Open on an already
        ' open recordset fails, and another function may have left it open.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(ST1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' AndAlso short-circuits, so a DBNull is never compared with 0. A null v26 does not
            ' return "*" and falls through to the ADD/LESS lookup.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) AndAlso KP_DBFY_Rs.Fields(0).Value = 0 Then
                Result = "*"
                Return Result
            End If
        End If

        ' The IN subquery can match more than one MASTER1 row if several TRAN2 rows qualify. Only
        ' the first row the recordset lands on is read below.
        Dim SQL As String = "select v1 from master1 where code in (SELECT mastercode1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=8 AND VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        ' When RecordCount is not positive, no field is read and Result keeps the empty default,
        ' so the caller gets "" rather than an error.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    Result = "ADD"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    Result = "LESS"
                End If
            End If
        End If
        Return Result
    End Function


    ''' <summary>
    ''' Same two-stage logic as Bill_Sundry8_Type_Add_Less, but applied to the TRAN2 row with SRNO
    ''' 9: "*" when v26 is 0, otherwise "ADD" or "LESS" from the linked MASTER1 v1 value of 0 or 1,
    ''' and "" in every other case.
    ''' </summary>
    Function Bill_Sundry9_Type_Add_Less(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Result As String = ""
        Dim NAME As String

        Dim ST1 As String = "SELECT v26 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=9 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(ST1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) AndAlso KP_DBFY_Rs.Fields(0).Value = 0 Then
                Result = "*"
                Return Result
            End If
        End If
        Dim SQL As String = "select v1 from master1 where code in (SELECT mastercode1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=9 AND VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    Result = "ADD"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    Result = "LESS"
                End If
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Same two-stage logic as Bill_Sundry8_Type_Add_Less, but for the TRAN2 row with SRNO 10. Any
    ''' edit to the mapping of 0 and 1 needs to be made in all three of these functions to keep
    ''' their output consistent.
    ''' </summary>
    Function Bill_Sundry10_Type_Add_Less(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim Result As String = ""
        Dim NAME As String

        Dim ST1 As String = "SELECT v26 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=10 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(ST1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) AndAlso KP_DBFY_Rs.Fields(0).Value = 0 Then
                Result = "*"
                Return Result
            End If
        End If

        Dim SQL As String = "select v1 from master1 where code in (SELECT mastercode1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=10 AND VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    Result = "ADD"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    Result = "LESS"
                End If
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Unlike the sundry functions, the serial number here comes from TMPSRNO, so one function
    ''' serves any TRAN2 line. It reads v8 of the linked MASTER1 row and returns " @ " for any
    ''' non-zero value and "" for zero. Example: v8 = 12.5 gives " @ "; v8 = 0, a null or no row
    ''' gives "".
    ''' </summary>
    Function At_The_Rate(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME As String
        ' The spaces around "and" and before VCHCODE keep the concatenated SQL well formed;
        ' removing them would join the srno value to the keyword.
        Dim SQL2 As String = "select v8 from master1 where code in (SELECT mastercode1 FROM TRAN2 WHERE TRANTYPE=2 AND srno=" & TMPSRNO & " and " & " VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    Result = ""
                Else
                    Result = " @ "
                End If
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Reads v4 from the TRAN1 header row of the voucher and passes it to
    ''' NumToWords.KPCurrencyFormat with 2 as the second argument. A null or missing row returns ""
    ''' instead of a formatted zero.
    ''' </summary>
    Function Cash_Tendered(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME As String
        Dim SQL2 As String = "select v4 from tran1 where vchcode= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Reads v5 from the voucher's TRAN1 row and always formats its magnitude, so the sign stored
    ''' in the column never reaches the printout.
    ''' </summary>
    Function Cash_to_be_Return(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME As String
        Dim SQL2 As String = "select v5 from tran1 where vchcode= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' A negative value is multiplied by -1 before formatting. Example: v5 = -150.5 is
                ' formatted as 150.5, and v5 = 40 is formatted as 40 unchanged.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Result = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                Else
                    Result = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                End If

            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Returns the NAME of the MASTER1 account whose CODE equals CASHACC on the voucher's
    ''' SETTLEMENT row, or "" when there is no settlement row, the account code matches nothing, or
    ''' the name is null.
    ''' </summary>
    Function Settelment_Acc1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME, SQL2 As String
        ' The subquery matches on CODE only. If several SETTLEMENT rows share the voucher code,
        ' several names can come back and only the first is returned.
        SQL2 = "SELECT NAME FROM MASTER1 WHERE  CODE IN (SELECT CASHACC   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The field value is assigned to a String, so the name is converted implicitly.
                ' The IsDBNull check above keeps a null from reaching this conversion.
                Result = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Same lookup as Settelment_Acc1, but the account code comes from the CARD1ACC column of
    ''' SETTLEMENT.
    ''' </summary>
    Function Settelment_Acc2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME, SQL2 As String
        SQL2 = "SELECT NAME FROM MASTER1 WHERE  CODE IN (SELECT CARD1ACC   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Same lookup as Settelment_Acc1, but the account code comes from the CARD2ACC column of
    ''' SETTLEMENT.
    ''' </summary>
    Function Settelment_Acc3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME, SQL2 As String
        SQL2 = "SELECT NAME FROM MASTER1 WHERE  CODE IN (SELECT CARD2ACC    FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Same lookup as Settelment_Acc1, but the account code comes from the CARD3ACC column of
    ''' SETTLEMENT.
    ''' </summary>
    Function Settelment_Acc4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME, SQL2 As String
        SQL2 = "SELECT NAME FROM MASTER1 WHERE  CODE IN (SELECT CARD3ACC    FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Same lookup as Settelment_Acc1, but the account code comes from the CHEQUEACC column of
    ''' SETTLEMENT.
    ''' </summary>
    Function Settelment_Acc5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME, SQL2 As String
        SQL2 = "SELECT NAME FROM MASTER1 WHERE  CODE IN (SELECT CHEQUEACC   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Resolves PARTYACC on the voucher's SETTLEMENT row to the account NAME in MASTER1, returning
    ''' "" when any link in that chain is missing or null.
    ''' </summary>
    Function Settelment_Party_Acc(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME, SQL2 As String
        SQL2 = "SELECT NAME FROM MASTER1 WHERE  CODE IN (SELECT PARTYACC  FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Issues exactly the same query as Settelment_Party_Acc, so both return the same name for the
    ''' same voucher code.
    ''' </summary>
    Function Settelment_Details_Party(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME, SQL2 As String
        SQL2 = "SELECT NAME FROM MASTER1 WHERE  CODE IN (SELECT PARTYACC  FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' The query text matches Settelment_Acc1, so this returns the cash account name, and changing
    ''' one of the two does not change the other.
    ''' </summary>
    Function Settelment_Account1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME, SQL2 As String
        SQL2 = "SELECT NAME FROM MASTER1 WHERE  CODE IN (SELECT CASHACC   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' The query text matches Settelment_Acc2 and returns the name of the CARD1ACC account.
    ''' </summary>
    Function Settelment_Account2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME, SQL2 As String
        SQL2 = "SELECT NAME FROM MASTER1 WHERE  CODE IN (SELECT CARD1ACC   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' The query text matches Settelment_Acc3 and returns the name of the CARD2ACC account.
    ''' </summary>
    Function Settelment_Account3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME, SQL2 As String
        SQL2 = "SELECT NAME FROM MASTER1 WHERE  CODE IN (SELECT CARD2ACC    FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' The query text matches Settelment_Acc4 and returns the name of the CARD3ACC account.
    ''' </summary>
    Function Settelment_Account4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME, SQL2 As String
        SQL2 = "SELECT NAME FROM MASTER1 WHERE  CODE IN (SELECT CARD3ACC    FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value

            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' The query text matches Settelment_Acc5 and returns the name of the CHEQUEACC account.
    ''' </summary>
    Function Settelment_Account5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME, SQL2 As String
        SQL2 = "SELECT NAME FROM MASTER1 WHERE  CODE IN (SELECT CHEQUEACC   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Reads the CASHAMT amount straight from the voucher's SETTLEMENT row, with no join to
    ''' MASTER1, and formats it through NumToWords.KPCurrencyFormat with 2 as the second argument.
    ''' Unlike Cash_to_be_Return, the sign is passed through unchanged.
    ''' </summary>
    Function Settelment_Amt1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME, SQL2 As String
        ' Only the first SETTLEMENT row for the voucher is read, so if several rows exist their
        ' amounts are not added together.
        SQL2 = "SELECT CASHAMT   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Same pattern as Settelment_Amt1, but it formats the CARD1AMT column. A null amount or a
    ''' missing settlement row prints as "" rather than as zero.
    ''' </summary>
    Function Settelment_Amt2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

        Dim Result As String = ""
        Dim NAME, SQL2 As String
        SQL2 = "SELECT CARD1AMT   FROM SETTLEMENT WHERE VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQL2, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        NAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Result = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return Result
    End Function

End Class
