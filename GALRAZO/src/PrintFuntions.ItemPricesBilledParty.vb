' Looks up single values for a printed voucher: item prices from MASTER1 and billed-party details
' from billsettlement. Each function builds one SQL string, reopens the shared KP_DBFY_Rs
' recordset on KP_DBFY_Conn with it, and returns text made from the first field of the first row.
' Item price functions reach the MASTER1 row through the TRAN2 line given by voucher code and
' serial number, or read it directly when the serial number is negative, and pass the value
' through KPPriceFormat. Party functions match only VCHCODE. Each call closes whatever KP_DBFY_Rs
' held and leaves it open on its own result, so a caller still reading that recordset loses its
' rows when any of these is called.
Imports ADODB

Partial Public Class PrintFuntions

    Public Function Item_Sale_Price_Alt_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT V20 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        ' A negative serial number switches to a direct master lookup: TMPVCHCODE is then taken as
        ' the MASTER1 CODE itself, so TMPVCHCODE=500 with TMPSRNO=-1 reads V20 where CODE = 500.
        ' Zero is not negative and still goes through TRAN2.
        If TMPSRNO < 0 Then strQuery = "SELECT V20 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & "  "
        ' State 1 is adStateOpen. The recordset is shared, so it must be closed before Open, which
        ' fails on a recordset that is already open. This also discards whatever result an earlier
        ' call left in it.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        ' Both guards must pass for retval to change. An empty result or a null value keeps the
        ' initial "", which a print layout shows as blank.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The raw field value goes through KPPriceFormat, so the printed form of the price
                ' comes from that helper and not from this query.
                retval = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Same lookup and negative-TMPSRNO rule as Item_Sale_Price_Alt_Unit, reading V22.
    ''' </summary>
    Public Function Item_Purchase_Price_Main_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT V22 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        ' With a negative serial number, TMPVCHCODE is used as the MASTER1 code, as in the
        ' sale-price lookup.
        If TMPSRNO < 0 Then strQuery = "SELECT V22 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Same lookup and negative-TMPSRNO rule as Item_Sale_Price_Alt_Unit, reading V24.
    ''' </summary>
    Public Function Item_Purchase_Price_Sub_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT V24 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strQuery = "SELECT V24 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Same lookup and negative-TMPSRNO rule as Item_Sale_Price_Alt_Unit, reading V23. The column
    ''' numbers of these price functions do not follow the order of the functions, so check the
    ''' column when adding or editing one.
    ''' </summary>
    Public Function Item_Purchase_Price_Alt_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT V23 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strQuery = "SELECT V23 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Same lookup and negative-TMPSRNO rule as Item_Sale_Price_Alt_Unit, reading V25.
    ''' </summary>
    Public Function Item_MRP_Price_Main_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT V25 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " ) "
        If TMPSRNO < 0 Then strQuery = "SELECT V25 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Same lookup and negative-TMPSRNO rule as Item_Sale_Price_Alt_Unit, reading V27.
    ''' </summary>
    Public Function Item_MRP_Price_Sub_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT V27 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )"
        If TMPSRNO < 0 Then strQuery = "SELECT V27 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Same lookup and negative-TMPSRNO rule as Item_Sale_Price_Alt_Unit, reading V26.
    ''' </summary>
    Public Function Item_MRP_Price_Alt_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT V26 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )"
        If TMPSRNO < 0 Then strQuery = "SELECT V26 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Same lookup and negative-TMPSRNO rule as Item_Sale_Price_Alt_Unit, reading V28.
    ''' </summary>
    Public Function Item_Min_Price_Main_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT V28 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )"
        If TMPSRNO < 0 Then strQuery = "SELECT V28 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Same lookup and negative-TMPSRNO rule as Item_Sale_Price_Alt_Unit, reading V30.
    ''' </summary>
    Public Function Item_Min_Price_Sub_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT V30 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )"
        If TMPSRNO < 0 Then strQuery = "SELECT V30 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Same lookup and negative-TMPSRNO rule as Item_Sale_Price_Alt_Unit, reading V29.
    ''' </summary>
    Public Function Item_Min_Price_Alt_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT V29 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )"
        If TMPSRNO < 0 Then strQuery = "SELECT V29 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Same lookup and negative-TMPSRNO rule as Item_Sale_Price_Alt_Unit, reading V31, with the
    ''' result formatted by KPPriceFormat like the other price values.
    ''' </summary>
    Public Function Item_Self_Val_Price_MU(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT V31 FROM MASTER1 WHERE CODE IN (SELECT MASTERCODE1 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " )"
        If TMPSRNO < 0 Then strQuery = "SELECT V31 FROM MASTER1 WHERE CODE = " & TMPVCHCODE & "  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Reads dealertype from the billsettlement row of voucher TMPVCHCODE and turns the code into a
    ''' label. TMPSRNO is accepted but never used, so every line of one voucher gets the same
    ''' result. If several billsettlement rows share the VCHCODE, only the first one returned is
    ''' used.
    ''' </summary>
    Public Function Billed_Party_DealerType(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT dealertype FROM billsettlement WHERE VCHCODE= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The code maps to a label: 0 gives "Un-Registered", 1 "Registered", 2
                ' "Composition" and 3 "UIN Holder". For example, a stored 2 prints as
                ' "Composition". Any other value, like a null, matches no branch and leaves "". A
                ' new dealer type therefore needs a new branch here, or it prints blank.
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    retval = "Un-Registered"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 1 Then
                    retval = "Registered"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 2 Then
                    retval = "Composition"
                ElseIf KP_DBFY_Rs.Fields(0).Value = 3 Then
                    retval = "UIN Holder"
                End If
            End If
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Returns billsettlement.partyname for the voucher. As with the other party functions, TMPSRNO
    ''' plays no part in the query.
    ''' </summary>
    Public Function Billed_Party_Name(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT partyname FROM billsettlement WHERE VCHCODE= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The field value is assigned to a String, so a non-text value in the column is
                ' converted to its string form. Only the null case is guarded.
                retval = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return retval
    End Function
    ''' <summary>
    ''' Returns billsettlement.add1 for the voucher, or "" when there is no row or the field is
    ''' null.
    ''' </summary>
    Public Function Billed_Party_Add1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT add1 FROM billsettlement WHERE VCHCODE= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return retval
    End Function
    ''' <summary>
    ''' Returns billsettlement.add2 for the voucher, with the same empty-string result for a missing
    ''' row or null field.
    ''' </summary>
    Public Function Billed_Party_Add2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT add2 FROM billsettlement WHERE VCHCODE= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return retval
    End Function
    ''' <summary>
    ''' Joins add1 and add2 with one space to make the first of a two-line address, in the order of
    ''' the SELECT list.
    ''' </summary>
    Public Function Billed_Party_Add_2Line_Line1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT add1,add2 FROM billsettlement WHERE VCHCODE= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the first column is tested for null. A null add1 gives "" even when add2 has
            ' text, whereas a non-null add1 is always followed by the space. For example, "A" and
            ' "B" give "A B", and "A" with an empty add2 gives "A " with a trailing space.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KP_DBFY_Rs.Fields(0).Value & " " & KP_DBFY_Rs.Fields(1).Value
            End If
        End If
        Return retval
    End Function
    ''' <summary>
    ''' Second line of the two-line address: add3 and add4 joined with one space, by the same rule
    ''' as Billed_Party_Add_2Line_Line1.
    ''' </summary>
    Public Function Billed_Party_Add_2Line_Line2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT add3,add4 FROM billsettlement WHERE VCHCODE= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The null test is on add3 only, so whether this line prints at all depends on add3.
            ' Reordering the SELECT columns would change both which field is tested and the joined
            ' order.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KP_DBFY_Rs.Fields(0).Value & " " & KP_DBFY_Rs.Fields(1).Value
            End If
        End If
        Return retval
    End Function
    ''' <summary>
    ''' Returns billsettlement.add3 for the voucher, or "" when there is no row or the field is
    ''' null.
    ''' </summary>
    Public Function Billed_Party_Add3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT add3 FROM billsettlement WHERE VCHCODE= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return retval
    End Function
    ''' <summary>
    ''' Returns billsettlement.add4 for the voucher. Like every function here, it leaves KP_DBFY_Rs
    ''' open on this query's result after returning.
    ''' </summary>
    Public Function Billed_Party_Add4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim retval As String = ""
        Dim RS_RECORDSET As String
        Dim strQuery As String
        strQuery = "SELECT add4 FROM billsettlement WHERE VCHCODE= " & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(strQuery, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        RS_RECORDSET = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                retval = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return retval
    End Function

End Class
