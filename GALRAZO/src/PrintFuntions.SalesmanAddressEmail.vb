' Looks up text for a voucher from MASTER1 through TRAN1. Each function takes a voucher code and
' finds the TRAN1 rows with that VCHCODE. It uses column v7, v14 or v19 of those rows as a MASTER1
' CODE and returns one column of the matched MASTER1 row as a string. The commission-mode function
' instead turns the TRAN1 column v8 into a fixed label. All of them share the recordset KP_DBFY_Rs
' and the connection KP_DBFY_Conn: each closes the recordset if it is open, reopens it with its
' own query and leaves it open on return, so calls must run one at a time, and the rows of one
' call are gone once the next runs. An empty result or a null value returns "" rather than raising
' an error.
Imports System.IO.StringReader
Imports System.Data.OleDb

Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns the Alias column of the MASTER1 row whose CODE appears in column v14 of the
    ''' voucher's TRAN1 rows. TMPSRNO does not enter the query, so every row number for the same
    ''' voucher gives the same result.
    ''' </summary>
    Public Function Salesman2_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        ' The voucher code is a Long, so the concatenation always puts a plain number in the SQL
        ' text; for example, TMPVCHCODE = 1205 gives "... WHERE  VCHCODE=1205) ". IN rather than =
        ' lets the subquery return several TRAN1 rows without error, and if those rows hold
        ' different v14 values, several MASTER1 rows can match.
        Dim StrSql As String = "SELECT Alias FROM MASTER1 WHERE CODE IN (SELECT v14 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        ' State 1 is the ADO open state, and opening a recordset that is already open raises an
        ' error, so the rows of the previous query are closed first. Any caller still holding that
        ' recordset loses its rows here.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The recordset stays open after the function returns and is closed only by the next call
        ' that reuses it.
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman2_Alias = ""
        ' Only the current first row is read, so when several MASTER1 rows match, the order in
        ' which the provider returns them decides the result. With no rows, a RecordCount that is
        ' not above zero, or a null value, TempField1 stays "" and that is what is returned.
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Same lookup as Salesman2_Alias, but it takes the MASTER1 CODE from TRAN1 column v19 instead
    ''' of v14.
    ''' </summary>
    Public Function Salesman3_Alias(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT Alias FROM MASTER1 WHERE CODE IN (SELECT v19 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman3_Alias = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function

    ''' <summary>
    ''' Returns the printname column of the MASTER1 row referenced by TRAN1 column v7 for the
    ''' voucher. In this file the functions numbered 1, 2 and 3 differ only in reading v7, v14 or
    ''' v19, and each keeps the same shared-recordset rules.
    ''' </summary>
    Public Function Salesman1_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        ' The outer and inner queries run as one statement, so a voucher with no TRAN1 rows gives
        ' an empty result and an "" return, not an error.
        Dim StrSql As String = "SELECT printname FROM MASTER1 WHERE CODE IN (SELECT v7 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman1_Print_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' printname through v14; it returns "" when no TRAN1 row of the voucher points at an existing
    ''' MASTER1 row.
    ''' </summary>
    Public Function Salesman2_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT printname FROM MASTER1 WHERE CODE IN (SELECT v14 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman2_Print_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' printname through v19, with the same first-row and empty-string behaviour as above.
    ''' </summary>
    Public Function Salesman3_Print_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT printname FROM MASTER1 WHERE CODE IN (SELECT v19 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman3_Print_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Returns MASTER1 column t1 for the code held in v7. The four Add_Line functions for each
    ''' number read t1 through t4 in order, so a caller printing all four issues four separate
    ''' queries, each reopening the same recordset.
    ''' </summary>
    Public Function Salesman1_Add_Line1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        ' Example: if TRAN1 has a row with VCHCODE 1205 and v7 = 40, the query returns t1 of the
        ' MASTER1 row with CODE 40. If v7 is 0 and MASTER1 has no CODE 0, the result is empty and
        ' the function returns "".
        Dim StrSql As String = "SELECT t1 FROM MASTER1 WHERE CODE IN (SELECT v7 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman1_Add_Line1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Column t2 through v7; otherwise identical to Salesman1_Add_Line1.
    ''' </summary>
    Public Function Salesman1_Add_Line2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t2 FROM MASTER1 WHERE CODE IN (SELECT v7 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman1_Add_Line2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Column t3 through v7; otherwise identical to Salesman1_Add_Line1.
    ''' </summary>
    Public Function Salesman1_Add_Line3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t3 FROM MASTER1 WHERE CODE IN (SELECT v7 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman1_Add_Line3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Column t4 through v7; otherwise identical to Salesman1_Add_Line1.
    ''' </summary>
    Public Function Salesman1_Add_Line4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t4 FROM MASTER1 WHERE CODE IN (SELECT v7 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman1_Add_Line4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Starts the v14 group, which mirrors Salesman1_Add_Line1 to _Line4 with the same column order
    ''' t1 to t4 but takes the MASTER1 CODE from v14.
    ''' </summary>
    Public Function Salesman2_Add_Line1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t1 FROM MASTER1 WHERE CODE IN (SELECT v14 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman2_Add_Line1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Column t2 through v14.
    ''' </summary>
    Public Function Salesman2_Add_Line2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t2 FROM MASTER1 WHERE CODE IN (SELECT v14 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman2_Add_Line2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Column t3 through v14.
    ''' </summary>
    Public Function Salesman2_Add_Line3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t3 FROM MASTER1 WHERE CODE IN (SELECT v14 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman2_Add_Line3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Column t4 through v14.
    ''' </summary>
    Public Function Salesman2_Add_Line4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t4 FROM MASTER1 WHERE CODE IN (SELECT v14 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman2_Add_Line4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Starts the v19 group, with the same t1 to t4 order but the MASTER1 CODE taken from v19.
    ''' </summary>
    Public Function Salesman3_Add_Line1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t1 FROM MASTER1 WHERE CODE IN (SELECT v19 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman3_Add_Line1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Column t2 through v19.
    ''' </summary>
    Public Function Salesman3_Add_Line2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t2 FROM MASTER1 WHERE CODE IN (SELECT v19 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman3_Add_Line2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Column t3 through v19.
    ''' </summary>
    Public Function Salesman3_Add_Line3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t3 FROM MASTER1 WHERE CODE IN (SELECT v19 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman3_Add_Line3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Column t4 through v19.
    ''' </summary>
    Public Function Salesman3_Add_Line4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t4 FROM MASTER1 WHERE CODE IN (SELECT v19 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman3_Add_Line4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Returns MASTER1 column t6 through v7. MobileNo reads t6 while Email reads t5, so the column
    ''' numbers do not follow the order of the functions in this file.
    ''' </summary>
    Public Function Salesman1_MobileNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t6 FROM MASTER1 WHERE CODE IN (SELECT v7 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman1_MobileNo = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Column t6 through v14, with the same empty-string rules as the other lookups.
    ''' </summary>
    Public Function Salesman2_MobileNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t6 FROM MASTER1 WHERE CODE IN (SELECT v14 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman2_MobileNo = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Column t6 through v19, with the same empty-string rules as the other lookups.
    ''' </summary>
    Public Function Salesman3_MobileNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t6 FROM MASTER1 WHERE CODE IN (SELECT v19 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman3_MobileNo = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Returns MASTER1 column t5 through v7.
    ''' </summary>
    Public Function Salesman1_Email(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t5 FROM MASTER1 WHERE CODE IN (SELECT v7 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman1_Email = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Column t5 through v14.
    ''' </summary>
    Public Function Salesman2_Email(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t5 FROM MASTER1 WHERE CODE IN (SELECT v14 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman2_Email = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Column t5 through v19; like every function here, it reopens the shared recordset and leaves
    ''' it open.
    ''' </summary>
    Public Function Salesman3_Email(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        Dim StrSql As String = "SELECT t5 FROM MASTER1 WHERE CODE IN (SELECT v19 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ") "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman3_Email = ""
        If KP_DBFY_Rs.RecordCount > 0 Then If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then TempField1 = KP_DBFY_Rs.Fields(0).Value
        Return TempField1
    End Function
    ''' <summary>
    ''' Unlike the other functions, this one does not read MASTER1. It reads TRAN1 column v8 for the
    ''' voucher and turns the number into a fixed text label.
    ''' </summary>
    Public Function Salesman1_Commission_Mode(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempField1 As String = ""
        ' With no subquery, every TRAN1 row of the voucher is returned. Only the first row read
        ' decides the label, so a voucher whose rows carry different v8 values is labelled from
        ' whichever row comes first.
        Dim StrSql As String = "SELECT v8 FROM TRAN1 WHERE  VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(StrSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Salesman1_Commission_Mode = ""
        ' No rows, or a null v8, leave TempField1 as "", which is then returned.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The field value is an Object, so each comparison converts it at run time. 0
                ' gives "Precentage", 1 gives "Lumpsum Amt" and 2 gives "Per Main Qty"; any other
                ' value, for example 3 or -1, matches no branch and the function returns "".
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    TempField1 = "Precentage"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    TempField1 = "Lumpsum Amt"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    TempField1 = "Per Main Qty"
                End If
            End If
        End If
        ' The label is returned exactly as spelled in the branches above, so any code that
        ' compares it must use the same strings.
        Return TempField1
    End Function
End Class
