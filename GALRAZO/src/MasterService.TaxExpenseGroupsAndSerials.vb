Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Math
Partial Public Class MasterService


    ''' <summary>
    ''' Walks up the account-group tree in master1, starting at tempAccGrpCode and reading one group
    ''' row per pass. Returns True as soon as the current group is 118 or has 118 as its parent. Any
    ''' other ending returns False.
    ''' </summary>
    Public Function getDutiesAndTaxesAccountGrp(ByVal tempAccGrpCode As Long) As Boolean
        getDutiesAndTaxesAccountGrp = False
        Dim LocalRset As ADODB.Recordset
        Dim I As Integer
        Dim PCBalRset As ADODB.Recordset
        Dim MySql As String
        LocalRset = New ADODB.Recordset
        LocalRset.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        For I = 0 To 1
            PCBalRset = New ADODB.Recordset
            PCBalRset.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            MySql = "select ParentGrp,code from master1 where " & _
                " mastertype=1 and code = " & tempAccGrpCode & " "
            If LocalRset.State = 1 Then LocalRset.Close()
            LocalRset.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If LocalRset.RecordCount > 0 Then
                ' A root group (ParentGrp 0) ends the walk with False, and this test runs before
                ' the row's own code is compared with 118.
                If LocalRset.Fields("ParentGrp").Value = 0 Then
                    Exit For
                ElseIf LocalRset.Fields("Code").Value = 118 Then
                    I = 2
                    getDutiesAndTaxesAccountGrp = True
                ElseIf LocalRset.Fields("ParentGrp").Value = 118 Then
                    I = 2
                    getDutiesAndTaxesAccountGrp = True
                Else
                    I = 0
                    tempAccGrpCode = LocalRset.Fields("ParentGrp").Value
                End If
            End If
        Next
        If LocalRset.State = 1 Then LocalRset.Close()
        Return getDutiesAndTaxesAccountGrp
    End Function
    ''' <summary>
    ''' Reports whether the item's stock in this MC code and bin has exactly one distinct MRP (vv)
    ''' or one distinct MRP-plus-prices set. It then fills the ByRef MRP, sale price and quantity
    ''' outputs from the net-stock query.
    ''' </summary>
    Public Function CheckMRPRowCount(ItemMasterCode As Long, MCMasterCode As Long, BINMasterCode As Long,
                                     VchCode As Long, Optional vv As Boolean = False, Optional ByRef MRP As Long = 0, Optional ByRef SP1 As Long = 0, Optional ByRef SP2 As Long = 0,
                                     Optional ByRef SP3 As Long = 0, Optional ByRef MrpMainQty As Long = 0) As Boolean
        ' Any runtime error jumps to L0 and returns whatever result and outputs were set up to
        ' that point. This includes a null price read into a Long output.
        On Error GoTo L0

        CheckMRPRowCount = False
        Dim RSet As ADODB.Recordset
        Dim MySql As String
        Dim MySql2 As String

        ' Both branches keep rows of other vouchers plus rows with vchcode 0, and count only
        ' groups whose net mainqty is nonzero. Example: stock at MRP 100 under two price sets
        ' counts 1 here (True) but 2 in the other branch (False).
        If vv Then
            MySql = "select count(mrp) as m from (select mrp from itemmrpwisedetails where itemcode=" & ItemMasterCode & " and mastercode1= " & MCMasterCode & " and " & _
                    "bincode=" & BINMasterCode & " and (vchcode <> " & VchCode & " or vchcode = 0)  group by mrp   having sum(mainqty) <>0 ) as vv "
        Else
            MySql = "select count(mrp) as m from (select mrp from itemmrpwisedetails where itemcode=" & ItemMasterCode & " and mastercode1= " & MCMasterCode & " and " & _
                   "bincode=" & BINMasterCode & " and (vchcode <> " & VchCode & " or vchcode = 0)  group by mrp,saleprice1,saleprice2,saleprice3   having sum(mainqty) <>0 ) as vv "
        End If
        RSet = New Recordset
        RSet.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If RSet.State = 1 Then RSet.Close()
        RSet.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' Only a count of exactly 1 gives True. A count of 0 or of 2 or more gives False.
        If RSet.RecordCount > 0 Then
            If Not IsDBNull(RSet.Fields("m").Value) Then
                If RSet.Fields("m").Value = 1 Then
                    CheckMRPRowCount = True
                Else
                    CheckMRPRowCount = False
                End If
            End If
        Else
            CheckMRPRowCount = False
        End If
        RSet.Close()
        'Added on 11/22/2017 To Fetch MRP SP Details
        MySql2 = ""
        ' In the vv form there is one row per MRP with nonzero net stock. Each sale price comes
        ' from the newest row (highest vchcode, then Srno) with positive MainQty for that item, MC
        ' code, bin and MRP. Those price subqueries do not exclude VchCode.
        If vv Then
            MySql2 = "select mrp,sum(mainqty) as mq,(select top 1 saleprice1 from itemmrpwisedetails as M where  MainQty > 0 and " & _
                " M.itemcode=" & ItemMasterCode & " and M.mastercode1=" & MCMasterCode & " and M.bincode=" & BINMasterCode & " and " & _
                " m.mrp = itemmrpwisedetails.mrp " & _
                " order by M.vchcode desc ,M.Srno desc) as sp1 ,(select top 1 saleprice2 from itemmrpwisedetails as M where MainQty > 0 and " & _
                " M.itemcode=" & ItemMasterCode & " and M.mastercode1=" & MCMasterCode & " and M.bincode=" & BINMasterCode & " and " & _
                " m.mrp = itemmrpwisedetails.mrp " & _
                " order by M.vchcode desc ,M.Srno desc) as sp2 ,(select top 1 saleprice3 from itemmrpwisedetails as M where " & _
                " MainQty > 0 and " & _
                " M.itemcode=" & ItemMasterCode & " and M.mastercode1=" & MCMasterCode & " and M.bincode=" & BINMasterCode & " and " & _
                " m.mrp = itemmrpwisedetails.mrp " & _
                " order by M.vchcode desc ,M.Srno desc) as sp3 " & _
                " from itemmrpwisedetails where itemcode=" & ItemMasterCode & " and mastercode1= " & MCMasterCode & " and " & _
                "bincode=" & BINMasterCode & " and (vchcode <> " & VchCode & " or vchcode = 0)  group by mrp   having sum(mainqty) <>0 "
        Else
            ' Without vv, the prices are part of the grouping, so each distinct MRP and price set
            ' is its own row carrying its own net quantity.
            MySql2 = "select mrp,saleprice1 as sp1,saleprice2  as sp2,saleprice3 as sp3,sum(mainqty) as mq,sum(altqty) as aq,sum(subqty) as sq,sum(v1) as val1 from itemmrpwisedetails where itemcode=" & ItemMasterCode & " and mastercode1= " & MCMasterCode & " and " & _
                "bincode=" & BINMasterCode & " and (vchcode <> " & VchCode & " or vchcode = 0)  group by mrp,saleprice1,saleprice2,saleprice3   having sum(mainqty) <>0 "

        End If

        If RSet.State = 1 Then RSet.Close()
        RSet.Open(MySql2, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' Only the first returned row fills the outputs. The query has no ORDER BY, so with
        ' several rows the database decides which one that is. Values are converted to Long on
        ' assignment, so fractional prices or quantities are rounded. With no rows, the outputs
        ' keep their incoming values.
        If RSet.RecordCount > 0 Then
            If Not IsDBNull(RSet.Fields("mrp").Value) Then
                MRP = RSet.Fields("mrp").Value
                SP1 = RSet.Fields("sp1").Value
                SP2 = RSet.Fields("sp2").Value
                SP3 = RSet.Fields("sp3").Value
                MrpMainQty = RSet.Fields("mq").Value
            End If
        End If
        RSet.Close()
L0:
        Return CheckMRPRowCount
    End Function

    ''' <summary>
    ''' Same upward group walk as getDutiesAndTaxesAccountGrp. It returns True when the group or its
    ''' parent is one of 112, 128, 111, 116 or 117.
    ''' </summary>
    Public Function CheckSalePurGrp(ByVal tempAccCode As Long) As Boolean

        ' The incoming account code is first turned into a group code by MasterCode2ParGrpCode, so
        ' the walk starts from that group, not from the account itself.
        tempAccCode = MasterCode2ParGrpCode(tempAccCode)
        Dim LocalRset As ADODB.Recordset
        Dim I As Integer
        Dim PCBalRset As ADODB.Recordset
        Dim MySql As String
        LocalRset = New ADODB.Recordset
        LocalRset.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        CheckSalePurGrp = False
        For I = 0 To 1
            PCBalRset = New ADODB.Recordset
            PCBalRset.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            MySql = "select ParentGrp,code from master1 where " & _
                " mastertype=1 and code = " & tempAccCode & " "
            If LocalRset.State = 1 Then LocalRset.Close()
            LocalRset.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If LocalRset.RecordCount > 0 Then
                If LocalRset.Fields("ParentGrp").Value = 0 Then
                    Exit For
                ElseIf LocalRset.Fields("Code").Value = 112 Or LocalRset.Fields("Code").Value = 128 Or LocalRset.Fields("Code").Value = 111 Or LocalRset.Fields("Code").Value = 116 Or LocalRset.Fields("Code").Value = 117 Then
                    I = 2
                    CheckSalePurGrp = True
                ElseIf LocalRset.Fields("ParentGrp").Value = 112 Or LocalRset.Fields("ParentGrp").Value = 128 Or LocalRset.Fields("ParentGrp").Value = 111 Or LocalRset.Fields("ParentGrp").Value = 116 Or LocalRset.Fields("ParentGrp").Value = 117 Then
                    I = 2
                    CheckSalePurGrp = True
                Else
                    I = 0
                    tempAccCode = LocalRset.Fields("ParentGrp").Value
                End If
            End If
        Next
        If LocalRset.State = 1 Then LocalRset.Close()
        Return CheckSalePurGrp
    End Function
    ''' <summary>
    ''' Same upward group walk, matching groups 124 and 125 either as the current code or as its
    ''' parent.
    ''' </summary>
    Public Function getExpenseAccountGrp(ByVal tempAccGrpCode As Long) As Boolean
        getExpenseAccountGrp = False
        Dim LocalRset As ADODB.Recordset
        Dim I As Integer
        Dim PCBalRset As ADODB.Recordset
        Dim MySql As String
        LocalRset = New ADODB.Recordset
        LocalRset.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        For I = 0 To 1
            PCBalRset = New ADODB.Recordset
            PCBalRset.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            MySql = "select ParentGrp,code from master1 where " & _
                " mastertype=1 and code = " & tempAccGrpCode & " "
            If LocalRset.State = 1 Then LocalRset.Close()
            LocalRset.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If LocalRset.RecordCount > 0 Then
                If LocalRset.Fields("ParentGrp").Value = 0 Then
                    Exit For
                ElseIf LocalRset.Fields("Code").Value = 124 Or LocalRset.Fields("Code").Value = 125 Then
                    I = 2
                    getExpenseAccountGrp = True
                ElseIf LocalRset.Fields("ParentGrp").Value = 124 Or LocalRset.Fields("ParentGrp").Value = 125 Then
                    I = 2
                    getExpenseAccountGrp = True
                Else
                    I = 0
                    tempAccGrpCode = LocalRset.Fields("ParentGrp").Value
                End If
            End If
        Next
        If LocalRset.State = 1 Then LocalRset.Close()
        Return getExpenseAccountGrp
    End Function

    ''' <summary>
    ''' Same walk as getExpenseAccountGrp, with group 122 added to the matching set.
    ''' </summary>
    Public Function getPurExpAccGrp(ByVal tempAccGrpCode As Long) As Boolean
        getPurExpAccGrp = False
        Dim LocalRset As ADODB.Recordset
        Dim I As Integer
        Dim PCBalRset As ADODB.Recordset
        Dim MySql As String
        For I = 0 To 1
            PCBalRset = New ADODB.Recordset
            PCBalRset.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' A fresh recordset is created on every pass and closed at the end of it, so the State
            ' test after the loop finds it already closed.
            LocalRset = New ADODB.Recordset
            LocalRset.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            MySql = "select ParentGrp,code from master1 where " & _
                " mastertype=1 and code = " & tempAccGrpCode & " "
            If LocalRset.State = 1 Then LocalRset.Close()
            LocalRset.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If LocalRset.RecordCount > 0 Then
                If LocalRset.Fields("ParentGrp").Value = 0 Then
                    Exit For
                ElseIf LocalRset.Fields("Code").Value = 124 Or LocalRset.Fields("Code").Value = 125 Or LocalRset.Fields("Code").Value = 122 Then
                    I = 2
                    getPurExpAccGrp = True
                ElseIf LocalRset.Fields("ParentGrp").Value = 124 Or LocalRset.Fields("ParentGrp").Value = 125 Or LocalRset.Fields("ParentGrp").Value = 122 Then
                    I = 2
                    getPurExpAccGrp = True
                Else
                    I = 0
                    tempAccGrpCode = LocalRset.Fields("ParentGrp").Value
                End If
            End If
            ' The close runs whether or not a row was found, so the next pass can reopen the
            ' variable with a new recordset.
            LocalRset.Close()
        Next
        If LocalRset.State = 1 Then LocalRset.Close()
        Return getPurExpAccGrp
    End Function

    ''' <summary>
    ''' Same upward group walk, returning True when the group or its parent is 123, 126 or 127.
    ''' </summary>
    Public Function getSaleIncomeAccGrp(ByVal tempAccGrpCode As Long) As Boolean
        getSaleIncomeAccGrp = False
        Dim LocalRset As ADODB.Recordset
        Dim I As Integer
        Dim PCBalRset As ADODB.Recordset
        Dim MySql As String
        For I = 0 To 1
            PCBalRset = New ADODB.Recordset
            PCBalRset.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            LocalRset = New ADODB.Recordset
            LocalRset.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            MySql = "select ParentGrp,code from master1 where " & _
                " mastertype=1 and code = " & tempAccGrpCode & " "
            If LocalRset.State = 1 Then LocalRset.Close()
            LocalRset.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If LocalRset.RecordCount > 0 Then
                If LocalRset.Fields("ParentGrp").Value = 0 Then
                    Exit For
                ElseIf LocalRset.Fields("Code").Value = 123 Or LocalRset.Fields("Code").Value = 126 Or LocalRset.Fields("Code").Value = 127 Then
                    I = 2
                    getSaleIncomeAccGrp = True
                ElseIf LocalRset.Fields("ParentGrp").Value = 123 Or LocalRset.Fields("ParentGrp").Value = 126 Or LocalRset.Fields("ParentGrp").Value = 127 Then
                    I = 2
                    getSaleIncomeAccGrp = True
                Else
                    I = 0
                    tempAccGrpCode = LocalRset.Fields("ParentGrp").Value
                End If
            End If
            LocalRset.Close()
        Next
        If LocalRset.State = 1 Then LocalRset.Close()
        Return getSaleIncomeAccGrp
    End Function

    ''' <summary>
    ''' Applies schema changes keyed on CurrentVersion. Only "18 Rel 1.0" does anything: it adds a
    ''' float SalePrice4 column to VchItemSerialNumer. The function assigns no return value, so it
    ''' returns Nothing.
    ''' </summary>
    Public Function UpdateRelease(ByVal CurrentVersion As String, ByVal NewRelVersion As String)

        Dim RSet As ADODB.Recordset
        Dim MySql As String
        RSet = New ADODB.Recordset
        RSet.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        Select Case CurrentVersion
            Case "18 Rel 1.0"
                MySql = " alter TABLE VchItemSerialNumer add SalePrice4 float"
                If RSet.State = 1 Then RSet.Close()
                ' The ALTER statement runs on KP_DBFY_Conn through Recordset.Open. Calling this
                ' again with the same version tries to add the column a second time, and there is
                ' no error handler here.
                RSet.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            Case "18 Rel 2.0"

            Case Else

        End Select

        Select Case CurrentVersion
            Case "18 Rel 1.0"

                System.Diagnostics.Debug.WriteLine("Equal to 9 or 10")
        End Select

    End Function

    ''' <summary>
    ''' Returns True when at least one itemserialnumer row for the item carries this exact serial,
    ''' whatever its quantity or date.
    ''' </summary>
    Public Function SerialNumberIsExist(ItemMasterCode As Long, SerialNo As String) As Boolean
        ' An error after the result is set to False leaves False, so a failed query reads as "not
        ' found".
        On Error GoTo L0
        Dim RSet As ADODB.Recordset
        Dim MySql As String
        SerialNumberIsExist = False
        RSet = New Recordset
        RSet.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ' Single quotes in the serial are doubled so the value stays a single SQL literal.
        MySql = "select count(serialno) as m from itemserialnumer where itemcode=" & ItemMasterCode & _
            " and serialno='" & Replace(SerialNo, "'", "''") & "' "

        If RSet.State = 1 Then RSet.Close()
        RSet.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If RSet.RecordCount > 0 Then
            If Not IsDBNull(RSet.Fields("m").Value) Then
                If RSet.Fields("m").Value > 0 Then
                    SerialNumberIsExist = True
                Else
                    SerialNumberIsExist = False
                End If
            End If
        Else
            SerialNumberIsExist = False
        End If
        RSet.Close()
L0:
        Return SerialNumberIsExist
    End Function
    ''' <summary>
    ''' Reports whether the serial is on hand for the item as of RepDate. Errors jump to L0 and
    ''' return the value held so far, which starts as False.
    ''' </summary>
    Public Function GetBarcodeSerialNumberIfExist(ItemMasterCode As Long, SerialNo As String, RepDate As Date, Optional RefCodeList As String = "") As Boolean
        On Error GoTo L0
        Dim RSet As ADODB.Recordset
        Dim MySql As String
        GetBarcodeSerialNumberIfExist = False
        RSet = New Recordset
        RSet.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ' The subquery m sums mainqty over every row with this serial, with no item or date
        ' filter, while the outer query keeps only positive rows of this item dated on or before
        ' RepDate. RefCodeList is pasted into the SQL as is, so callers must pass an already
        ' quoted, comma-separated list such as 'A1','B2'. Example: rows +1 and -1 for the serial
        ' give m = 0 and a False result.
        MySql = "select serialno,(select sum(mainqty) from itemserialnumer as i where i.serialno=itemserialnumer.serialno) as m  from itemserialnumer where itemcode=" & ItemMasterCode & _
            " and serialno='" & Replace(SerialNo, "'", "''") & "' and dated<=" & KP_DateQry(RepDate, 0) & IIf(RefCodeList = "", "", " and SerialNo not in (" & RefCodeList & ")") & " and  mainqty>0"

        If RSet.State = 1 Then RSet.Close()
        RSet.Open(MySql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' Only the first row's m is tested. Every matching row carries the same m, because the
        ' subquery depends only on the serial.
        If RSet.RecordCount > 0 Then
            If Not IsDBNull(RSet.Fields("m").Value) Then
                If RSet.Fields("m").Value > 0 Then
                    GetBarcodeSerialNumberIfExist = True
                Else
                    GetBarcodeSerialNumberIfExist = False
                End If
            End If
        Else
            GetBarcodeSerialNumberIfExist = False
        End If
        RSet.Close()
L0:
        Return GetBarcodeSerialNumberIfExist
    End Function
    ''' <summary>
    ''' Looks for the same instrument type and number already used on another voucher, and returns
    ''' the first such voucher's date and number through the ByRef parameters.
    ''' </summary>
    Function IsInstrumentExist(ByVal P_InstType As Integer, _
        ByVal P_InstNo As String, ByRef P_VchNo As String, ByRef P_vDate As String, ByVal P_VchCode As Long) As Boolean

        Dim RecAdo As ADODB.Recordset
        Dim MySql As String

        Dim MySQLQuery As String

        ' V6 holds the instrument type and T2 the number. Rows of P_VchCode itself are excluded,
        ' and Len(T2)>0 stops blank instrument numbers from ever matching.
        MySQLQuery = "Select Dated,VchNo from Tran2 Where    " & _
                        "V6=" & P_InstType & "   and T2='" & Replace(P_InstNo, "'", "''") & _
                         "' and VchCode<>" & P_VchCode & "  and Len(T2)>0"

        RecAdo = New ADODB.Recordset
        RecAdo.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If RecAdo.State = 1 Then RecAdo.Close()
        RecAdo.Open(MySQLQuery, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' On a match, P_vDate is a String, so the date is turned into text by Visual Basic's
        ' default conversion. With no match, both ByRef values keep what the caller passed.
        If RecAdo.RecordCount > 0 Then
            IsInstrumentExist = True
            P_vDate = RecAdo.Fields(0).Value
            P_VchNo = RecAdo.Fields(1).Value
        Else
            IsInstrumentExist = False
        End If
        RecAdo.Close()

    End Function

End Class
