Partial Public Class InventryVchRegenrate

    Public StopRegenarateProcess As Boolean
    Private RegenrateErrorString As String
    Public tmpCurrencyConRate As Double

    '*****************************************************************************************************
    'sales
    '*****************************************************************************************************

    Private CompanyInfoVij As New CompanyInfo.udtCompanyInfo
    Public udtVchSalemanDetail As udtVchSaleman

    Public Function LoadSalesMan(ByVal Master_Code As Long, Optional ByVal PartyMaster As Long = 0, Optional ByVal FromConfigSetting As Boolean = False) As NewMasterService.udtMasterSalesMan
        ' The names are preset so an unknown code returns empty strings.
        LoadSalesMan.Name = ""
        LoadSalesMan.AliasName = ""
        LoadSalesMan.PrintName = ""

        Dim dataSet1 As ADODB.Recordset
        dataSet1 = New ADODB.Recordset
        dataSet1.CursorLocation = 3
        dataSet1 = C_EQ.RunSqlQueryReturn("SELECT * FROM Master1 where Code = " & Master_Code & " ", 1)

        ' Every matching row overwrites the fields, so the last row read wins. With no row, the
        ' names stay empty and other fields keep their defaults.
        Do While dataSet1.EOF = False

            LoadSalesMan.Name = dataSet1.Fields("Name").Value
            LoadSalesMan.AliasName = dataSet1.Fields("Alias").Value
            LoadSalesMan.PrintName = dataSet1.Fields("Printname").Value
            LoadSalesMan.MasterCode = dataSet1.Fields("Code").Value
            LoadSalesMan.Add1 = dataSet1.Fields("T1").Value
            LoadSalesMan.Add2 = dataSet1.Fields("T2").Value
            LoadSalesMan.Add3 = dataSet1.Fields("T3").Value
            LoadSalesMan.Add4 = dataSet1.Fields("T4").Value
            LoadSalesMan.Email = dataSet1.Fields("T5").Value
            LoadSalesMan.MobNo = dataSet1.Fields("T6").Value
            LoadSalesMan.CommDetails = dataSet1.Fields("B1").Value
            LoadSalesMan.CommFrz = dataSet1.Fields("B2").Value
            LoadSalesMan.Commision = dataSet1.Fields("V1").Value
            LoadSalesMan.CommMode = dataSet1.Fields("V2").Value
            LoadSalesMan.SalesManCreditAcc = dataSet1.Fields("V3").Value
            LoadSalesMan.SalesManDebitPurAcc = dataSet1.Fields("V4").Value
            LoadSalesMan.SalesManDebitPurAmt = dataSet1.Fields("V5").Value
            LoadSalesMan.SalesManDebitSaleAcc = dataSet1.Fields("V6").Value
            LoadSalesMan.SalesManDebitSaleAmt = dataSet1.Fields("V7").Value
            LoadSalesMan.SalesManType = dataSet1.Fields("V8").Value
            LoadSalesMan.SalesManAppliedOn = dataSet1.Fields("V9").Value
            LoadSalesMan.SalesManDebitReceiptMode = dataSet1.Fields("v10").Value
            LoadSalesMan.SalesManDebitReceiptAcc = dataSet1.Fields("v11").Value
            LoadSalesMan.SalesManDebitPaymentMode = dataSet1.Fields("v12").Value
            LoadSalesMan.SalesManDebitPaymentAcc = dataSet1.Fields("v13").Value
            dataSet1.MoveNext()

        Loop

        ' Commission is overridden only when FromConfigSetting is True; otherwise the salesman's
        ' own V1 stays. If the party code finds no row under pick 1 or 2, the salesman's own
        ' commission is kept.
        If ConfAcctVij.udtAccountSalesManConfigDet.SMDefCommPick = 1 And FromConfigSetting = True Then
            ' The first recordset is closed before the variable is pointed at the party query.
            If dataSet1.State = 1 Then dataSet1.Close()
            dataSet1 = C_EQ.RunSqlQueryReturn("SELECT * FROM Master1 where Code = " & PartyMaster & " ", 1)
            Do While dataSet1.EOF = False
                ' With pick 1 the party's V40 replaces the salesman's commission.
                LoadSalesMan.Commision = dataSet1.Fields("V40").Value
                dataSet1.MoveNext()
            Loop
        ElseIf ConfAcctVij.udtAccountSalesManConfigDet.SMDefCommPick = 2 And FromConfigSetting = True Then
            If dataSet1.State = 1 Then dataSet1.Close()
            dataSet1 = C_EQ.RunSqlQueryReturn("SELECT * FROM Master1 where Code = " & PartyMaster & " ", 1)
            Do While dataSet1.EOF = False
                ' Val turns the party's t79 text into a number; text that does not start with a
                ' number gives 0.
                LoadSalesMan.Commision = Val(dataSet1.Fields("t79").Value)
                dataSet1.MoveNext()
            Loop
        ElseIf ConfAcctVij.udtAccountSalesManConfigDet.SMDefCommPick = 3 And FromConfigSetting = True Then '## Global
            ' Pick 3 uses the global rate and mode, and also writes that mode into all three modes
            ' of udtVchSalemanDetail, so it changes class state as well as the returned value.
            LoadSalesMan.Commision = ConfAcctVij.udtAccountSalesManConfigDet.SMRate
            LoadSalesMan.CommMode = ConfAcctVij.udtAccountSalesManConfigDet.SMComMode
            udtVchSalemanDetail.Mode1 = ConfAcctVij.udtAccountSalesManConfigDet.SMComMode
            udtVchSalemanDetail.Mode2 = ConfAcctVij.udtAccountSalesManConfigDet.SMComMode
            udtVchSalemanDetail.Mode3 = ConfAcctVij.udtAccountSalesManConfigDet.SMComMode
        End If
        If dataSet1.State = 1 Then dataSet1.Close()
        On Error GoTo 0
    End Function

    Public Sub ReCalulateItemTax(ByRef Vchcode As Long, Optional ByRef SeriesCode As Long = 0, Optional ByRef FromInventryVch_Form As Boolean = False, Optional ByRef lblRegen As Object = Nothing, _
                                 Optional FormID As String = "", Optional ByVal CheckList_FromVch As Boolean = False)

        Dim dataSet1 As ADODB.Recordset
        dataSet1 = New ADODB.Recordset

        ' sales
        If SeriesCode > 0 Then
            dataSet1 = C_EQ.RunSqlQueryReturn("select * from tran1 where  VchCode = " & Vchcode & " and SeriesCode  = " & SeriesCode, 1)
        Else
            dataSet1 = C_EQ.RunSqlQueryReturn("select * from tran1 where  VchCode = " & Vchcode & " ", 1)
        End If
        CompanyInfoVij = C_CI.LoadCompanyInfo("")
        Do While dataSet1.EOF = False

            ' Each row's sale type is looked up from its v3 value, and the voucher's GST summary is
            ' rebuilt with it.
            Dim SalesTypeID As MasterConfig.udtMasterSalePurchaseType = InventryVoucherUDT.LoadSaleTypeMaster(dataSet1.Fields("v3").Value, 0)
            RegenrateErrorString = Trim(dataSet1.Fields("VchNo").Value)
            RegenrateGSTSummary(Vchcode, SalesTypeID, FormID, CompanyInfoVij.State)

            dataSet1.MoveNext()
        Loop
        If dataSet1.State = 1 Then dataSet1.Close()

    End Sub

End Class
