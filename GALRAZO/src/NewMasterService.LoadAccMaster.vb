' Builds one account master as a udtMasterAcc value by reading rows keyed on the given master code
' from several tables and copying their columns into the result. One client-side recordset carries
' every query in turn. Each step closes it if it is open, opens the next SELECT and copies columns
' into the return value, so a later read of the same field replaces an earlier one. The main
' Master1 row is read first, then a second Master1 query resolves three referenced names. After
' that come the misc dates, the alias and category lists, and the master2 extras. Any runtime
' failure ends at the closing label, which shuts the recordset and raises the error to the caller.
Partial Public Class NewMasterService
    ''' <summary>
    ''' The function name doubles as the result variable, so each assignment below writes straight
    ''' into the structure the caller receives; fields never assigned come back at their type
    ''' defaults.
    ''' </summary>
    Public Function LoadAccMaster(ByVal Master_Code As Long, Optional ByVal tmppVchcode As Long = 0) As udtMasterAcc
        ' Any runtime error jumps to the label at the end, which closes the recordset and raises
        ' the error again to the caller. This includes a DBNull read into a typed field, which
        ' VB.NET cannot convert, so a master cut short is never returned as complete.
        On Error GoTo Err_Renamed
        ' rsCmm is the recordset every query runs through, and it is the one the closing code at
        ' the end checks and closes.
        Dim rsCmm As ADODB.Recordset
        Dim rsOpn As ADODB.Recordset
        Dim rsMisc As ADODB.Recordset
        Dim FlxC1 As Integer
        Dim SRDR As Integer
        ' Name and AliasName start empty and MasterCode starts as the requested code, so when no
        ' Master1 row matches, the caller still gets back the code it asked for with blank names
        ' instead of an error.
        LoadAccMaster.Name = ""
        LoadAccMaster.AliasName = ""
        LoadAccMaster.MasterCode = Master_Code
        rsCmm = New ADODB.Recordset
        ' Set once, before the first Open; since the same object is closed and reopened for each
        ' later query, all of them run with a client-side cursor.
        rsCmm.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rsCmm.State = 1 Then rsCmm.Close()
        ' The Long code is concatenated as plain digits: 1234 gives "where Code = 1234 ". The loop
        ' expects at most one row, but if several match, each pass overwrites every field, so the
        ' values from the last row read are the ones returned.
        rsCmm.Open("SELECT * FROM Master1 where Code = " & Master_Code & " ", GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        Do While Not rsCmm.EOF
            LoadAccMaster.Name = rsCmm.Fields("Name").Value
            LoadAccMaster.MasterCode = rsCmm.Fields("Code").Value
            LoadAccMaster.AliasName = rsCmm.Fields("Alias").Value
            LoadAccMaster.PrintName = rsCmm.Fields("PrintName").Value
            LoadAccMaster.UnderGrp = rsCmm.Fields("ParentGrp").Value
            LoadAccMaster.OpnBal = rsCmm.Fields("V1").Value
            ' CountryName is assigned here from V2 and again from v20 further down; assignments
            ' run in order, so v20 wins. The same happens to StateName (V10, then v19),
            ' StateNameAlt (V14, then v22) and CountryNameAlt (V15, then v23), so changing the
            ' earlier lines alone has no effect on the result.
            LoadAccMaster.CountryName = rsCmm.Fields("V2").Value
            LoadAccMaster.CreditDayPur = rsCmm.Fields("V3").Value
            LoadAccMaster.CreditDaySale = rsCmm.Fields("V4").Value
            LoadAccMaster.DefaultSaleType = rsCmm.Fields("V5").Value
            LoadAccMaster.OpnBalDRCR = rsCmm.Fields("V6").Value
            LoadAccMaster.PrvBal = rsCmm.Fields("V7").Value
            LoadAccMaster.PrvBalDRCR = rsCmm.Fields("V8").Value
            LoadAccMaster.DefaultPurcType = rsCmm.Fields("V9").Value
            LoadAccMaster.StateName = rsCmm.Fields("V10").Value ' State Name
            LoadAccMaster.TypeDealer = rsCmm.Fields("V11").Value
            LoadAccMaster.StateNameAlt = rsCmm.Fields("V14").Value
            LoadAccMaster.CountryNameAlt = rsCmm.Fields("V15").Value
            LoadAccMaster.MultiOpDefCurr = rsCmm.Fields("v16").Value
            LoadAccMaster.MultiDefCurr = rsCmm.Fields("v17").Value
            LoadAccMaster.City = rsCmm.Fields("v18").Value
            LoadAccMaster.StateName = rsCmm.Fields("v19").Value
            LoadAccMaster.CountryName = rsCmm.Fields("v20").Value
            LoadAccMaster.CityAlt = rsCmm.Fields("v21").Value
            LoadAccMaster.StateNameAlt = rsCmm.Fields("v22").Value
            LoadAccMaster.CountryNameAlt = rsCmm.Fields("v23").Value
            LoadAccMaster.MaxCrLmt = rsCmm.Fields("V24").Value
            LoadAccMaster.TaxType = rsCmm.Fields("V25").Value
            LoadAccMaster.AnnualDepRate = rsCmm.Fields("V26").Value
            LoadAccMaster.HalfDepRate = rsCmm.Fields("V27").Value
            LoadAccMaster.BalanceCompAct = rsCmm.Fields("V28").Value
            LoadAccMaster.ITCEligibilty = rsCmm.Fields("V29").Value
            LoadAccMaster.GSTCate = rsCmm.Fields("V30").Value
            LoadAccMaster.Mode = rsCmm.Fields("V33").Value
            LoadAccMaster.AccCategory1 = rsCmm.Fields("V34").Value
            LoadAccMaster.AccCategory2 = rsCmm.Fields("V35").Value
            LoadAccMaster.PartyPayee = rsCmm.Fields("V36").Value
            LoadAccMaster.BankName = rsCmm.Fields("V37").Value
            ' The three salesman slots use consecutive columns as name, mode and commission: V38
            ' to V40 for the first, V41 to V43 for the second, V44 to V46 for the third. Their
            ' Specify flags come from B14, B15 and B16.
            LoadAccMaster.udtSalemanDetails.SalesmanName1 = rsCmm.Fields("V38").Value
            LoadAccMaster.udtSalemanDetails.Mode1 = rsCmm.Fields("V39").Value
            LoadAccMaster.udtSalemanDetails.Commission1 = rsCmm.Fields("V40").Value
            LoadAccMaster.udtSalemanDetails.SalesmanName2 = rsCmm.Fields("V41").Value
            LoadAccMaster.udtSalemanDetails.Mode2 = rsCmm.Fields("V42").Value
            LoadAccMaster.udtSalemanDetails.Commission2 = rsCmm.Fields("V43").Value
            LoadAccMaster.udtSalemanDetails.SalesmanName3 = rsCmm.Fields("V44").Value
            LoadAccMaster.udtSalemanDetails.Mode3 = rsCmm.Fields("V45").Value
            LoadAccMaster.udtSalemanDetails.Commission3 = rsCmm.Fields("V46").Value
            LoadAccMaster.Contact = rsCmm.Fields("V50").Value
            LoadAccMaster.ChequeFormatName = rsCmm.Fields("V51").Value
            LoadAccMaster.TagSalesPList = rsCmm.Fields("V52").Value
            LoadAccMaster.TagPurPList = rsCmm.Fields("V53").Value
            LoadAccMaster.AutoAliasSrNo = rsCmm.Fields("V59").Value
            LoadAccMaster.Parameter_SalePrice = rsCmm.Fields("V60").Value
            LoadAccMaster.Batch_SalePrice = rsCmm.Fields("V61").Value
            LoadAccMaster.ItemSRNo_SalePrice = rsCmm.Fields("V62").Value
            LoadAccMaster.MRP_SalePrice = rsCmm.Fields("V63").Value
            LoadAccMaster.TDSTCSAccount = rsCmm.Fields("V64").Value
            LoadAccMaster.Bundle_SalePrice = rsCmm.Fields("V65").Value
            LoadAccMaster.AadhaarNo = rsCmm.Fields("T1").Value
            LoadAccMaster.Add1 = rsCmm.Fields("T2").Value
            LoadAccMaster.Add2 = rsCmm.Fields("T3").Value
            LoadAccMaster.Add3 = rsCmm.Fields("T4").Value
            LoadAccMaster.Add4 = rsCmm.Fields("T5").Value
            LoadAccMaster.ContactPerson = rsCmm.Fields("T6").Value
            LoadAccMaster.CSTNo = rsCmm.Fields("T7").Value
            LoadAccMaster.EMAil = rsCmm.Fields("T8").Value
            LoadAccMaster.Fax = rsCmm.Fields("T9").Value
            LoadAccMaster.GSTIN = rsCmm.Fields("T10").Value
            LoadAccMaster.IECode = rsCmm.Fields("T11").Value
            LoadAccMaster.ITPan = rsCmm.Fields("T12").Value
            LoadAccMaster.Station = rsCmm.Fields("T13").Value
            LoadAccMaster.TelNo = rsCmm.Fields("T14").Value
            LoadAccMaster.TIN = rsCmm.Fields("T15").Value
            LoadAccMaster.Transport = rsCmm.Fields("T16").Value
            LoadAccMaster.Ward = rsCmm.Fields("T17").Value
            LoadAccMaster.MobileNo = rsCmm.Fields("T18").Value
            LoadAccMaster.MobileNoAlt = rsCmm.Fields("T19").Value
            LoadAccMaster.Website = rsCmm.Fields("T21").Value
            LoadAccMaster.LSTNo = rsCmm.Fields("T22").Value
            LoadAccMaster.AddAlt1 = rsCmm.Fields("T24").Value
            LoadAccMaster.AddAlt2 = rsCmm.Fields("T25").Value
            LoadAccMaster.AddAlt3 = rsCmm.Fields("T26").Value
            LoadAccMaster.AddAlt4 = rsCmm.Fields("T27").Value
            LoadAccMaster.TelNoAlt = rsCmm.Fields("T28").Value
            LoadAccMaster.ContactPersonAlt = rsCmm.Fields("T29").Value
            LoadAccMaster.EMAilAlt = rsCmm.Fields("T30").Value
            LoadAccMaster.SkypeAlt = rsCmm.Fields("T31").Value
            LoadAccMaster.WebsiteAlt = rsCmm.Fields("T32").Value
            LoadAccMaster.DrugLic1 = rsCmm.Fields("T33").Value
            LoadAccMaster.DrugLic2 = rsCmm.Fields("T34").Value
            LoadAccMaster.ChequeName = rsCmm.Fields("T35").Value
            LoadAccMaster.BankAccNo = rsCmm.Fields("T37").Value
            LoadAccMaster.BranchName = rsCmm.Fields("T38").Value
            LoadAccMaster.IFSCCode = rsCmm.Fields("T39").Value
            LoadAccMaster.Notes1 = rsCmm.Fields("T40").Value
            LoadAccMaster.Notes2 = rsCmm.Fields("T41").Value
            LoadAccMaster.Notes3 = rsCmm.Fields("T42").Value
            LoadAccMaster.Notes4 = rsCmm.Fields("T43").Value
            LoadAccMaster.Notes5 = rsCmm.Fields("T44").Value
            LoadAccMaster.Notes6 = rsCmm.Fields("T45").Value
            LoadAccMaster.Notes7 = rsCmm.Fields("T46").Value
            LoadAccMaster.Notes8 = rsCmm.Fields("T47").Value
            LoadAccMaster.Notes9 = rsCmm.Fields("T48").Value
            LoadAccMaster.Notes10 = rsCmm.Fields("T49").Value
            LoadAccMaster.HSNCode = rsCmm.Fields("T50").Value
            LoadAccMaster.OptFld1 = rsCmm.Fields("T51").Value
            LoadAccMaster.OptFld2 = rsCmm.Fields("T52").Value
            LoadAccMaster.OptFld3 = rsCmm.Fields("T53").Value
            LoadAccMaster.OptFld4 = rsCmm.Fields("T54").Value
            LoadAccMaster.OptFld5 = rsCmm.Fields("T55").Value
            LoadAccMaster.OptFld6 = rsCmm.Fields("T56").Value
            LoadAccMaster.OptFld7 = rsCmm.Fields("T57").Value
            LoadAccMaster.OptFld8 = rsCmm.Fields("T58").Value
            LoadAccMaster.OptFld9 = rsCmm.Fields("T59").Value
            LoadAccMaster.OptFld10 = rsCmm.Fields("T60").Value
            LoadAccMaster.OptFld11 = rsCmm.Fields("T61").Value
            LoadAccMaster.OptFld12 = rsCmm.Fields("T62").Value
            LoadAccMaster.OptFld13 = rsCmm.Fields("T63").Value
            LoadAccMaster.OptFld14 = rsCmm.Fields("T64").Value
            LoadAccMaster.OptFld15 = rsCmm.Fields("T65").Value
            LoadAccMaster.OptFld16 = rsCmm.Fields("T66").Value
            LoadAccMaster.OptFld17 = rsCmm.Fields("T67").Value
            LoadAccMaster.OptFld18 = rsCmm.Fields("T68").Value
            LoadAccMaster.OptFld19 = rsCmm.Fields("T69").Value
            LoadAccMaster.OptFld20 = rsCmm.Fields("T70").Value
            LoadAccMaster.PinCode = rsCmm.Fields("T71").Value
            LoadAccMaster.Distance = rsCmm.Fields("T72").Value
            LoadAccMaster.DateofBirth = rsCmm.Fields("T90").Value
            LoadAccMaster.DateOfAnniversary = rsCmm.Fields("T91").Value
            ' ReverseCharge is written again from B8 a few lines below, so the T92 value never
            ' reaches the caller.
            LoadAccMaster.ReverseCharge = rsCmm.Fields("T92").Value
            LoadAccMaster.BillByBill = rsCmm.Fields("B1").Value
            LoadAccMaster.FreezePurType = rsCmm.Fields("B2").Value
            LoadAccMaster.FreezeSaleType = rsCmm.Fields("B3").Value
            LoadAccMaster.SpcDefPurType = rsCmm.Fields("B4").Value
            LoadAccMaster.SpcDefSaleType = rsCmm.Fields("B5").Value
            ' This flag is read again after the category list, where it decides whether the
            ' MultiCurrency table is queried at all.
            LoadAccMaster.MultiCurrency = rsCmm.Fields("b6").Value
            LoadAccMaster.GSTApplicaple = rsCmm.Fields("B7").Value
            LoadAccMaster.ReverseCharge = rsCmm.Fields("B8").Value
            LoadAccMaster.TDSApplicable = rsCmm.Fields("B9").Value
            LoadAccMaster.TCSApplicable = rsCmm.Fields("B10").Value
            LoadAccMaster.MaintainCr = rsCmm.Fields("B11").Value
            LoadAccMaster.SpcDateofBirth = rsCmm.Fields("B12").Value
            LoadAccMaster.SpcDateOfAnniversry = rsCmm.Fields("B13").Value
            LoadAccMaster.udtSalemanDetails.SpecifySalesman1 = rsCmm.Fields("B14").Value
            LoadAccMaster.udtSalemanDetails.SpecifySalesman2 = rsCmm.Fields("B15").Value
            LoadAccMaster.udtSalemanDetails.SpecifySalesman3 = rsCmm.Fields("B16").Value
            LoadAccMaster.SpcSalesman = rsCmm.Fields("B17").Value
            LoadAccMaster.SpcContact = rsCmm.Fields("B18").Value
            LoadAccMaster.AllocateItemCost = rsCmm.Fields("B20").Value
            rsCmm.MoveNext()
        Loop
        ' The close before each Open is needed because ADO refuses to open a recordset object that
        ' is already open. Every later step repeats this guard for the same reason.
        If rsCmm.State = 1 Then rsCmm.Close()
        ' Each correlated subquery looks up the Name of the Master1 row whose code is stored in
        ' this account's v19, v5 or v9. The caller thus gets display names for the state, default
        ' sale type and default purchase type alongside the codes loaded above.
        rsCmm.Open("SELECT (select name from Master1 as M where M.code= master1.v19) as StateNameString,(select name from Master1 as M where M.code= master1.v5) as DefaultSaleTypeName,(select name from Master1 as M where M.code= master1.v9) as DefaultPurcTypeName  FROM Master1 where Code = " & Master_Code & " ", GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

        Do While Not rsCmm.EOF
            ' Like the two names below, this is checked for NULL, so a v19 with no matching
            ' master leaves StateNameString at its default.
            If Not IsDBNull(rsCmm.Fields("StateNameString").Value) Then
                LoadAccMaster.StateNameString = rsCmm.Fields("StateNameString").Value
            End If
            If Not IsDBNull(rsCmm.Fields("DefaultSaleTypeName").Value) Then
                LoadAccMaster.DefaultSaleTypeName = rsCmm.Fields("DefaultSaleTypeName").Value
            End If
            If Not IsDBNull(rsCmm.Fields("DefaultPurcTypeName").Value) Then
                LoadAccMaster.DefaultPurcTypeName = rsCmm.Fields("DefaultPurcTypeName").Value
            End If
            rsCmm.MoveNext()
        Loop
        rsMisc = New ADODB.Recordset
        If rsCmm.State = 1 Then rsCmm.Close()
        ' Date1 and Date2 are copied with no NULL test, unlike the names just read. With no
        ' MasterMiscInfo row, both expiry dates keep their defaults.
        rsCmm.Open("SELECT *  FROM MasterMiscInfo where Code = " & Master_Code & " ", GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        Do While Not rsCmm.EOF
            LoadAccMaster.DrugExpiryDate1 = rsCmm.Fields("Date1").Value
            LoadAccMaster.DrugExpiryDate2 = rsCmm.Fields("Date2").Value
            rsCmm.MoveNext()
        Loop

        Dim stSql As String
        stSql = "SELECT *  FROM MasterOpening where VchCode = " & tmppVchcode & " and  MasterCode = " & Master_Code & " "

        rsOpn = New ADODB.Recordset
        If rsCmm.State = 1 Then rsCmm.Close()
        rsCmm.Open(stSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

        FlxC1 = 0
        stSql = "SELECT *  FROM MasterMultiAlias where MasterCode = " & Master_Code & " "
        FlxC1 = 0
        ' Upper bound 100 gives 101 slots, indexes 0 to 100. A 102nd alias row raises an index
        ' error, which reaches the caller.
        ReDim LoadAccMaster.udtMasterMultiContactDetails(100)
        If rsCmm.State = 1 Then rsCmm.Close()
        rsCmm.Open(stSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        ' FlxC1 counts filled slots from 0. The query has no ORDER BY, so aliases land in whatever
        ' order the database returns them. Slots past the last row keep default SrNo and
        ' ContactName values, and the count itself is not stored in the result.
        Do While Not rsCmm.EOF
            LoadAccMaster.udtMasterMultiContactDetails(FlxC1).SrNo = rsCmm.Fields("v1").Value
            LoadAccMaster.udtMasterMultiContactDetails(FlxC1).ContactName = rsCmm.Fields("v2").Value
            FlxC1 = FlxC1 + 1
            rsCmm.MoveNext()
        Loop

        ' OpnInfo gets 101 slots and OpnInfohh a 101 by 101 grid. Nothing in this method writes
        ' into them, so every element comes back holding its default.
        ReDim LoadAccMaster.OpnInfo(100)
        ReDim LoadAccMaster.OpnInfohh(100, 100)
        ' Ordering by SNo puts the lowest SNo at index 0. For rows with SNo 3, 1 and 2, the array
        ' reads 1, 2, 3 from index 0 upward.
        stSql = "SELECT *  FROM MasterCategory where MasterCode = " & Master_Code & " order by SNo"
        FlxC1 = 0
        ' The same limit applies here: up to 101 category rows fit, and one more raises an error
        ' to the caller.
        ReDim LoadAccMaster.udtMasterCategoryDetail(100)
        If rsCmm.State = 1 Then rsCmm.Close()
        rsCmm.Open(stSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        ' FlxC1 was reset to 0 just before, so category slots start at index 0 whatever number of
        ' aliases was read.
        Do While Not rsCmm.EOF
            LoadAccMaster.udtMasterCategoryDetail(FlxC1).SrNo = rsCmm.Fields("SNo").Value
            LoadAccMaster.udtMasterCategoryDetail(FlxC1).CateCode = rsCmm.Fields("CateCode").Value
            FlxC1 = FlxC1 + 1
            rsCmm.MoveNext()
        Loop
        If LoadAccMaster.MultiCurrency Then
            stSql = "SELECT *  FROM MultiCurrency where  Code = " & Master_Code & " "
            If rsCmm.State = 1 Then rsCmm.Close()
            rsCmm.Open(stSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            FlxC1 = 0
            Do While Not rsCmm.EOF
                FlxC1 = FlxC1 + 1
                rsCmm.MoveNext()
            Loop
        End If
        ' Unlike the Master1 row, each master2 column is tested for NULL before it is copied. A
        ' missing value leaves that field at its default instead of raising an error, and with no
        ' master2 row all five fields keep their defaults.
        stSql = "select * from master2  where code= " & Master_Code & " "
        If rsCmm.State = 1 Then rsCmm.Close()
        rsCmm.Open(stSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        Do While Not rsCmm.EOF
            If Not IsDBNull(rsCmm.Fields("v9").Value) Then
                LoadAccMaster.TagItemCategory = rsCmm.Fields("v9").Value
            End If
            If Not IsDBNull(rsCmm.Fields("B1").Value) Then
                LoadAccMaster.EnableTagItemCategory = rsCmm.Fields("B1").Value
            End If
            If Not IsDBNull(rsCmm.Fields("B2").Value) Then
                LoadAccMaster.TDSTCSApplicable = rsCmm.Fields("B2").Value
            End If

            If Not IsDBNull(rsCmm.Fields("v10").Value) Then
                LoadAccMaster.TDS194Q = rsCmm.Fields("v10").Value
            End If
            If Not IsDBNull(rsCmm.Fields("v11").Value) Then
                LoadAccMaster.TCS206C = rsCmm.Fields("v11").Value
            End If

            rsCmm.MoveNext()
        Loop
        SRDR = 0
        stSql = "SELECT *  FROM BankRCOpn where  MasterCode1 = " & Master_Code & " and type = 0 "
        If rsCmm.State = 1 Then rsCmm.Close()
        rsCmm.Open(stSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        FlxC1 = 0
        stSql = "SELECT *  FROM BankRCOpn where  MasterCode1 = " & Master_Code & " and type = 1 "
        If rsCmm.State = 1 Then rsCmm.Close()
        rsCmm.Open(stSql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        FlxC1 = 0

' Both normal completion and any error end here. The open recordset is closed on either path,
' and an error is raised again.
Err_Renamed:
        ' The Nothing test covers a failure before the recordset object was created. State 1 is
        ' adStateOpen, so a recordset that is already closed is left alone and no second error is
        ' raised here.
        If rsCmm IsNot Nothing AndAlso rsCmm.State = 1 Then rsCmm.Close()
        ' Err.Number is zero when control reached the label by falling through, and the built
        ' value is then returned. Otherwise the same number, source and description are raised,
        ' and the caller receives the error instead of the partly filled structure.
        If Err.Number <> 0 Then Err.Raise(Err.Number, Err.Source, Err.Description)

    End Function
End Class
