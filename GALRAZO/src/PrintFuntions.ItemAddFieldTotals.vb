' Reads per-item extra text fields (t1, t2, t3) from multivchotherinfo and header date/time pairs
' from tran1 for one voucher, returning each as a string for printing. Every function runs one
' query through the shared KP_DBFY_Rs recordset on KP_DBFY_Conn, so each call discards whatever
' that recordset held before and callers must copy a value out before the next call. Each returns
' an empty string when no row comes back or the first selected column is null. The totals use
' val() to turn the stored text into numbers before summing.
Imports ADODB
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns t3 for one row picked by voucher, item serial and row serial; with TMPSR1 left at
    ''' its default of 1 it queries the same row as Item_Add_Field_3, and other values reach later
    ''' rows of the same item.
    ''' </summary>
    Function Item_Add_Field_Continue_3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPSR1 As Long = 1) As String
        Dim sq As String
        Dim rsA As String
        Item_Add_Field_Continue_3 = ""
        ' The numeric arguments are concatenated straight into the SQL text, so their string form
        ' is what the query sees.
        sq = "select t3 from multivchotherinfo where itemsrno=" & TMPSRNO & "  and vchcode=" & TMPVCHCODE & " and srno=" & TMPSR1 & " order by srno"
        ' A state of 1 means the shared recordset is still open from an earlier call, and it must
        ' be closed before Open can reuse it.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sq, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        rsA = ""
        ' The result stays empty both when no row matches and when the column holds a null.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Item_Add_Field_Continue_3 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns t1 from the first row (srno 1) of the given item in the given voucher.
    ''' </summary>
    Function Item_Add_Field_1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim sq As String
        Dim rsA As String
        Item_Add_Field_1 = ""
        sq = "select t1 from multivchotherinfo where srno=1 and itemsrno=" & TMPSRNO & "  and vchcode=" & TMPVCHCODE & " order by srno"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sq, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        rsA = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Item_Add_Field_1 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Same lookup as Item_Add_Field_1 but for column t2.
    ''' </summary>
    Function Item_Add_Field_2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim sq As String
        Dim rsA As String
        Item_Add_Field_2 = ""
        sq = "select t2 from multivchotherinfo where srno=1 and itemsrno=" & TMPSRNO & "  and vchcode=" & TMPVCHCODE & " order by srno"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sq, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        rsA = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Item_Add_Field_2 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Same lookup as Item_Add_Field_1 but for column t3.
    ''' </summary>
    Function Item_Add_Field_3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim sq As String
        Dim rsA As String
        Item_Add_Field_3 = ""
        sq = "select t3 from multivchotherinfo where srno=1 and itemsrno=" & TMPSRNO & "  and vchcode=" & TMPVCHCODE & " order by srno"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sq, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        rsA = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Item_Add_Field_3 = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Sums t1 over every row of the item, not just srno 1; rows whose text val() reads as 0 add
    ''' nothing, so rows "2.5" and "3" give "5.5".
    ''' </summary>
    Function Item_Add_Field1_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim sq As String
        Dim rsA As String
        Item_Add_Field1_Total = ""
        ' val() converts each text value to a number inside the query, since t1 itself is text.
        sq = "select sum(val([t1])) from multivchotherinfo where itemsrno=" & TMPSRNO & "  and vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sq, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        rsA = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Item_Add_Field1_Total = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Same as Item_Add_Field1_Total but summing t2.
    ''' </summary>
    Function Item_Add_Field2_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim sq As String
        Dim rsA As String
        Item_Add_Field2_Total = ""
        sq = "select sum(val([t2])) from multivchotherinfo where itemsrno=" & TMPSRNO & "  and vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sq, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        rsA = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Item_Add_Field2_Total = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Same as Item_Add_Field1_Total but summing t3.
    ''' </summary>
    Function Item_Add_Field3_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim sq As String
        Dim rsA As String
        Item_Add_Field3_Total = ""
        sq = "select sum(val([t3])) from multivchotherinfo where itemsrno=" & TMPSRNO & "  and vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sq, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        rsA = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Item_Add_Field3_Total = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Adds the t1, t2 and t3 sums of one item into a single number, returned as text.
    ''' </summary>
    Function Item_Add_Field_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim sq As String
        Dim rsA As String
        Item_Add_Field_Grand_Total = ""
        sq = "select sum(val([t1])),sum(val([t2])),sum(val([t3])) from multivchotherinfo where itemsrno=" & TMPSRNO & "  and vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sq, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        rsA = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the t1 sum is tested for null before the three sums are converted with CDbl and
            ' added.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Item_Add_Field_Grand_Total = CDbl(KP_DBFY_Rs.Fields(0).Value) + CDbl(KP_DBFY_Rs.Fields(1).Value) + CDbl(KP_DBFY_Rs.Fields(2).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Running total across items: it covers every item whose serial is at or below TMPSRNO. With
    ''' item 1 holding 5, 3, 2 and item 2 holding 4, 1, 0 in t1 to t3, passing 2 gives 15 while
    ''' Item_Add_Field_Grand_Total for item 2 gives 5.
    ''' </summary>
    Function Item_Add_Field_Sub_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim sq As String
        Dim rsA As String
        Item_Add_Field_Sub_Total = ""
        ' The <= comparison is what turns this into a cumulative figure rather than a per-item
        ' one.
        sq = "select sum(val([t1])),sum(val([t2])),sum(val([t3])) from multivchotherinfo where  itemsrno<=" & TMPSRNO & "  and vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sq, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        rsA = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Item_Add_Field_Sub_Total = CDbl(KP_DBFY_Rs.Fields(0).Value) + CDbl(KP_DBFY_Rs.Fields(1).Value) + CDbl(KP_DBFY_Rs.Fields(2).Value)
            End If
        End If
    End Function

    ''' <summary>
    ''' Joins t6 and t7 of the voucher's tran1 row with a space between them; TMPSRNO is not used in
    ''' the query.
    ''' </summary>
    Function Invoice_Prepration_Date_Time(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim sq As String
        Dim rsA As String
        Invoice_Prepration_Date_Time = ""
        sq = "select t6,t7 from tran1 where vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sq, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        rsA = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the first column is tested for null, and only the first row returned is read.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Invoice_Prepration_Date_Time = KP_DBFY_Rs.Fields(0).Value & " " & KP_DBFY_Rs.Fields(1).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Same as Invoice_Prepration_Date_Time but joins t8 and t9.
    ''' </summary>
    Function Invoice_Removal_Date_Time(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim sq As String
        Dim rsA As String
        Invoice_Removal_Date_Time = ""
        sq = "select t8,t9 from tran1 where vchcode=" & TMPVCHCODE & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(sq, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        rsA = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Invoice_Removal_Date_Time = KP_DBFY_Rs.Fields(0).Value & " " & KP_DBFY_Rs.Fields(1).Value
            End If
        End If
    End Function

End Class
