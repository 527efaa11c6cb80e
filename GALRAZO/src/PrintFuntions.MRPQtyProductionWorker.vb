' Looks up printable values for one voucher by running a single-value SQL query per function
' against KP_DBFY_Conn and formatting the first field of the result as a string. The quantity
' functions read MainQty, AltQty or SubQty from ItemMRPWiseDetails, or they sum columns of tran2
' rows split by SrNo above or below 1000. Negative values go to the matching format helper as
' their absolute value. The worker functions follow the v25 code of one tran2 row into master1 and
' return a text column there, or the name of that record's parent group. Every function reuses the
' one KP_DBFY_Rs recordset and closes it first if it is open, so after any call only the last
' query's rows remain in it.
Imports System.data.SqlClient
Imports System.data.OleDb
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the MainQty of the row with Srno 1 for the given voucher code and item serial,
    ''' formatted by KPMainQtyFormat, or an empty string when no row matches or the value is NULL.
    ''' </summary>
    Function Item_MRP_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        ' Setting the result to an empty string first makes every path that finds nothing return
        ' "" rather than Nothing.
        Item_MRP_Main_Qty = ""
        Dim DRBRANCH As ADODB.Recordset
        Dim TemPItemName As String
        Dim SqlStr As String
        SqlStr = "select MainQty from ItemMRPWiseDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        ' State 1 is the ADO open state. An open recordset must be closed before Open can run
        ' another query on it, or ADO raises an error.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' Cursor type 2 and lock type 3 are the ADO dynamic cursor and optimistic locking. After
        ' Open the recordset sits on its first row, so Fields(0) below reads only that row.
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)

        TemPItemName = ""
        ' Only the first row is read, even if several rows match the voucher, item serial and Srno
        ' 1.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A NULL MainQty leaves the result empty instead of passing DBNull to the formatter.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_MRP_Main_Qty = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                ' Negative quantities are printed without a sign. For example, -12.5 is sent to
                ' the same helper as 12.5 and replaces the result set on the line above.
                If (KP_DBFY_Rs.Fields(0).Value) < 0 Then Item_MRP_Main_Qty = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
            End If
        End If

    End Function
    ''' <summary>
    ''' Same lookup as Item_MRP_Main_Qty but reads AltQty and formats it with KPAltQtyFormat. A
    ''' negative value is again shown as its absolute value.
    ''' </summary>
    Function Item_MRP_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_MRP_Alt_Qty = ""
        Dim DRBRANCH As ADODB.Recordset
        Dim TemPItemName As String
        Dim SqlStr As String
        SqlStr = "select AltQty from ItemMRPWiseDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)

        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_MRP_Alt_Qty = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If (KP_DBFY_Rs.Fields(0).Value) < 0 Then Item_MRP_Alt_Qty = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
            End If
        End If

    End Function
    ''' <summary>
    ''' Same lookup for SubQty, formatted by KPSubQtyFormat, with the same empty result for a
    ''' missing row or NULL value.
    ''' </summary>
    Function Item_MRP_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Item_MRP_Sub_Qty = ""
        Dim DRBRANCH As ADODB.Recordset
        Dim TemPItemName As String
        Dim SqlStr As String
        SqlStr = "select SubQty from ItemMRPWiseDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)

        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Item_MRP_Sub_Qty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If (KP_DBFY_Rs.Fields(0).Value) < 0 Then Item_MRP_Sub_Qty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
            End If
        End If

    End Function
    ''' <summary>
    ''' Sums V1 over tran2 rows of the voucher with TranType 1 and SrNo above 1000, formatted with
    ''' KPMainQtyFormat. The Generated_ functions sum the same columns over SrNo below 1000, so a
    ''' row with SrNo exactly 1000 counts in neither total.
    ''' </summary>
    Function Consumed_Total_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Consumed_Total_Main_Qty = ""
        Dim DRBRANCH As ADODB.Recordset
        Dim TemPItemName As String
        Dim SqlStr As String
        ' SUM over no matching rows still returns one row whose value is NULL. For a voucher
        ' without such rows, the IsDBNull check, not RecordCount, is what yields the empty string.
        SqlStr = "select sum(V1) from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo>1000  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)

        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Consumed_Total_Main_Qty = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                ' A negative sum such as -40 is printed as 40.
                If (KP_DBFY_Rs.Fields(0).Value) < 0 Then Consumed_Total_Main_Qty = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
            End If
        End If

    End Function
    ''' <summary>
    ''' Consumed total of column V5 for the same tran2 rows, formatted by KPAltQtyFormat.
    ''' </summary>
    Function Consumed_Total_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Consumed_Total_Alt_Qty = ""
        Dim DRBRANCH As ADODB.Recordset
        Dim TemPItemName As String
        Dim SqlStr As String
        SqlStr = "select sum(V5) from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo>1000  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)

        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Consumed_Total_Alt_Qty = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If (KP_DBFY_Rs.Fields(0).Value) < 0 Then Consumed_Total_Alt_Qty = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
            End If
        End If

    End Function
    ''' <summary>
    ''' Consumed total of column V8 for the same tran2 rows, formatted by KPSubQtyFormat.
    ''' </summary>
    Function Consumed_Total_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Consumed_Total_Sub_Qty = ""
        Dim DRBRANCH As ADODB.Recordset
        Dim TemPItemName As String
        Dim SqlStr As String
        SqlStr = "select sum(V8) from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo>1000  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)

        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Consumed_Total_Sub_Qty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If (KP_DBFY_Rs.Fields(0).Value) < 0 Then Consumed_Total_Sub_Qty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
            End If
        End If

    End Function
    ''' <summary>
    ''' Counterpart of Consumed_Total_Main_Qty over tran2 rows with SrNo below 1000, summing V1.
    ''' </summary>
    Function Generated_Total_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Generated_Total_Main_Qty = ""
        Dim DRBRANCH As ADODB.Recordset
        Dim TemPItemName As String
        Dim SqlStr As String
        ' For example, rows with SrNo 1, 2 and 1001 holding V1 values 5, 3 and 7 give 8 here and 7
        ' in Consumed_Total_Main_Qty.
        SqlStr = "select sum(V1) from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo<1000  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)

        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Generated_Total_Main_Qty = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If (KP_DBFY_Rs.Fields(0).Value) < 0 Then Generated_Total_Main_Qty = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
            End If
        End If

    End Function
    ''' <summary>
    ''' Generated total of V5 over rows with SrNo below 1000, formatted by KPAltQtyFormat.
    ''' </summary>
    Function Generated_Total_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Generated_Total_Alt_Qty = ""
        Dim DRBRANCH As ADODB.Recordset
        Dim TemPItemName As String
        Dim SqlStr As String
        SqlStr = "select sum(V5) from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo<1000  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)

        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Generated_Total_Alt_Qty = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If (KP_DBFY_Rs.Fields(0).Value) < 0 Then Generated_Total_Alt_Qty = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
            End If
        End If

    End Function
    ''' <summary>
    ''' Generated total of V8 over rows with SrNo below 1000, formatted by KPSubQtyFormat.
    ''' </summary>
    Function Generated_Total_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Generated_Total_Sub_Qty = ""
        Dim DRBRANCH As ADODB.Recordset
        Dim TemPItemName As String
        Dim SqlStr As String
        SqlStr = "select sum(V8) from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo<1000  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)

        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Generated_Total_Sub_Qty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If (KP_DBFY_Rs.Fields(0).Value) < 0 Then Generated_Total_Sub_Qty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
            End If
        End If

    End Function

    ''' <summary>
    ''' Sums v11 over the consumed rows (SrNo above 1000) and formats the total with
    ''' KPCurrencyFormat, passing 2 as its second argument, rather than with a quantity formatter.
    ''' </summary>
    Function Consumed_Total_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Consumed_Total_Amount = ""
        Dim DRBRANCH As ADODB.Recordset
        Dim TemPItemName As String
        Dim SqlStr As String
        SqlStr = "select sum(v11) from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo>1000  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)

        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Consumed_Total_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' As with the quantities, a negative amount such as -250.75 is passed to the
                ' formatter as 250.75.
                If (KP_DBFY_Rs.Fields(0).Value) < 0 Then Consumed_Total_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
            End If
        End If

    End Function
    ''' <summary>
    ''' Counterpart of Consumed_Total_Amount that sums V11 over rows with SrNo below 1000, with the
    ''' same currency formatting and sign handling.
    ''' </summary>
    Function Generated_Total_Amount(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Generated_Total_Amount = ""
        Dim DRBRANCH As ADODB.Recordset
        Dim TemPItemName As String
        Dim SqlStr As String
        SqlStr = "select sum(V11) from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo<1000  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)

        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Generated_Total_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                If (KP_DBFY_Rs.Fields(0).Value) < 0 Then Generated_Total_Amount = KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * -1, 2)
            End If
        End If

    End Function

    '*************************************************************************************
    '            WORK ORDER BEGIN  
    '*************************************************************************************
    Function Voucher_Item_Worker(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TemPItemName As String
        Dim SqlStr As String
        ' Unlike the totals, these lookups need one exact row. TMPSRNO picks one tran2 line, its
        ' v25 value is matched against master1.code, and the name of that master1 record is
        ' returned.
        Voucher_Item_Worker = ""
        ' The IN subquery yields no row when v25 matches no master1 code, which leaves the empty
        ' default. If several master1 rows match, the first one read is used.
        SqlStr = "select name from master1 where code in (select v25 from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo=" & TMPSRNO & ")  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)
        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Non-NULL text is returned as stored, with no formatting or trimming.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Voucher_Item_Worker = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Walks two levels. The tran2 line's v25 gives a master1 record, that record's ParentGrp gives
    ''' a second master1 code, and the name of that second record is returned.
    ''' </summary>
    Function Voucher_Item_Worker_Group(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TemPItemName As String
        Dim SqlStr As String
        Voucher_Item_Worker_Group = ""
        ' If the first record's ParentGrp matches no master1 code, the outer query returns no rows
        ' and the result stays empty.
        SqlStr = "select name from master1 where code in (select ParentGrp from master1 where code in (select v25 from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo=" & TMPSRNO & "))  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)
        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Voucher_Item_Worker_Group = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function

    ''' <summary>
    ''' Same path from the tran2 line's v25 to master1 as Voucher_Item_Worker, but returns column
    ''' T1.
    ''' </summary>
    Function Voucher_Item_Worker_Phone(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TemPItemName As String
        Dim SqlStr As String
        Voucher_Item_Worker_Phone = ""
        SqlStr = "select T1 from master1 where code in (select v25 from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo=" & TMPSRNO & ")  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)
        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Voucher_Item_Worker_Phone = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Returns master1 column T3 for the v25 code of the chosen tran2 line, or an empty string when
    ''' it is missing or NULL.
    ''' </summary>
    Function Voucher_Item_Worker_Add1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TemPItemName As String
        Dim SqlStr As String
        Voucher_Item_Worker_Add1 = ""
        SqlStr = "select T3 from master1 where code in (select v25 from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo=" & TMPSRNO & ")  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)
        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Voucher_Item_Worker_Add1 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Returns master1 column T4 for the same v25 code, with the same empty-string default.
    ''' </summary>
    Function Voucher_Item_Worker_Add2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TemPItemName As String
        Dim SqlStr As String
        Voucher_Item_Worker_Add2 = ""
        SqlStr = "select T4 from master1 where code in (select v25 from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo=" & TMPSRNO & ")  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)
        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Voucher_Item_Worker_Add2 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Returns master1 column T5 for the same v25 code, with the same empty-string default.
    ''' </summary>
    Function Voucher_Item_Worker_Add3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TemPItemName As String
        Dim SqlStr As String
        Voucher_Item_Worker_Add3 = ""
        SqlStr = "select T5 from master1 where code in (select v25 from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo=" & TMPSRNO & ")  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)
        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Voucher_Item_Worker_Add3 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Returns column T6. Each worker lookup reopens KP_DBFY_Rs, so calling them one after another
    ''' for a print line replaces the previous result set each time, while the strings already
    ''' returned keep their values.
    ''' </summary>
    Function Voucher_Item_Worker_Add4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TemPItemName As String
        Dim SqlStr As String
        Voucher_Item_Worker_Add4 = ""
        SqlStr = "select T6 from master1 where code in (select v25 from tran2 where vchcode=" & TMPVCHCODE & " and TranType=1 and SrNo=" & TMPSRNO & ")  "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open((SqlStr), KP_DBFY_Conn, 2, 3)
        TemPItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Voucher_Item_Worker_Add4 = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
End Class
