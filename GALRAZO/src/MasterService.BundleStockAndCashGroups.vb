' Computes stock balances for an item under a given second master code, and classifies account
' groups by walking the master1 group hierarchy, all through ADO recordsets on KP_DBFY_Conn. The
' bundle balance function reads a configuration flag first, then sums bundle quantities and
' formats them with unit names. The plain balance function sums transaction and opening
' quantities. Four group checks each climb from a group towards its parents for a bounded number
' of levels, testing codes against fixed sets, and a fifth collects descendant groups into a
' comma-separated string. Each method creates its own recordsets and shares only the connection.
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports ADODB

Partial Public Class MasterService
    ''' <summary>
    ''' Returns the bundle quantities for one item and code pair, plus a display string, skipping
    ''' rows of CurrentVchcode except where vchcode is 0. With the default CurrentVchcode of 0 the
    ''' filter becomes "vchcode &lt;&gt; 0 or vchcode = 0", so every row counts.
    ''' </summary>
    Public Function GetStk_BalanceBudle(ByVal ItemMasterCode As Int64, ByVal MCMasterCode As Int64, ByVal RepDate As Date, Optional ByVal CurrentVchcode As Double = 0, Optional ByVal CurrentSkt As Double = 0, Optional ByVal FreeQty As Double = 0) As udtStkBalanceBudle

        Dim bundleBalance As udtStkBalanceBudle

        ' Any error jumps to erl1, so the caller gets whatever bundleBalance held at that point,
        ' which is zeros if the failure came early.
        On Error GoTo erl1
        bundleBalance.StkBalance = 0
        Dim StkBalance As Double
        Dim StkRS As ADODB.Recordset
        Dim sQuery As String
        Dim tempnewClos As Double

        Dim GOpt_Season As Boolean = False

        '''''''''''''''''''' GETTING SEASON MODE IS ON OR OFF
        StkRS = New ADODB.Recordset
        ' A client-side cursor makes RecordCount give the real row count rather than -1, and every
        ' RecordCount test below depends on that.
        StkRS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        With StkRS
            If .State = 1 Then .Close()
            .Open("Select b38 FROM Configuration2 where masterCode = 6 and MasterType = 6", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If .RecordCount > 0 Then
                ' b38 on the configuration row with masterCode 6 and MasterType 6 decides whether
                ' balances are limited by date; if that row is missing, the flag stays False.
                GOpt_Season = .Fields("b38").Value
            End If
        End With
        Dim str As String

        ' With the flag off, RepDate is ignored and the balance spans all dates. With it on, only
        ' rows dated on or before RepDate, as formatted by KP_DateQry, are summed.
        If GOpt_Season = False Then
            str = "select sum(MainQty) as mq,sum(AltQty) as aq,sum(SubQty) as sq from  MasterBundle as t  where t.griditemcode=" & ItemMasterCode & " and t.mccode = " & MCMasterCode & " and (t.vchcode <> " & CurrentVchcode & " or t.vchcode=0) "
        Else
            str = "select sum(MainQty) as mq,sum(AltQty) as aq,sum(SubQty) as sq from  MasterBundle as t  where t.griditemcode=" & ItemMasterCode & " and t.mccode = " & MCMasterCode & " and (t.vchcode <> " & CurrentVchcode & " or t.vchcode=0)  and  t.dated <=  " & KP_DateQry(RepDate, 0) & ""
        End If

        If StkRS.State = 1 Then StkRS.Close()

        StkRS.Open(str, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' An aggregate without GROUP BY returns one row even when nothing matches. So it is the
        ' null check on mq, not RecordCount, that keeps the balances at zero for an item with no
        ' bundle rows.
        If StkRS.RecordCount > 0 Then
            StkBalance = 0
            If Not IsDBNull(StkRS.Fields("mq").Value) Then
                bundleBalance.StkBalance = StkRS.Fields("mq").Value
                bundleBalance.MainStkBalance = StkRS.Fields("mq").Value
                bundleBalance.AltStkBalance = StkRS.Fields("aq").Value
                bundleBalance.SubStkBalance = StkRS.Fields("sq").Value
            End If
        End If
        StkRS.Close()

        With StkRS
            If .State = 1 Then .Close()
            ' Fetches the unit names: each subquery looks up the master1 name whose code is stored
            ' in v1, v4 or v8 of the item's row, labelled main, alt and sub.
            .Open("SELECT  (select name from master1 as m1 where m1.code = master1.v1) as Mainqty, (select name from master1 as m1 where m1.code = master1.v4) as Altqty, (select name from master1 as m1 where m1.code = master1.v8) as SubQty from master1 where code = " & ItemMasterCode, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If .RecordCount > 0 Then
                ' The string names only the distinct units, in one, two or three parts. When main
                ' equals sub but not alt, main and alt are shown; when main equals alt but not sub,
                ' main and sub. A main balance of 12.5 prints as 12.50.
                If .Fields("Mainqty").Value = .Fields("Altqty").Value And .Fields("Mainqty").Value = .Fields("SubQty").Value Then
                    bundleBalance.StkBalanceString = "( Cur .Stock " & FormatNumber(bundleBalance.MainStkBalance, 2) & " " & .Fields("Mainqty").Value & ")"
                Else
                    ' Also covers alt equal to sub with main different, which likewise gives main
                    ' and alt only. For example, main Box, alt Pcs and sub Pcs with balances 3 and
                    ' 36 give "( Cur .Stock 3.00 Box 36.00 Pcs)".
                    If .Fields("Altqty").Value = .Fields("SubQty").Value Or .Fields("Mainqty").Value = .Fields("SubQty").Value Then
                        bundleBalance.StkBalanceString = "( Cur .Stock " & FormatNumber(bundleBalance.MainStkBalance, 2) & " " & .Fields("Mainqty").Value & " " & FormatNumber(bundleBalance.AltStkBalance, 2) & " " & .Fields("Altqty").Value & ")"
                    ElseIf .Fields("Mainqty").Value = .Fields("Altqty").Value Then
                        bundleBalance.StkBalanceString = "( Cur .Stock " & FormatNumber(bundleBalance.MainStkBalance, 2) & " " & .Fields("Mainqty").Value & " " & FormatNumber(bundleBalance.SubStkBalance, 2) & " " & .Fields("SubQty").Value & ")"
                    Else
                        ' Reached only when all three names differ, so this test always holds
                        ' here.
                        If .Fields("Mainqty").Value <> .Fields("Altqty").Value And .Fields("Mainqty").Value <> .Fields("SubQty").Value Then
                            bundleBalance.StkBalanceString = "( Cur .Stock " & FormatNumber(bundleBalance.MainStkBalance, 2) & " " & .Fields("Mainqty").Value & " " & FormatNumber(bundleBalance.AltStkBalance, 2) & " " & .Fields("Altqty").Value & " " & FormatNumber(bundleBalance.SubStkBalance, 2) & " " & .Fields("SubQty").Value & ")"
                        End If
                    End If
                End If
            End If
        End With
        StkRS.Close()
erl1:
        GetStk_BalanceBudle = bundleBalance
    End Function

    ''' <summary>
    ''' Returns CurrentAmt unchanged unless the query yields a non-null total; in that case the
    ''' total replaces CurrentAmt rather than being added to it.
    ''' </summary>
    Public Function GetStkBalance(ByVal ItemMasterCode As Int64, ByVal MCMasterCode As Int64, ByVal RepDate As Date, Optional ByVal CurrentAmt As Double = 0, Optional ByVal CurrentVchcode As Double = 0) As Object

        Dim StkBalance As Double
        GetStkBalance = CurrentAmt
        Dim StkRS As ADODB.Recordset
        Dim sQuery As String
        StkRS = New ADODB.Recordset
        StkRS.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ' The transaction part sums v1 of tran2 rows for the item and code up to RepDate. It skips
        ' vchcode 0 and any voucher whose tran1 series code is in the fixed list.
        sQuery = " select sum(opnstock) as opnstockTotal from ( select sum(v1) as opnstock from tran2 as t  where t.mastercode1=" & ItemMasterCode & " and t.mastercode2 = " & MCMasterCode _
                 & " and t.vchcode <> 0 and t.dated <=  " & KP_DateQry(RepDate, 0) & "   and t.vchcode not in (select vchcode from tran1 where seriescode in (1289,1290,1291,1374,1375,1485,1486,1487,1488,1489,1490,1491)) "

        sQuery = sQuery & " union all"

        ' Opening quantities from masteropnitem are appended with UNION ALL, and the outer SUM
        ' adds both parts. SUM skips nulls, so transactions totalling 40 plus an opening of 10
        ' give 50, and no transactions with an opening of 10 give 10.
        sQuery = sQuery & " select (v1) as opnstock    from masteropnitem where   mastercode1=" & ItemMasterCode & "  and mastercode2 = " & MCMasterCode & "  ) as v"


        If StkRS.State = 1 Then StkRS.Close()

        StkRS.Open(sQuery, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If StkRS.RecordCount > 0 Then
            StkBalance = 0
            ' If neither part has a value, the outer sum is null and CurrentAmt stays the result.
            If Not IsDBNull(StkRS.Fields("opnstockTotal").Value) Then
                GetStkBalance = StkRS.Fields("opnstockTotal").Value
            End If
        End If
        StkRS.Close()
    End Function

    ''' <summary>
    ''' Reports True when the group or one of its ancestors, within six lookups, is 116, 117 or 121,
    ''' or when the configuration flag checked below is set.
    ''' </summary>
    Public Function getBillByBillAccountGrp(ByVal tempAccGrpCode As Int64) As Boolean
        getBillByBillAccountGrp = False

        Dim rs_chkSet As ADODB.Recordset

        rs_chkSet = New ADODB.Recordset
        rs_chkSet.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        Dim rs_tGrp As ADODB.Recordset
        Dim StrQchk, strQUnderGrp As String
        rs_tGrp = New ADODB.Recordset
        rs_tGrp.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        Dim tempGetCode As Int64

        Dim rLen As Integer
        ' Each pass reads one group. Setting rLen to 6 ends the loop after a match, because Next
        ' then moves it past 5. Example: group 300 with parent 250, whose parent is 117, moves to
        ' 250 on the first pass and matches on the second.
        For rLen = 0 To 5
            strQUnderGrp = "select ParentGrp,code from master1 where  mastertype=1 and code = " & tempAccGrpCode & " "
            If rs_tGrp.State = 1 Then rs_tGrp.Close()
            rs_tGrp.Open(strQUnderGrp, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            ' If the code is not found, tempAccGrpCode does not change, so the remaining passes
            ' repeat the same lookup and the climb ends without a match.
            If rs_tGrp.RecordCount > 0 Then
                ' A parent of 0 stops the climb before the group's own code is tested. A top-level
                ' group therefore gets no match here, even if its code is in the set.
                If rs_tGrp.Fields("ParentGrp").Value = 0 Then Exit For

                If rs_tGrp.Fields("Code").Value = 116 Or rs_tGrp.Fields("Code").Value = 117 Or rs_tGrp.Fields("Code").Value = 121 Then
                    rLen = 6
                    getBillByBillAccountGrp = True
                Else
                    If rs_tGrp.Fields("ParentGrp").Value = 116 Or rs_tGrp.Fields("ParentGrp").Value = 117 Or rs_tGrp.Fields("ParentGrp").Value = 121 Then
                        rLen = 6
                        getBillByBillAccountGrp = True
                    Else
                        tempAccGrpCode = rs_tGrp.Fields("ParentGrp").Value
                    End If
                End If
            End If
        Next
        If rs_tGrp.State = 1 Then rs_tGrp.Close()

        StrQchk = "SELECT * FROM Configuration2 where masterCode = 1 and MasterType = 1 "
        If rs_chkSet.State = 1 Then rs_chkSet.Close()
        rs_chkSet.Open(StrQchk, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rs_chkSet.RecordCount > 0 Then
            ' A non-zero B38 on the row with masterCode 1 and MasterType 1 forces True for every
            ' group, whatever the climb found.
            If rs_chkSet.Fields("B38").Value <> 0 Then
                getBillByBillAccountGrp = True
            End If
        End If
        rs_chkSet.Close()
    End Function

    ''' <summary>
    ''' Same six-pass climb as getBillByBillAccountGrp, but it tests against 111, 112 and 128 and
    ''' has no configuration override.
    ''' </summary>
    Public Function getCashBankAccountGrp(ByVal tempAccGrpCode As Int64) As Boolean
        getCashBankAccountGrp = False
        Dim rs_tGrp As ADODB.Recordset
        Dim StrQchk, strQUnderGrp As String
        rs_tGrp = New ADODB.Recordset
        rs_tGrp.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        Dim rLen As Integer
        For rLen = 0 To 5
            Dim rs_JVName As ADODB.Recordset
            rs_JVName = New ADODB.Recordset
            rs_JVName.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            strQUnderGrp = "select ParentGrp,code from master1 where  mastertype=1 and code = " & tempAccGrpCode & " "
            If rs_tGrp.State = 1 Then rs_tGrp.Close()
            rs_tGrp.Open(strQUnderGrp, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If rs_tGrp.RecordCount > 0 Then
                If rs_tGrp.Fields("ParentGrp").Value = 0 Then Exit For

                If rs_tGrp.Fields("Code").Value = 111 Or rs_tGrp.Fields("Code").Value = 112 Or rs_tGrp.Fields("Code").Value = 128 Then
                    rLen = 6
                    getCashBankAccountGrp = True
                Else
                    If rs_tGrp.Fields("ParentGrp").Value = 111 Or rs_tGrp.Fields("ParentGrp").Value = 112 Or rs_tGrp.Fields("ParentGrp").Value = 128 Then
                        rLen = 6
                        getCashBankAccountGrp = True
                    Else
                        tempAccGrpCode = rs_tGrp.Fields("ParentGrp").Value
                    End If
                End If
            End If
        Next
        If rs_tGrp.State = 1 Then rs_tGrp.Close()
    End Function

    Public Function getCheckUnderBankGrp(ByVal tempAccCode As Int64) As Boolean
        ' The walk starts from whatever group code MasterCode2ParGrpCode returns for the account,
        ' not from the account code itself.
        tempAccCode = MasterCode2ParGrpCode(tempAccCode)

        getCheckUnderBankGrp = False
        Dim rs_tGrp As ADODB.Recordset
        Dim StrQchk, strQUnderGrp As String
        rs_tGrp = New ADODB.Recordset
        rs_tGrp.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        Dim rLen As Integer
        For rLen = 0 To 5
            Dim rs_JVName As ADODB.Recordset
            rs_JVName = New ADODB.Recordset
            rs_JVName.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            strQUnderGrp = "select ParentGrp,code from master1 where  mastertype=1 and code = " & tempAccCode & " "
            If rs_tGrp.State = 1 Then rs_tGrp.Close()
            rs_tGrp.Open(strQUnderGrp, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If rs_tGrp.RecordCount > 0 Then
                If rs_tGrp.Fields("ParentGrp").Value = 0 Then Exit For

                ' Only 112 and 128 count here, so an account whose only matching ancestor is 111
                ' returns False.
                If rs_tGrp.Fields("Code").Value = 112 Or rs_tGrp.Fields("Code").Value = 128 Then
                    rLen = 6
                    getCheckUnderBankGrp = True
                Else
                    If rs_tGrp.Fields("ParentGrp").Value = 112 Or rs_tGrp.Fields("ParentGrp").Value = 128 Then
                        rLen = 6
                        getCheckUnderBankGrp = True
                    Else
                        tempAccCode = rs_tGrp.Fields("ParentGrp").Value
                    End If
                End If
            End If
        Next
        If rs_tGrp.State = 1 Then rs_tGrp.Close()
    End Function

    Public Function getCashInGrp(ByVal tempAccGrpCode As Int64) As Boolean
        getCashInGrp = False
        Dim rs_tGrp As ADODB.Recordset
        Dim StrQchk, strQUnderGrp As String
        rs_tGrp = New ADODB.Recordset
        rs_tGrp.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        Dim rLen As Integer
        ' Only two passes are made, so the match must be the group itself, its parent or its
        ' grandparent. A group whose great-grandparent is 111 returns False.
        For rLen = 0 To 1
            Dim rs_JVName As ADODB.Recordset
            rs_JVName = New ADODB.Recordset
            rs_JVName.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            strQUnderGrp = "select ParentGrp,code from master1 where  mastertype=1 and code = " & tempAccGrpCode & " "
            If rs_tGrp.State = 1 Then rs_tGrp.Close()
            rs_tGrp.Open(strQUnderGrp, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If rs_tGrp.RecordCount > 0 Then
                If rs_tGrp.Fields("ParentGrp").Value = 0 Then Exit For

                If rs_tGrp.Fields("Code").Value = 111 Or rs_tGrp.Fields("Code").Value = 111 Then
                    rLen = 6
                    getCashInGrp = True
                Else
                    If rs_tGrp.Fields("ParentGrp").Value = 111 Or rs_tGrp.Fields("ParentGrp").Value = 111 Then
                        rLen = 6
                        getCashInGrp = True
                    Else
                        tempAccGrpCode = rs_tGrp.Fields("ParentGrp").Value
                    End If
                End If
            End If
        Next
        If rs_tGrp.State = 1 Then rs_tGrp.Close()
    End Function

    ''' <summary>
    ''' Returns the input list with descendant group codes appended. The argument is spliced into an
    ''' IN clause, so it must be one or more comma-separated codes.
    ''' </summary>
    Public Function getAllUnderGrp(ByVal tempGrpName As String) As String
        getAllUnderGrp = ""

        Dim rs_tGrp As ADODB.Recordset
        rs_tGrp = New ADODB.Recordset
        rs_tGrp.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        Dim strPreviousCode As String
        strPreviousCode = tempGrpName

        Dim rLen As Integer
        ' rLen is set to 2 at the start of each pass and reset to 0 whenever a child is found.
        ' Passes therefore repeat until one finds no children, and each pass covers two levels.
        For rLen = 0 To 1
            Dim rs_JVName As ADODB.Recordset
            rs_JVName = New ADODB.Recordset
            rs_JVName.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim strAccname As String
            strAccname = "select code from master1 where  mastertype=1 and parentgrp in(" & strPreviousCode & " )"

            ' Collects the grandchildren found in this pass; they become the parent list for the
            ' next pass. Starting at -1 keeps that IN list non-empty.
            strPreviousCode = "-1"
            rLen = 2
            If rs_tGrp.State = 1 Then rs_tGrp.Close()
            rs_tGrp.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs_tGrp.Open(strAccname, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            If rs_tGrp.RecordCount > 0 Then

                Do Until rs_tGrp.EOF

                    rLen = 0
                    Dim tempCode As String
                    tempCode = rs_tGrp.Fields("Code").Value
                    Dim rs_tGrp1 As ADODB.Recordset
                    rs_tGrp1 = New ADODB.Recordset
                    rs_tGrp1.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim strAccname1 As String
                    strAccname1 = "select code from master1 where  mastertype=1 and parentgrp in(" & rs_tGrp.Fields("Code").Value & " )"
                    rs_tGrp1.Open(strAccname1, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

                    Do Until rs_tGrp1.EOF
                        strPreviousCode = strPreviousCode & ", " & rs_tGrp1.Fields("Code").Value
                        rs_tGrp1.MoveNext()
                    Loop
                    rs_tGrp1.Close()

                    If Not strPreviousCode = "" Then
                        ' Each child appends the whole list gathered so far. Example: input "10"
                        ' with children 20 and 30, and grandchildren 40 under 20 and 50 under 30.
                        ' Child 20 gives "10,-1, 40,20", and child 30 gives "10,-1, 40,20,-1, 40,
                        ' 50,30". Codes can repeat and -1 appears in the result. The next pass
                        ' queries the children of -1, 40 and 50.
                        tempGrpName = tempGrpName & "," & strPreviousCode & "," & rs_tGrp.Fields("Code").Value
                    Else
                        tempGrpName = tempGrpName & "," & rs_tGrp.Fields("Code").Value
                    End If

                    If strPreviousCode = "" Then
                        strPreviousCode = ",-1234589"
                    End If
                    ' Advancing the outer recordset only after the grandchild query keeps each
                    ' child paired with its own grandchildren in the appended text.
                    rs_tGrp.MoveNext()
                Loop

            End If
        Next
        getAllUnderGrp = tempGrpName
    End Function


End Class
