Partial Public Class NewMasterService

    'For Getting Multi Purayas
    Function LoadItemInfo_Vch2(ByVal Master_Code As Long, Optional ByRef MultiAliasName As String = "", Optional ByRef GetPriceFromMultiAlias As Boolean = False _
    , Optional ByRef LastParty As Long = 0, Optional ByRef Vchtype As Long = 9, Optional ByRef VchDated As Date = Nothing, Optional ByRef ItemMultiPriceGrdID As Integer = 0 _
    , Optional ByRef SalePriceMode_MultiPriceList As Boolean = False, Optional ByRef SalePurReturnVchcode As Long = 0 _
    , Optional ByRef SalePurRetPickLastPrice As Boolean = False, Optional ByRef ApplyStkValue As Boolean = False _
    , Optional ByRef MCCode As Long = 201, Optional ByRef Mode As String = "", Optional ByRef txtype2 As String = "", Optional ByRef BCN As String = "") As udtMasterItem


        ' Any runtime error in the body is skipped, and execution carries on at the next
        ' statement. A missing column, a null value read into a typed field, or a failed query
        ' leaves that field at whatever it held before, and the load does not stop. Callers always
        ' get a structure back, which may be only partly filled.
        On Error Resume Next
        Dim K As Integer
        Dim MultiPriceListValueRead As Boolean


        ' rs is the one recordset reused by every query in this method. Each later step checks
        ' State and closes it before reopening, so a step that leaves it open, or one whose Open
        ' failed, does not stop the next Open.
        Dim rs As ADODB.Recordset, _
        tmpsql As String, _
        rs1 As ADODB.Recordset

        ' VB.NET gives all eleven names the type Boolean, each False at the start of every call.
        ' OpenPurchaseChallan, OpenSaleChallan and DefaultPrice end a chain of lookups once one
        ' tier finds a row. DataFound and LastPriceFound are set when the return-voucher and
        ' same-party lookups find a line.
        Dim DataFound, LastPriceFound, OpenSaleChallan, OpensaleInvoice, OpenPurchaseChallan, DefaultPrice, OpenPurchaseInvoice, OpenPurchaseExpiry, OpenSaleExpiry, OpenSalePriceFlag, OpenPurchasePriceFlag As Boolean


        ' Each scalar subquery turns a linked code into its Master1 name, so one round trip gives
        ' both codes and names. Master_Code is concatenated as a Long, so only a number can reach
        ' the SQL text.
        tmpsql = "SELECT (select Name from master1 where code=m1.V35) as PurAccountName," &
            "(select Name from master1 where code=m1.V34) as SalesAccountName," &
       "(select Name from master1 where code=m1.V1) as MainUnitName," &
             "(select Name from master1 where code=m1.V4) as AltUnitName," &
             "(select Name from master1 where code=m1.V8) as SubUnitName,(select Name from master1 where code=m1.v36) as MatCentreName," &
             "(select v5 from master1 where code=m1.v40) as taxtype," &
             "Code,Name,Alias,PrintName,ParentGrp,(select Name from master1 where code=m1.ParentGrp) as GrpName," &
             "V1,V4,V5,V6,V8,V9,V10,V16,V17 ,V18,V19,V20,V21 ,V22,V23,V24,V25 ,V26,V27,V36,V38,V39,V40,V41,V42,V43,V44,V45,V49,V50,V51,V52,V53,V54,V55,V56,V57,V58,V59,V60,V61,V62,V63,V64,V65,V66,V67,V68,V69," &
             "B1,B2,B3,B4,B5,B6,B7,B8,B9,B10,B11,B12,B13,B14,B18,B19,B20,B21,B22,B23,B24,B25,B29,B30," &
             "T1,T2,T3,T4,T5,T6,T7,T8,T9,t71,t72,t73,t74,t75,t76,t82,t83 " &
             "FROM Master1 as m1 where Code = " & Master_Code & " "

        Dim tmpvar As String
        tmpvar = ""


        rs1 = New ADODB.Recordset
        rs = New ADODB.Recordset
        ' A client-side cursor gives RecordCount the real row count. Every "RecordCount > 0" test
        ' below depends on this, because a server-side dynamic cursor can report -1 and would skip
        ' every branch. The setting stays on the recordset across each Close and Open.
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
        ' The query runs through KP_DBFY_Conn and asks for a dynamic cursor with a
        ' batch-optimistic lock. The client cursor location set above turns it into a static
        ' snapshot, and nothing is written back through it.
        rs.Open(tmpsql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)


        ' Code is matched exactly, so at most one row is expected. If no row exists, the loop
        ' never runs and every field keeps its default.
        While rs.EOF <> True
            ' The function name serves as the result variable. Each assignment fills the structure
            ' handed back by the Return at the end, and a field assigned twice keeps the later
            ' value.
            LoadItemInfo_Vch2.MasterCode = rs.Fields("Code").Value
            LoadItemInfo_Vch2.Name = rs.Fields("Name").Value
            LoadItemInfo_Vch2.AliasName = rs.Fields("Alias").Value
            LoadItemInfo_Vch2.PrintName = rs.Fields("PrintName").Value
            LoadItemInfo_Vch2.UnderGrp = rs.Fields("ParentGrp").Value
            ' GrpName comes from the scalar subquery, so a ParentGrp with no Master1 row yields a
            ' null here. If the member is typed, the null raises an error that Resume Next skips,
            ' and UnderGrpName keeps its earlier value.
            LoadItemInfo_Vch2.UnderGrpName = rs.Fields("GrpName").Value

            LoadItemInfo_Vch2.SpcDefMC = rs.Fields("B3").Value

            ' A null tax type maps to "Exempt", and codes 0 to 4 map to fixed names. Any other
            ' code leaves TaxTypeName unchanged.
            If IsDBNull(rs.Fields("taxtype").Value) Then
                LoadItemInfo_Vch2.TaxTypeName = "Exempt"

            Else
                ' taxtype is the v5 of the Master1 row named by V40, so an item's label follows
                ' its tax category row. Example: a category whose v5 is 2 gives "Nil Rated".
                If rs.Fields("taxtype").Value = 0 Then
                    LoadItemInfo_Vch2.TaxTypeName = "Exempt"
                ElseIf rs.Fields("taxtype").Value = 1 Then
                    LoadItemInfo_Vch2.TaxTypeName = "Zero Rated"
                ElseIf rs.Fields("taxtype").Value = 2 Then
                    LoadItemInfo_Vch2.TaxTypeName = "Nil Rated"
                ElseIf rs.Fields("taxtype").Value = 3 Then
                    LoadItemInfo_Vch2.TaxTypeName = "Non GST"
                ElseIf rs.Fields("taxtype").Value = 4 Then
                    LoadItemInfo_Vch2.TaxTypeName = "Taxable"
                End If
            End If
            ' V1, V4 and V8 are stored as codes. Their names are filled from the MainUnitName,
            ' AltUnitName and SubUnitName subqueries further down, after the flag and memo
            ' columns.
            LoadItemInfo_Vch2.MainUnit = rs.Fields("V1").Value
            LoadItemInfo_Vch2.AltUnit = rs.Fields("V4").Value
            ' The conversion factors and types in V5, V6, V9 and V10 are copied as stored, and
            ' this method does no unit conversion with them.
            LoadItemInfo_Vch2.AltConFact = rs.Fields("V5").Value
            LoadItemInfo_Vch2.AltConType = rs.Fields("V6").Value
            LoadItemInfo_Vch2.SubUnit = rs.Fields("V8").Value
            LoadItemInfo_Vch2.SubConFact = rs.Fields("V9").Value
            LoadItemInfo_Vch2.subConType = rs.Fields("V10").Value
            ' These apply-on values start from the master. The first party price-structure tier
            ' that finds a row can overwrite SalePriceAppON or PurPriceAppON with 0, 1 or 2.
            LoadItemInfo_Vch2.SalePriceAppON = rs.Fields("V16").Value
            LoadItemInfo_Vch2.PurPriceAppON = rs.Fields("V17").Value
            LoadItemInfo_Vch2.SubPriceAppON = rs.Fields("V18").Value
            ' The master prices are only the base. Later steps may replace them in this order:
            ' alias row, last transaction prices, multi-price list, party price structure,
            ' date-wise structure, return voucher line, same-party last price, then stock costing.
            ' The last step that finds data wins.
            LoadItemInfo_Vch2.MainSalePrice = rs.Fields("V19").Value
            LoadItemInfo_Vch2.AltSalePrice = rs.Fields("V20").Value
            LoadItemInfo_Vch2.SubSalePrice = rs.Fields("V21").Value
            LoadItemInfo_Vch2.MainPurPrice = rs.Fields("V22").Value
            LoadItemInfo_Vch2.AltPurPrice = rs.Fields("V23").Value
            LoadItemInfo_Vch2.SubPurPrice = rs.Fields("V24").Value
            ' Later steps (alias row, party and date-wise structures) replace only MainMRPPrice.
            ' AltMRPPrice and SubMRPPrice keep the values read here.
            LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("V25").Value
            LoadItemInfo_Vch2.AltMRPPrice = rs.Fields("V26").Value
            LoadItemInfo_Vch2.SubMRPPrice = rs.Fields("V27").Value



            LoadItemInfo_Vch2.DefUnitSale = rs.Fields("V38").Value
            LoadItemInfo_Vch2.DefUnitPur = rs.Fields("V39").Value
            ' V40 is the code whose Master1 row supplied taxtype above. TaxCategory keeps the code
            ' itself, and TaxTypeName holds the label derived from it.
            LoadItemInfo_Vch2.TaxCategory = rs.Fields("V40").Value
            ' The values in V41 to V44 are copied as stored. The composite "+"-joined discount and
            ' markup strings come from T6 to T9, read separately below.
            LoadItemInfo_Vch2.SaleDisount = rs.Fields("V41").Value
            LoadItemInfo_Vch2.PurDiscount = rs.Fields("V42").Value
            LoadItemInfo_Vch2.SaleMarkup = rs.Fields("V43").Value
            LoadItemInfo_Vch2.PurMarkup = rs.Fields("V44").Value
            LoadItemInfo_Vch2.TypeOfItem = rs.Fields("V45").Value
            LoadItemInfo_Vch2.SaleSpcDiscount = rs.Fields("V49").Value
            LoadItemInfo_Vch2.PurSpcDiscount = rs.Fields("V50").Value
            LoadItemInfo_Vch2.SaleSpcMarkup = rs.Fields("V51").Value
            LoadItemInfo_Vch2.PurSpcMarkup = rs.Fields("V52").Value
            LoadItemInfo_Vch2.PickItemInfo = rs.Fields("V53").Value
            LoadItemInfo_Vch2.SalemanMode = rs.Fields("V54").Value
            LoadItemInfo_Vch2.SalemanCommission = rs.Fields("V55").Value
            LoadItemInfo_Vch2.StkValuation = rs.Fields("V56").Value
            LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("V57").Value
            LoadItemInfo_Vch2.PurNotionalValue = rs.Fields("V58").Value
            LoadItemInfo_Vch2.AutoAliasSrNo = rs.Fields("V59").Value
            LoadItemInfo_Vch2.ExpiryDays = rs.Fields("V60").Value
            LoadItemInfo_Vch2.udtSalemanDetails.SalesmanName1 = rs.Fields("V61").Value
            LoadItemInfo_Vch2.udtSalemanDetails.SalesmanName2 = rs.Fields("V62").Value
            LoadItemInfo_Vch2.udtSalemanDetails.SalesmanName3 = rs.Fields("V63").Value
            LoadItemInfo_Vch2.udtSalemanDetails.SalesManAppliedOn1 = rs.Fields("V64").Value
            LoadItemInfo_Vch2.udtSalemanDetails.SalesManAppliedOn2 = rs.Fields("V65").Value
            LoadItemInfo_Vch2.udtSalemanDetails.SalesManAppliedOn3 = rs.Fields("V66").Value
            LoadItemInfo_Vch2.udtSalemanDetails.Mode1 = rs.Fields("V67").Value
            LoadItemInfo_Vch2.udtSalemanDetails.Mode2 = rs.Fields("V68").Value
            LoadItemInfo_Vch2.udtSalemanDetails.Mode3 = rs.Fields("V69").Value
            'Read Boolean Values
            LoadItemInfo_Vch2.SpcSalesAcc = rs.Fields("B1").Value
            LoadItemInfo_Vch2.SpcPurcAcc = rs.Fields("B2").Value
            LoadItemInfo_Vch2.SpcDefMC = rs.Fields("B3").Value
            LoadItemInfo_Vch2.SpcDefVender = rs.Fields("B4").Value
            LoadItemInfo_Vch2.BatchWise = rs.Fields("B5").Value
            LoadItemInfo_Vch2.ParameterDet = rs.Fields("B6").Value
            LoadItemInfo_Vch2.SerialNoWise = rs.Fields("B7").Value
            LoadItemInfo_Vch2.MRPWise = rs.Fields("B8").Value
            ' MultiPriceSale and MultiPricePur are only copied. Whether the multi-price list is
            ' consulted below depends on the SalePriceMode_MultiPriceList argument, not on these
            ' flags.
            LoadItemInfo_Vch2.MultiPriceSale = rs.Fields("B9").Value
            LoadItemInfo_Vch2.MultiPricePur = rs.Fields("B10").Value
            LoadItemInfo_Vch2.SpcSalesDisStru = rs.Fields("B11").Value
            LoadItemInfo_Vch2.SpcPurDisStru = rs.Fields("B12").Value
            LoadItemInfo_Vch2.SpcSalesMarkStru = rs.Fields("B13").Value
            LoadItemInfo_Vch2.SpcPurMarkStru = rs.Fields("B14").Value
            LoadItemInfo_Vch2.MaintainStk = rs.Fields("B18").Value
            LoadItemInfo_Vch2.SpcSalesAccYesNo = rs.Fields("B19").Value
            LoadItemInfo_Vch2.SpcPurcAccYesNo = rs.Fields("B20").Value
            LoadItemInfo_Vch2.SpcDefVenderYesNo = rs.Fields("B21").Value
            LoadItemInfo_Vch2.EnableSalemanCommision = rs.Fields("B22").Value
            LoadItemInfo_Vch2.StkValueMethod = rs.Fields("b23").Value
            LoadItemInfo_Vch2.TaxInclusiveSale = rs.Fields("B24").Value
            LoadItemInfo_Vch2.TaxInclusivePur = rs.Fields("b25").Value
            ' The enable flags b29 and b30, and the default lists in T82 and T83, are returned for
            ' the caller. The list read below is the one named by ItemMultiPriceGrdID.
            LoadItemInfo_Vch2.EnableDefaultSaleMultiPriceList = rs.Fields("b29").Value
            LoadItemInfo_Vch2.EnableDefaultPurchaseMultiPriceList = rs.Fields("b30").Value



            '''''Read Memo Values
            LoadItemInfo_Vch2.HSNCodeGST = rs.Fields("T5").Value
            ' T6 to T9 are the starting composite discount and markup strings. A later source
            ' replaces one of them only when its leading value is positive.
            LoadItemInfo_Vch2.SaleCompDis = rs.Fields("T6").Value
            LoadItemInfo_Vch2.PurCompDis = rs.Fields("T7").Value
            LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("T8").Value
            LoadItemInfo_Vch2.PurCompMarkup = rs.Fields("T9").Value

            LoadItemInfo_Vch2.ItmDesc1 = rs.Fields("T1").Value
            LoadItemInfo_Vch2.ItmDesc2 = rs.Fields("T2").Value
            LoadItemInfo_Vch2.ItmDesc3 = rs.Fields("T3").Value
            LoadItemInfo_Vch2.ItmDesc4 = rs.Fields("T4").Value

            LoadItemInfo_Vch2.HSNCodeGST = rs.Fields("T5").Value
            LoadItemInfo_Vch2.SaleCompDis = rs.Fields("T6").Value
            LoadItemInfo_Vch2.PurCompDis = rs.Fields("T7").Value
            LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("T8").Value
            LoadItemInfo_Vch2.PurCompMarkup = rs.Fields("T9").Value

            ' ItmDesc5 to ItmDesc10 come from T71 to T76, not from the T columns that follow T4.
            LoadItemInfo_Vch2.ItmDesc5 = rs.Fields("T71").Value
            LoadItemInfo_Vch2.ItmDesc6 = rs.Fields("T72").Value
            LoadItemInfo_Vch2.ItmDesc7 = rs.Fields("T73").Value
            LoadItemInfo_Vch2.ItmDesc8 = rs.Fields("T74").Value
            LoadItemInfo_Vch2.ItmDesc9 = rs.Fields("T75").Value
            LoadItemInfo_Vch2.ItmDesc10 = rs.Fields("T76").Value

            ' Val turns a null, empty or non-numeric memo into 0, so a missing default list reads
            ' as list 0.
            LoadItemInfo_Vch2.DefaultSaleMultiPriceList = Val(rs.Fields("T82").Value)
            LoadItemInfo_Vch2.DefaultPurchaseMultiPriceList = Val(rs.Fields("T83").Value)


            ' Only these name lookups are checked for null; an item without a material centre, sub
            ' unit or account keeps the existing value.
            If Not IsDBNull(rs.Fields("MatCentreName").Value) Then
                LoadItemInfo_Vch2.MatCentreName = rs.Fields("MatCentreName").Value
            End If

            ' MCName receives the raw V36 code. MatCentreName above gets the name of the Master1
            ' row that V36 points to.
            LoadItemInfo_Vch2.MCName = rs.Fields("V36").Value
            ' An alt unit code with no Master1 row gives a null AltUnitName here. Assigning it
            ' raises an error that Resume Next skips, so the field keeps its earlier value instead
            ' of stopping the load.
            LoadItemInfo_Vch2.MainUnitName = rs.Fields("MainUnitName").Value
            LoadItemInfo_Vch2.AltUnitName = rs.Fields("AltUnitName").Value

            If Not IsDBNull(rs.Fields("SubUnitName").Value) Then
                LoadItemInfo_Vch2.SubUnitName = rs.Fields("SubUnitName").Value
            End If

            If Not IsDBNull(rs.Fields("PurAccountName").Value) Then
                LoadItemInfo_Vch2.PurAccountName = rs.Fields("PurAccountName").Value
            End If

            If Not IsDBNull(rs.Fields("SalesAccountName").Value) Then
                LoadItemInfo_Vch2.SalesAccountName = rs.Fields("SalesAccountName").Value
            End If

            ' MoveNext steps past the row so that EOF becomes true and the While ends. Without it
            ' the loop would reread the same row forever.
            rs.MoveNext()

        End While
        ' Closing here lets the serial-number query reopen the same object. The client cursor
        ' location set earlier still applies to it.
        rs.Close()


        ' Serial-number warranty settings come from the first row for the item, if one exists.
        ' Without a row they keep their defaults.
        tmpsql = "SELECT *  FROM MasterSerialNumer where ItemCode = " & Master_Code & " "
        If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
        ' The query has no ORDER BY. If the item has several rows, the row read is whichever the
        ' database returns first.
        rs.Open(tmpsql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

        If rs.RecordCount > 0 Then
            LoadItemInfo_Vch2.SerialNoTrackSaleWaranty = rs.Fields("TrackSale").Value
            LoadItemInfo_Vch2.SerialNoTrackPurWaranty = rs.Fields("TrackPurchase").Value
            LoadItemInfo_Vch2.SerialNoTrackInstallWaranty = rs.Fields("TrackInstallation").Value
            LoadItemInfo_Vch2.SerialNoSaleWarantyMonth = rs.Fields("SaleMonth").Value
            LoadItemInfo_Vch2.SerialNoPurWarantyMonth = rs.Fields("PurchaseMonth").Value
            LoadItemInfo_Vch2.SerialNoInstallWarantyMonth = rs.Fields("InstallationMonth").Value
        End If

        ' The serial-number recordset is still open at this point. The State check of whichever
        ' step opens rs next closes it.
        tmpsql = "SELECT *  FROM MasterOpnItem where MasterCode1 = " & Master_Code & " "
        K = 0


        ' With the default False, the alias table is not read and MultiAliasName is ignored. The
        ' master prices stay as the starting point.
        If GetPriceFromMultiAlias = True Then
            ' Only an alias row whose name matches exactly for this item is used. Doubling single
            ' quotes keeps the name inside the SQL literal; for example, 5' rod becomes 5'' rod.
            tmpsql = "SELECT *  FROM MasterMultiAlias where MasterCode = " & Master_Code & " and name =  '" & Replace(MultiAliasName, "'", "''") & "'"
            ' This closes the serial-number recordset left open above, before the alias query
            ' reuses rs.
            If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            rs.Open(tmpsql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            If rs.RecordCount > 0 Then
                ' Values from the matched alias row replace the master's main unit, quantity and
                ' main sale, purchase and MRP prices. These are the starting values that the later
                ' price sources may overwrite.
                LoadItemInfo_Vch2.MainUnit = NumToWords.KPCurrencyFormat(rs.Fields("v2").Value, 2)
                ' MultiItemQty is filled only from a matching alias row, and keeps its default
                ' otherwise. Each alias value passes through NumToWords.KPCurrencyFormat with 2 as
                ' its second argument before assignment.
                LoadItemInfo_Vch2.MultiItemQty = NumToWords.KPCurrencyFormat(rs.Fields("v1").Value, 2)
                LoadItemInfo_Vch2.MainSalePrice = NumToWords.KPCurrencyFormat(rs.Fields("v3").Value, 2)
                LoadItemInfo_Vch2.MainPurPrice = NumToWords.KPCurrencyFormat(rs.Fields("v4").Value, 2)
                LoadItemInfo_Vch2.MainMRPPrice = NumToWords.KPCurrencyFormat(rs.Fields("v5").Value, 2)

            End If
            ' Reached only when the alias branch ran. Otherwise rs is still open from the serial
            ' lookup, and the State check below closes it.
            rs.Close()
        End If


        ' The Configuration2 row with masterCode 6 and MasterType 6 holds the flags B61, B62, b66
        ' and b67. They decide whether last transaction prices are picked up at all.
        tmpsql = "SELECT * FROM Configuration2 where masterCode = 6 and MasterType = 6 "
        If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
        rs.Open(tmpsql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        ' Without this configuration row, both last-price lookups below are skipped, and the
        ' prices from the master or alias row stay.
        If rs.RecordCount > 0 Then
            Dim PartyLastSaleFlag, PartyLastPurFlag As Boolean
            ' B61 and b66 are copied into locals because the any-party lookups below reopen rs,
            ' after which the configuration row is gone. B62 and b67 are read straight from the
            ' row, each tested before rs is reopened.
            PartyLastSaleFlag = (rs.Fields("B61").Value = True)
            PartyLastPurFlag = (rs.Fields("b66").Value = True)
            ' For sale-side types 9, 12 and 26 with configuration flag B62 set, this picks the
            ' newest tran2 line for this item and voucher type dated on or before VchDated, from
            ' any party. Only the main-unit list price (v21) is applied.
            If (Vchtype = 9 Or Vchtype = 12 Or Vchtype = 26) And (rs.Fields("B62").Value = True) Then
                ' The derived table renames tran2 columns. v21 becomes ListPriceMU, v22 to v26
                ' become discount1 to discount5, and v27 to v31 become Markup1 to Markup5. top 1
                ' over Dated descending keeps the newest line.
                tmpsql = "select top 1 * from (SELECT  Mastercode1 as itemcode,v21 as ListPriceMU,v6 as ListPriceAU,V9 as ListPriceSU,v150 as PartyCode," &
                    "v22 as discount1,v23 as discount2,v24 as discount3,v25 as discount4,v26 as discount5,v27 as Markup1,v28 as Markup2,v29 as Markup3,v30 as Markup4,v31 as Markup5" &
                    " from tran2 where MasterCode1 = " & Master_Code & " and   mastercode2 > 0 and vchtype =  " & Vchtype & " and Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & "  order by Dated desc)"
                ' This closes the configuration recordset. B62 has already been read and b66 was
                ' saved in PartyLastPurFlag, so the row is no longer needed.
                If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                rs.Open(tmpsql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                If rs.RecordCount > 0 Then
                    ' AltSalePrice and SubSalePrice keep their master or alias values. A null
                    ' ListPriceMU raises an error that is skipped, leaving MainSalePrice as it
                    ' was.
                    LoadItemInfo_Vch2.MainSalePrice = rs.Fields("ListPriceMU").Value

                    ' Inside this branch only type 9 copies discounts and markups. Types 12 and 26
                    ' receive the price alone.
                    If Vchtype = 9 Then
                        If Val(rs.Fields("discount1").Value) > 0 Then
                            ' The five discount columns are joined with "+". Example: 5, 2, 0, 0,
                            ' 0 gives "5+2+0+0+0". The string is copied only when the first
                            ' discount is positive, so 0, 3, 0, 0, 0 leaves the earlier discount
                            ' in place.
                            LoadItemInfo_Vch2.SaleCompDis = "" & rs.Fields("discount1").Value & "+" & rs.Fields("discount2").Value & "+" & rs.Fields("discount3").Value & "+" & rs.Fields("discount4").Value & "+" & rs.Fields("discount5").Value
                        End If
                        ' As with discounts, the markup string is replaced only when Markup1 is
                        ' positive. Example: markups 4, 1, 0, 0, 0 give "4+1+0+0+0".
                        If Val(rs.Fields("Markup1").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompMarkup = "" & rs.Fields("Markup1").Value & "+" & rs.Fields("Markup2").Value & "+" & rs.Fields("Markup3").Value & "+" & rs.Fields("Markup4").Value & "+" & rs.Fields("Markup5").Value
                        End If
                    ElseIf Vchtype = 2 Then
                        If Val(rs.Fields("discount1").Value) > 0 Then
                            LoadItemInfo_Vch2.PurCompDis = "" & rs.Fields("discount1").Value & "+" & rs.Fields("discount2").Value & "+" & rs.Fields("discount3").Value & "+" & rs.Fields("discount4").Value & "+" & rs.Fields("discount5").Value
                        End If
                        If Val(rs.Fields("Markup1").Value) > 0 Then
                            LoadItemInfo_Vch2.PurCompMarkup = "" & rs.Fields("Markup1").Value & "+" & rs.Fields("Markup2").Value & "+" & rs.Fields("Markup3").Value & "+" & rs.Fields("Markup4").Value & "+" & rs.Fields("Markup5").Value
                        End If
                    End If

                End If
                ' This leaves rs closed for the party lookup below. Once this branch has run, the
                ' ElseIf is not evaluated.
                rs.Close()
            ElseIf (Vchtype = 2 Or Vchtype = 13 Or Vchtype = 27) And (rs.Fields("b67").Value = True) Then
                ' Same query as the sale branch. It is reached only when the sale condition fails
                ' and b67 is set, and it reads the newest line of the purchase-side voucher type.
                tmpsql = "select top 1 * from (SELECT  Mastercode1 as itemcode,v21 as ListPriceMU,v6 as ListPriceAU,V9 as ListPriceSU,v150 as PartyCode," &
                    "v22 as discount1,v23 as discount2,v24 as discount3,v25 as discount4,v26 as discount5,v27 as Markup1,v28 as Markup2,v29 as Markup3,v30 as Markup4,v31 as Markup5" &
                    " from tran2 where MasterCode1 = " & Master_Code & " and   mastercode2 > 0 and vchtype =  " & Vchtype & " and Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & "  order by Dated desc)"
                If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                rs.Open(tmpsql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                If rs.RecordCount > 0 Then
                    ' AltPurPrice and SubPurPrice are not touched by this lookup and keep their
                    ' master or alias values.
                    LoadItemInfo_Vch2.MainPurPrice = rs.Fields("ListPriceMU").Value

                    ' In this branch only type 2 copies purchase discounts and markups. Types 13
                    ' and 27 receive the price alone.
                    If Vchtype = 9 Then
                        If Val(rs.Fields("discount1").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompDis = "" & rs.Fields("discount1").Value & "+" & rs.Fields("discount2").Value & "+" & rs.Fields("discount3").Value & "+" & rs.Fields("discount4").Value & "+" & rs.Fields("discount5").Value
                        End If
                        If Val(rs.Fields("Markup1").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompMarkup = "" & rs.Fields("Markup1").Value & "+" & rs.Fields("Markup2").Value & "+" & rs.Fields("Markup3").Value & "+" & rs.Fields("Markup4").Value & "+" & rs.Fields("Markup5").Value
                        End If
                    ElseIf Vchtype = 2 Then
                        If Val(rs.Fields("discount1").Value) > 0 Then
                            LoadItemInfo_Vch2.PurCompDis = "" & rs.Fields("discount1").Value & "+" & rs.Fields("discount2").Value & "+" & rs.Fields("discount3").Value & "+" & rs.Fields("discount4").Value & "+" & rs.Fields("discount5").Value
                        End If
                        If Val(rs.Fields("Markup1").Value) > 0 Then
                            LoadItemInfo_Vch2.PurCompMarkup = "" & rs.Fields("Markup1").Value & "+" & rs.Fields("Markup2").Value & "+" & rs.Fields("Markup3").Value & "+" & rs.Fields("Markup4").Value & "+" & rs.Fields("Markup5").Value
                        End If
                    End If

                End If
                rs.Close()
            End If


            ' This is the same lookup narrowed to LastParty through v150 and gated by flag B61. A
            ' match overwrites the price taken from the any-party line, so the party's own last
            ' price wins.
            If (Vchtype = 9 Or Vchtype = 12 Or Vchtype = 26) And (PartyLastSaleFlag = True) Then
                ' LastParty defaults to 0, so a caller that passes no party matches only tran2
                ' lines whose v150 is 0.
                tmpsql = "select top 1 * from (SELECT  Mastercode1 as itemcode,v21 as ListPriceMU,v6 as ListPriceAU,V9 as ListPriceSU,v150 as PartyCode," &
                    "v22 as discount1,v23 as discount2,v24 as discount3,v25 as discount4,v26 as discount5,v27 as Markup1,v28 as Markup2,v29 as Markup3,v30 as Markup4,v31 as Markup5" &
                    " from tran2 where MasterCode1 = " & Master_Code & " and  v150 = " & LastParty & " and  mastercode2 > 0 and vchtype =  " & Vchtype & " and Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & "  order by Dated desc)"
                If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                rs.Open(tmpsql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                ' If the party has no such line, the any-party price and discounts set above stay
                ' in place.
                If rs.RecordCount > 0 Then
                    LoadItemInfo_Vch2.MainSalePrice = rs.Fields("ListPriceMU").Value

                    If Vchtype = 9 Then
                        If Val(rs.Fields("discount1").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompDis = "" & rs.Fields("discount1").Value & "+" & rs.Fields("discount2").Value & "+" & rs.Fields("discount3").Value & "+" & rs.Fields("discount4").Value & "+" & rs.Fields("discount5").Value
                        End If
                        If Val(rs.Fields("Markup1").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompMarkup = "" & rs.Fields("Markup1").Value & "+" & rs.Fields("Markup2").Value & "+" & rs.Fields("Markup3").Value & "+" & rs.Fields("Markup4").Value & "+" & rs.Fields("Markup5").Value
                        End If
                    ElseIf Vchtype = 2 Then
                        If Val(rs.Fields("discount1").Value) > 0 Then
                            LoadItemInfo_Vch2.PurCompDis = "" & rs.Fields("discount1").Value & "+" & rs.Fields("discount2").Value & "+" & rs.Fields("discount3").Value & "+" & rs.Fields("discount4").Value & "+" & rs.Fields("discount5").Value
                        End If
                        If Val(rs.Fields("Markup1").Value) > 0 Then
                            LoadItemInfo_Vch2.PurCompMarkup = "" & rs.Fields("Markup1").Value & "+" & rs.Fields("Markup2").Value & "+" & rs.Fields("Markup3").Value & "+" & rs.Fields("Markup4").Value & "+" & rs.Fields("Markup5").Value
                        End If
                    End If

                End If
                rs.Close()
            ElseIf (Vchtype = 2 Or Vchtype = 13 Or Vchtype = 27) And (PartyLastPurFlag = True) Then
                ' Purchase-side counterpart, gated by b66 through PartyLastPurFlag. A match
                ' replaces the MainPurPrice taken from the any-party purchase line.
                tmpsql = "select top 1 * from (SELECT  Mastercode1 as itemcode,v21 as ListPriceMU,v6 as ListPriceAU,V9 as ListPriceSU,v150 as PartyCode," &
                    "v22 as discount1,v23 as discount2,v24 as discount3,v25 as discount4,v26 as discount5,v27 as Markup1,v28 as Markup2,v29 as Markup3,v30 as Markup4,v31 as Markup5" &
                    " from tran2 where MasterCode1 = " & Master_Code & " and  v150 = " & LastParty & " and  mastercode2 > 0 and vchtype =  " & Vchtype & " and Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & "  order by Dated desc)"
                If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                rs.Open(tmpsql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                If rs.RecordCount > 0 Then
                    LoadItemInfo_Vch2.MainPurPrice = rs.Fields("ListPriceMU").Value

                    If Vchtype = 9 Then
                        If Val(rs.Fields("discount1").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompDis = "" & rs.Fields("discount1").Value & "+" & rs.Fields("discount2").Value & "+" & rs.Fields("discount3").Value & "+" & rs.Fields("discount4").Value & "+" & rs.Fields("discount5").Value
                        End If
                        If Val(rs.Fields("Markup1").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompMarkup = "" & rs.Fields("Markup1").Value & "+" & rs.Fields("Markup2").Value & "+" & rs.Fields("Markup3").Value & "+" & rs.Fields("Markup4").Value & "+" & rs.Fields("Markup5").Value
                        End If
                    ElseIf Vchtype = 2 Then
                        If Val(rs.Fields("discount1").Value) > 0 Then
                            LoadItemInfo_Vch2.PurCompDis = "" & rs.Fields("discount1").Value & "+" & rs.Fields("discount2").Value & "+" & rs.Fields("discount3").Value & "+" & rs.Fields("discount4").Value & "+" & rs.Fields("discount5").Value
                        End If
                        If Val(rs.Fields("Markup1").Value) > 0 Then
                            LoadItemInfo_Vch2.PurCompMarkup = "" & rs.Fields("Markup1").Value & "+" & rs.Fields("Markup2").Value & "+" & rs.Fields("Markup3").Value & "+" & rs.Fields("Markup4").Value & "+" & rs.Fields("Markup5").Value
                        End If
                    End If

                End If
                rs.Close()
            End If
        End If

        ' ItemMultiPriceGrdID selects which price list is used. SalePurType is fixed at 9 for
        ' types 9, 3 and 11, and at 2 for types 2, 10 and 4. The list entry with the latest
        ' AppDate on or before VchDated is used.
        If SalePriceMode_MultiPriceList = True Then
            If Vchtype = 9 Or Vchtype = 3 Or Vchtype = 11 Then
                ' Example: voucher type 3 with ItemMultiPriceGrdID 2 reads the newest SalePurType
                ' 9 row of list 2 for this item dated on or before VchDated.
                tmpsql = "select top 1 * from  MutiPriceList  where MasterCode = " & Master_Code & " and  GrdID = " & ItemMultiPriceGrdID & " and SalePurType =  " & 9 & " and AppDate <= " & MasterStuctures.KP_DateQry(VchDated, 0) & "  order by AppDate desc"
            ElseIf Vchtype = 2 Or Vchtype = 10 Or Vchtype = 4 Then
                tmpsql = "select top 1 * from  MutiPriceList  where MasterCode = " & Master_Code & " and  GrdID = " & ItemMultiPriceGrdID & " and SalePurType =  " & 2 & " and AppDate <= " & MasterStuctures.KP_DateQry(VchDated, 0) & "  order by AppDate desc"
            End If

            If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            rs.Open(tmpsql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            ' With no list entry on or before the date, every price from the earlier steps stays.
            If rs.RecordCount > 0 Then
                If Vchtype = 9 Or Vchtype = 3 Or Vchtype = 11 Then
                    ' Price replaces only the main sale price. The alt and sub sale prices are not
                    ' touched by the list.
                    LoadItemInfo_Vch2.MainSalePrice = rs.Fields("Price").Value
                    ' A multi-price list discount or markup is copied as stored, without "+0"
                    ' padding. It is copied only when its leading number is positive.
                    If Val(rs.Fields("CompDis").Value) > 0 Then
                        ' Example: a stored CompDis of "5+2" is copied as "5+2", because Val reads
                        ' the leading 5. A stored "0+3" gives Val 0, so the earlier discount
                        ' stays.
                        LoadItemInfo_Vch2.SaleCompDis = "" & rs.Fields("CompDis").Value
                    End If
                    If Val(rs.Fields("CompMark").Value) > 0 Then
                        LoadItemInfo_Vch2.SaleCompMarkup = "" & rs.Fields("CompMark").Value
                    End If
                    ' The notional value is applied only when non-zero and is stored as text.
                    ' Example: 12.50 becomes "12.5".
                    If Val(rs.Fields("Notional").Value) <> 0 Then
                        LoadItemInfo_Vch2.SaleNotionalValue = "" & CDbl(rs.Fields("Notional").Value)
                    End If
                ElseIf Vchtype = 2 Or Vchtype = 10 Or Vchtype = 4 Then
                    ' The purchase side follows the same rules. Price goes to MainPurPrice, and
                    ' CompDis, CompMark and Notional fill the purchase fields under the same
                    ' positive or non-zero tests.
                    LoadItemInfo_Vch2.MainPurPrice = rs.Fields("Price").Value
                    If Val(rs.Fields("CompDis").Value) > 0 Then
                        LoadItemInfo_Vch2.PurCompDis = "" & rs.Fields("CompDis").Value
                    End If
                    If Val(rs.Fields("CompMark").Value) > 0 Then
                        LoadItemInfo_Vch2.PurCompMarkup = "" & rs.Fields("CompMark").Value
                    End If
                    If Val(rs.Fields("Notional").Value) <> 0 Then
                        LoadItemInfo_Vch2.PurNotionalValue = "" & CDbl(rs.Fields("Notional").Value)
                    End If
                End If
            End If
            rs.Close()
        Else
            If (Vchtype = 9 And 0) Then
                If OpensaleInvoice = False Then
                    If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                    tmpsql = "SELECT top 1 *  FROM PartyPriceStracture where Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & " and ItemCode = " & Master_Code & "  and PartyCode = " & LastParty & " and VchType = " & Vchtype & " and Type =1 order by Dated desc"
                    rs.Open(tmpsql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

                    If rs.RecordCount > 0 Then
                        OpensaleInvoice = True
                        LoadItemInfo_Vch2.MainSalePrice = rs.Fields("SalePrice").Value
                        LoadItemInfo_Vch2.AltSalePrice = rs.Fields("altPrice").Value
                        LoadItemInfo_Vch2.SubSalePrice = rs.Fields("SubPrice").Value
                        If rs.Fields("SalePrice").Value > 0 Then LoadItemInfo_Vch2.SalePriceAppON = 0
                        If rs.Fields("altPrice").Value > 0 Then LoadItemInfo_Vch2.SalePriceAppON = 1
                        If rs.Fields("SubPrice").Value > 0 Then LoadItemInfo_Vch2.SalePriceAppON = 2
                        LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("MRP").Value
                        If Vchtype = 9 Then
                            If Val(rs.Fields("CompDiscount").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            End If
                            If Val(rs.Fields("Markup1").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("Markup1").Value & "+0+0+0+0+0"
                            End If

                            LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("Notional").Value
                        ElseIf Vchtype = 2 Then


                        End If
                    End If
                    rs.Close()
                End If

                If OpensaleInvoice = False Then
                    If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                    tmpsql = "SELECT top 1 *  FROM PartyPriceStracture where Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & "   and PartyCode = " & LastParty & " and VchType = " & Vchtype & " and Type =2 order by Dated desc"
                    rs.Open(tmpsql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

                    If rs.RecordCount > 0 Then
                        OpensaleInvoice = True
                        LoadItemInfo_Vch2.MainSalePrice = rs.Fields("SalePrice").Value
                        LoadItemInfo_Vch2.AltSalePrice = rs.Fields("altPrice").Value
                        LoadItemInfo_Vch2.SubSalePrice = rs.Fields("SubPrice").Value
                        If rs.Fields("SalePrice").Value > 0 Then LoadItemInfo_Vch2.SalePriceAppON = 0
                        If rs.Fields("altPrice").Value > 0 Then LoadItemInfo_Vch2.SalePriceAppON = 1
                        If rs.Fields("SubPrice").Value > 0 Then LoadItemInfo_Vch2.SalePriceAppON = 2
                        LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("MRP").Value
                        If Vchtype = 9 Then
                            If Val(rs.Fields("CompDiscount").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            End If
                            If Val(rs.Fields("Markup1").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("Markup1").Value & "+0+0+0+0+0"
                            End If

                            LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("Notional").Value
                        ElseIf Vchtype = 2 Then


                        End If
                    End If
                    rs.Close()
                End If


                If OpensaleInvoice = False Then
                    If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                    tmpsql = "SELECT top 1 *  FROM PartyPriceStracture where Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & "   and ItemCode = " & Master_Code & "  and VchType = " & Vchtype & " and Type =3 order by Dated desc"
                    rs.Open(tmpsql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

                    If rs.RecordCount > 0 Then
                        OpensaleInvoice = True
                        LoadItemInfo_Vch2.MainSalePrice = rs.Fields("SalePrice").Value
                        LoadItemInfo_Vch2.AltSalePrice = rs.Fields("altPrice").Value
                        LoadItemInfo_Vch2.SubSalePrice = rs.Fields("SubPrice").Value
                        If rs.Fields("SalePrice").Value > 0 Then LoadItemInfo_Vch2.SalePriceAppON = 0
                        If rs.Fields("altPrice").Value > 0 Then LoadItemInfo_Vch2.SalePriceAppON = 1
                        If rs.Fields("SubPrice").Value > 0 Then LoadItemInfo_Vch2.SalePriceAppON = 2
                        LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("MRP").Value
                        If Vchtype = 9 Then
                            If Val(rs.Fields("CompDiscount").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            End If
                            If Val(rs.Fields("Markup1").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("Markup1").Value & "+0+0+0+0+0"
                            End If

                            LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("Notional").Value
                        ElseIf Vchtype = 2 Then


                        End If
                    End If
                    rs.Close()
                End If

                If OpensaleInvoice = False Then
                    If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                    tmpsql = "SELECT top 1 *  FROM PartyPriceStracture where Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & "     and VchType = " & Vchtype & " and Type =4 order by Dated desc"
                    rs.Open(tmpsql, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

                    If rs.RecordCount > 0 Then
                        OpensaleInvoice = True
                        LoadItemInfo_Vch2.MainSalePrice = rs.Fields("SalePrice").Value
                        LoadItemInfo_Vch2.AltSalePrice = rs.Fields("altPrice").Value
                        LoadItemInfo_Vch2.SubSalePrice = rs.Fields("SubPrice").Value
                        If rs.Fields("SalePrice").Value > 0 Then LoadItemInfo_Vch2.SalePriceAppON = 0
                        If rs.Fields("altPrice").Value > 0 Then LoadItemInfo_Vch2.SalePriceAppON = 1
                        If rs.Fields("SubPrice").Value > 0 Then LoadItemInfo_Vch2.SalePriceAppON = 2
                        LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("MRP").Value
                        If Vchtype = 9 Then
                            If Val(rs.Fields("CompDiscount").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            End If
                            If Val(rs.Fields("Markup1").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("Markup1").Value & "+0+0+0+0+0"
                            End If

                            LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("Notional").Value
                        ElseIf Vchtype = 2 Then


                        End If
                    End If
                    rs.Close()
                End If
            End If
        End If

        ' And binds tighter than Or, so Mode is checked only for type 4. Types 2, 13 and 27 always
        ' enter; type 4 enters only when Mode is "Purchase Challan".
        If Vchtype = 2 Or Vchtype = 13 Or Vchtype = 27 Or Vchtype = 4 And Mode = "Purchase Challan" Then
            ' The purchase tiers run from most to least specific: item and party (Type 1), party
            ' only (Type 2), item only (Type 3), then any row (Type 4). Each runs only while
            ' OpenPurchaseChallan is False, so the first tier with a row ends the chain.
            If OpenPurchaseChallan = False Then
                If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                ' VchType is fixed at 2, so types 13, 27 and 4 read the same purchase rows. This
                ' chain runs after the multi-price list step, so a Type 1 row overwrites list
                ' prices.
                tmpsql = "SELECT top 1 *  FROM PartyPriceStracture where Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & " and ItemCode = " & Master_Code & "  and PartyCode = " & LastParty & " and VchType = " & 2 & " and Type =1 order by Dated desc"
                ' The price structure tables are read through KP_DB_Conn. The master, alias,
                ' tran2, configuration and multi-price tables go through KP_DBFY_Conn.
                rs.Open(tmpsql, GlobalConntion.KP_DB_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

                If rs.RecordCount > 0 Then
                    OpenPurchaseChallan = True
                    ' Purchase prices are read from the structure's SalePrice, altPrice and
                    ' SubPrice columns.
                    LoadItemInfo_Vch2.MainPurPrice = rs.Fields("SalePrice").Value
                    LoadItemInfo_Vch2.AltPurPrice = rs.Fields("altPrice").Value
                    LoadItemInfo_Vch2.SubPurPrice = rs.Fields("SubPrice").Value
                    ' The same last-positive-wins order sets PurPriceAppON. The sub unit takes
                    ' precedence over the alt unit, and the alt unit over the main unit.
                    If rs.Fields("SalePrice").Value > 0 Then LoadItemInfo_Vch2.PurPriceAppON = 0
                    If rs.Fields("altPrice").Value > 0 Then LoadItemInfo_Vch2.PurPriceAppON = 1
                    If rs.Fields("SubPrice").Value > 0 Then LoadItemInfo_Vch2.PurPriceAppON = 2
                    ' Even on the purchase side, the row's MRP replaces MainMRPPrice.
                    LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("MRP").Value
                    If Vchtype = 9 Then
                        If Val(rs.Fields("CompDiscount").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                        End If
                        If Val(rs.Fields("Markup1").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("Markup1").Value & "+0+0+0+0+0"
                        End If

                        LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("Notional").Value
                    ElseIf Vchtype = 2 Or Vchtype = 13 Or Vchtype = 4 Then


                    End If
                End If
                rs.Close()
            End If

            ' A party-wide row on this path changes only the MRP, yet it still sets
            ' OpenPurchaseChallan. Types 3 and 4 are then not tried, and the purchase prices keep
            ' their earlier values.
            If OpenPurchaseChallan = False Then
                If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                ' There is no ItemCode filter, so the party's newest Type 2 purchase row applies
                ' to every item bought from that party.
                tmpsql = "SELECT top 1 *  FROM PartyPriceStracture where Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & "   and PartyCode = " & LastParty & " and VchType = " & 2 & " and Type =2 order by Dated desc"
                rs.Open(tmpsql, GlobalConntion.KP_DB_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

                If rs.RecordCount > 0 Then
                    OpenPurchaseChallan = True

                    LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("MRP").Value
                    If Vchtype = 9 Then
                        If Val(rs.Fields("CompDiscount").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                        End If
                        If Val(rs.Fields("Markup1").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("Markup1").Value & "+0+0+0+0+0"
                        End If

                        LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("Notional").Value
                    ElseIf Vchtype = 2 Or Vchtype = 13 Or Vchtype = 4 Then


                    End If
                End If
                rs.Close()
            End If


            If OpenPurchaseChallan = False Then
                If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                ' There is no party filter, so the newest Type 3 purchase row for this item
                ' applies whichever party is on the voucher.
                tmpsql = "SELECT top 1 *  FROM PartyPriceStracture where Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & "   and ItemCode = " & Master_Code & "  and VchType = " & 2 & " and Type =3 order by Dated desc"
                rs.Open(tmpsql, GlobalConntion.KP_DB_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

                If rs.RecordCount > 0 Then
                    OpenPurchaseChallan = True

                    ' Only the MRP is taken from an item-only purchase row, and the chain still
                    ' ends here.
                    LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("MRP").Value
                    If Vchtype = 9 Then
                        If Val(rs.Fields("CompDiscount").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                        End If
                        If Val(rs.Fields("Markup1").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("Markup1").Value & "+0+0+0+0+0"
                        End If

                        LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("Notional").Value
                    ElseIf Vchtype = 2 Or Vchtype = 13 Or Vchtype = 4 Then


                    End If
                End If
                rs.Close()
            End If

            If OpenPurchaseChallan = False Then
                If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                ' Neither item nor party is filtered, so the newest general Type 4 purchase row of
                ' any item sets this item's MRP.
                tmpsql = "SELECT top 1 *  FROM PartyPriceStracture where Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & "     and VchType = " & 2 & " and Type =4 order by Dated desc"
                rs.Open(tmpsql, GlobalConntion.KP_DB_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

                If rs.RecordCount > 0 Then
                    OpenPurchaseChallan = True

                    LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("MRP").Value
                    If Vchtype = 9 Then
                        If Val(rs.Fields("CompDiscount").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                        End If
                        If Val(rs.Fields("Markup1").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("Markup1").Value & "+0+0+0+0+0"
                        End If

                        LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("Notional").Value
                    ElseIf Vchtype = 2 Or Vchtype = 13 Or Vchtype = 4 Then


                    End If
                End If
                rs.Close()
            End If

        End If



        ' And binds tighter than Or, so Mode is checked only for type 11. Types 9, 12 and 26
        ' always enter; type 11 enters only when Mode is "Sales Challan".
        If Vchtype = 9 Or Vchtype = 12 Or Vchtype = 26 Or Vchtype = 11 And Mode = "Sales Challan" Then
            ' The same four-tier chain runs for sale-side types, with OpenSaleChallan ending it at
            ' the first tier that finds a row.
            If OpenSaleChallan = False Then
                If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                ' VchType is fixed at 9, so types 12, 26 and 11 share the sale rows. A Type 1 hit
                ' replaces prices set by the multi-price list or last transaction steps.
                tmpsql = "SELECT top 1 *  FROM PartyPriceStracture where Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & " and ItemCode = " & Master_Code & "  and PartyCode = " & LastParty & " and VchType = " & 9 & " and Type =1 order by Dated desc"
                rs.Open(tmpsql, GlobalConntion.KP_DB_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

                If rs.RecordCount > 0 Then
                    OpenSaleChallan = True
                    ' All three sale prices come from the row unconditionally. A zero altPrice
                    ' therefore replaces the master alt price with 0.
                    LoadItemInfo_Vch2.MainSalePrice = rs.Fields("SalePrice").Value
                    LoadItemInfo_Vch2.AltSalePrice = rs.Fields("altPrice").Value
                    LoadItemInfo_Vch2.SubSalePrice = rs.Fields("SubPrice").Value
                    ' These three tests run in order and the last positive price wins. The sub
                    ' unit beats the alt unit, which beats the main unit. Example: SalePrice 100,
                    ' altPrice 1200, SubPrice 0 gives SalePriceAppON = 1. If all three are zero,
                    ' the master's V16 setting stays.
                    If rs.Fields("SalePrice").Value > 0 Then LoadItemInfo_Vch2.SalePriceAppON = 0
                    If rs.Fields("altPrice").Value > 0 Then LoadItemInfo_Vch2.SalePriceAppON = 1
                    If rs.Fields("SubPrice").Value > 0 Then LoadItemInfo_Vch2.SalePriceAppON = 2
                    LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("MRP").Value
                    If Val(rs.Fields("CompDiscount").Value) > 0 Then
                        ' A single structure discount is padded with zero slots. Example:
                        ' CompDiscount 7 gives "7+0+0+0+0+0".
                        LoadItemInfo_Vch2.SaleCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                    End If
                    If Val(rs.Fields("Markup1").Value) > 0 Then
                        LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("Markup1").Value & "+0+0+0+0+0"
                    End If

                    ' Notional is copied as stored, even when zero, unlike the multi-price list
                    ' step, which skips a zero value.
                    LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("Notional").Value

                End If
                rs.Close()
            End If

            ' A party-wide sale row changes MRP, discount, markup and notional value but not the
            ' prices. It still ends the chain, so the item-only and general tiers are not tried.
            If OpenSaleChallan = False Then
                If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                ' There is no ItemCode filter here, so the party's newest Type 2 sale row is used
                ' for every item sold to that party.
                tmpsql = "SELECT top 1 *  FROM PartyPriceStracture where Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & "   and PartyCode = " & LastParty & " and VchType = " & 9 & " and Type =2 order by Dated desc"
                rs.Open(tmpsql, GlobalConntion.KP_DB_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

                If rs.RecordCount > 0 Then
                    OpenSaleChallan = True

                    LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("MRP").Value
                    If Val(rs.Fields("CompDiscount").Value) > 0 Then
                        LoadItemInfo_Vch2.SaleCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                    End If
                    If Val(rs.Fields("Markup1").Value) > 0 Then
                        LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("Markup1").Value & "+0+0+0+0+0"
                    End If

                    LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("Notional").Value

                End If
                rs.Close()
            End If


            If OpenSaleChallan = False Then
                If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                ' In this tier, discounts, markups and notional value are copied only for type 9.
                ' Types 12, 26 and 11 take just the MRP.
                tmpsql = "SELECT top 1 *  FROM PartyPriceStracture where Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & "   and ItemCode = " & Master_Code & "  and VchType = " & 9 & " and Type =3 order by Dated desc"
                rs.Open(tmpsql, GlobalConntion.KP_DB_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

                ' Finding a row ends the sale chain, even though only the MRP, and for type 9 the
                ' discount, markup and notional value, are taken.
                If rs.RecordCount > 0 Then
                    OpenSaleChallan = True

                    LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("MRP").Value
                    If Vchtype = 9 Then
                        If Val(rs.Fields("CompDiscount").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                        End If
                        If Val(rs.Fields("Markup1").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("Markup1").Value & "+0+0+0+0+0"
                        End If

                        LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("Notional").Value
                    ElseIf Vchtype = 2 Or Vchtype = 13 Or Vchtype = 4 Then


                    End If
                End If
                rs.Close()
            End If

            If OpenSaleChallan = False Then
                If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                ' Neither item nor party is filtered, so the newest general Type 4 sale row of any
                ' item is used.
                tmpsql = "SELECT top 1 *  FROM PartyPriceStracture where Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & "     and VchType = " & 9 & " and Type =4 order by Dated desc"
                rs.Open(tmpsql, GlobalConntion.KP_DB_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

                If rs.RecordCount > 0 Then
                    OpenSaleChallan = True

                    LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("MRP").Value
                    If Vchtype = 9 Then
                        If Val(rs.Fields("CompDiscount").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                        End If
                        If Val(rs.Fields("Markup1").Value) > 0 Then
                            LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("Markup1").Value & "+0+0+0+0+0"
                        End If

                        LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("Notional").Value
                    ElseIf Vchtype = 2 Or Vchtype = 13 Or Vchtype = 4 Then


                    End If
                End If
                rs.Close()
            End If


        End If


        ' The date-wise structure runs after the party structures for types 9, 2, 13, 4, 3 and 10,
        ' so a row with positive v2 replaces prices set there. Types 12, 26, 27 and 11 do not
        ' reach it.
        If Vchtype = 9 Or Vchtype = 2 Or Vchtype = 13 Or Vchtype = 4 Or Vchtype = 3 Or Vchtype = 10 Then


            ' DefaultPrice is False on entry, so the item-wide query runs for every type that
            ' reaches this block.
            If DefaultPrice = False Then
                If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()

                ' In DateWisePriceStracture, sale-side vouchers (9 and 3) read VchType 0 rows and
                ' all others read VchType 1 rows. These are not the voucher-type numbers used
                ' elsewhere in this method.
                If Vchtype = 9 Or Vchtype = 3 Then : rs.Open("SELECT top 1 *   FROM DateWisePriceStracture where VchType = 0 and  Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & " and ItemCode = " & Master_Code & "   and  Type =1 order by Dated desc", GlobalConntion.KP_DB_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                Else : rs.Open("SELECT top 1 *   FROM DateWisePriceStracture where VchType = 1 and  Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & " and ItemCode = " & Master_Code & "   and  Type =1 order by Dated desc", GlobalConntion.KP_DB_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                End If
                ' A row is used only when v2 is positive. A zero v2 ignores the whole row, MRP
                ' included, and leaves DefaultPrice False so the batch row below is still tried.
                If rs.RecordCount > 0 Then : If rs.Fields("v2").Value > 0 Then
                        ' Setting DefaultPrice here stops the batch-level query below from
                        ' running.
                        DefaultPrice = True
                        ' The MRP is taken from the same row whenever v2 is positive, on both the
                        ' sale and purchase sides.
                        LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("MRP").Value
                        If Vchtype = 9 Or Vchtype = 3 Then
                            ' One v2 value fills the main, alt and sub prices alike, so the unit
                            ' chosen on the voucher does not change the price here. v6 supplies
                            ' the notional value.
                            LoadItemInfo_Vch2.MainSalePrice = rs.Fields("v2").Value
                            LoadItemInfo_Vch2.AltSalePrice = rs.Fields("v2").Value
                            LoadItemInfo_Vch2.SubSalePrice = rs.Fields("v2").Value
                            LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("v6").Value
                            ' Discount and markup are padded as in the party structures. Example:
                            ' CompMarkup 3 gives "3+0+0+0+0+0".
                            If Val(rs.Fields("CompDiscount").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            End If
                            If Val(rs.Fields("CompMarkup").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("CompMarkup").Value & "+0+0+0+0+0"
                            End If
                            ' CompCommission fills SaleSaleManCommison, padded the same way. It is
                            ' copied only when its leading number is positive.
                            If Val(rs.Fields("CompCommission").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleSaleManCommison = rs.Fields("CompCommission").Value & "+0+0+0+0+0"
                            End If

                        ElseIf Vchtype = 2 Or Vchtype = 10 Or Vchtype = 13 Or Vchtype = 4 Then
                            ' Purchase-side types 2, 10, 13 and 4 set the purchase prices from v2
                            ' in the same way, and take the notional value from v6.
                            LoadItemInfo_Vch2.MainPurPrice = rs.Fields("v2").Value
                            LoadItemInfo_Vch2.AltPurPrice = rs.Fields("v2").Value
                            LoadItemInfo_Vch2.SubPurPrice = rs.Fields("v2").Value
                            LoadItemInfo_Vch2.PurNotionalValue = rs.Fields("v6").Value
                            If Val(rs.Fields("CompDiscount").Value) > 0 Then
                                LoadItemInfo_Vch2.PurCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            End If
                            If Val(rs.Fields("CompMarkup").Value) > 0 Then
                                LoadItemInfo_Vch2.PurCompMarkup = rs.Fields("CompMarkup").Value & "+0+0+0+0+0"
                            End If
                            If Val(rs.Fields("CompCommission").Value) > 0 Then
                                LoadItemInfo_Vch2.PurSaleManCommison = rs.Fields("CompCommission").Value & "+0+0+0+0+0"
                            End If
                        End If
                    End If
                End If
                ' The recordset is closed after the item-wide attempt, whether or not a row
                ' matched, so the batch query can reopen it.
                rs.Close()
            End If


            ' The batch-level row (Type 4, matched on UBCBatch = BCN) is tried only when the
            ' item-wide row gave no positive price. Item-wide therefore takes priority over
            ' batch-wide. Doubling single quotes keeps BCN inside the SQL literal.
            If DefaultPrice = False Then
                If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()

                If Vchtype = 9 Or Vchtype = 3 Then
                    rs.Open("SELECT top 1 *   FROM DateWisePriceStracture where VchType = 0 and  Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & " and ItemCode = " & Master_Code & "   and  Type =4  and UBCBatch = '" & Replace(BCN, "'", "''") & "' order by Dated desc", GlobalConntion.KP_DB_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                Else : rs.Open("SELECT top 1 *   FROM DateWisePriceStracture where VchType = 1 and  Dated <= " & MasterStuctures.KP_DateQry(VchDated, 0) & " and ItemCode = " & Master_Code & "   and  Type =4 and UBCBatch = '" & Replace(BCN, "'", "''") & "' order by Dated desc", GlobalConntion.KP_DB_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                End If
                ' If this row also has no positive v2, DefaultPrice stays False and the prices
                ' from the party structures remain.
                If rs.RecordCount > 0 Then : If rs.Fields("v2").Value > 0 Then
                        DefaultPrice = True
                        LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("MRP").Value
                        If Vchtype = 9 Or Vchtype = 3 Then
                            ' As in the item-wide row, one v2 value fills all three sale prices,
                            ' so the batch price does not vary with the unit chosen.
                            LoadItemInfo_Vch2.MainSalePrice = rs.Fields("v2").Value
                            LoadItemInfo_Vch2.AltSalePrice = rs.Fields("v2").Value
                            LoadItemInfo_Vch2.SubSalePrice = rs.Fields("v2").Value
                            LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("v6").Value
                            If Val(rs.Fields("CompDiscount").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            End If
                            If Val(rs.Fields("CompMarkup").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("CompMarkup").Value & "+0+0+0+0+0"
                            End If
                            If Val(rs.Fields("CompCommission").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleSaleManCommison = rs.Fields("CompCommission").Value & "+0+0+0+0+0"
                            End If


                        ElseIf Vchtype = 2 Or Vchtype = 10 Or Vchtype = 13 Or Vchtype = 4 Then
                            ' The purchase side mirrors this, setting all three purchase prices
                            ' from the batch row's v2.
                            LoadItemInfo_Vch2.MainPurPrice = rs.Fields("v2").Value
                            LoadItemInfo_Vch2.AltPurPrice = rs.Fields("v2").Value
                            LoadItemInfo_Vch2.SubPurPrice = rs.Fields("v2").Value
                            LoadItemInfo_Vch2.PurNotionalValue = rs.Fields("v6").Value
                            If Val(rs.Fields("CompDiscount").Value) > 0 Then
                                LoadItemInfo_Vch2.PurCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            End If
                            If Val(rs.Fields("CompMarkup").Value) > 0 Then
                                LoadItemInfo_Vch2.PurCompMarkup = rs.Fields("CompMarkup").Value & "+0+0+0+0+0"
                            End If
                            If Val(rs.Fields("CompCommission").Value) > 0 Then
                                LoadItemInfo_Vch2.PurSaleManCommison = rs.Fields("CompCommission").Value & "+0+0+0+0+0"
                            End If

                        End If
                    End If
                End If
                rs.Close()
            End If

        Else
            If Vchtype = 9 And (Vchtype = 2 Or Vchtype = 13 Or Vchtype = 4) Then
                Dim rs11 As New ADODB.Recordset

                If OpenSalePriceFlag = 0 Then

                    If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                    rs.Open("SELECT top 1 *  FROM DateWisePriceStracture where Dated >= " & MasterStuctures.KP_DateQry(VchDated, 0) & " and ItemCode = " & Master_Code & "   and  Type =1 order by Dated desc", GlobalConntion.KP_DB_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

                    If rs.RecordCount > 0 Then
                        OpenSalePriceFlag = 1
                        LoadItemInfo_Vch2.MainSalePrice = rs.Fields("v3").Value
                        LoadItemInfo_Vch2.AltSalePrice = rs.Fields("v3").Value
                        LoadItemInfo_Vch2.SubSalePrice = rs.Fields("v3").Value
                        LoadItemInfo_Vch2.MainMRPPrice = rs.Fields("MRP").Value
                        If Vchtype = 9 Then
                            If Val(rs.Fields("CompDiscount").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleCompDis = rs.Fields("CompDiscount").Value & "+0+0+0+0+0"
                            End If
                            If Val(rs.Fields("Markup1").Value) > 0 Then
                                LoadItemInfo_Vch2.SaleCompMarkup = rs.Fields("Markup1").Value & "+0+0+0+0+0"
                            End If

                            LoadItemInfo_Vch2.SaleNotionalValue = rs.Fields("Notional").Value
                        ElseIf Vchtype = 2 Or Vchtype = 13 Or Vchtype = 4 Then


                        End If
                    End If
                    rs.Close()
                End If
            End If
        End If


        ' A positive SalePurReturnVchcode loads this item's first line of that voucher that has a party
        ' (Mastercode2 > 0). Its v2 is copied into all six sale and purchase price fields,
        ' replacing any price chosen above. Zero skips this step.
        If SalePurReturnVchcode > 0 Then
            If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            ' The voucher is matched by vchcode alone, not by its type, and read through
            ' KP_DBFY_Conn.
            rs.Open("SELECT top 1 *  FROM Tran2 where Mastercode2 > 0 and MasterCode1 = " & Master_Code & " and vchcode =  " & SalePurReturnVchcode, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

            ' If no line matches, the prices from the earlier steps stay.
            If rs.RecordCount > 0 Then
                DataFound = True
                ' Example: a line with v2 80 sets all six price fields to 80, whether the current
                ' voucher is a sale or a purchase.
                LoadItemInfo_Vch2.MainSalePrice = rs.Fields("v2").Value
                LoadItemInfo_Vch2.AltSalePrice = rs.Fields("v2").Value
                LoadItemInfo_Vch2.SubSalePrice = rs.Fields("v2").Value
                LoadItemInfo_Vch2.MainPurPrice = rs.Fields("v2").Value
                LoadItemInfo_Vch2.AltPurPrice = rs.Fields("v2").Value
                LoadItemInfo_Vch2.SubPurPrice = rs.Fields("v2").Value
            End If
        End If

        'Load Price of when Purchased from Same Party
        If SalePurRetPickLastPrice = True Then
            If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            ' Type 10 reads the newest type 2 line for LastParty, and type 3 reads the newest type
            ' 9 line.
            If Vchtype = 10 Then
                ' Lines are ordered by vchcode descending, not by date, so the highest voucher
                ' code wins even if an earlier-dated voucher carries it.
                rs.Open("SELECT top 1 *  FROM Tran2 where MasterCode1 = " & Master_Code & " and vchtype =  " & 2 & " and Mastercode2 > 0 and v150 = " & LastParty & "  order by vchcode desc", GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            ElseIf Vchtype = 3 Then
                rs.Open("SELECT top 1 *  FROM Tran2 where MasterCode1 = " & Master_Code & " and vchtype =  " & 9 & " and Mastercode2 > 0 and v150 = " & LastParty & "  order by vchcode desc", GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            End If
            ' The v2 of that line overwrites all six price fields, so a matching same-party line
            ' beats every structure and list price loaded earlier.
            If rs.RecordCount > 0 Then
                LastPriceFound = True
                LoadItemInfo_Vch2.MainSalePrice = rs.Fields("v2").Value
                LoadItemInfo_Vch2.AltSalePrice = rs.Fields("v2").Value
                LoadItemInfo_Vch2.SubSalePrice = rs.Fields("v2").Value
                LoadItemInfo_Vch2.MainPurPrice = rs.Fields("v2").Value
                LoadItemInfo_Vch2.AltPurPrice = rs.Fields("v2").Value
                LoadItemInfo_Vch2.SubPurPrice = rs.Fields("v2").Value
            End If
        End If

        ' This leaves rs closed before the costing calls and the return.
        If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()

        ' Stock valuation runs last, so when ApplyStkValue is set, ItemCosting for MCCode at
        ' VchDated replaces every sale and purchase price loaded above. It is called once per
        ' field with identical arguments.
        If ApplyStkValue = True Then
            Dim objItem As New MasterService

            ' The item code passed is the MasterCode loaded from the master row, not the
            ' Master_Code argument. If no master row was read, the costing call gets that field's
            ' default. MCCode defaults to 201.
            LoadItemInfo_Vch2.MainPurPrice = objItem.ItemCosting(LoadItemInfo_Vch2.MasterCode, MCCode, VchDated, 0, 0, 0)
            LoadItemInfo_Vch2.AltPurPrice = objItem.ItemCosting(LoadItemInfo_Vch2.MasterCode, MCCode, VchDated, 0, 0, 0)
            LoadItemInfo_Vch2.SubPurPrice = objItem.ItemCosting(LoadItemInfo_Vch2.MasterCode, MCCode, VchDated, 0, 0, 0)

            ' Sale prices are set through the same ItemCosting call, with the same arguments, as
            ' the purchase prices above.
            LoadItemInfo_Vch2.MainSalePrice = objItem.ItemCosting(LoadItemInfo_Vch2.MasterCode, MCCode, VchDated, 0, 0, 0)
            LoadItemInfo_Vch2.AltSalePrice = objItem.ItemCosting(LoadItemInfo_Vch2.MasterCode, MCCode, VchDated, 0, 0, 0)
            LoadItemInfo_Vch2.SubSalePrice = objItem.ItemCosting(LoadItemInfo_Vch2.MasterCode, MCCode, VchDated, 0, 0, 0)

        End If


        If (Vchtype = 9 Or Vchtype = 12 Or Vchtype = 26 Or Vchtype = 3) Then
        End If
        ' This replaces Resume Next with a jump to the Last label just below, so the Return runs
        ' either way.
        On Error GoTo Last
Last:
        ' Whatever was filled before any failure is returned. Fields never reached keep their
        ' defaults.
        Return LoadItemInfo_Vch2

    End Function

End Class
