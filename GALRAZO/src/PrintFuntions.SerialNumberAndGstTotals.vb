' Builds printable strings for a voucher's item serial numbers and its amount and GST totals, each
' method running one or two SQL queries and formatting the first column it gets back. All of them
' reuse the shared recordset KP_DBFY_Rs on KP_DBFY_Conn: each closes it if open and reopens it on
' its own query, so a caller must finish reading that recordset before calling any of these.
' Serial methods find the item through the tran2 row of type 1 with the given srno, then read
' vchitemserialnumer. Totals read tran2 or the GST summary tables, and missing rows or a NULL
' value yield an empty string.
Imports ADODB
Imports GALRAZO.NumToWords
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns the serial of the row with gridsn 1 for the item on line TMPSRNO, joined by hyphens
    ''' to its mrp and saleprice1, each passed through KPCurrencyFormat with 2. Only the first
    ''' record is read, and a NULL serial gives an empty string even if prices exist. Example:
    ''' serial X9, mrp 500 and saleprice1 450 give X9, a hyphen, the formatted 500, a hyphen and the
    ''' formatted 450.
    ''' </summary>
    Public Function Single_Serial_Number_MRP_SP(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim TMPSTR As String = ""
        Dim TMPFULLSTR As String
        ' The item code comes from a subquery on tran2, so the voucher code is inlined twice: once
        ' for the serial table and once to locate the line.
        TMPFULLSTR = "select SerialNo,mrp,saleprice1 from vchitemserialnumer where vchcode=" & TMPVCHCODE & " and gridsn=1 and itemcode = (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and trantype= 1 and srno=" & TMPSRNO & ")  "

        ' State 1 is the open state; closing first lets the shared recordset be reopened on a new
        ' query.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPFULLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Single_Serial_Number_MRP_SP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value & "-" & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "-" & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2)
            End If
        End If
        Single_Serial_Number_MRP_SP = TMPSTR
    End Function
    ''' <summary>
    ''' Same lookup as Single_Serial_Number_MRP_SP but without the sale price, giving serial-mrp for
    ''' the gridsn 1 row.
    ''' </summary>
    Public Function Single_Serial_Number_MRP(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim TMPSTR As String = ""
        Dim TMPFULLSTR As String
        TMPFULLSTR = "select SerialNo,mrp from vchitemserialnumer where vchcode=" & TMPVCHCODE & " and gridsn=1 and itemcode = (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and trantype= 1 and srno=" & TMPSRNO & ")  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPFULLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Single_Serial_Number_MRP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPSTR = KP_DBFY_Rs.Fields(0).Value & "-" & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2)
            End If
        End If
        Single_Serial_Number_MRP = TMPSTR
    End Function
    ''' <summary>
    ''' Lists every serial for the line's item in gridsn order, rather than only the gridsn 1 row.
    ''' Each non-NULL serial is appended as a space, the serial and a comma, so serials A1 and A2
    ''' give " A1, A2," with the trailing comma kept. NULL serials are skipped, and no rows give an
    ''' empty string.
    ''' </summary>
    Public Function Serial_Number_Continuous(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim TMPSTR As String = ""
        Dim TMPFULLSTR As String
        Dim TMPSRNO_LIST As String = ""
        TMPFULLSTR = "select SerialNo from vchitemserialnumer where vchcode=" & TMPVCHCODE & " and itemcode = (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and trantype= 1 and srno=" & TMPSRNO & ")  order by gridsn"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPFULLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_Number_Continuous = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The loop walks to EOF, so the recordset is left past its last record when the
            ' function returns.
            While KP_DBFY_Rs.EOF = False
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    TMPSRNO_LIST = TMPSRNO_LIST & " " & KP_DBFY_Rs.Fields(0).Value & ","
                End If
                KP_DBFY_Rs.MoveNext()
            End While
        End If
        TMPSTR = TMPSRNO_LIST
        Serial_Number_Continuous = TMPSTR
    End Function
    ''' <summary>
    ''' Like Serial_Number_Continuous, but each entry is serial-mrp. For example, A1 with mrp 100
    ''' and A2 with mrp 120 give " A1-" plus the formatted 100, then ", A2-" plus the formatted 120
    ''' and a trailing comma.
    ''' </summary>
    Public Function Serial_Number_Continuous_MRP(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim TMPSTR As String = ""
        Dim TMPFULLSTR As String
        Dim TMPSRNO_LIST As String = ""
        TMPFULLSTR = "select SerialNo,mrp from vchitemserialnumer where vchcode=" & TMPVCHCODE & "  and itemcode = (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and trantype= 1 and srno=" & TMPSRNO & ")  order by gridsn"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPFULLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_Number_Continuous_MRP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            While KP_DBFY_Rs.EOF = False
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    TMPSRNO_LIST = TMPSRNO_LIST & " " & KP_DBFY_Rs.Fields(0).Value & "-" & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & ","
                End If
                KP_DBFY_Rs.MoveNext()
            End While
        End If
        TMPSTR = TMPSRNO_LIST
        Serial_Number_Continuous_MRP = TMPSTR
    End Function
    ''' <summary>
    ''' Each entry carries serial, mrp and saleprice1 joined by hyphens, still in gridsn order with
    ''' a leading space and a trailing comma per serial.
    ''' </summary>
    Public Function Serial_Number_Continuous_MRP_SP(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim TMPSTR As String = ""
        Dim TMPFULLSTR As String
        Dim TMPSRNO_LIST As String = ""
        TMPFULLSTR = "select SerialNo,mrp,saleprice1 from vchitemserialnumer where vchcode=" & TMPVCHCODE & "  and itemcode = (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and trantype= 1 and srno=" & TMPSRNO & ")  order by gridsn "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPFULLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Serial_Number_Continuous_MRP_SP = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            While KP_DBFY_Rs.EOF = False
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    TMPSRNO_LIST = TMPSRNO_LIST & " " & KP_DBFY_Rs.Fields(0).Value & "-" & KPCurrencyFormat(KP_DBFY_Rs.Fields(1).Value, 2) & "-" & KPCurrencyFormat(KP_DBFY_Rs.Fields(2).Value, 2) & ","
                End If
                KP_DBFY_Rs.MoveNext()
            End While
        End If
        TMPSTR = TMPSRNO_LIST
        Serial_Number_Continuous_MRP_SP = TMPSTR
    End Function
    Public Function Serial_Number_Description(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Return "PENDING *********"
    End Function
    Public Function Serial_Number_Description_If_Any(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Return "PENDING *********"
    End Function
    Public Function Serial_Number_Warranty_Month_Year(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Return "PENDING *********"
    End Function
    Public Function Serial_Number_Warranty_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Return "PENDING *********"
    End Function
    Public Function Amount_Sub_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""
        Dim TMPFULLSTR As String
        TMPFULLSTR = "SELECT SUM(V11) FROM TRAN2 WHERE TRANTYPE=1 " & _
                "AND SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPFULLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Amount_Sub_Total = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' A negative sum is printed as its magnitude, so -150 prints the same as 150 and
                ' the sign is not shown.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
                End If
            End If
        End If
        Amount_Sub_Total = TMPSTR
    End Function
    ''' <summary>
    ''' Adds the three column sums V15, V16 and V17 across all type 1 lines of the voucher, whatever
    ''' TMPSRNO is. In SQL, adding a NULL yields NULL, so if any of the three columns has no
    ''' non-NULL value for the voucher, the whole result is NULL and an empty string is returned.
    ''' Example: sums of 9, 9 and 0 give 18.
    ''' </summary>
    Public Function GST_Amount_Sub_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""
        Dim TMPFULLSTR As String
        TMPFULLSTR = "SELECT SUM(V15)+sum(v16)+sum(v17) FROM TRAN2 WHERE TRANTYPE=1 " & _
                " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPFULLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        GST_Amount_Sub_Total = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        GST_Amount_Sub_Total = TMPSTR
    End Function
    ''' <summary>
    ''' Runs the same V15+V16+V17 query as GST_Amount_Sub_Total but hands the raw numeric value, not
    ''' the formatted string, to AmtInWord. The figure and the words stay consistent only while the
    ''' two queries match.
    ''' </summary>
    Public Function GST_In_Words(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""
        Dim TMPFULLSTR As String
        TMPFULLSTR = "SELECT SUM(V15)+sum(v16)+sum(v17) FROM TRAN2 WHERE TRANTYPE=1 " & _
                " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPFULLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        GST_In_Words = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPSTR = AmtInWord(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
        GST_In_Words = TMPSTR
    End Function

    ''' <summary>
    ''' Returns V11 of the single type 1 line with srno TMPSRNO, not a sum, and an absent line gives
    ''' an empty string. Unlike Amount_Sub_Total, the sign is kept.
    ''' </summary>
    Public Function GST_Before_Tax(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""
        Dim TMPFULLSTR As String
        TMPFULLSTR = "SELECT v11 FROM TRAN2 WHERE TRANTYPE=1 and srno=" & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPFULLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        GST_Before_Tax = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        GST_Before_Tax = TMPSTR
    End Function
    ''' <summary>
    ''' Sums igstamt for the voucher from gstsummary, falling back to GSTSummaryOtherVch. SUM over
    ''' no matching rows is NULL, which sends control to the fallback. A sum of zero in gstsummary
    ''' is not NULL, so it is returned and the second table is not read.
    ''' </summary>
    Public Function IGST_Amount_Sub_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""
        Dim TMPFULLSTR As String
        TMPFULLSTR = "SELECT sum(igstamt) FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPFULLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        IGST_Amount_Sub_Total = ""
        If KP_DBFY_Rs.RecordCount > 0 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                End If
            End If
        Else
            ' The fallback reuses the same shared recordset, so the first query's result is gone
            ' once this opens.
            TMPFULLSTR = "SELECT sum(igstamt) FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(TMPFULLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                    End If
                End If
            End If

        End If
        IGST_Amount_Sub_Total = TMPSTR
    End Function
    ''' <summary>
    ''' Computes the same value as IGST_Amount_Sub_Total through the same two-table lookup. A change
    ''' to one should be mirrored in the other so the printed subtotal and grand total stay equal.
    ''' </summary>
    Public Function IGST_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""
        Dim TMPFULLSTR As String
        TMPFULLSTR = "SELECT sum(igstamt) FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPFULLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        IGST_Grand_Total = ""
        If KP_DBFY_Rs.RecordCount > 0 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                End If
            End If
        Else
            TMPFULLSTR = "SELECT sum(igstamt) FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(TMPFULLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                    End If
                End If
            End If

        End If
        IGST_Grand_Total = TMPSTR
    End Function
    ''' <summary>
    ''' Uses the same gstsummary-then-GSTSummaryOtherVch lookup as the IGST totals, summing ACessAmt
    ''' instead. Example: gstsummary rows for the voucher with ACessAmt of 5 and 7 give the
    ''' formatted 12. With no such rows, the other table's sum is used, and if that is NULL too, the
    ''' result is empty.
    ''' </summary>
    Public Function Addl_Cess_GST_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPSTR As String = ""
        Dim TMPFULLSTR As String
        TMPFULLSTR = "SELECT sum(ACessAmt) FROM gstsummary WHERE VCHCODE= " & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPFULLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Addl_Cess_GST_Grand_Total = ""
        If KP_DBFY_Rs.RecordCount > 0 AndAlso Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                End If
            End If
        Else
            TMPFULLSTR = "SELECT sum(ACessAmt) FROM GSTSummaryOtherVch WHERE VCHCODE= " & TMPVCHCODE & " "
            If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
            KP_DBFY_Rs.Open(TMPFULLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If KP_DBFY_Rs.RecordCount > 0 Then
                If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                    TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                    If KP_DBFY_Rs.Fields(0).Value < 0 Then
                        TMPSTR = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                    End If
                End If
            End If
        End If
        Addl_Cess_GST_Grand_Total = TMPSTR
    End Function

End Class
