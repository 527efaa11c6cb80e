' Looks up single values for printing a voucher item: per-item parameter details (tracking ID,
' narration, batch number, dates, supplier) from itemparameterdetails, and per-row bundle details
' (item name, alias, print name, column T5, quantities, unit names) from masterbundle. Every
' function builds a SELECT from its numeric keys, closes the shared recordset KP_DBFY_Rs if it is
' open, reopens it on KP_DBFY_Conn, and returns the first field of the first row as a string. A
' missing row or a NULL value gives an empty string, so a caller can put the result straight into
' a printed field. All functions reuse one recordset, so each call discards whatever the previous
' call left in it, and callers must copy a value out before calling the next function.
Imports System.Drawing.Printing
Imports ADODB


Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the TrackingID of one parameter row, found by voucher code, item serial number and
    ''' the parameter row's own srno; ParaSrno defaults to srno 1.
    ''' </summary>
    Public Function Param_TrackingID(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ParaSrno As Long = 1) As String
        Dim ChkString As String = ""
        Dim MySql As String
        Param_TrackingID = ""
        ' The three keys are Long values joined straight into the SQL text as plain numbers, e.g.
        ' 250, 3 and 1 give "where vchcode=250 and itemsrno=3 and srno=1".
        MySql = "select TrackingID from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        ' State 1 is adStateOpen; an open recordset must be closed before Open is called on it
        ' again, otherwise ADO raises an error.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Param_TrackingID = ""
        ' With no matching row the result stays empty; if several rows match, only the first one
        ' is read.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A NULL value is skipped rather than assigned, because converting DBNull to a String
            ' raises an error.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Param_TrackingID = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Same lookup as Param_TrackingID, but returns the Narration column of the matching parameter
    ''' row.
    ''' </summary>
    Public Function Param_Narration(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ParaSrno As Long = 1) As String
        Dim ChkString As String = ""
        Dim MySql As String
        Param_Narration = ""
        MySql = "select Narration from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & "  and srno=" & ParaSrno & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Param_Narration = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Param_Narration = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Returns the Dated column as formatted text; the empty string stands both for no row and for
    ''' a NULL date.
    ''' </summary>
    Public Function Param_In_Date(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ParaSrno As Long = 1) As String
        Dim ChkString As String = ""
        Dim MySql As String
        Param_In_Date = ""
        MySql = "select Dated from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Param_In_Date = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The pattern dd-MM-yyyy puts the day first, with two digits each for day and month,
            ' so a value on the 5th day of the 3rd month becomes 05-03- followed by the four-digit
            ' year; MM means month here, not minutes.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Param_In_Date = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
        End If
    End Function
    ''' <summary>
    ''' Same lookup as Param_TrackingID for the BatchNo column, returned unformatted.
    ''' </summary>
    Public Function Param_BatchNo(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ParaSrno As Long = 1) As String
        Dim ChkString As String = ""
        Dim MySql As String
        Param_BatchNo = ""
        MySql = "select BatchNo from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Param_BatchNo = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Param_BatchNo = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Returns ExpDated in the same dd-MM-yyyy text form as Param_In_Date.
    ''' </summary>
    Public Function Param_Expiry_Date(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ParaSrno As Long = 1) As String
        Dim ChkString As String = ""
        Dim MySql As String
        Param_Expiry_Date = ""
        MySql = "select ExpDated from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Param_Expiry_Date = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Param_Expiry_Date = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
        End If
    End Function
    ''' <summary>
    ''' Returns MfgDated in the same dd-MM-yyyy text form as Param_In_Date.
    ''' </summary>
    Public Function Param_Mfg_Date(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ParaSrno As Long = 1) As String
        Dim ChkString As String = ""
        Dim MySql As String
        Param_Mfg_Date = ""
        MySql = "select MfgDated from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Param_Mfg_Date = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Param_Mfg_Date = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
        End If
    End Function
    ''' <summary>
    ''' Returns the supplier's name rather than the stored code, by resolving the parameter row's
    ''' Supplier through master1.
    ''' </summary>
    Public Function Param_Supplier(ByVal TMPVCHCODE As Long, TMPSRNO As Long, Optional ParaSrno As Long = 1) As String
        Dim ChkString As String = ""
        Dim MySql As String
        Param_Supplier = ""
        ' The inner select fetches the Supplier code and the outer select maps it to master1.name;
        ' a NULL code, or a code with no master1 row, matches nothing, so no row comes back and
        ' the result is empty.
        MySql = "select name from master1 where code in (select Supplier from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=" & ParaSrno & ")"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Param_Supplier = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Param_Supplier = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function


    ''' <summary>
    ''' Returns the name of the bundled item in one masterbundle row, keyed by voucher code, the
    ''' voucher item's serial number, GridSN and srno; GridSN and SrNo both default to 1.
    ''' </summary>
    Public Function Bundle_ItemName(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Bundle_ItemName = ""
        ' The scalar subquery maps gridItemCode to master1.name; if the code has no master1 entry,
        ' the masterbundle row is still returned but with a NULL field, which the IsDBNull check
        ' below turns into an empty string.
        Dim MySql As String = "select (select name from master1 where code=masterbundle.gridItemCode) as ItemName from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bundle_ItemName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Bundle_ItemName = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Same as Bundle_ItemName, but reads the alias column of the item's master1 row.
    ''' </summary>
    Public Function Bundle_ItemAlias(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Bundle_ItemAlias = ""
        Dim MySql As String = "select (select alias from master1 where code=masterbundle.gridItemCode) as ItemAlias from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bundle_ItemAlias = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Bundle_ItemAlias = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Same as Bundle_ItemName, but reads the printname column of the item's master1 row.
    ''' </summary>
    Public Function Bundle_ItemPrintName(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Bundle_ItemPrintName = ""
        Dim MySql As String = "select (select printname from master1 where code=masterbundle.gridItemCode) as ItemPrintName from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bundle_ItemPrintName = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Bundle_ItemPrintName = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Same as Bundle_ItemName, but reads column T5 of the item's master1 row.
    ''' </summary>
    Public Function Bundle_ItemHSN(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Bundle_ItemHSN = ""
        Dim MySql As String = "select (select T5 from master1 where code=masterbundle.gridItemCode) as ItemHSN from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bundle_ItemHSN = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Bundle_ItemHSN = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Returns the bundle row's mainqty as a formatted string without its sign; a missing row or
    ''' NULL quantity gives an empty string.
    ''' </summary>
    Public Function Bundle_MainQty(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Bundle_MainQty = ""
        Dim MySql As String = "select mainqty from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bundle_MainQty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' The value is first formatted as stored; for a negative value the next line
                ' replaces this result.
                Bundle_MainQty = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                ' A negative quantity is flipped before formatting, so a stored -12 is passed to
                ' KPMainQtyFormat as 12 and the printed quantity has no minus sign; zero and
                ' positive values keep the first result.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then Bundle_MainQty = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
            End If
        End If
    End Function
    ''' <summary>
    ''' Same pattern as Bundle_MainQty for the altqty column, formatted with KPAltQtyFormat and also
    ''' stripped of a minus sign.
    ''' </summary>
    Public Function Bundle_AltQty(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Bundle_AltQty = ""
        Dim MySql As String = "select altqty from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bundle_AltQty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Bundle_AltQty = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then Bundle_AltQty = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
            End If
        End If
    End Function
    ''' <summary>
    ''' Same pattern as Bundle_MainQty for the subqty column, formatted with KPSubQtyFormat and also
    ''' stripped of a minus sign.
    ''' </summary>
    Public Function Bundle_SubQty(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Bundle_SubQty = ""
        Dim MySql As String = "select subqty from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bundle_SubQty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Bundle_SubQty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then Bundle_SubQty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the main unit's name: masterbundle.mainunit holds a master1 code, which the subquery
    ''' maps to that row's name.
    ''' </summary>
    Public Function Bundle_MainUnit(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Bundle_MainUnit = ""
        Dim MySql As String = "select (select name from master1 where code=masterbundle.mainunit) as mainunit from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bundle_MainUnit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Bundle_MainUnit = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Same as Bundle_MainUnit, but resolves the altunit code through master1.
    ''' </summary>
    Public Function Bundle_AltUnit(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Bundle_AltUnit = ""
        Dim MySql As String = "select (select name from master1 where code=masterbundle.altunit) as altunit from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bundle_AltUnit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Bundle_AltUnit = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
    ''' <summary>
    ''' Same as Bundle_MainUnit, but resolves the subunit code through master1.
    ''' </summary>
    Public Function Bundle_SubUnit(ByVal TMPVCHCODE As Long, ByVal VchItemSrno As Long, Optional GridSN As Long = 1, Optional ByVal SrNo As Long = 1) As String
        Bundle_SubUnit = ""
        Dim MySql As String = "select (select name from master1 where code=masterbundle.subunit) as subunit from masterbundle where vchcode=" & TMPVCHCODE & " and VchItemSrno = " & VchItemSrno & " and GridSN=" & GridSN & " and srno=" & SrNo & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Bundle_SubUnit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A NULL name, from a NULL unit code or from a code with no master1 row, leaves the
            ' result empty.
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then Bundle_SubUnit = KP_DBFY_Rs.Fields(0).Value
        End If
    End Function
End Class
