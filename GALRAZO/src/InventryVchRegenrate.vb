' Loads a salesman's master record and rebuilds the GST summary for each tran1 row of a voucher.
' LoadSalesMan fills the salesman structure from the Master1 row with the given code. When called
' from configuration, SMDefCommPick may then replace the commission with a value from the party's
' Master1 row or from the global salesman settings. The global setting also writes its commission
' mode into the shared udtVchSalemanDetail. ReCalulateItemTax loads company info once, then walks
' the voucher's rows and passes each row's sale type and the company state to RegenrateGSTSummary.
Partial Public Class InventryVchRegenrate

    Public StopRegenarateProcess As Boolean
    ''' <summary>
    ''' Holds the trimmed voucher number of the tran1 row being processed, set just before
    ''' RegenrateGSTSummary runs for that row.
    ''' </summary>
    Private RegenrateErrorString As String
    Public tmpCurrencyConRate As Double

    '*****************************************************************************************************
    'sales
    '*****************************************************************************************************

    Private CompanyInfoVij As New CompanyInfo.udtCompanyInfo
    ''' <summary>
    ''' Shared across calls; LoadSalesMan writes its three modes only when the global commission
    ''' setting (pick 3) applies.
    ''' </summary>
    Public udtVchSalemanDetail As udtVchSaleman

    Public Function LoadSalesMan(ByVal Master_Code As Long, Optional ByVal PartyMaster As Long = 0, Optional ByVal FromConfigSetting As Boolean = False) As NewMasterService.udtMasterSalesMan
        ' The name fields start empty so that a code with no Master1 row returns empty strings
        ' rather than unset values; the other fields keep their defaults.
        LoadSalesMan.Name = ""
        LoadSalesMan.AliasName = ""
        LoadSalesMan.PrintName = ""

        Dim rsMaster As ADODB.Recordset
        rsMaster = New ADODB.Recordset
        rsMaster.CursorLocation = 3
        rsMaster = C_EQ.RunSqlQueryReturn("SELECT * FROM Master1 where Code = " & Master_Code & " ", 1)

        ' If more than one row matched the code, each pass overwrites the fields, so the last row
        ' read wins.
        Do While rsMaster.EOF = False

            LoadSalesMan.Name = rsMaster.Fields("Name").Value
            LoadSalesMan.AliasName = rsMaster.Fields("Alias").Value
            LoadSalesMan.PrintName = rsMaster.Fields("Printname").Value
            LoadSalesMan.MasterCode = rsMaster.Fields("Code").Value
            LoadSalesMan.Add1 = rsMaster.Fields("T1").Value
            LoadSalesMan.Add2 = rsMaster.Fields("T2").Value
            LoadSalesMan.Add3 = rsMaster.Fields("T3").Value
            LoadSalesMan.Add4 = rsMaster.Fields("T4").Value
            LoadSalesMan.Email = rsMaster.Fields("T5").Value
            LoadSalesMan.MobNo = rsMaster.Fields("T6").Value
            LoadSalesMan.CommDetails = rsMaster.Fields("B1").Value
            LoadSalesMan.CommFrz = rsMaster.Fields("B2").Value
            LoadSalesMan.Commision = rsMaster.Fields("V1").Value
            LoadSalesMan.CommMode = rsMaster.Fields("V2").Value
            LoadSalesMan.SalesManCreditAcc = rsMaster.Fields("V3").Value
            LoadSalesMan.SalesManDebitPurAcc = rsMaster.Fields("V4").Value
            LoadSalesMan.SalesManDebitPurAmt = rsMaster.Fields("V5").Value
            LoadSalesMan.SalesManDebitSaleAcc = rsMaster.Fields("V6").Value
            LoadSalesMan.SalesManDebitSaleAmt = rsMaster.Fields("V7").Value
            LoadSalesMan.SalesManType = rsMaster.Fields("V8").Value
            LoadSalesMan.SalesManAppliedOn = rsMaster.Fields("V9").Value
            LoadSalesMan.SalesManDebitReceiptMode = rsMaster.Fields("v10").Value
            LoadSalesMan.SalesManDebitReceiptAcc = rsMaster.Fields("v11").Value
            LoadSalesMan.SalesManDebitPaymentMode = rsMaster.Fields("v12").Value
            LoadSalesMan.SalesManDebitPaymentAcc = rsMaster.Fields("v13").Value
            rsMaster.MoveNext()

        Loop

        ' Picks 1 and 2 re-query Master1 with PartyMaster and take the commission from the party's
        ' V40 field or its t79 text field. If no row matches, for example when PartyMaster is left
        ' at 0, the salesman's own V1 commission is kept.
        If ConfAcctVij.udtAccountSalesManConfigDet.SMDefCommPick = 1 And FromConfigSetting = True Then
            If rsMaster.State = 1 Then rsMaster.Close()
            rsMaster = C_EQ.RunSqlQueryReturn("SELECT * FROM Master1 where Code = " & PartyMaster & " ", 1)
            Do While rsMaster.EOF = False
                LoadSalesMan.Commision = rsMaster.Fields("V40").Value
                rsMaster.MoveNext()
            Loop
        ElseIf ConfAcctVij.udtAccountSalesManConfigDet.SMDefCommPick = 2 And FromConfigSetting = True Then
            If rsMaster.State = 1 Then rsMaster.Close()
            rsMaster = C_EQ.RunSqlQueryReturn("SELECT * FROM Master1 where Code = " & PartyMaster & " ", 1)
            Do While rsMaster.EOF = False
                ' Val turns the text into a number, so "2.5" gives 2.5 and text without a leading
                ' number gives 0.
                LoadSalesMan.Commision = Val(rsMaster.Fields("t79").Value)
                rsMaster.MoveNext()
            Loop
        ElseIf ConfAcctVij.udtAccountSalesManConfigDet.SMDefCommPick = 3 And FromConfigSetting = True Then '## Global
            ' The global pick uses the configured rate and mode directly and needs no database
            ' read.
            LoadSalesMan.Commision = ConfAcctVij.udtAccountSalesManConfigDet.SMRate
            LoadSalesMan.CommMode = ConfAcctVij.udtAccountSalesManConfigDet.SMComMode
            udtVchSalemanDetail.Mode1 = ConfAcctVij.udtAccountSalesManConfigDet.SMComMode
            udtVchSalemanDetail.Mode2 = ConfAcctVij.udtAccountSalesManConfigDet.SMComMode
            udtVchSalemanDetail.Mode3 = ConfAcctVij.udtAccountSalesManConfigDet.SMComMode
        End If
        If rsMaster.State = 1 Then rsMaster.Close()
        On Error GoTo 0
    End Function

    Public Sub ReCalulateItemTax(ByRef Vchcode As Long, Optional ByRef SeriesCode As Long = 0, Optional ByRef FromInventryVch_Form As Boolean = False, Optional ByRef lblRegen As Object = Nothing, _
                                 Optional FormID As String = "", Optional ByVal CheckList_FromVch As Boolean = False)

        Dim rsTran1 As ADODB.Recordset
        rsTran1 = New ADODB.Recordset

        ' sales
        If SeriesCode > 0 Then
            ' The series filter is added only for a positive SeriesCode; otherwise every row with
            ' this voucher code is processed.
            rsTran1 = C_EQ.RunSqlQueryReturn("select * from tran1 where  VchCode = " & Vchcode & " and SeriesCode  = " & SeriesCode, 1)
        Else
            rsTran1 = C_EQ.RunSqlQueryReturn("select * from tran1 where  VchCode = " & Vchcode & " ", 1)
        End If
        ' Company info is loaded once before the loop, and its state is passed to every row's
        ' summary rebuild.
        CompanyInfoVij = C_CI.LoadCompanyInfo("")
        Do While rsTran1.EOF = False

            ' Each row's sale type is looked up from its v3 value, and the voucher's GST summary is
            ' rebuilt with it.
            Dim SalesTypeID As MasterConfig.udtMasterSalePurchaseType = InventryVoucherUDT.LoadSaleTypeMaster(rsTran1.Fields("v3").Value, 0)
            ' Storing the voucher number before the rebuild lets it name the voucher being
            ' processed while RegenrateGSTSummary runs.
            RegenrateErrorString = Trim(rsTran1.Fields("VchNo").Value)
            RegenrateGSTSummary(Vchcode, SalesTypeID, FormID, CompanyInfoVij.State)

            rsTran1.MoveNext()
        Loop
        If rsTran1.State = 1 Then rsTran1.Close()

    End Sub

End Class
