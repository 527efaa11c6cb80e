' Builds the reference strings printed on voucher layouts by querying the voucher tables through
' one shared ADODB recordset, KP_DBFY_Rs, on the connection KP_DBFY_Conn. Three functions follow
' voucher links in vchitemref: they collect the refcodes the given voucher consumes (method=2) and
' return the numbers of the vouchers that created those refcodes (method=1), each for one RecType.
' Four more return the refno values recorded against the item on one line of the voucher, found
' through tran2 by voucher code and serial number. TAX_INVOICE turns the voucher's vchtype from
' tran1 into a document title. Every function closes and reopens the shared recordset, so none may
' be called while a caller is still reading KP_DBFY_Rs.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the distinct vchno values of RecType 3 rows that created a refcode this voucher
    ''' consumes, trimmed and joined with " , ". TMPSRNO takes no part in the query, so the result
    ''' covers the whole voucher rather than one line.
    ''' </summary>
    Public Function Sale_Order_No(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPNAME As String
        Dim MySql As String

        ' Setting the function name first gives a defined empty result when the query returns no
        ' rows or only null values.
        Sale_Order_No = ""

        ' The inner select finds the refcodes on this voucher's method=2 rows, and the outer
        ' select keeps only the method=1 rows carrying those refcodes. Because of distinct, a
        ' source voucher reached through several refcodes still appears once. TMPVCHCODE is a
        ' Long, so concatenating it into the text yields a plain number.
        MySql = "select distinct vchno from vchitemref where refcode in( select refcode from vchitemref where vchcode=" & TMPVCHCODE & " and method=2) and method=1 and RecType=3  "

        ' The recordset is shared with the other functions here. Closing it first is needed
        ' because Open fails on a recordset that is already open. Reopening it also discards any
        ' position a caller still held.
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMPNAME = ""
        ' When RecordCount is zero the loop is skipped and the empty result stands.
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                ' With one record, the value is assigned directly. With more records, each
                ' non-null value is appended, so rows "A1" and "B2" give "A1 , B2". Null values
                ' are skipped in both cases, and the first non-null value starts the list without
                ' a leading separator.
                If KP_DBFY_Rs.RecordCount = 1 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                        Sale_Order_No = Trim(KP_DBFY_Rs.Fields(0).Value)
                    End If
                Else
                    If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                        If Len(Trim(Sale_Order_No)) = 0 Then
                            Sale_Order_No = Trim(KP_DBFY_Rs.Fields(0).Value)
                        Else
                            Sale_Order_No = Sale_Order_No & " , " & Trim(KP_DBFY_Rs.Fields(0).Value)
                        End If
                    End If
                End If
                ' Advancing is what lets the loop reach EOF and end.
                KP_DBFY_Rs.MoveNext()
            Loop
        End If

    End Function

    ''' <summary>
    ''' Follows the same link path as Sale_Order_No but keeps source vouchers with RecType 25. Its
    ''' empty-result, null and joining rules are the same.
    ''' </summary>
    Public Function Purchase_Challan_No(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPNAME As String, MySql As String, TmpQty As Double

        Purchase_Challan_No = ""

        MySql = "select distinct vchno from vchitemref where refcode in( select refcode from vchitemref where vchcode=" & TMPVCHCODE & " and method=2) and method=1 and RecType=25 "

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMPNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If KP_DBFY_Rs.RecordCount = 1 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                        Purchase_Challan_No = Trim(KP_DBFY_Rs.Fields(0).Value)
                    End If
                Else
                    If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                        If Len(Trim(Purchase_Challan_No)) = 0 Then
                            Purchase_Challan_No = Trim(KP_DBFY_Rs.Fields(0).Value)
                        Else
                            Purchase_Challan_No = Purchase_Challan_No & " , " & Trim(KP_DBFY_Rs.Fields(0).Value)
                        End If
                    End If
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If

    End Function

    ''' <summary>
    ''' Follows the same link path as Sale_Order_No but keeps source vouchers with RecType 8. Its
    ''' empty-result, null and joining rules are the same.
    ''' </summary>
    Public Function Sale_Challan_No(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPNAME As String, MySql As String, TmpQty As Double

        Sale_Challan_No = ""

        MySql = "select distinct vchno from vchitemref where refcode in( select refcode from vchitemref where vchcode=" & TMPVCHCODE & " and method=2) and method=1 and RecType=8 "

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMPNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If KP_DBFY_Rs.RecordCount = 1 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                        Sale_Challan_No = Trim(KP_DBFY_Rs.Fields(0).Value)
                    End If
                Else
                    If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                        If Len(Trim(Sale_Challan_No)) = 0 Then
                            Sale_Challan_No = Trim(KP_DBFY_Rs.Fields(0).Value)
                        Else
                            Sale_Challan_No = Sale_Challan_No & " , " & Trim(KP_DBFY_Rs.Fields(0).Value)
                        End If
                    End If
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If

    End Function
    ''' <summary>
    ''' Returns the distinct refno values recorded in vchitemref for this voucher against the item
    ''' on line TMPSRNO. The subquery reads mastercode1 from the tran2 row with this vchcode, srno
    ''' and trantype=1 and uses it as the item code. If the line has no such row, the result is an
    ''' empty string.
    ''' </summary>
    Public Function Purchase_Order_Item_RefNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPNAME As String, MySql As String, TmpQty As Double

        Purchase_Order_Item_RefNo = ""

        ' The outer query filters by item code, not by line. If the same item appears on several
        ' lines of the voucher, refnos from all of them are returned.
        MySql = "select distinct refno from vchitemref where vchcode=" & TMPVCHCODE & " and itemcode in (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & TMPSRNO & " and trantype=1) "

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMPNAME = ""
        ' Rows are joined with " , " and nulls are skipped, as in Sale_Order_No.
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If KP_DBFY_Rs.RecordCount = 1 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                        Purchase_Order_Item_RefNo = Trim(KP_DBFY_Rs.Fields(0).Value)
                    End If
                Else
                    If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                        If Len(Trim(Purchase_Order_Item_RefNo)) = 0 Then
                            Purchase_Order_Item_RefNo = Trim(KP_DBFY_Rs.Fields(0).Value)
                        Else
                            Purchase_Order_Item_RefNo = Purchase_Order_Item_RefNo & " , " & Trim(KP_DBFY_Rs.Fields(0).Value)
                        End If
                    End If
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If

    End Function
    ''' <summary>
    ''' Runs the same query as Purchase_Order_Item_RefNo, so for a given voucher and line both
    ''' return the same text.
    ''' </summary>
    Public Function Sale_Order_Item_RefNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPNAME As String, MySql As String, TmpQty As Double

        Sale_Order_Item_RefNo = ""

        MySql = "select distinct refno from vchitemref where vchcode=" & TMPVCHCODE & " and itemcode in (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & TMPSRNO & " and trantype=1)"

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMPNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If KP_DBFY_Rs.RecordCount = 1 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                        Sale_Order_Item_RefNo = Trim(KP_DBFY_Rs.Fields(0).Value)
                    End If
                Else
                    If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                        If Len(Trim(Sale_Order_Item_RefNo)) = 0 Then
                            Sale_Order_Item_RefNo = Trim(KP_DBFY_Rs.Fields(0).Value)
                        Else
                            Sale_Order_Item_RefNo = Sale_Order_Item_RefNo & " , " & Trim(KP_DBFY_Rs.Fields(0).Value)
                        End If
                    End If
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If

    End Function
    ''' <summary>
    ''' Runs the same query as Purchase_Order_Item_RefNo, so for a given voucher and line both
    ''' return the same text.
    ''' </summary>
    Public Function Purchase_Challan_Item_RefNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPNAME As String, MySql As String, TmpQty As Double

        Purchase_Challan_Item_RefNo = ""

        MySql = "select distinct refno from vchitemref where vchcode=" & TMPVCHCODE & " and itemcode in (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & TMPSRNO & " and trantype=1)"

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMPNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If KP_DBFY_Rs.RecordCount = 1 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                        Purchase_Challan_Item_RefNo = Trim(KP_DBFY_Rs.Fields(0).Value)
                    End If
                Else
                    If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                        If Len(Trim(Purchase_Challan_Item_RefNo)) = 0 Then
                            Purchase_Challan_Item_RefNo = Trim(KP_DBFY_Rs.Fields(0).Value)
                        Else
                            Purchase_Challan_Item_RefNo = Purchase_Challan_Item_RefNo & " , " & Trim(KP_DBFY_Rs.Fields(0).Value)
                        End If
                    End If
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If

    End Function
    ''' <summary>
    ''' Runs the same query as Purchase_Order_Item_RefNo, so for a given voucher and line both
    ''' return the same text.
    ''' </summary>
    Public Function Sale_Challan_Item_RefNo(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPNAME As String, MySql As String, TmpQty As Double

        Sale_Challan_Item_RefNo = ""

        MySql = "select distinct refno from vchitemref where vchcode=" & TMPVCHCODE & " and itemcode in (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and srno=" & TMPSRNO & " and trantype=1)"

        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMPNAME = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                If KP_DBFY_Rs.RecordCount = 1 Then
                    If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                        Sale_Challan_Item_RefNo = Trim(KP_DBFY_Rs.Fields(0).Value)
                    End If
                Else
                    If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                        If Len(Trim(Sale_Challan_Item_RefNo)) = 0 Then
                            Sale_Challan_Item_RefNo = Trim(KP_DBFY_Rs.Fields(0).Value)
                        Else
                            Sale_Challan_Item_RefNo = Sale_Challan_Item_RefNo & " , " & Trim(KP_DBFY_Rs.Fields(0).Value)
                        End If
                    End If
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If


    End Function


    ''' <summary>
    ''' Looks up the voucher's vchtype in tran1 and returns the matching printed title; for example,
    ''' vchtype 9 gives "SUPPLY OUTWARD". An unlisted type, a null vchtype or a missing voucher
    ''' returns an empty string. TMPSRNO is not used in the query.
    ''' </summary>
    Public Function TAX_INVOICE(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TMPNAME As String, MySql As String

        TAX_INVOICE = ""
        MySql = "select vchtype from tran1 where vchcode=" & TMPVCHCODE & ""

        ' Opening the shared recordset here replaces whatever query a caller last left open on it.
        If KP_DBFY_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(MySql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        TMPNAME = ""
        ' Only the first row is read. The checks are independent Ifs, and one value can equal at
        ' most one constant, so at most one title is assigned.
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                If KP_DBFY_Rs.Fields(0).Value = 9 Then
                    TAX_INVOICE = "SUPPLY OUTWARD"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 2 Then
                    TAX_INVOICE = "SUPPLY INWARD"
                End If
                ' Types 3 and 18 both print "CREDIT NOTE", and types 10 and 17 both print "DEBIT
                ' NOTE", so the title alone does not tell those types apart.
                If KP_DBFY_Rs.Fields(0).Value = 3 Then
                    TAX_INVOICE = "CREDIT NOTE"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 10 Then
                    TAX_INVOICE = "DEBIT NOTE"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 11 Then
                    TAX_INVOICE = "DELIVERY NOTE"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 4 Then
                    TAX_INVOICE = "MATERIAL RECIPT NOTE"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 5 Then
                    TAX_INVOICE = "STOCK TRANSFER"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 8 Then
                    TAX_INVOICE = "STOCK JOURNAL"
                End If
                ' Titles for types 12, 13, 26 and 27 are in mixed case, while the others are upper
                ' case. The printed text follows exactly what is assigned here.
                If KP_DBFY_Rs.Fields(0).Value = 12 Then
                    TAX_INVOICE = "Sale Order"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 13 Then
                    TAX_INVOICE = "Purchase Order"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 26 Then
                    TAX_INVOICE = "Sale Quotation"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 27 Then
                    TAX_INVOICE = "Purchase Quotation"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 14 Then
                    TAX_INVOICE = "RECEIPT ADVICE"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 19 Then
                    TAX_INVOICE = "PAYMENT ADVICE"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 16 Then
                    TAX_INVOICE = "JOURNAL ADVICE"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 18 Then
                    TAX_INVOICE = "CREDIT NOTE"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 17 Then
                    TAX_INVOICE = "DEBIT NOTE"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 31 Then
                    TAX_INVOICE = "INDENT"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 6 Then
                    TAX_INVOICE = "PRODUCTION"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 30 Then
                    TAX_INVOICE = "WORK ORDER"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 7 Then
                    TAX_INVOICE = "UNASSEMBLE"
                End If
                If KP_DBFY_Rs.Fields(0).Value = 39 Then
                    TAX_INVOICE = "JOB WORK TRANSFER"
                End If
            End If
        End If

    End Function

End Class
