Imports ADODB


Partial Public Class NewMasterService
    ''' <summary>
    ''' Builds a udtMasterItem for the item whose Code is Master_Code from Master1, Master2 and
    ''' ItemCriticalLevel, then copies the item's latest MutiPriceList rows under VchDated unless
    ''' rows under VchDated already exist. If no Master1
    ''' row matches, the members keep their defaults and the remaining queries still run. VchDated
    ''' defaults to Nothing, which for a Date is its minimum value, and that is the AppDate the
    ''' copies get when the caller passes no date.
    ''' </summary>
    Function LoadItemMaster(ByVal Master_Code As Long, Optional ByRef MultiAliasName As String = "", Optional ByRef GetPriceFromMultiAlias As Boolean = False, Optional ByRef LastParty As Long = 0, Optional ByRef Vchtype As Long = 9,
                           Optional ByRef VchDated As Date = Nothing, Optional ByRef ItemMultiPriceGrdID As Integer = 0) As udtMasterItem
        ' With On Error Resume Next any statement that raises is skipped and the next one runs. A
        ' failed Open leaves the recordset closed and its loop reads nothing. A missing column, or
        ' a value that cannot be converted to its member's type, leaves that member as it was. The
        ' caller gets whatever was filled in, and no error reaches it.
        On Error Resume Next
        ' Serves as the next free slot while ItemCriticalLevel rows are copied, and afterwards as
        ' the count of rows read. It is set to 0 again just before that loop, so its declared
        ' default is not what the loop depends on.
        Dim ItemCriticalQty As Integer
        Dim IsSalePriceExist As Boolean
        Dim IsPurPriceExist As Boolean
        ' The derived taxtype column is V5 of the Master1 row whose Code equals this item's V40,
        ' the same value stored below as TaxCategory; if V40 matches no row, taxtype is Null.
        ' Master_Code is a Long, so the text appended here is always a plain number.
        Dim qry As String = "SELECT (select v5 from master1 where code=m1.v40) as taxtype,* FROM Master1 as m1 where Code = " & Master_Code & " "
        Dim multiAliasNameQry As String = ""
        ' Holds the text of one INSERT at a time. The final loop rebuilds it from scratch for each
        ' MutiPriceList row, so nothing from the previous row's statement carries over into the
        ' next.
        Dim priceQry As String
        ' MainRS is the single recordset used for every SELECT in the function. It is created
        ' here, with New, so that its CursorLocation can be set before the first Open and stays in
        ' force for every later Open.
        Dim PriceRS, MainRS As New ADODB.Recordset
        ' MultiAliasNameRs gets its instance just before the final loop and is only ever opened on
        ' INSERT statements, keeping MainRS free to walk the price-list rows.
        Dim MultiAliasNameRs, MainRs1 As ADODB.Recordset
        ' A client-side cursor is always a static snapshot, so the adOpenDynamic passed to each
        ' Open below is replaced by a static cursor. This lets the last loop insert into
        ' MutiPriceList while walking it: rows added during the loop are not in the snapshot and
        ' are not copied again.
        MainRS.CursorLocation = CursorLocationEnum.adUseClient
        ' State 1 is adStateOpen. MainRS is reused for every query, and opening a recordset that
        ' is already open raises an error, so each Open is preceded by this close.
        If MainRS.State = 1 Then MainRS.Close()
        ' The item's row is read through the shared connection KP_DBFY_Conn. Because the select
        ' list is the taxtype expression followed by *, every Master1 column comes back on the
        ' same row, and the loop below reads them all by name from this one recordset.
        MainRS.Open(qry, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        ' Each pass writes the same members, so if more than one row matched, the last row read
        ' wins.
        Do While Not MainRS.EOF
            ' Code is the column the query filters on, so when a row is found MasterCode ends up
            ' equal to Master_Code. When no row matches, it keeps the structure's default, which
            ' lets a caller tell a real item from an empty result.
            LoadItemMaster.MasterCode = MainRS.Fields("Code").Value
            ' Name, Alias and PrintName are read by their own column names. Most of the settings
            ' that follow come instead from the numbered V, B and T columns, whose meaning rests
            ' only on the order of the assignments below.
            LoadItemMaster.Name = MainRS.Fields("Name").Value
            LoadItemMaster.AliasName = MainRS.Fields("Alias").Value
            LoadItemMaster.PrintName = MainRS.Fields("PrintName").Value
            ' ParentGrp holds the Master1 code of the item's group. The group's readable name is
            ' fetched separately into UnderGrpName by the name query further down, so UnderGrp and
            ' UnderGrpName both come from this one column.
            LoadItemMaster.UnderGrp = MainRS.Fields("ParentGrp").Value
            ' Only 0, 1 and 2 set a name; any other value, or a Null taxtype, leaves TaxTypeName
            ' as it was.
            If IsDBNull(MainRS.Fields("taxtype").Value) Then
            ElseIf MainRS.Fields("taxtype").Value = 0 Then
                ' For example, if this item's V40 is 120 and the Master1 row with Code 120 has V5
                ' = 1, taxtype is 1 and TaxTypeName becomes Zero Rated. A V5 of 3 matches none of
                ' the branches, and TaxTypeName is left untouched.
                LoadItemMaster.TaxTypeName = "Exempt"
            ElseIf MainRS.Fields("taxtype").Value = 1 Then
                LoadItemMaster.TaxTypeName = "Zero Rated"
            ElseIf MainRS.Fields("taxtype").Value = 2 Then
                LoadItemMaster.TaxTypeName = "Nil Rated"
            End If

            ' The unit columns hold Master1 codes: V1, V4 and V8 are the main, alternate and sub
            ' units. The third query turns those same codes into MainUnitName, AltUnitName and
            ' SubUnitName, so the code and the name always come from one Master1 row.
            LoadItemMaster.MainUnit = MainRS.Fields("V1").Value
            LoadItemMaster.MainOpnStkValue = MainRS.Fields("V2").Value
            LoadItemMaster.MainOpnBal = MainRS.Fields("V3").Value
            LoadItemMaster.AltUnit = MainRS.Fields("V4").Value
            ' V5 here is this item's own column, not the V5 of the tax category row that the
            ' taxtype subquery reads. The two values are the same only if V40 points back at this
            ' item's own code.
            LoadItemMaster.AltConFact = MainRS.Fields("V5").Value
            LoadItemMaster.AltConType = MainRS.Fields("V6").Value
            ' Opening balances are kept per unit: V3 for the main unit, V7 for the alternate unit
            ' and V11 for the sub unit. V2 is the main opening stock value.
            LoadItemMaster.AltOpnBal = MainRS.Fields("V7").Value
            LoadItemMaster.SubUnit = MainRS.Fields("V8").Value
            LoadItemMaster.SubConFact = MainRS.Fields("V9").Value
            LoadItemMaster.subConType = MainRS.Fields("V10").Value
            LoadItemMaster.SubOpnBal = MainRS.Fields("V11").Value
            ' V12 to V15 describe the packing unit: its code, its conversion factor, and its sale
            ' and purchase prices, each stored as read.
            LoadItemMaster.PackingUnit = MainRS.Fields("V12").Value
            LoadItemMaster.PackingConFactor = MainRS.Fields("V13").Value
            LoadItemMaster.PackingSalePrice = MainRS.Fields("V14").Value
            LoadItemMaster.PackingPurPrice = MainRS.Fields("V15").Value
            ' V16 to V18 are copied unchanged into the sale, purchase and sub applied-on settings.
            ' No step in the live path of this function reads them back or changes them.
            LoadItemMaster.SalePriceAppON = MainRS.Fields("V16").Value
            LoadItemMaster.PurPriceAppON = MainRS.Fields("V17").Value
            LoadItemMaster.SubPriceAppON = MainRS.Fields("V18").Value
            ' Prices come in triples of main, alternate and sub unit, five kinds in a row: V19 to
            ' V21 sale, V22 to V24 purchase, V25 to V27 MRP, V28 to V30 minimum and V31 to V33
            ' self price. For example, V23 is the alternate-unit purchase price and V27 the
            ' sub-unit MRP.
            LoadItemMaster.MainSalePrice = MainRS.Fields("V19").Value
            LoadItemMaster.AltSalePrice = MainRS.Fields("V20").Value
            LoadItemMaster.SubSalePrice = MainRS.Fields("V21").Value
            LoadItemMaster.MainPurPrice = MainRS.Fields("V22").Value
            LoadItemMaster.AltPurPrice = MainRS.Fields("V23").Value
            LoadItemMaster.SubPurPrice = MainRS.Fields("V24").Value
            LoadItemMaster.MainMRPPrice = MainRS.Fields("V25").Value
            LoadItemMaster.AltMRPPrice = MainRS.Fields("V26").Value
            LoadItemMaster.SubMRPPrice = MainRS.Fields("V27").Value
            LoadItemMaster.MainMinPrice = MainRS.Fields("V28").Value
            LoadItemMaster.AltMinPrice = MainRS.Fields("V29").Value
            LoadItemMaster.SubMinPrice = MainRS.Fields("V30").Value
            LoadItemMaster.MainSelfPrice = MainRS.Fields("V31").Value
            LoadItemMaster.AltSelfPrice = MainRS.Fields("V32").Value
            LoadItemMaster.SubSelfPrice = MainRS.Fields("V33").Value
            ' SalesAccName and PurAccName receive the raw V34 and V35 values, which the third
            ' query treats as Master1 codes. The names of those rows go to SalesAccountName and
            ' PurAccountName, so the members ending in Name here hold codes.
            LoadItemMaster.SalesAccName = MainRS.Fields("V34").Value
            LoadItemMaster.PurAccName = MainRS.Fields("V35").Value
            ' MCName gets the V36 code the same way, and the Name of that Master1 row is stored in
            ' MatCentreName later on. V37 is copied into VenderName with no lookup in this
            ' function.
            LoadItemMaster.MCName = MainRS.Fields("V36").Value
            LoadItemMaster.VenderName = MainRS.Fields("V37").Value
            ' V38 and V39 are copied as the default units for sale and purchase. Unlike V1, V4 and
            ' V8, they get no name lookup in this function.
            LoadItemMaster.DefUnitSale = MainRS.Fields("V38").Value
            LoadItemMaster.DefUnitPur = MainRS.Fields("V39").Value
            ' TaxCategory is the same V40 value that the first query's subquery followed to
            ' compute taxtype, so TaxTypeName always describes the category stored here, taken
            ' from the same read.
            LoadItemMaster.TaxCategory = MainRS.Fields("V40").Value
            ' Discounts and markups appear in several places: V41 to V44 hold the plain sale and
            ' purchase values, V49 to V52 the special ones, and T6 to T9 the compound strings.
            LoadItemMaster.SaleDisount = MainRS.Fields("V41").Value
            LoadItemMaster.PurDiscount = MainRS.Fields("V42").Value
            LoadItemMaster.SaleMarkup = MainRS.Fields("V43").Value
            LoadItemMaster.PurMarkup = MainRS.Fields("V44").Value
            ' V45 to V47 fill the item type and the two category values, stored as read.
            LoadItemMaster.TypeOfItem = MainRS.Fields("V45").Value
            LoadItemMaster.ItmCategory1 = MainRS.Fields("V46").Value
            LoadItemMaster.ItmCategory2 = MainRS.Fields("V47").Value
            ' The columns step from V47 straight to V49, so V48 of the row is not copied into the
            ' result.
            LoadItemMaster.SaleSpcDiscount = MainRS.Fields("V49").Value
            LoadItemMaster.PurSpcDiscount = MainRS.Fields("V50").Value
            LoadItemMaster.SaleSpcMarkup = MainRS.Fields("V51").Value
            LoadItemMaster.PurSpcMarkup = MainRS.Fields("V52").Value
            LoadItemMaster.PickItemInfo = MainRS.Fields("V53").Value
            ' V54 and V55 are the general salesman mode and commission. The per-slot salesman
            ' settings come later, from V61 onward and from the b and T columns listed above them.
            LoadItemMaster.SalemanMode = MainRS.Fields("V54").Value
            LoadItemMaster.SalemanCommission = MainRS.Fields("V55").Value
            ' V56 is copied into StkValuation, and b23 later into StkValueMethod. Both are stored
            ' as read, and neither affects any later query.
            LoadItemMaster.StkValuation = MainRS.Fields("V56").Value
            LoadItemMaster.SaleNotionalValue = MainRS.Fields("V57").Value
            LoadItemMaster.PurNotionalValue = MainRS.Fields("V58").Value
            ' V57 to V60 are copied as read: notional values for sale and purchase, the auto alias
            ' serial number and the expiry days.
            LoadItemMaster.AutoAliasSrNo = MainRS.Fields("V59").Value
            LoadItemMaster.ExpiryDays = MainRS.Fields("V60").Value

            ' The three salesman slots are filled in groups of three: names from V61 to V63,
            ' applied-on values from V64 to V66 and modes from V67 to V69. Their on/off flags come
            ' from b26 to b28 and their commissions from T79 to T81.
            LoadItemMaster.udtSalemanDetails.SalesmanName1 = MainRS.Fields("V61").Value
            LoadItemMaster.udtSalemanDetails.SalesmanName2 = MainRS.Fields("V62").Value
            LoadItemMaster.udtSalemanDetails.SalesmanName3 = MainRS.Fields("V63").Value
            LoadItemMaster.udtSalemanDetails.SalesManAppliedOn1 = MainRS.Fields("V64").Value
            LoadItemMaster.udtSalemanDetails.SalesManAppliedOn2 = MainRS.Fields("V65").Value
            LoadItemMaster.udtSalemanDetails.SalesManAppliedOn3 = MainRS.Fields("V66").Value
            LoadItemMaster.udtSalemanDetails.Mode1 = MainRS.Fields("V67").Value
            LoadItemMaster.udtSalemanDetails.Mode2 = MainRS.Fields("V68").Value
            LoadItemMaster.udtSalemanDetails.Mode3 = MainRS.Fields("V69").Value
            ' B1 to B16 are copied in order into the item's switch members. B17 is not read, which
            ' is why MaintainStk takes its value from B18 rather than B17.
            LoadItemMaster.SpcSalesAcc = MainRS.Fields("B1").Value
            LoadItemMaster.SpcPurcAcc = MainRS.Fields("B2").Value
            LoadItemMaster.SpcDefMC = MainRS.Fields("B3").Value
            LoadItemMaster.SpcDefVender = MainRS.Fields("B4").Value
            ' BatchWise, SerialNoWise and MRPWise come from B5, B7 and B8, with B6 giving
            ' ParameterDet between them.
            LoadItemMaster.BatchWise = MainRS.Fields("B5").Value
            LoadItemMaster.ParameterDet = MainRS.Fields("B6").Value
            LoadItemMaster.SerialNoWise = MainRS.Fields("B7").Value
            LoadItemMaster.MRPWise = MainRS.Fields("B8").Value
            ' B9 and B10 are the multi-price flags for sale and purchase. The price-list copy at
            ' the end of the function runs whatever their values are.
            LoadItemMaster.MultiPriceSale = MainRS.Fields("B9").Value
            LoadItemMaster.MultiPricePur = MainRS.Fields("B10").Value
            LoadItemMaster.SpcSalesDisStru = MainRS.Fields("B11").Value
            LoadItemMaster.SpcPurDisStru = MainRS.Fields("B12").Value
            LoadItemMaster.SpcSalesMarkStru = MainRS.Fields("B13").Value
            LoadItemMaster.SpcPurMarkStru = MainRS.Fields("B14").Value
            ' SetCritical from B15 is only copied. The ItemCriticalLevel rows further down are
            ' loaded whatever its value.
            LoadItemMaster.SetCritical = MainRS.Fields("B15").Value
            LoadItemMaster.FreezeMC = MainRS.Fields("B16").Value
            ' B17 is skipped, so the assignments from here on are offset by one column against the
            ' B-numbered order above.
            LoadItemMaster.MaintainStk = MainRS.Fields("B18").Value

            ' B19 to B22 are copied into the yes/no switches and the salesman commission switch.
            ' None of them changes which later queries run.
            LoadItemMaster.SpcSalesAccYesNo = MainRS.Fields("B19").Value
            LoadItemMaster.SpcPurcAccYesNo = MainRS.Fields("B20").Value
            LoadItemMaster.SpcDefVenderYesNo = MainRS.Fields("B21").Value
            LoadItemMaster.EnableSalemanCommision = MainRS.Fields("B22").Value
            ' ADO looks up field names without regard to case, so b23, b25 and the other
            ' lower-case names find the same columns that B23 or B25 would.
            LoadItemMaster.StkValueMethod = MainRS.Fields("b23").Value
            LoadItemMaster.TaxInclusiveSale = MainRS.Fields("B24").Value
            LoadItemMaster.TaxInclusivePur = MainRS.Fields("b25").Value

            LoadItemMaster.udtSalemanDetails.SpecifySalesman1 = MainRS.Fields("b26").Value
            LoadItemMaster.udtSalemanDetails.SpecifySalesman2 = MainRS.Fields("b27").Value
            LoadItemMaster.udtSalemanDetails.SpecifySalesman3 = MainRS.Fields("b28").Value
            ' b29 and b30 are the switches for the default multi-price lists, whose identifiers
            ' are read from T82 and T83 further down.
            LoadItemMaster.EnableDefaultSaleMultiPriceList = MainRS.Fields("b29").Value
            LoadItemMaster.EnableDefaultPurchaseMultiPriceList = MainRS.Fields("b30").Value
            ' b31 goes with TagBomProcessBOM, which is read from T84 at the end of this row.
            LoadItemMaster.EnableTagBomProcessBOM = MainRS.Fields("b31").Value
            ' The Master2 settings below are read whether or not B32 is set, so
            ' udtItemSPCalConfigDetails can be filled even for an item whose flag is off.
            LoadItemMaster.EnableSPCalConfig = MainRS.Fields("B32").Value

            ' Item descriptions are split into two groups: T1 to T4 fill ItmDesc1 to ItmDesc4, and
            ' T71 to T76 fill ItmDesc5 to ItmDesc10.
            LoadItemMaster.ItmDesc1 = MainRS.Fields("T1").Value
            LoadItemMaster.ItmDesc2 = MainRS.Fields("T2").Value
            LoadItemMaster.ItmDesc3 = MainRS.Fields("T3").Value
            LoadItemMaster.ItmDesc4 = MainRS.Fields("T4").Value
            ' T5 holds the HSN code for GST and is stored as read.
            LoadItemMaster.HSNCodeGST = MainRS.Fields("T5").Value
            ' T6 to T9 are the compound discount and markup strings for sale and purchase. The
            ' price-list copy at the end uses MutiPriceList's own CompDis and CompMark columns and
            ' leaves these members alone.
            LoadItemMaster.SaleCompDis = MainRS.Fields("T6").Value
            LoadItemMaster.PurCompDis = MainRS.Fields("T7").Value
            LoadItemMaster.SaleCompMarkup = MainRS.Fields("T8").Value
            LoadItemMaster.PurCompMarkup = MainRS.Fields("T9").Value
            ' Each OptFld member takes its column from T50 plus its number: OptFld1 is T51,
            ' OptFld10 is T60 and OptFld20 is T70.
            LoadItemMaster.OptFld1 = MainRS.Fields("T51").Value
            LoadItemMaster.OptFld2 = MainRS.Fields("T52").Value
            LoadItemMaster.OptFld3 = MainRS.Fields("T53").Value
            LoadItemMaster.OptFld4 = MainRS.Fields("T54").Value
            LoadItemMaster.OptFld5 = MainRS.Fields("T55").Value
            LoadItemMaster.OptFld6 = MainRS.Fields("T56").Value
            LoadItemMaster.OptFld7 = MainRS.Fields("T57").Value
            LoadItemMaster.OptFld8 = MainRS.Fields("T58").Value
            LoadItemMaster.OptFld9 = MainRS.Fields("T59").Value
            LoadItemMaster.OptFld10 = MainRS.Fields("T60").Value
            LoadItemMaster.OptFld11 = MainRS.Fields("T61").Value
            LoadItemMaster.OptFld12 = MainRS.Fields("T62").Value
            LoadItemMaster.OptFld13 = MainRS.Fields("T63").Value
            ' T64 is not read, so OptFld14 keeps its default. The mapping picks up again with
            ' OptFld15 from T65.
            LoadItemMaster.OptFld15 = MainRS.Fields("T65").Value
            LoadItemMaster.OptFld16 = MainRS.Fields("T66").Value
            LoadItemMaster.OptFld17 = MainRS.Fields("T67").Value
            LoadItemMaster.OptFld18 = MainRS.Fields("T68").Value
            LoadItemMaster.OptFld19 = MainRS.Fields("T69").Value
            LoadItemMaster.OptFld20 = MainRS.Fields("T70").Value

            LoadItemMaster.ItmDesc5 = MainRS.Fields("T71").Value
            LoadItemMaster.ItmDesc6 = MainRS.Fields("T72").Value
            LoadItemMaster.ItmDesc7 = MainRS.Fields("T73").Value
            LoadItemMaster.ItmDesc8 = MainRS.Fields("T74").Value
            LoadItemMaster.ItmDesc9 = MainRS.Fields("T75").Value
            LoadItemMaster.ItmDesc10 = MainRS.Fields("T76").Value
            ' T77 and T78 are two free notes, copied as read.
            LoadItemMaster.Notes1 = MainRS.Fields("T77").Value
            LoadItemMaster.Notes2 = MainRS.Fields("T78").Value

            LoadItemMaster.udtSalemanDetails.Commission1 = MainRS.Fields("T79").Value
            LoadItemMaster.udtSalemanDetails.Commission2 = MainRS.Fields("T80").Value
            LoadItemMaster.udtSalemanDetails.Commission3 = MainRS.Fields("T81").Value
            ' T82 and T83 are stored beside the b29 and b30 switches read above. This function
            ' does not combine a switch with its list value.
            LoadItemMaster.DefaultSaleMultiPriceList = MainRS.Fields("T82").Value
            LoadItemMaster.DefaultPurchaseMultiPriceList = MainRS.Fields("T83").Value

            ' A Null or blank T84 stores 0, so TagBomProcessBOM always gets a value; otherwise the
            ' stored value is used as it is.
            If IsDBNull(MainRS.Fields("T84").Value) Or Len(Trim(MainRS.Fields("T84").Value)) = 0 Then
                LoadItemMaster.TagBomProcessBOM = 0
            Else
                LoadItemMaster.TagBomProcessBOM = MainRS.Fields("T84").Value
            End If

            ' MoveNext has to come last in the body. Without it EOF never turns true, and the loop
            ' keeps rewriting the same row.
            MainRS.MoveNext()
        Loop
        ' Closing here leaves MainRS ready for the Master2 query that follows.
        MainRS.Close()
        PriceRS = Nothing

        ' Master2 is keyed by the same code as Master1. Its v and t columns fill only
        ' udtItemSPCalConfigDetails and touch no other member.
        qry = "select * from master2  where code= " & Master_Code & " "
        ' The Master2 loop below does not close MainRS, so the check before the next Open is what
        ' frees it.
        If MainRS.State = 1 Then MainRS.Close()
        MainRS.Open(qry, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        ' Each Master2 column is copied only when it is not Null, so a Null keeps the member's
        ' previous value instead of raising. With several rows for the code, the last non-Null
        ' value of each column wins.
        Do While Not MainRS.EOF
            ' The v columns map in order onto the config members, from v1 for ProfitBasis through
            ' v8 for RoundOffNear. t1 to t3 then fill Formula1 to Formula3.
            If Not IsDBNull(MainRS.Fields("v1").Value) Then LoadItemMaster.udtItemSPCalConfigDetails.ProfitBasis = MainRS.Fields("v1").Value
            If Not IsDBNull(MainRS.Fields("v2").Value) Then LoadItemMaster.udtItemSPCalConfigDetails.CalcuationType = MainRS.Fields("v2").Value
            If Not IsDBNull(MainRS.Fields("v3").Value) Then LoadItemMaster.udtItemSPCalConfigDetails.Values = MainRS.Fields("v3").Value
            If Not IsDBNull(MainRS.Fields("v4").Value) Then LoadItemMaster.udtItemSPCalConfigDetails.Values1 = MainRS.Fields("v4").Value
            If Not IsDBNull(MainRS.Fields("v5").Value) Then LoadItemMaster.udtItemSPCalConfigDetails.Values2 = MainRS.Fields("v5").Value
            If Not IsDBNull(MainRS.Fields("v6").Value) Then LoadItemMaster.udtItemSPCalConfigDetails.PurchasePriceBasis = MainRS.Fields("v6").Value
            If Not IsDBNull(MainRS.Fields("v7").Value) Then LoadItemMaster.udtItemSPCalConfigDetails.RoundOff = MainRS.Fields("v7").Value
            If Not IsDBNull(MainRS.Fields("v8").Value) Then LoadItemMaster.udtItemSPCalConfigDetails.RoundOffNear = MainRS.Fields("v8").Value

            If Not IsDBNull(MainRS.Fields("t1").Value) Then LoadItemMaster.udtItemSPCalConfigDetails.Formula1 = MainRS.Fields("t1").Value
            If Not IsDBNull(MainRS.Fields("t2").Value) Then LoadItemMaster.udtItemSPCalConfigDetails.Formula2 = MainRS.Fields("t2").Value
            If Not IsDBNull(MainRS.Fields("t3").Value) Then LoadItemMaster.udtItemSPCalConfigDetails.Formula3 = MainRS.Fields("t3").Value
            ' Advances to the next Master2 row. The loop leaves MainRS open, so the following
            ' State check closes it.
            MainRS.MoveNext()
        Loop

        ' Each name is fetched by its own subquery on Master1 by code. V34 and V35 give the sales
        ' and purchase account names, V1, V4 and V8 the main, alternate and sub unit names, V36
        ' the MatCentreName and ParentGrp the group name. A code with no matching row yields Null
        ' for that name only.
        qry = "SELECT (select Name from master1 where code=m1.V35) as PurAccountName,(select Name from master1 where code=m1.V34) as SalesAccountName,(select Name from master1 where code=m1.V1) as MainUnitName,(select Name from master1 where code=m1.V4) as AltUnitName,(select Name from master1 where code=m1.V8) as SubUnitName,(select Name from master1 where code=m1.v36) as MatCentreName,(select Name from master1 where code=m1.ParentGrp) as GrpName FROM Master1 as m1 where Code = " & Master_Code & " "
        If MainRS.State = 1 Then MainRS.Close()
        MainRS.Open(qry, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        Do While Not MainRS.EOF
            ' Each name column is the Name of the Master1 row whose Code sits in the matching
            ' column of this item. For example, a ParentGrp of 15 makes GrpName the Name of row
            ' 15, and that text is stored in UnderGrpName.
            LoadItemMaster.UnderGrpName = MainRS.Fields("GrpName").Value
            LoadItemMaster.MatCentreName = MainRS.Fields("MatCentreName").Value
            LoadItemMaster.MainUnitName = MainRS.Fields("MainUnitName").Value
            LoadItemMaster.AltUnitName = MainRS.Fields("AltUnitName").Value
            LoadItemMaster.SubUnitName = MainRS.Fields("SubUnitName").Value
            LoadItemMaster.PurAccountName = MainRS.Fields("PurAccountName").Value
            LoadItemMaster.SalesAccountName = MainRS.Fields("SalesAccountName").Value

            ' One row is expected, because the query filters on this item's own code, but the loop
            ' still walks the whole recordset like the others do.
            MainRS.MoveNext()
        Loop
        ' This loop closes MainRS itself, unlike the Master2 loop, so the State check before the
        ' next Open finds it closed.
        MainRS.Close()
        PriceRS = Nothing

        ' ItemCriticalLevel can hold several rows for one code, each with its own SNo and MCCode.
        ' That is why they are gathered into an array rather than into single members.
        qry = "SELECT *  FROM ItemCriticalLevel where Code = " & Master_Code & " "
        ItemCriticalQty = 0
        ' ReDim without Preserve drops any earlier entries and allocates 101 slots, indexes 0 to
        ' 100, before the rows are counted.
        ReDim LoadItemMaster.udtMasterItemCriticalInfo(100)
        ' MainRS was closed just above, so this check does nothing here.
        If MainRS.State = 1 Then MainRS.Close()
        MainRS.Open(qry, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        ' Rows are stored in the order the recordset returns them. The query has no ORDER BY, so
        ' entries are not guaranteed to be in SNo order.
        Do While Not MainRS.EOF
            ' Each row fills the slot at ItemCriticalQty. SNo is stored as SrNo, and MCCode is
            ' stored as read.
            LoadItemMaster.udtMasterItemCriticalInfo(ItemCriticalQty).SrNo = MainRS.Fields("SNo").Value
            LoadItemMaster.udtMasterItemCriticalInfo(ItemCriticalQty).MCCode = MainRS.Fields("MCCode").Value
            ' MinDays is copied raw, while MinQty, MaxQty, MaxDays, ReOrdQty and ReOrdDays are
            ' passed through KPCurrencyFormat with 2 before being stored.
            LoadItemMaster.udtMasterItemCriticalInfo(ItemCriticalQty).MinQty = KPCurrencyFormat(MainRS.Fields("MinQty").Value, 2)
            LoadItemMaster.udtMasterItemCriticalInfo(ItemCriticalQty).MinDays = MainRS.Fields("MinDays").Value
            LoadItemMaster.udtMasterItemCriticalInfo(ItemCriticalQty).MaxQty = KPCurrencyFormat(MainRS.Fields("MaxQty").Value, 2)
            LoadItemMaster.udtMasterItemCriticalInfo(ItemCriticalQty).MaxDays = KPCurrencyFormat(MainRS.Fields("MaxDays").Value, 2)
            LoadItemMaster.udtMasterItemCriticalInfo(ItemCriticalQty).ReOrdQty = KPCurrencyFormat(MainRS.Fields("ReOrdQty").Value, 2)
            LoadItemMaster.udtMasterItemCriticalInfo(ItemCriticalQty).ReOrdDays = KPCurrencyFormat(MainRS.Fields("ReOrdDays").Value, 2)
            ' The counter goes up even when the assignments above fail. With 105 rows, slots 0 to
            ' 100 are filled, the writes for the last four rows raise index errors that are
            ' skipped, and the ReDim Preserve below widens the array to 0 to 105, with slots 101
            ' to 105 empty.
            ItemCriticalQty = ItemCriticalQty + 1
            MainRS.MoveNext()
        Loop
        ' Closing here leaves MainRS free for the price-list query.
        MainRS.Close()
        PriceRS = Nothing
        ' After the loop ItemCriticalQty holds the number of rows read, and ReDim Preserve to that
        ' bound keeps one slot more than was filled. With 3 rows the array runs 0 to 3 and slot 3
        ' is empty; with no rows it holds a single empty slot at 0. UBound is the row count, not
        ' UBound + 1.
        ReDim Preserve LoadItemMaster.udtMasterItemCriticalInfo(ItemCriticalQty)

        If False And (Vchtype = 9) Then
            qry = "select top 1 * from  MutiPriceList  where MasterCode = " & Master_Code & " and  GrdID = " & ItemMultiPriceGrdID & " and SalePurType =  " & Vchtype & " and AppDate <= " & KP_DateQry(VchDated, 0) & "  order by AppDate desc"
            If MainRS.State = 1 Then MainRS.Close()
            MainRS.Open(qry, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
            If MainRS.RecordCount > 0 Then
                LoadItemMaster.MainSalePrice = MainRS.Fields("Price").Value
                If Vchtype = 9 Then
                    If Val(MainRS.Fields("CompDis").Value) > 0 Then LoadItemMaster.SaleCompDis = "" & MainRS.Fields("CompDis").Value
                    If Val(MainRS.Fields("CompMark").Value) > 0 Then LoadItemMaster.SaleCompMarkup = "" & MainRS.Fields("CompMark").Value
                    If Val(MainRS.Fields("Notional").Value) <> 0 Then
                        LoadItemMaster.NotionalPer = "" & CDbl(MainRS.Fields("Notional").Value)
                    End If
                End If
            End If
            MainRS.Close()
            PriceRS = Nothing
        Else
            If False And (Vchtype = 9) Then
                MainRs1 = New ADODB.Recordset

                MainRs1.CursorLocation = CursorLocationEnum.adUseClient
                If IsSalePriceExist = False Then
                    If MainRS.State = 1 Then MainRS.Close()
                    MainRS.Open("SELECT *  FROM PartyPriceStracture where Dated = " & KP_DateQry(VchDated, 0) & " and ItemCode = " & Master_Code & "  and PartyCode = " & LastParty & " and VchType = " & Vchtype & " and Type =1 ", KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
                    If MainRs1.RecordCount > 0 Then
                        IsSalePriceExist = True
                        LoadItemMaster.MainSalePrice = MainRs1.Fields("SalePrice").Value
                        LoadItemMaster.AltSalePrice = MainRs1.Fields("altPrice").Value
                        LoadItemMaster.SubSalePrice = MainRs1.Fields("SubPrice").Value
                        If MainRs1.Fields("SalePrice").Value > 0 Then
                            LoadItemMaster.SalePriceAppON = 0
                        End If
                        If MainRs1.Fields("altPrice").Value > 0 Then
                            LoadItemMaster.SalePriceAppON = 1
                        End If
                        If MainRs1.Fields("SubPrice").Value > 0 Then
                            LoadItemMaster.SalePriceAppON = 2
                        End If
                        If MainRs1.Fields("SalePrice").Value > 0 Then
                            LoadItemMaster.PurPriceAppON = 0
                        End If
                        If MainRs1.Fields("altPrice").Value > 0 Then
                            LoadItemMaster.PurPriceAppON = 1
                        End If
                        If MainRs1.Fields("SubPrice").Value > 0 Then
                            LoadItemMaster.PurPriceAppON = 2
                        End If
                        LoadItemMaster.MainMRPPrice = MainRs1.Fields("MRP").Value
                        LoadItemMaster.NotionalPer = MainRs1.Fields("Notional").Value

                        If Vchtype = 9 Then
                            If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.SaleCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.SaleCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"
                        ElseIf Vchtype = 2 Then
                            If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.PurCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.PurCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"

                        End If
                    End If
                    MainRs1.Close()
                    MainRs1 = Nothing
                End If
                If IsSalePriceExist = False Then
                    If MainRS.State = 1 Then MainRS.Close()
                    MainRS.Open("SELECT *  FROM PartyPriceStracture where Dated = " & KP_DateQry(VchDated, 0) & "   and PartyCode = " & LastParty & " and VchType = " & Vchtype & " and Type =2 ", KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
                    If MainRs1.RecordCount > 0 Then
                        IsSalePriceExist = True
                        LoadItemMaster.MainSalePrice = MainRs1.Fields("SalePrice").Value
                        LoadItemMaster.AltSalePrice = MainRs1.Fields("altPrice").Value
                        LoadItemMaster.SubSalePrice = MainRs1.Fields("SubPrice").Value
                        If MainRs1.Fields("SalePrice").Value > 0 Then
                            LoadItemMaster.SalePriceAppON = 0
                        End If
                        If MainRs1.Fields("altPrice").Value > 0 Then
                            LoadItemMaster.SalePriceAppON = 1
                        End If
                        If MainRs1.Fields("SubPrice").Value > 0 Then
                            LoadItemMaster.SalePriceAppON = 2
                        End If
                        If MainRs1.Fields("SalePrice").Value > 0 Then
                            LoadItemMaster.PurPriceAppON = 0
                        End If
                        If MainRs1.Fields("altPrice").Value > 0 Then
                            LoadItemMaster.PurPriceAppON = 1
                        End If
                        If MainRs1.Fields("SubPrice").Value > 0 Then
                            LoadItemMaster.PurPriceAppON = 2
                        End If
                        LoadItemMaster.MainMRPPrice = MainRs1.Fields("MRP").Value
                        LoadItemMaster.NotionalPer = MainRs1.Fields("Notional").Value
                        If Vchtype = 9 Then
                            If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.SaleCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.SaleCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"
                        ElseIf Vchtype = 2 Then
                            If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.PurCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.PurCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"
                        End If

                    End If
                    MainRs1.Close()
                    MainRs1 = Nothing
                End If
                If IsSalePriceExist = False Then
                    If MainRS.State = 1 Then MainRS.Close()
                    MainRS.Open("SELECT *  FROM PartyPriceStracture where Dated = " & KP_DateQry(VchDated, 0) & "   and ItemCode = " & Master_Code & "  and VchType = " & Vchtype & " and Type =3 ", KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
                    If MainRs1.RecordCount > 0 Then
                        IsSalePriceExist = True
                        LoadItemMaster.MainSalePrice = MainRs1.Fields("SalePrice").Value
                        LoadItemMaster.AltSalePrice = MainRs1.Fields("altPrice").Value
                        LoadItemMaster.SubSalePrice = MainRs1.Fields("SubPrice").Value
                        If MainRs1.Fields("SalePrice").Value > 0 Then
                            LoadItemMaster.SalePriceAppON = 0
                        End If
                        If MainRs1.Fields("altPrice").Value > 0 Then
                            LoadItemMaster.SalePriceAppON = 1
                        End If
                        If MainRs1.Fields("SubPrice").Value > 0 Then
                            LoadItemMaster.SalePriceAppON = 2
                        End If
                        If MainRs1.Fields("SalePrice").Value > 0 Then
                            LoadItemMaster.PurPriceAppON = 0
                        End If
                        If MainRs1.Fields("altPrice").Value > 0 Then
                            LoadItemMaster.PurPriceAppON = 1
                        End If
                        If MainRs1.Fields("SubPrice").Value > 0 Then
                            LoadItemMaster.PurPriceAppON = 2
                        End If
                        LoadItemMaster.MainMRPPrice = MainRs1.Fields("MRP").Value
                        LoadItemMaster.NotionalPer = MainRs1.Fields("Notional").Value
                        If Vchtype = 9 Then
                            If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.SaleCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.SaleCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"
                        ElseIf Vchtype = 2 Then
                            If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.PurCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.PurCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"
                        End If

                    End If
                    MainRs1.Close()
                    MainRs1 = Nothing
                End If
                If IsSalePriceExist = False Then
                    If MainRS.State = 1 Then MainRS.Close()
                    MainRS.Open("SELECT *  FROM PartyPriceStracture where Dated = " & KP_DateQry(VchDated, 0) & "     and VchType = " & Vchtype & " and Type =4 ", KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
                    If MainRs1.RecordCount > 0 Then
                        IsSalePriceExist = True
                        LoadItemMaster.MainSalePrice = MainRs1.Fields("SalePrice").Value
                        LoadItemMaster.AltSalePrice = MainRs1.Fields("altPrice").Value
                        LoadItemMaster.SubSalePrice = MainRs1.Fields("SubPrice").Value
                        If MainRs1.Fields("SalePrice").Value > 0 Then
                            LoadItemMaster.SalePriceAppON = 0
                        End If
                        If MainRs1.Fields("altPrice").Value > 0 Then
                            LoadItemMaster.SalePriceAppON = 1
                        End If
                        If MainRs1.Fields("SubPrice").Value > 0 Then
                            LoadItemMaster.SalePriceAppON = 2
                        End If
                        If MainRs1.Fields("SalePrice").Value > 0 Then
                            LoadItemMaster.PurPriceAppON = 0
                        End If
                        If MainRs1.Fields("altPrice").Value > 0 Then
                            LoadItemMaster.PurPriceAppON = 1
                        End If
                        If MainRs1.Fields("SubPrice").Value > 0 Then
                            LoadItemMaster.PurPriceAppON = 2
                        End If
                        LoadItemMaster.MainMRPPrice = MainRs1.Fields("MRP").Value
                        LoadItemMaster.NotionalPer = MainRs1.Fields("Notional").Value
                        If Vchtype = 9 Then
                            If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.SaleCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.SaleCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"
                        ElseIf Vchtype = 2 Then
                            If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.PurCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.PurCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"
                        End If
                    End If
                    MainRs1.Close()
                    MainRs1 = Nothing
                End If
            End If
        End If
        If False And (Vchtype = 2) Then
            MainRs1 = New ADODB.Recordset
            MainRs1.CursorLocation = CursorLocationEnum.adUseClient
            If IsPurPriceExist = False Then
                If MainRS.State = 1 Then MainRS.Close()
                MainRS.Open("SELECT *  FROM PartyPriceStracture where Dated = " & KP_DateQry(VchDated, 0) & " and ItemCode = " & Master_Code & "  and PartyCode = " & LastParty & " and VchType = " & Vchtype & " and Type =1 ", KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
                If MainRs1.RecordCount > 0 Then
                    IsPurPriceExist = True
                    LoadItemMaster.MainPurPrice = MainRs1.Fields("SalePrice").Value
                    LoadItemMaster.AltPurPrice = MainRs1.Fields("altPrice").Value
                    LoadItemMaster.SubPurPrice = MainRs1.Fields("SubPrice").Value
                    If MainRs1.Fields("SalePrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 0
                    End If
                    If MainRs1.Fields("altPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 1
                    End If
                    If MainRs1.Fields("SubPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 2
                    End If
                    If MainRs1.Fields("SalePrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 0
                    End If
                    If MainRs1.Fields("altPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 1
                    End If
                    If MainRs1.Fields("SubPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 2
                    End If
                    LoadItemMaster.MainMRPPrice = MainRs1.Fields("MRP").Value
                    LoadItemMaster.NotionalPer = MainRs1.Fields("Notional").Value

                    If Vchtype = 9 Then
                        If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.SaleCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                        If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.SaleCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"
                    ElseIf Vchtype = 2 Then
                        If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.PurCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                        If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.PurCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"
                    End If
                End If
                MainRs1.Close()
                MainRs1 = Nothing
            End If
            If IsPurPriceExist = False Then
                If MainRS.State = 1 Then MainRS.Close()
                MainRS.Open("SELECT *  FROM PartyPriceStracture where Dated = " & KP_DateQry(VchDated, 0) & "   and PartyCode = " & LastParty & " and VchType = " & Vchtype & " and Type =2 ", KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
                If MainRs1.RecordCount > 0 Then
                    IsPurPriceExist = True
                    LoadItemMaster.MainPurPrice = MainRs1.Fields("SalePrice").Value
                    LoadItemMaster.AltPurPrice = MainRs1.Fields("altPrice").Value
                    LoadItemMaster.SubPurPrice = MainRs1.Fields("SubPrice").Value
                    If MainRs1.Fields("SalePrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 0
                    End If
                    If MainRs1.Fields("altPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 1
                    End If
                    If MainRs1.Fields("SubPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 2
                    End If
                    If MainRs1.Fields("SalePrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 0
                    End If
                    If MainRs1.Fields("altPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 1
                    End If
                    If MainRs1.Fields("SubPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 2
                    End If
                    LoadItemMaster.MainMRPPrice = MainRs1.Fields("MRP").Value
                    LoadItemMaster.NotionalPer = MainRs1.Fields("Notional").Value

                    If Vchtype = 9 Then
                        If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.SaleCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                        If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.SaleCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"
                    ElseIf Vchtype = 2 Then
                        If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.PurCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                        If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.PurCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"
                    End If
                End If
                MainRs1.Close()
                MainRs1 = Nothing
            End If
            If IsPurPriceExist = False Then
                If MainRS.State = 1 Then MainRS.Close()
                MainRS.Open("SELECT *  FROM PartyPriceStracture where Dated = " & KP_DateQry(VchDated, 0) & "   and ItemCode = " & Master_Code & "  and VchType = " & Vchtype & " and Type =3 ", KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
                If MainRs1.RecordCount > 0 Then
                    IsPurPriceExist = True
                    LoadItemMaster.MainPurPrice = MainRs1.Fields("SalePrice").Value
                    LoadItemMaster.AltPurPrice = MainRs1.Fields("altPrice").Value
                    LoadItemMaster.SubPurPrice = MainRs1.Fields("SubPrice").Value
                    If MainRs1.Fields("SalePrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 0
                    End If
                    If MainRs1.Fields("altPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 1
                    End If
                    If MainRs1.Fields("SubPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 2
                    End If
                    If MainRs1.Fields("SalePrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 0
                    End If
                    If MainRs1.Fields("altPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 1
                    End If
                    If MainRs1.Fields("SubPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 2
                    End If
                    LoadItemMaster.MainMRPPrice = MainRs1.Fields("MRP").Value
                    LoadItemMaster.NotionalPer = MainRs1.Fields("Notional").Value
                    If Vchtype = 9 Then
                        If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.SaleCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                        If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.SaleCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"
                    ElseIf Vchtype = 2 Then
                        If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.PurCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                        If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.PurCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"
                    End If
                End If
                MainRs1.Close()
                MainRs1 = Nothing
            End If
            If IsPurPriceExist = False Then
                If MainRS.State = 1 Then MainRS.Close()
                MainRS.Open("SELECT *  FROM PartyPriceStracture where Dated = " & KP_DateQry(VchDated, 0) & "     and VchType = " & Vchtype & " and Type =4 ", KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
                If MainRs1.RecordCount > 0 Then
                    IsPurPriceExist = True
                    LoadItemMaster.MainPurPrice = MainRs1.Fields("SalePrice").Value
                    LoadItemMaster.AltPurPrice = MainRs1.Fields("altPrice").Value
                    LoadItemMaster.SubPurPrice = MainRs1.Fields("SubPrice").Value
                    If MainRs1.Fields("SalePrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 0
                    End If
                    If MainRs1.Fields("altPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 1
                    End If
                    If MainRs1.Fields("SubPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 2
                    End If
                    If MainRs1.Fields("SalePrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 0
                    End If
                    If MainRs1.Fields("altPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 1
                    End If
                    If MainRs1.Fields("SubPrice").Value > 0 Then
                        LoadItemMaster.PurPriceAppON = 2
                    End If
                    LoadItemMaster.MainMRPPrice = MainRs1.Fields("MRP").Value
                    LoadItemMaster.NotionalPer = MainRs1.Fields("Notional").Value
                    If Vchtype = 9 Then
                        If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.SaleCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                        If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.SaleCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"
                    ElseIf Vchtype = 2 Then
                        If Val(MainRS.Fields("CompDiscount").Value) > 0 Then LoadItemMaster.PurCompDis = MainRs1.Fields("CompDiscount").Value & "+0+0+0+0+0"
                        If Val(MainRS.Fields("Markup1").Value) > 0 Then LoadItemMaster.PurCompMarkup = MainRs1.Fields("Markup1").Value & "+0+0+0+0+0"
                    End If
                End If
                MainRs1.Close()
                MainRs1 = Nothing
            End If
        End If
        ' MultiAliasNameRs only runs the INSERT statements, so MainRS keeps its place in the
        ' price-list snapshot between them.
        MultiAliasNameRs = New ADODB.Recordset
        ' MainRS was closed after the critical-level loop, so this check only guards the Open that
        ' follows.
        If MainRS.State = 1 Then MainRS.Close()
        ' The item's price-list rows with its latest AppDate are copied, whatever their
        ' SalePurType, and each copy is stamped with VchDated while keeping its source row's
        ' SalePurType and PriceListCode. Nothing is copied when the item already has rows dated
        ' VchDated, so a second call with the same date adds no rows.
        MainRS.Open("select * from MutiPriceList where mastercode = " & Master_Code & " and AppDate = (select max(AppDate) from MutiPriceList where mastercode = " & Master_Code & ") and not exists (select * from MutiPriceList where mastercode = " & Master_Code & " and AppDate = " & KP_DateQry(VchDated, 0) & ") ", KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        ' Each row of the snapshot is one source price-list entry. The loop body reads it and
        ' issues exactly one INSERT for it.
        Do While Not MainRS.EOF
            ' Only these nine columns are written. Any other MutiPriceList column on a new row
            ' gets the table's own default.
            priceQry = " INSERT INTO MutiPriceList ([MasterCode],[AppDate] ,[SalePurType],[PriceListCode]   ,[Price] ,[MRP] ,[CompDis] ,[CompMark] ,[Notional] )   "
            ' The VALUES list that follows keeps the same order as the column list: code, date,
            ' SalePurType, then the six quoted values.
            priceQry = priceQry & "  VALUES ( "
            ' Text values go inside single quotes with each embedded quote doubled, so a code such
            ' as AB'C is written as 'AB''C' and cannot end the literal early. Prefixing "" turns a
            ' Null column into an empty string, so a Null PriceListCode, Price, MRP, CompDis,
            ' CompMark or Notional is inserted as '' rather than NULL. SalePurType is written
            ' unquoted, so it must hold a value; a Null leaves nothing between two commas, that
            ' row's INSERT fails and the loop moves on to the next row.
            priceQry = "" & priceQry & " " & Master_Code & ", " & KP_DateQry(VchDated, 0) & ", " & MainRS.Fields("SalePurType").Value & " ,'" & Replace("" & MainRS.Fields("PriceListCode").Value, "'", "''") & "' ,'" & Replace("" & MainRS.Fields("Price").Value, "'", "''") & "' ,'" & Replace("" & MainRS.Fields("MRP").Value, "'", "''") & "' ,'" & Replace("" & MainRS.Fields("CompDis").Value, "'", "''") & "' ,'" & Replace("" & MainRS.Fields("CompMark").Value, "'", "''") & "' ,'" & Replace("" & MainRS.Fields("Notional").Value, "'", "''") & "'"
            ' Closes the VALUES list, so priceQry is now one complete statement. For example,
            ' MasterCode 501, SalePurType 9 and PriceListCode X1 give VALUES ( 501, date, 9 ,'X1'
            ' ,... ), with the date text produced by KP_DateQry.
            priceQry = priceQry & " ) "
            If MultiAliasNameRs.State = 1 Then MultiAliasNameRs.Close()
            ' Opening a recordset on an INSERT runs the statement and returns no rows. The State
            ' check before it only matters if an earlier Open left the recordset open.
            MultiAliasNameRs.Open(priceQry, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
            ' Advancing MainRS does not depend on the INSERT. Under Resume Next a failed INSERT
            ' still reaches this line, so one bad row does not stop the copying of the rest.
            MainRS.MoveNext()
        Loop
        ' All INSERTs have run by this point. Closing MainRS releases the snapshot of source rows.
        MainRS.Close()
        ' The label right after this line ends the function, so the result is returned with
        ' whatever members were filled.
        On Error GoTo L0
' Execution falls through to End Function, and the structure built up in LoadItemMaster is what
' the caller receives.
L0:
    End Function

End Class
