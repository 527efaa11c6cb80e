' Works out printable figures for a voucher's bill-sundry rows in tran2, reading every query
' through the shared ADO recordset KP_DBFY_Rs on KP_DBFY_Conn. The subtotal functions start from
' the voucher's trantype 1 v11 total. They add the negated v2 total of the trantype 2 rows below a
' fixed srno cut-off, subtract those rows' v1 total, and format the result with
' NumToWords.KPCurrencyFormat. The type functions return "*" when a sundry row's v26 is 0.
' Otherwise they return "ADD" or "LESS" from the linked master1 row's v1, or an empty string.
' Every function closes and reopens the same recordset, so calls must run one at a time, and each
' call leaves KP_DBFY_Rs holding its own last query.
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports ADODB

Partial Public Class PrintFuntions
    ''' <summary>
    ''' Running subtotal through sundry row 7, because srno&lt;8 takes trantype 2 rows 1 to 7.
    ''' Example: a v11 total of 1000, a v2 total of -180 over those rows (negated to 180) and a v1
    ''' total of 30 give 1000 + 180 - 30 = 1150, returned as formatted text.
    ''' </summary>
    Public Function Bill_Sundry8_Subtotal(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry8_Subtotal = ""
        Dim SqlStr As String
        ' The outer select over tran2, grouped by vchcode, yields at most one row for the voucher,
        ' and each correlated subquery returns a single total for it. A voucher with no tran2 rows
        ' at all yields no row.
        SqlStr = "select (select sum(t1.v11) from tran2 as t1 where t1.vchcode=tran2.vchcode and t1.trantype=1),"
        SqlStr = SqlStr & "(select sum(t2.v2 * - 1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<8),"
        SqlStr = SqlStr & "(select sum(t2.v1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<8)  from tran2 where vchcode=" & TMPVCHCODE & " group by vchcode"
        ' All functions here share this recordset, so it is closed before reopening; anything a
        ' caller still had open in it is replaced.
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim iBillDetail, inavigation, ibilltaxdiscount As String
        iBillDetail = ""
        Dim Tmpkp_Itemamount, Tmpkp_itemTaxAmount, Tmpkp_itemDiscountamount As Double
        Tmpkp_Itemamount = 0
        Tmpkp_itemTaxAmount = 0
        Tmpkp_itemDiscountamount = 0
        ' With no row, or a count the provider cannot report (ADO gives -1), the three totals stay
        ' 0 and the formatted value of zero is returned.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' SUM over no matching rows comes back as NULL, as for a voucher without trantype 2
            ' rows, so each null total is read as 0 before the arithmetic.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Tmpkp_Itemamount = KP_DBFY_Rs.Fields(0).Value
            Else
                Tmpkp_Itemamount = 0
            End If
            If IsDBNull(KP_DBFY_Rs.Fields(1).Value) = False Then
                Tmpkp_itemTaxAmount = KP_DBFY_Rs.Fields(1).Value
            Else
                Tmpkp_itemTaxAmount = 0
            End If
            If IsDBNull(KP_DBFY_Rs.Fields(2).Value) = False Then
                Tmpkp_itemDiscountamount = KP_DBFY_Rs.Fields(2).Value
            Else
                Tmpkp_itemDiscountamount = 0
            End If
        End If
        ' v2 is already negated in SQL and is added here, while v1 is subtracted. A sundry row
        ' with v2 = -20 and v1 = 5 therefore raises the result by 20 - 5 = 15.
        Bill_Sundry8_Subtotal = NumToWords.KPCurrencyFormat(Tmpkp_Itemamount + Tmpkp_itemTaxAmount - Tmpkp_itemDiscountamount, 2)
    End Function
    ''' <summary>
    ''' Same calculation as Bill_Sundry8_Subtotal, but srno&lt;9 takes sundry rows 1 to 8, so row
    ''' 8's negated v2 and its v1 now enter the figure.
    ''' </summary>
    Public Function Bill_Sundry9_Subtotal(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry9_Subtotal = ""
        Dim SqlStr As String
        SqlStr = "select (select sum(t1.v11) from tran2 as t1 where t1.vchcode=tran2.vchcode and t1.trantype=1),"
        ' The cut-off appears in both the v2 and the v1 subquery; the two must stay equal or the
        ' added and subtracted totals would cover different rows.
        SqlStr = SqlStr & "(select sum(t2.v2 * - 1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<9),"
        SqlStr = SqlStr & "(select sum(t2.v1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<9)  from tran2 where vchcode=" & TMPVCHCODE & " group by vchcode"
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim iBillDetail, inavigation, ibilltaxdiscount As String
        iBillDetail = ""
        Dim Tmpkp_Itemamount, Tmpkp_itemTaxAmount, Tmpkp_itemDiscountamount As Double
        Tmpkp_Itemamount = 0
        Tmpkp_itemTaxAmount = 0
        Tmpkp_itemDiscountamount = 0
        ' A voucher with item rows but no trantype 2 rows still returns one row; only field 0 is
        ' non-null, so the result is the item total alone.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Tmpkp_Itemamount = KP_DBFY_Rs.Fields(0).Value
            Else
                Tmpkp_Itemamount = 0
            End If
            If IsDBNull(KP_DBFY_Rs.Fields(1).Value) = False Then
                Tmpkp_itemTaxAmount = KP_DBFY_Rs.Fields(1).Value
            Else
                Tmpkp_itemTaxAmount = 0
            End If
            If IsDBNull(KP_DBFY_Rs.Fields(2).Value) = False Then
                Tmpkp_itemDiscountamount = KP_DBFY_Rs.Fields(2).Value
            Else
                Tmpkp_itemDiscountamount = 0
            End If
        End If
        ' Example: row 8 holds v2 = -40 and v1 = 10 on top of the 1150 traced for
        ' Bill_Sundry8_Subtotal, so this returns 1150 + 40 - 10 = 1180.
        Bill_Sundry9_Subtotal = NumToWords.KPCurrencyFormat(Tmpkp_Itemamount + Tmpkp_itemTaxAmount - Tmpkp_itemDiscountamount, 2)
    End Function
    ''' <summary>
    ''' Widest range in this file: srno&lt;10 covers sundry rows 1 to 9. Each step from the 8 to the
    ''' 9 to the 10 version adds exactly one more sundry row.
    ''' </summary>
    Public Function Bill_Sundry10_Subtotal(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry10_Subtotal = ""
        Dim SqlStr As String
        SqlStr = "select (select sum(t1.v11) from tran2 as t1 where t1.vchcode=tran2.vchcode and t1.trantype=1),"
        SqlStr = SqlStr & "(select sum(t2.v2 * - 1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<10),"
        ' The vchcode filter on the outer select is the only place the voucher number enters this
        ' query; the subqueries pick it up through tran2.vchcode.
        SqlStr = SqlStr & "(select sum(t2.v1) from tran2 as t2  where t2.vchcode=tran2.vchcode and t2.trantype=2 and t2.srno<10)  from tran2 where vchcode=" & TMPVCHCODE & " group by vchcode"
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim iBillDetail, inavigation, ibilltaxdiscount As String
        iBillDetail = ""
        Dim Tmpkp_Itemamount, Tmpkp_itemTaxAmount, Tmpkp_itemDiscountamount As Double
        Tmpkp_Itemamount = 0
        Tmpkp_itemTaxAmount = 0
        Tmpkp_itemDiscountamount = 0
        ' Field order follows the select list: 0 is the item total, 1 the negated v2 total, 2 the
        ' v1 total. Reordering the SQL would swap these roles.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Tmpkp_Itemamount = KP_DBFY_Rs.Fields(0).Value
            Else
                Tmpkp_Itemamount = 0
            End If
            If IsDBNull(KP_DBFY_Rs.Fields(1).Value) = False Then
                Tmpkp_itemTaxAmount = KP_DBFY_Rs.Fields(1).Value
            Else
                Tmpkp_itemTaxAmount = 0
            End If
            If IsDBNull(KP_DBFY_Rs.Fields(2).Value) = False Then
                Tmpkp_itemDiscountamount = KP_DBFY_Rs.Fields(2).Value
            Else
                Tmpkp_itemDiscountamount = 0
            End If
        End If
        ' Example: with only trantype 1 rows summing v11 to 500, fields 1 and 2 are null and read
        ' as 0, so 500 is formatted.
        Bill_Sundry10_Subtotal = NumToWords.KPCurrencyFormat(Tmpkp_Itemamount + Tmpkp_itemTaxAmount - Tmpkp_itemDiscountamount, 2)
    End Function
    ''' <summary>
    ''' General form of the type lookup, with the sundry row chosen by TMPSRNO. Result: "*" when v26
    ''' is 0, "ADD" or "LESS" when master1.v1 is 0 or 1, and "" when the row is missing or v1 is
    ''' null or any other value.
    ''' </summary>
    Public Function BS_Type_Add_Less(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        BS_Type_Add_Less = ""
        Dim SqlStr, SqlStr1, SqlStr2 As String
        ' The row is identified by trantype 2, its srno and the voucher code; if several rows
        ' match, only the first one in the recordset is examined.
        SqlStr = "SELECT v26 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=" & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' AndAlso keeps the = 0 comparison off a null v26, so a null v26 goes on to the
            ' master1 lookup just as a non-zero one does.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) AndAlso KP_DBFY_Rs.Fields(0).Value = 0 Then
                BS_Type_Add_Less = "*"
            Else
                ' The subquery turns the sundry row's mastercode1 into a master1 code. Reopening
                ' the shared recordset drops the v26 result, which is no longer needed.
                SqlStr1 = "select v1 from master1 where code in (SELECT mastercode1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=" & TMPSRNO & " AND VCHCODE=" & TMPVCHCODE & ")"
                If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
                KP_DBFY_Rs.Open(SqlStr1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                SqlStr2 = ""
                If KP_DBFY_Rs.RecordCount > 0 Then
                    If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                        ' If the IN list matches several master1 rows, only the first row's v1
                        ' decides. For example, v1 = 2 leaves the initial "".
                        If KP_DBFY_Rs.Fields(0).Value = 0 Then
                            BS_Type_Add_Less = "ADD"
                        ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                            BS_Type_Add_Less = "LESS"
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Same decision as BS_Type_Add_Less, with the row fixed at SRNO=1 in both queries. Example:
    ''' v26 = 5 and master1.v1 = 1 return "LESS", while v26 = 0 returns "*" without reading master1.
    ''' </summary>
    Public Function Bill_Sundry1_Type_Add_Less(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry1_Type_Add_Less = ""
        Dim SqlStr, SqlStr1, SqlStr2 As String
        SqlStr = "SELECT v26 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' When no sundry row 1 exists for the voucher, neither branch runs and the empty string
        ' set above is returned.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) AndAlso KP_DBFY_Rs.Fields(0).Value = 0 Then
                Bill_Sundry1_Type_Add_Less = "*"
            Else
                SqlStr1 = "select v1 from master1 where code in (SELECT mastercode1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=1 AND VCHCODE=" & TMPVCHCODE & ")"
                If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
                KP_DBFY_Rs.Open(SqlStr1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                SqlStr2 = ""
                If KP_DBFY_Rs.RecordCount > 0 Then
                    If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                        If KP_DBFY_Rs.Fields(0).Value = 0 Then
                            Bill_Sundry1_Type_Add_Less = "ADD"
                        ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                            Bill_Sundry1_Type_Add_Less = "LESS"
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Row fixed at SRNO=2. Example: v26 null and master1.v1 = 0 give "ADD", because a null v26 is
    ''' not treated as 0.
    ''' </summary>
    Public Function Bill_Sundry2_Type_Add_Less(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry2_Type_Add_Less = ""
        Dim SqlStr, SqlStr1, SqlStr2 As String
        SqlStr = "SELECT v26 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=2 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) AndAlso KP_DBFY_Rs.Fields(0).Value = 0 Then
                Bill_Sundry2_Type_Add_Less = "*"
            Else
                SqlStr1 = "select v1 from master1 where code in (SELECT mastercode1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=2 AND VCHCODE=" & TMPVCHCODE & ")"
                If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
                ' This second open replaces the v26 row just read; nothing after this point refers
                ' to v26 again.
                KP_DBFY_Rs.Open(SqlStr1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                SqlStr2 = ""
                If KP_DBFY_Rs.RecordCount > 0 Then
                    If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                        If KP_DBFY_Rs.Fields(0).Value = 0 Then
                            Bill_Sundry2_Type_Add_Less = "ADD"
                        ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                            Bill_Sundry2_Type_Add_Less = "LESS"
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Row fixed at SRNO=3. The "*" check comes first, so a row with v26 = 0 returns "*" even when
    ''' its master1.v1 is 1.
    ''' </summary>
    Public Function Bill_Sundry3_Type_Add_Less(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry3_Type_Add_Less = ""
        Dim SqlStr, SqlStr1, SqlStr2 As String
        SqlStr = "SELECT v26 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=3 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) AndAlso KP_DBFY_Rs.Fields(0).Value = 0 Then
                Bill_Sundry3_Type_Add_Less = "*"
            Else
                SqlStr1 = "select v1 from master1 where code in (SELECT mastercode1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=3 AND VCHCODE=" & TMPVCHCODE & ")"
                If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
                KP_DBFY_Rs.Open(SqlStr1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                SqlStr2 = ""
                ' No master1 row for the sundry's mastercode1 leaves the result as "", the same as
                ' an unrecognised v1.
                If KP_DBFY_Rs.RecordCount > 0 Then
                    If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                        If KP_DBFY_Rs.Fields(0).Value = 0 Then
                            Bill_Sundry3_Type_Add_Less = "ADD"
                        ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                            Bill_Sundry3_Type_Add_Less = "LESS"
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Row fixed at SRNO=4. Example: v26 = 1 and master1.v1 null return "", because only non-null
    ''' v1 values of 0 or 1 set a label.
    ''' </summary>
    Public Function Bill_Sundry4_Type_Add_Less(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry4_Type_Add_Less = ""
        Dim SqlStr, SqlStr1, SqlStr2 As String
        SqlStr = "SELECT v26 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=4 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) AndAlso KP_DBFY_Rs.Fields(0).Value = 0 Then
                Bill_Sundry4_Type_Add_Less = "*"
            Else
                ' The srno literal must match the one in the v26 query above, or the label would
                ' come from a different row than the "*" check.
                SqlStr1 = "select v1 from master1 where code in (SELECT mastercode1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=4 AND VCHCODE=" & TMPVCHCODE & ")"
                If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
                KP_DBFY_Rs.Open(SqlStr1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                SqlStr2 = ""
                If KP_DBFY_Rs.RecordCount > 0 Then
                    If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                        If KP_DBFY_Rs.Fields(0).Value = 0 Then
                            Bill_Sundry4_Type_Add_Less = "ADD"
                        ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                            Bill_Sundry4_Type_Add_Less = "LESS"
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Row fixed at SRNO=5. Example: v26 = 3 and master1.v1 = 0 return "ADD".
    ''' </summary>
    Public Function Bill_Sundry5_Type_Add_Less(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry5_Type_Add_Less = ""
        Dim SqlStr, SqlStr1, SqlStr2 As String
        SqlStr = "SELECT v26 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=5 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) AndAlso KP_DBFY_Rs.Fields(0).Value = 0 Then
                Bill_Sundry5_Type_Add_Less = "*"
            Else
                SqlStr1 = "select v1 from master1 where code in (SELECT mastercode1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=5 AND VCHCODE=" & TMPVCHCODE & ")"
                If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
                KP_DBFY_Rs.Open(SqlStr1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                SqlStr2 = ""
                ' As in every function here, RecordCount must be positive before Fields(0) is
                ' read, so an empty master1 result never reaches the value checks.
                If KP_DBFY_Rs.RecordCount > 0 Then
                    If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                        If KP_DBFY_Rs.Fields(0).Value = 0 Then
                            Bill_Sundry5_Type_Add_Less = "ADD"
                        ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                            Bill_Sundry5_Type_Add_Less = "LESS"
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Row fixed at SRNO=6. Example: no tran2 row with SRNO=6 for the voucher returns "" without
    ''' querying master1.
    ''' </summary>
    Public Function Bill_Sundry6_Type_Add_Less(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry6_Type_Add_Less = ""
        Dim SqlStr, SqlStr1, SqlStr2 As String
        SqlStr = "SELECT v26 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=6 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) AndAlso KP_DBFY_Rs.Fields(0).Value = 0 Then
                Bill_Sundry6_Type_Add_Less = "*"
            Else
                SqlStr1 = "select v1 from master1 where code in (SELECT mastercode1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=6 AND VCHCODE=" & TMPVCHCODE & ")"
                If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
                KP_DBFY_Rs.Open(SqlStr1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                SqlStr2 = ""
                ' The comparisons are made on the field value as returned, so v1 stored as 0 or 1
                ' in any numeric type maps to "ADD" or "LESS".
                If KP_DBFY_Rs.RecordCount > 0 Then
                    If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                        If KP_DBFY_Rs.Fields(0).Value = 0 Then
                            Bill_Sundry6_Type_Add_Less = "ADD"
                        ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                            Bill_Sundry6_Type_Add_Less = "LESS"
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Row fixed at SRNO=7, the last sundry row with a dedicated type function. Example: v26 = 2
    ''' and master1.v1 = 1 return "LESS".
    ''' </summary>
    Public Function Bill_Sundry7_Type_Add_Less(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Bill_Sundry7_Type_Add_Less = ""
        Dim SqlStr, SqlStr1, SqlStr2 As String
        SqlStr = "SELECT v26 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=7 AND VCHCODE=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SqlStr, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) AndAlso KP_DBFY_Rs.Fields(0).Value = 0 Then
                Bill_Sundry7_Type_Add_Less = "*"
            Else
                SqlStr1 = "select v1 from master1 where code in (SELECT mastercode1 FROM TRAN2 WHERE TRANTYPE=2 AND SRNO=7 AND VCHCODE=" & TMPVCHCODE & ")"
                If KP_DBFY_Rs.State = ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
                KP_DBFY_Rs.Open(SqlStr1, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                SqlStr2 = ""
                If KP_DBFY_Rs.RecordCount > 0 Then
                    If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                        ' "ADD" for 0 and "LESS" for 1 are the only labels produced; any other v1
                        ' keeps the "" set at the start of the function.
                        If KP_DBFY_Rs.Fields(0).Value = 0 Then
                            Bill_Sundry7_Type_Add_Less = "ADD"
                        ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                            Bill_Sundry7_Type_Add_Less = "LESS"
                        End If
                    End If
                End If
            End If
        End If
    End Function
End Class
