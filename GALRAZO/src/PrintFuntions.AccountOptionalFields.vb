' Builds text values for print output from the shared ADO connection. Each function takes a
' voucher code and a row number and returns a string. The optional-field functions find the
' MASTER1 record linked to a voucher's trantype 0 row in TRAN2 and return one of its columns; the
' column number is the function number plus 50. The balance functions read an account code and a
' date, either from the voucher header in TRAN1 or from the TRAN2 row, pass them to
' GetAccountBalance, and render the result with a Dr or Cr suffix or in words. Every function that
' runs a query reuses the one recordset KP_DBFY_Rs, closing it if it is open and leaving it open
' afterwards, so a caller must finish reading that recordset first and calls cannot overlap.
Imports ADODB
Imports System.Data.OleDb


Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns column t55 of the MASTER1 row whose CODE appears as mastercode1 on the TRAN2 row
    ''' with trantype 0 for this voucher code and row number. The result starts as an empty string
    ''' and stays so when no row matches or the column is null.
    ''' </summary>
    Function Account_Optional_Field5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field5 = "" : StrRead = ""


        ' Both Long values are concatenated into the SQL as plain digits; voucher 1204 and row 3
        ' give srno=3 and VCHCODE=1204 in the subquery. Because of the IN form, several MASTER1
        ' rows can match, and only the first one returned is read.
        SqlStr = "SELECT t55 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "

        ' KP_DBFY_Rs is shared by every lookup in this class. An open ADO recordset cannot be
        ' opened again, so it is closed first, and any position a caller held in it is lost.
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        ' The field is read only when the reported count is positive. A count of 0, or -1 when ADO
        ' cannot tell the count for this cursor type, leaves the empty result.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Right after Open, Fields(0) belongs to the first row. The IsDBNull guard is needed
            ' because CStr on DBNull raises an error.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field5 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function


    ''' <summary>
    ''' Same lookup as Account_Optional_Field5, reading column t56; field number N always maps to
    ''' column t(N+50).
    ''' </summary>
    Function Account_Optional_Field6(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field6 = "" : StrRead = ""


        SqlStr = "SELECT t56 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field6 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function


    ''' <summary>
    ''' Reads t57. For example, voucher 10 row 2 uses the first MASTER1 row linked through TRAN2
    ''' srno=2, VCHCODE=10, trantype=0.
    ''' </summary>
    Function Account_Optional_Field7(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field7 = "" : StrRead = ""


        SqlStr = "SELECT t57 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field7 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function


    ''' <summary>
    ''' Reads t58 (8 + 50) with the same empty-string result for a missing row or a null value.
    ''' </summary>
    Function Account_Optional_Field8(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field8 = "" : StrRead = ""


        SqlStr = "SELECT t58 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field8 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function


    ''' <summary>
    ''' Reads t59; like the others, it replaces whatever KP_DBFY_Rs held before the call.
    ''' </summary>
    Function Account_Optional_Field9(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field9 = "" : StrRead = ""


        SqlStr = "SELECT t59 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field9 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function


    ''' <summary>
    ''' Reads t60, the first column past the t5x range, following the same N+50 mapping.
    ''' </summary>
    Function Account_Optional_Field10(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field10 = "" : StrRead = ""


        SqlStr = "SELECT t60 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field10 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function


    ''' <summary>
    ''' Reads t61 through the same TRAN2-to-MASTER1 subquery.
    ''' </summary>
    Function Account_Optional_Field11(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field11 = "" : StrRead = ""


        SqlStr = "SELECT t61 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field11 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function


    ''' <summary>
    ''' Reads t62; field 12 plus 50 gives the column number.
    ''' </summary>
    Function Account_Optional_Field12(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field12 = "" : StrRead = ""


        SqlStr = "SELECT t62 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field12 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function


    ''' <summary>
    ''' Reads t63 and returns an empty string when the count check or the null check fails.
    ''' </summary>
    Function Account_Optional_Field13(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field13 = "" : StrRead = ""


        SqlStr = "SELECT t63 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field13 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function


    ''' <summary>
    ''' Reads t64 for the TRAN2 row matching both the voucher code and the row number.
    ''' </summary>
    Function Account_Optional_Field14(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field14 = "" : StrRead = ""


        SqlStr = "SELECT t64 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field14 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function


    ''' <summary>
    ''' Reads t65; only trantype 0 rows of TRAN2 supply the master code.
    ''' </summary>
    Function Account_Optional_Field15(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field15 = "" : StrRead = ""


        SqlStr = "SELECT t65 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field15 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function


    ''' <summary>
    ''' Reads t66, converting the value with CStr so non-text columns also come back as strings.
    ''' </summary>
    Function Account_Optional_Field16(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field16 = "" : StrRead = ""


        SqlStr = "SELECT t66 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field16 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function


    ''' <summary>
    ''' Reads t67 from the first matching MASTER1 row.
    ''' </summary>
    Function Account_Optional_Field17(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field17 = "" : StrRead = ""


        SqlStr = "SELECT t67 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field17 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function


    ''' <summary>
    ''' Reads t68, leaving KP_DBFY_Rs open on that result after returning.
    ''' </summary>
    Function Account_Optional_Field18(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field18 = "" : StrRead = ""


        SqlStr = "SELECT t68 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and  VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field18 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function


    ''' <summary>
    ''' Reads t69 with the same subquery; only the spacing inside the SQL differs.
    ''' </summary>
    Function Account_Optional_Field19(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field19 = "" : StrRead = ""


        SqlStr = "SELECT t69 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field19 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function


    ''' <summary>
    ''' Reads t70, the highest column reached by this series (20 + 50).
    ''' </summary>
    Function Account_Optional_Field20(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim SqlStr As String, StrRead As String
        Account_Optional_Field20 = "" : StrRead = ""


        SqlStr = "SELECT t70 FROM MASTER1 WHERE CODE IN " & _
        "(SELECT mastercode1 FROM TRAN2 WHERE trantype=0 and srno=" & TMPSRNO & " and VCHCODE=" & TMPVCHCODE & ") "

        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        StrRead = ""

        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Account_Optional_Field20 = CStr(KP_DBFY_Rs.Fields(0).Value)
        End If
    End Function

    Function Party_Image(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Image = "PENDING******"
    End Function

    Function Account_Image(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Image = "PENDING******"
    End Function

    ''' <summary>
    ''' Reads V1 and dated from the voucher's TRAN1 header and formats the balance GetAccountBalance
    ''' returns for them, passing 0 as its third argument. Only the voucher code reaches the query,
    ''' so every row number of one voucher yields the same text.
    ''' </summary>
    Function Party_Balance(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Party_Balance = "" : Dim TMPBALAMT As Double

        Dim SqlStr As String = "SELECT  V1,dated FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Both fields must be non-null; otherwise the result stays empty. VB's And evaluates
            ' both IsDBNull calls, which does no harm here.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) And Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then
                TMPBALAMT = GetAccountBalance(KP_DBFY_Rs.Fields(0).Value, KP_DBFY_Rs.Fields(1).Value, 0)
                ' The sign picks the suffix. An amount of -1500.5 becomes KPCurrencyFormat(1500.5,
                ' 2) followed by " Dr.", while 0 and positive amounts get " Cr.".
                If TMPBALAMT < 0 Then
                    Party_Balance = KPCurrencyFormat(TMPBALAMT * -1, 2) & " Dr."
                Else
                    Party_Balance = KPCurrencyFormat(TMPBALAMT, 2) & " Cr."
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Formats a balance the same way as Party_Balance, but the account comes from mastercode1 on
    ''' this voucher's TRAN2 row with trantype 0 and this row number, so the row number does change
    ''' the result here.
    ''' </summary>
    Function Account_Balance(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Account_Balance = "" : Dim TMPBALAMT As Double
        Dim SqlStr As String = "SELECT mastercode1,dated FROM TRAN2 WHERE trantype=0 and  VCHCODE=" & TMPVCHCODE & " and srno=" & TMPSRNO & " "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) And Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then
                TMPBALAMT = GetAccountBalance(KP_DBFY_Rs.Fields(0).Value, KP_DBFY_Rs.Fields(1).Value, 0)
                ' An amount of -250 gives "(Cur. Balance. " plus KPCurrencyFormat(250, 2) plus "
                ' Dr)". This suffix has no dot before the parenthesis, unlike the one in
                ' Party_Balance.
                If TMPBALAMT < 0 Then
                    Account_Balance = "(Cur. Balance. " & KPCurrencyFormat(TMPBALAMT * -1, 2) & " Dr)"
                Else
                    Account_Balance = "(Cur. Balance. " & KPCurrencyFormat(TMPBALAMT, 2) & " Cr)"
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Spells out the size of the same TRAN1-based balance that Party_Balance formats. The Dr/Cr
    ''' sign is dropped, so -75 and 75 both yield AmtInWord(75).
    ''' </summary>
    Function Party_Balance_In_Words(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Any runtime error jumps to Errhand, and the function returns whatever the result held at
        ' that moment, which is the empty string unless an assignment had already completed.
        On Error GoTo Errhand
        Party_Balance_In_Words = "" : Dim TMPBALAMT As Double
        Dim SqlStr As String = "SELECT  V1,dated FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Unlike Party_Balance, this goes ahead when at least one of the two fields is
            ' non-null, so a DBNull can reach GetAccountBalance. An error raised there ends at
            ' Errhand with an empty result.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Or Not IsDBNull(KP_DBFY_Rs.Fields(1).Value) Then
                TMPBALAMT = GetAccountBalance(KP_DBFY_Rs.Fields(0).Value, KP_DBFY_Rs.Fields(1).Value, 0)
                If TMPBALAMT < 0 Then
                    Party_Balance_In_Words = AmtInWord(TMPBALAMT * -1)
                Else
                    Party_Balance_In_Words = AmtInWord(TMPBALAMT)
                End If

            End If
        End If
' No statements follow the label, so reaching it by an error or by falling through simply ends the
' function.
Errhand:
    End Function

End Class
