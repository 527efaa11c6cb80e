' Each function here answers one question about the ledger, tax or stock data by building a SQL
' string, opening its own client-side ADODB recordset on the shared KP_DBFY_Conn connection and
' reading the first row or the row count. The functions share no state among themselves and need
' no call order; the only outside state they touch is the open connection, plus KP_DB_Conn and
' KP_DB_Rs in the cash check. Names and codes are spliced into the SQL text, with single quotes
' doubled for string values. Some functions trap errors and return the default set at their start;
' the rest let database errors reach the caller.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Public Class MasterService
    ''' <summary>
    ''' Returns the threshold and rate settings for a TDS account and payee category, or all zeros
    ''' when no configuration row exists.
    ''' </summary>
    Public Function GetTDSTCSDetails(ByVal TDSAccount As Long, ByVal PayeeCategory As Long) As udtTDSTCSConfig
        ' Any error jumps to the end, so the caller gets zeros or whatever fields were filled
        ' before the failure.
        On Error GoTo err_Renamed
        Dim Rec As ADODB.Recordset
        Dim tmpsql As String
        ' Defaults are set before the query so a missing row yields a zeroed result rather than
        ' stale values.
        GetTDSTCSDetails.ThreasholdLimit = 0
        GetTDSTCSDetails.TDSWithPANPer = 0
        GetTDSTCSDetails.TDSWithoutPANPer = 0
        GetTDSTCSDetails.SurChargePer = 0
        ' TOP 1 has no ORDER BY, so if several rows share the account and category, the database
        ' decides which one is read.
        tmpsql = "select top 1 ThreasHoldLimit,TDSWithPAN,TDSWithoutPAN,Surcharge from MasterTDSConfig where MasterCode=" & TDSAccount & " and PayeeCategory=" & PayeeCategory & ""
        Rec = New ADODB.Recordset
        ' A client-side cursor gives a real RecordCount, which the test below depends on.
        Rec.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If Rec.State = 1 Then Rec.Close()
        Rec.Open(tmpsql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If Rec.RecordCount > 0 Then
            ' ThreasHoldLimit and each of the other three columns are null-checked. A null rate
            ' column leaves only that rate at zero.
            If Not IsDBNull(Rec.Fields("ThreasHoldLimit").Value) Then
                ' The three rates are read only inside the threshold check, so a null threshold
                ' leaves every rate at zero even when the rate columns hold values.
                GetTDSTCSDetails.ThreasholdLimit = CDbl(Rec.Fields("ThreasHoldLimit").Value)
                If Not IsDBNull(Rec.Fields("TDSWithPAN").Value) Then GetTDSTCSDetails.TDSWithPANPer = CDbl(Rec.Fields("TDSWithPAN").Value)
                If Not IsDBNull(Rec.Fields("TDSWithoutPAN").Value) Then GetTDSTCSDetails.TDSWithoutPANPer = CDbl(Rec.Fields("TDSWithoutPAN").Value)
                If Not IsDBNull(Rec.Fields("Surcharge").Value) Then GetTDSTCSDetails.SurChargePer = CDbl(Rec.Fields("Surcharge").Value)
            End If
        End If
        Rec.Close()
err_Renamed:
    End Function
    ''' <summary>
    ''' Always returns an empty string; it does no lookup.
    ''' </summary>
    Function LastBackupdate() As String
        Return ""
    End Function
    ''' <summary>
    ''' Returns a warning naming the first date on which the cash figure crosses zero, or an empty
    ''' string when it never does.
    ''' </summary>
    Public Function GetCashNegative() As String
        Dim tmpSql As String
        Dim rsMG As Recordset
        Dim CashCodes As String
        Dim CashCodes2 As String
        Dim TmpSql2 As String
        Dim TmpSql3 As String

        Dim rsMG2 As Recordset
        Dim CashBlance As Double
        Dim rsCashBalDet As Recordset
        Dim TmpSql4 As String
        Dim rsCcheck As Recordset
        Dim tmpSQL5 As String
        Dim CashBalanceOnDate As Double
        GetCashNegative = ""
        CashCodes = "111"
        ' CashCodes holds the current level of group codes, and CashCodes2 builds the full IN list
        ' of group codes whose accounts are summed later. For example, with children 200 and 201
        ' under 111 and child 300 under 200, CashCodes2 becomes "111 ,300, 200, 201, " and then
        ' gains "-1".
        CashCodes2 = "111" & " ,"
        ' Walks at most 20 levels down the group tree. CashCodes collects every code read in
        ' this pass, so the next pass descends from all of them.
        For I = 1 To 20
            rsMG = New ADODB.Recordset
            rsMG.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            If rsMG.State = 1 Then rsMG.Close()
            tmpSql = "select code from master1 where  mastertype=1 and parentgrp in(" & CashCodes & " )"
            rsMG.Open(tmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' If a pass finds no child groups, CashCodes keeps its old value, so each later pass
            ' reruns the same query and again adds nothing.
            If rsMG.RecordCount Then
                ' The leading -1 gives the list a first element, so every code can be appended
                ' with a comma in front of it.
                CashCodes = "-1"
                While rsMG.EOF = False
                    CashCodes = CashCodes & ", " & rsMG.Fields("Code").Value
                    rsCcheck = New ADODB.Recordset
                    rsCcheck.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If rsCcheck.State = 1 Then rsCcheck.Close()
                    ' The children of each group are read here as well, so a code can reach
                    ' CashCodes2 twice: once as a child in this pass and again when it becomes a
                    ' parent in the next pass. An IN list treats repeated values as one.
                    tmpSQL5 = "select code from master1 where  mastertype=1 and parentgrp in(" & rsMG.Fields("Code").Value & " )"
                    rsCcheck.Open(tmpSQL5, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    While rsCcheck.EOF = False
                        CashCodes2 = CashCodes2 & rsCcheck.Fields("Code").Value & ", "
                        rsCcheck.MoveNext()
                    End While
                    rsCcheck.Close()
                    CashCodes2 = CashCodes2 & rsMG.Fields("Code").Value & ", "
                    rsMG.MoveNext()
                End While
            End If
            rsMG.Close()
        Next I
        ' The trailing -1 closes the list after the final ", " that the loop leaves behind.
        CashCodes2 = CashCodes2 & -1
        CashBlance = 0
        ' The v12 total of every account under the collected groups becomes the starting figure
        ' that each dated running total is added to.
        TmpSql3 = " select sum(v12) as v  from master1 where parentgrp in (" & CashCodes2 & ") "
        rsMG2 = New ADODB.Recordset
        rsMG2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rsMG2.State = 1 Then rsMG2.Close()
        rsMG2.Open(TmpSql3, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsMG2.RecordCount > 0 AndAlso Not IsDBNull(rsMG2.Fields("v").Value) Then CashBlance = rsMG2.Fields("v").Value
        ' Lists each distinct date on which those accounts have tran2 lines. The dates are visited
        ' in whatever order the GROUP BY returns them.
        TmpSql2 = "select dated from tran2 where mastercode1 in (select code from master1 where parentgrp in (" & CashCodes2 & ")) group by dated "
        rsMG2 = New ADODB.Recordset
        rsMG2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rsMG2.State = 1 Then rsMG2.Close()
        rsMG2.Open(TmpSql2, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsMG2.RecordCount > 0 Then
            For I = 1 To rsMG2.RecordCount
                ' The v8 total is cumulative: it sums every line dated on or before the current
                ' date, not just that day's lines.
                TmpSql4 = "select sum(v8) as amt from tran2 where dated<=" & KP_DateQry(rsMG2.Fields("dated").Value, 0) & " and  mastercode1 in (select code from master1 where parentgrp in (" & CashCodes2 & "))"
                rsCashBalDet = New ADODB.Recordset
                rsCashBalDet.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If rsCashBalDet.State = 1 Then rsCashBalDet.Close()
                rsCashBalDet.Open(TmpSql4, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If rsCashBalDet.RecordCount > 0 Then
                    If Not IsDBNull(rsCashBalDet.Fields("amt").Value) Then
                        ' Only a positive cumulative total is combined with the starting figure.
                        ' When it is zero or below, that date is skipped even if the starting
                        ' figure alone is above zero.
                        If rsCashBalDet.Fields("amt").Value > 0 Then
                            CashBalanceOnDate = CashBlance + CDbl(rsCashBalDet.Fields("amt").Value)
                            ' A positive sum counts as cash gone negative, and the message shows
                            ' the figure negated. For example, a starting figure of -500 plus a
                            ' total of 700 gives 200, which is reported as -200 on that date.
                            If CashBalanceOnDate > 0 Then
                                GetCashNegative = "Cash Balance is going to Negative " & KPCurrencyFormat(CashBalanceOnDate * -1, 2) & " as on " & Format(rsMG2.Fields("dated").Value, "dd-MM-yyyy")
                                Exit For
                            End If
                        End If

                    End If

                End If
                rsMG2.MoveNext()
            Next I
        Else
            ' With no dated lines, only the starting figure is checked. The date shown comes from
            ' the FYBegin field of CompanyInfo, which is read through KP_DB_Conn rather than the
            ' fiscal-year connection.
            KP_DB_Rs = KP_DB_Conn.Execute("SELECT * FROM CompanyInfo ")
            If CashBlance > 0 Then
                GetCashNegative = "Cash Balance is going to Negative " & KPCurrencyFormat(CashBlance * -1, 2) & " as on " & Format(KP_DB_Rs.Fields("FYBegin").Value, "dd-MM-yyyy")
                Exit Function
            End If
        End If
    End Function
    ''' <summary>
    ''' A code that starts with the six-character marker is turned into the Alias of the matching
    ''' PreDefineParameter row; any other string is returned unchanged. For example, marker plus
    ''' "12" looks up MasterCode 12.
    ''' </summary>
    Function MasterParameterCode2Alias(ByVal Master_Code As String) As String
        On Error GoTo err_Renamed
        Dim tmpSql As String
        Dim rsMG As ADODB.Recordset
        MasterParameterCode2Alias = ""
        If Left(Master_Code, 6) = "@#@#@#" Then
            ' Val reads the number left after the marker is removed and gives 0 when no number
            ' follows.
            tmpSql = "Select Alias  from PreDefineParameter where [MasterCode] = " & Val(Replace(Master_Code, "@#@#@#", "")) & ""
            rsMG = New ADODB.Recordset
            rsMG.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            If rsMG.State = 1 Then rsMG.Close()
            rsMG.Open(tmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            tmpSql = ""
            ' If no row matches, the result stays empty. Errors also leave it empty because of the
            ' handler.
            If rsMG.RecordCount > 0 Then
                MasterParameterCode2Alias = rsMG.Fields(0).Value
            Else
            End If
        Else
            MasterParameterCode2Alias = Master_Code
        End If
err_Renamed:
    End Function
    ''' <summary>
    ''' Works like MasterParameterCode2Alias but returns the Name of the master1 row whose code
    ''' follows the marker.
    ''' </summary>
    Function MasterOptFldCode2Name(ByVal Master_Code As String) As String
        On Error GoTo err_Renamed
        Dim tmpSql As String
        Dim rsMG As ADODB.Recordset
        MasterOptFldCode2Name = ""
        If Left(Master_Code, 6) = "@#@#@#" Then
            tmpSql = "Select Name  from master1 where [code] = " & Val(Replace(Master_Code, "@#@#@#", "")) & ""
            rsMG = New ADODB.Recordset
            rsMG.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            If rsMG.State = 1 Then rsMG.Close()
            rsMG.Open(tmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            tmpSql = ""
            If rsMG.RecordCount > 0 Then
                MasterOptFldCode2Name = rsMG.Fields(0).Value
            Else
            End If
        Else
            MasterOptFldCode2Name = Master_Code
        End If
err_Renamed:
    End Function

    ''' <summary>
    ''' Returns the v25 value of the first master of the given type whose Name or Alias equals the
    ''' text, or 0 when none matches or an error occurs.
    ''' </summary>
    Function MasterName2TaxType(ByVal MasterName As String, ByVal MasterType As Integer) As Long
        On Error GoTo err_Renamed
        Dim tmpSql As String
        Dim rsMG As ADODB.Recordset
        MasterName2TaxType = 0
        ' In VB, comparing a String with Nothing is the same as comparing it with "", so both
        ' tests catch a missing or empty name before any query runs.
        If MasterName = "" Or MasterName = Nothing Then Exit Function
        tmpSql = "Select v25  from master1 where ([Name] = '" & Replace(MasterName, "'", "''") & "' or [Alias] = '" & Replace(MasterName, "'", "''") & "') and Mastertype = " & MasterType & ""
        rsMG = New ADODB.Recordset
        rsMG.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rsMG.State = 1 Then rsMG.Close()
        rsMG.Open(tmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsMG.RecordCount > 0 Then
            ' A null v25 fails the conversion to Long, and the handler then returns the 0 set
            ' above.
            MasterName2TaxType = rsMG.Fields(0).Value
        End If
        rsMG.Close()
err_Renamed:
    End Function

    ''' <summary>
    ''' Works like MasterParameterCode2Alias but returns the Name column of PreDefineParameter.
    ''' </summary>
    Function MasterParameterCode2Name(ByVal Master_Code As String) As String
        On Error GoTo err_Renamed
        Dim tmpSql As String
        Dim rsMG As ADODB.Recordset
        MasterParameterCode2Name = ""
        If Left(Master_Code, 6) = "@#@#@#" Then
            tmpSql = "Select Name  from PreDefineParameter where [MasterCode] = " & Val(Replace(Master_Code, "@#@#@#", "")) & ""
            rsMG = New ADODB.Recordset
            rsMG.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            If rsMG.State = 1 Then rsMG.Close()
            rsMG.Open(tmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            tmpSql = ""
            If rsMG.RecordCount > 0 Then
                MasterParameterCode2Name = rsMG.Fields(0).Value
            Else
            End If
        Else
            MasterParameterCode2Name = Master_Code
        End If
err_Renamed:
    End Function

    ''' <summary>
    ''' True when a gstsummary row for the party has the given reference number and itemcode 0. This
    ''' function has no error handler, so database errors reach the caller.
    ''' </summary>
    Function CheckGSTRefCode_RefNoExist(ByVal tmpPcode As Long, ByVal tempRCode As String) As Boolean
        Dim rsCheck As ADODB.Recordset
        Dim tmpSQL As String
        tmpSQL = "select refno from gstsummary where itemcode=0 and partycode=" & tmpPcode & " and refno='" & Replace(tempRCode, "'", "''") & "'"
        rsCheck = New ADODB.Recordset
        rsCheck.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rsCheck.State = 1 Then rsCheck.Close()
        rsCheck.Open(tmpSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsCheck.RecordCount > 0 Then
            CheckGSTRefCode_RefNoExist = True
        Else
            CheckGSTRefCode_RefNoExist = False
        End If
    End Function

    ''' <summary>
    ''' True when any tran2 row, in any voucher, has a nonzero v66.
    ''' </summary>
    Public Function GetFreeQtyExistinVch() As Boolean
        Dim rs2 As Recordset
        Dim tmpSql As String

        GetFreeQtyExistinVch = False
        tmpSql = "Select * from tran2 Where    v66 <> 0 "
        rs2 = New Recordset
        rs2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rs2.State = 1 Then rs2.Close()
        rs2.Open(tmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rs2.RecordCount > 0 Then
            GetFreeQtyExistinVch = True
        Else
            GetFreeQtyExistinVch = False
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' True when the Settlement table has any row for the given series code.
    ''' </summary>
    Public Function GetSettlementExistinVch(ByVal SeriesCode As Long) As Boolean
        Dim rs2 As Recordset
        Dim tmpSql As String

        GetSettlementExistinVch = False
        tmpSql = "Select * from Settlement Where    SeriesCode = " & SeriesCode & " "
        rs2 = New Recordset
        rs2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rs2.State = 1 Then rs2.Close()
        rs2.Open(tmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rs2.RecordCount > 0 Then
            GetSettlementExistinVch = True
        Else
            GetSettlementExistinVch = False
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Reads the lowest-sno critical-level row for the item and code pair, and returns all zeros
    ''' when there is none. MC_Code is passed ByRef but is only read.
    ''' </summary>
    Function Get_CriticalLevel(ByVal Item_Code As Long, ByRef MC_Code As Long) As udtItemCriticalLevel
        Dim rsMG As ADODB.Recordset
        Dim tmpSql As String
        tmpSql = "select top 1  minqty,mindays,maxqty,maxdays,reordqty,reorddays from itemcriticallevel where code=" & Item_Code & " and mccode=" & MC_Code & " order by sno asc"
        rsMG = New ADODB.Recordset
        rsMG.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rsMG.State = 1 Then rsMG.Close()
        rsMG.Open(tmpSql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsMG.RecordCount > 0 Then
            Get_CriticalLevel.MaxDays = rsMG.Fields("maxdays").Value
            Get_CriticalLevel.MaxQty = rsMG.Fields("maxqty").Value
            Get_CriticalLevel.MinDays = rsMG.Fields("mindays").Value
            Get_CriticalLevel.MinQty = rsMG.Fields("minqty").Value
            Get_CriticalLevel.ReOrdDays = rsMG.Fields("reorddays").Value
            Get_CriticalLevel.ReOrdQty = rsMG.Fields("reordqty").Value
        Else
            Get_CriticalLevel.MaxDays = 0
            Get_CriticalLevel.MaxQty = 0
            Get_CriticalLevel.MinDays = 0
            Get_CriticalLevel.MinQty = 0
            Get_CriticalLevel.ReOrdDays = 0
            Get_CriticalLevel.ReOrdQty = 0
        End If
    End Function
    ''' <summary>
    ''' Looks only at masters of type 2 under parent group 118 with an exact name match. On a match
    ''' it returns True and puts V25 into P_TaxType; otherwise it returns False with P_TaxType set
    ''' to 0.
    ''' </summary>
    Function CheckTaxDuty(ByVal ActName As String, ByRef P_TaxType As Integer) As Boolean
        Dim rsAccountDetails As ADODB.Recordset
        Dim tmpstring As String

        ' ActName is ByVal, so doubling its quotes here changes only the local copy.
        ActName = Replace(ActName, "'", "''")
        tmpstring = "Select V25,Code  from master1   where mastertype=2 and ParentGrp=118 and name ='" & ActName & "'"

        rsAccountDetails = New ADODB.Recordset
        rsAccountDetails.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        If rsAccountDetails.State = 1 Then rsAccountDetails.Close()
        rsAccountDetails.Open(tmpstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If rsAccountDetails.RecordCount > 0 Then
            CheckTaxDuty = True
            P_TaxType = rsAccountDetails.Fields(0).Value
        Else
            CheckTaxDuty = False
            P_TaxType = 0
        End If

    End Function

    ''' <summary>
    ''' Reports whether a CurrencyConver row exists for exactly this date and time.
    ''' </summary>
    Public Function CheckCurrenctDateExist(ByVal tmpDate As Date) As Boolean
        Dim rsCheck As ADODB.Recordset
        Dim tmpSQL As String

        ' The date inside the # delimiters is written month-first with the invariant culture,
        ' the form the database reads for such literals.
        tmpSQL = "Select [Date]  from CurrencyConver   where [date] = #" & tmpDate.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "# "
        rsCheck = New ADODB.Recordset
        rsCheck.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rsCheck.State = 1 Then rsCheck.Close()
        rsCheck.Open(tmpSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsCheck.RecordCount > 0 Then
            CheckCurrenctDateExist = True
        Else
            CheckCurrenctDateExist = False
        End If

    End Function

    ''' <summary>
    ''' Returns the B7 flag of the first type-2 master with this exact name, converted to Boolean,
    ''' or False when no master has the name.
    ''' </summary>
    Public Function IsGStApplicable(ByVal ActName As String) As Boolean
        Dim rsAccountDetails As ADODB.Recordset
        Dim tmpStr As String
        Dim tmpstring As String

        tmpStr = Replace(ActName, "'", "''")
        tmpstring = "Select B7,Code  from master1   where mastertype=2  and name ='" & tmpStr & "'"

        rsAccountDetails = New ADODB.Recordset
        rsAccountDetails.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rsAccountDetails.State = 1 Then rsAccountDetails.Close()
        rsAccountDetails.Open(tmpstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsAccountDetails.RecordCount > 0 Then
            IsGStApplicable = rsAccountDetails.Fields(0).Value
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' On a match, ITC, TaxCat and HSN come from V29, V30 and T50, and the three rates from the tax
    ''' category row. RCmApplicable is ByRef and carries B8, the reverse-charge flag, back.
    ''' </summary>
    Function IsGStApplicableDET(ByVal ActName As String, ByRef RCmApplicable As Boolean, ByRef ITC As String, ByRef HSN As String, ByRef TaxCat As Long, ByRef IGSt As Double, ByRef CGST As Double, ByRef SGST As Double) As Boolean
        Dim rsAccountDetails As ADODB.Recordset
        Dim tmpstring As String
        Dim tmpstr As String
        Dim RsGST As ADODB.Recordset

        tmpstr = Replace(ActName, "'", "''")
        tmpstring = "Select B7,B8,V29,V30,T50  from master1   where mastertype=2 and name ='" & tmpstr & "'"

        rsAccountDetails = New ADODB.Recordset
        rsAccountDetails.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rsAccountDetails.State = 1 Then rsAccountDetails.Close()
        rsAccountDetails.Open(tmpstring, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rsAccountDetails.RecordCount > 0 Then
            IsGStApplicableDET = rsAccountDetails.Fields(0).Value
            RCmApplicable = rsAccountDetails.Fields(1).Value

            ' V29 codes 0 to 3 map to the four ITC labels. Any other value leaves ITC as the
            ' caller passed it.
            If rsAccountDetails.Fields(2).Value = 0 Then
                ITC = "Input Goods"
            ElseIf rsAccountDetails.Fields(2).Value = 1 Then
                ITC = "Input Services"
            ElseIf rsAccountDetails.Fields(2).Value = 2 Then
                ITC = "Capital Goods"
            ElseIf rsAccountDetails.Fields(2).Value = 3 Then
                ITC = "None"
            End If

            TaxCat = rsAccountDetails.Fields(3).Value
            HSN = rsAccountDetails.Fields(4).Value

            RsGST = New ADODB.Recordset
            RsGST.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' The tax category code read from V30 selects the type-25 master that holds the rates.
            ' If that row is missing, the three rates are left unchanged.
            RsGST.Open("Select V2,V3,V4 From Master1 Where MasterType=25 and Code=" & TaxCat, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If RsGST.RecordCount > 0 Then
                IGSt = RsGST.Fields(0).Value
                CGST = RsGST.Fields(1).Value
                SGST = RsGST.Fields(2).Value
            End If

        Else
            RCmApplicable = False
            Return False
        End If

    End Function
    ''' <summary>
    ''' Finds the newest voucher of the given type posted to MasterCode and returns the name of an
    ''' account on one of its other lines, or an empty string.
    ''' </summary>
    Public Function GetSecondLineAccount2(ByVal MasterVchType As Integer, ByVal MasterCode As Integer) As String
        Dim rsLine As Recordset
        Dim strSQL As String
        GetSecondLineAccount2 = ""
        strSQL = ""
        ' For voucher types 14 and 18 the chosen line is one with negative V3; for every other
        ' type it is one with positive V3. TOP 1 has no ORDER BY, so when several lines qualify,
        ' the database decides which one is used.
        If MasterVchType = 14 Or MasterVchType = 18 Then
            strSQL = "Select    mvcode ,(Select Top 1 T2.MasterCode1  From Tran2 as T2  Where T2.Vchcode=MVCode and T2.V3<0)as DAct    from   " & _
                     "(Select   Max(Vchcode ) as MvCode  from tran2 where [VchType] = " & MasterVchType & "   and MasterCode1=" & MasterCode & ") as Rpt"
        Else
            strSQL = "Select    mvcode,(Select Top 1 T2.MasterCode1  From Tran2 as T2  Where T2.Vchcode=MVCode and T2.V3>0)as DAct    from   " & _
                    "(Select   Max(Vchcode ) as MvCode  from tran2 where [VchType] = " & MasterVchType & "   and MasterCode1=" & MasterCode & ") as Rpt"
        End If

        rsLine = New Recordset
        rsLine.CursorLocation = CursorLocationEnum.adUseClient
        If rsLine.State = 1 Then rsLine.Close()
        rsLine.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' MAX with no GROUP BY always returns one row, so when no voucher matches, RecordCount is
        ' 1 and DAct is null. That case ends in the empty result below.
        If rsLine.RecordCount > 0 Then
            If IsDBNull(rsLine.Fields(1).Value) = False Then
                GetSecondLineAccount2 = MasterCode2Name(rsLine.Fields(1).Value)
            Else
                GetSecondLineAccount2 = ""
            End If
        End If
    End Function

End Class
