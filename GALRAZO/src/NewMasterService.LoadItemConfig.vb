' Reads one master record by its numeric code from the Master1 table over the shared connection
' and copies its columns into the udtMasterItem structure that the function returns. The purchase
' and sales account codes are turned into names through GlobalConstant.C_MS.MasterCode2Name, and
' the other columns are copied across directly. Errors are suppressed throughout. A failed open, a
' code with no row, or a field that cannot be converted leaves the matching members at their
' default values, and nothing is raised to the caller.
Partial Public Class NewMasterService

    Public Function LoadItem_Config(Master_Code As Long) As udtMasterItem

        ' With errors resumed, a failing statement is skipped and the next one runs. For example,
        ' assigning a DBNull column to a String member raises a cast error, so that single member
        ' keeps its previous or default value while every later field is still read.
        On Error Resume Next

        Dim qry As String, rst As ADODB.Recordset, rstTmp As ADODB.Recordset

        Dim Msg As String

        ' Master_Code is a Long, so it goes into the SQL text as a plain number, for example 1205
        ' gives "where Code = 1205".
        qry = "SELECT * FROM Master1 as m1 " &
                                    "where Code = " & Master_Code & " "

        Msg = ""


        rstTmp = New ADODB.Recordset

        rst = New ADODB.Recordset
        ' The cursor location only takes effect if it is set before Open. With a client-side
        ' cursor, ADO gives a static snapshot even though a dynamic cursor type is requested on
        ' the next call.
        rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rst.State = ADODB.ObjectStateEnum.adStateOpen Then rst.Close()
        rst.Open(qry, GlobalConntion.KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        ' If Open failed and the error was skipped, the recordset stays closed. The function then
        ' exits, and the caller receives a structure with every member at its default value.
        If rst.State <> ADODB.ObjectStateEnum.adStateOpen Then Exit Function

        With rst

            ' Each matching row overwrites the same members, so if more than one row shares the
            ' code, the last row read wins. If there are no rows, the loop body never runs and the
            ' defaults are returned.
            Do While Not .EOF
                ' Only the two account-code columns are checked for null before use. This keeps a
                ' null code from being passed to MasterCode2Name, which would otherwise resolve
                ' the name from it.
                If IsDBNull(rst.Fields("v35").Value) = False Then
                    LoadItem_Config.PurAccountName = GlobalConstant.C_MS.MasterCode2Name(rst.Fields("V35").Value)
                End If

                If IsDBNull(rst.Fields("v34").Value) = False Then
                    LoadItem_Config.SalesAccountName = GlobalConstant.C_MS.MasterCode2Name(rst.Fields("V34").Value)
                End If

                ' From here on, columns are copied without any null check. The V columns feed
                ' units, conversion factors, prices and rates, the B columns feed the yes/no
                ' options, and the T columns feed the text fields. A null in any of them relies on
                ' the error resume to skip that assignment.
                LoadItem_Config.MasterCode = rst.Fields("Code").Value
                LoadItem_Config.Name = rst.Fields("Name").Value
                LoadItem_Config.UnderGrp = rst.Fields("ParentGrp").Value
                LoadItem_Config.SpcDefMC = rst.Fields("B3").Value

                LoadItem_Config.MainUnit = rst.Fields("V1").Value
                LoadItem_Config.AltUnit = rst.Fields("V4").Value
                LoadItem_Config.AltConFact = rst.Fields("V5").Value
                LoadItem_Config.AltConType = rst.Fields("V6").Value
                LoadItem_Config.SubUnit = rst.Fields("V8").Value
                LoadItem_Config.SubConFact = rst.Fields("V9").Value
                LoadItem_Config.subConType = rst.Fields("V10").Value


                'added on 16/06/2018 for auto apply prices
                LoadItem_Config.SalePriceAppON = rst.Fields("V16").Value
                LoadItem_Config.PurPriceAppON = rst.Fields("V17").Value
                LoadItem_Config.SubPriceAppON = rst.Fields("V18").Value
                'added on 16/06/2018 ended

                LoadItem_Config.MainSalePrice = rst.Fields("V19").Value
                LoadItem_Config.AltSalePrice = rst.Fields("V20").Value
                LoadItem_Config.SubSalePrice = rst.Fields("V21").Value

                LoadItem_Config.MainPurPrice = rst.Fields("V22").Value
                LoadItem_Config.AltPurPrice = rst.Fields("V23").Value
                LoadItem_Config.SubPurPrice = rst.Fields("V24").Value

                LoadItem_Config.MainMRPPrice = rst.Fields("V25").Value
                LoadItem_Config.AltMRPPrice = rst.Fields("V26").Value
                LoadItem_Config.SubMRPPrice = rst.Fields("V27").Value

                LoadItem_Config.DefUnitSale = rst.Fields("V38").Value
                LoadItem_Config.DefUnitPur = rst.Fields("V39").Value

                LoadItem_Config.TaxCategory = rst.Fields("V40").Value
                LoadItem_Config.SaleDisount = rst.Fields("V41").Value
                LoadItem_Config.PurDiscount = rst.Fields("V42").Value
                LoadItem_Config.SaleMarkup = rst.Fields("V43").Value
                LoadItem_Config.PurMarkup = rst.Fields("V44").Value

                LoadItem_Config.TypeOfItem = rst.Fields("V45").Value
                LoadItem_Config.SaleSpcDiscount = rst.Fields("V49").Value
                LoadItem_Config.PurSpcDiscount = rst.Fields("V50").Value

                LoadItem_Config.SaleSpcMarkup = rst.Fields("V51").Value
                LoadItem_Config.PurSpcMarkup = rst.Fields("V52").Value

                LoadItem_Config.PickItemInfo = rst.Fields("V53").Value
                LoadItem_Config.SalemanMode = rst.Fields("V54").Value
                LoadItem_Config.SalemanCommission = rst.Fields("V55").Value
                LoadItem_Config.StkValuation = rst.Fields("V56").Value
                LoadItem_Config.SaleNotionalValue = rst.Fields("V57").Value
                LoadItem_Config.PurNotionalValue = rst.Fields("V58").Value

                LoadItem_Config.AutoAliasSrNo = rst.Fields("V59").Value
                LoadItem_Config.ExpiryDays = rst.Fields("V60").Value

                ' The nested salesman details use V61 to V69 in three groups of three: names
                ' first, then the applied-on values, then the modes. Slot 1 reads V61, V64 and
                ' V67.
                LoadItem_Config.udtSalemanDetails.SalesmanName1 = rst.Fields("V61").Value
                LoadItem_Config.udtSalemanDetails.SalesmanName2 = rst.Fields("V62").Value
                LoadItem_Config.udtSalemanDetails.SalesmanName3 = rst.Fields("V63").Value
                LoadItem_Config.udtSalemanDetails.SalesManAppliedOn1 = rst.Fields("V64").Value
                LoadItem_Config.udtSalemanDetails.SalesManAppliedOn2 = rst.Fields("V65").Value
                LoadItem_Config.udtSalemanDetails.SalesManAppliedOn3 = rst.Fields("V66").Value

                LoadItem_Config.udtSalemanDetails.Mode1 = rst.Fields("V67").Value
                LoadItem_Config.udtSalemanDetails.Mode2 = rst.Fields("V68").Value
                LoadItem_Config.udtSalemanDetails.Mode3 = rst.Fields("V69").Value

                LoadItem_Config.SpcSalesAcc = rst.Fields("B1").Value
                LoadItem_Config.SpcPurcAcc = rst.Fields("B2").Value
                LoadItem_Config.SpcDefMC = rst.Fields("B3").Value
                LoadItem_Config.SpcDefVender = rst.Fields("B4").Value
                LoadItem_Config.BatchWise = rst.Fields("B5").Value
                LoadItem_Config.ParameterDet = rst.Fields("B6").Value
                LoadItem_Config.SerialNoWise = rst.Fields("B7").Value
                LoadItem_Config.MRPWise = rst.Fields("B8").Value


                LoadItem_Config.MultiPriceSale = rst.Fields("B9").Value
                LoadItem_Config.MultiPricePur = rst.Fields("B10").Value

                LoadItem_Config.SpcSalesDisStru = rst.Fields("B11").Value
                LoadItem_Config.SpcPurDisStru = rst.Fields("B12").Value
                LoadItem_Config.SpcSalesMarkStru = rst.Fields("B13").Value
                LoadItem_Config.SpcPurMarkStru = rst.Fields("B14").Value

                LoadItem_Config.SetCritical = rst.Fields("B15").Value
                LoadItem_Config.MaintainStk = rst.Fields("B18").Value
                LoadItem_Config.SpcSalesAccYesNo = rst.Fields("B19").Value
                LoadItem_Config.SpcPurcAccYesNo = rst.Fields("B20").Value
                LoadItem_Config.SpcDefVenderYesNo = rst.Fields("B21").Value
                LoadItem_Config.EnableSalemanCommision = rst.Fields("B22").Value
                ' Lower-case names such as b23 and b25 are looked up by name in the Fields
                ' collection in the same way as the upper-case ones.
                LoadItem_Config.StkValueMethod = rst.Fields("b23").Value

                LoadItem_Config.TaxInclusiveSale = rst.Fields("B24").Value
                LoadItem_Config.TaxInclusivePur = rst.Fields("b25").Value

                'default pricelist settings
                LoadItem_Config.EnableDefaultSaleMultiPriceList = rst.Fields("b29").Value
                LoadItem_Config.EnableDefaultPurchaseMultiPriceList = rst.Fields("b30").Value
                'default pricelist settings ended

                LoadItem_Config.HSNCodeGST = rst.Fields("T5").Value
                LoadItem_Config.SaleCompDis = rst.Fields("T6").Value
                LoadItem_Config.PurCompDis = rst.Fields("T7").Value
                LoadItem_Config.SaleCompMarkup = rst.Fields("T8").Value
                LoadItem_Config.PurCompMarkup = rst.Fields("T9").Value

                LoadItem_Config.ItmDesc1 = rst.Fields("T1").Value
                LoadItem_Config.ItmDesc2 = rst.Fields("T2").Value
                LoadItem_Config.ItmDesc3 = rst.Fields("T3").Value
                LoadItem_Config.ItmDesc4 = rst.Fields("T4").Value
                LoadItem_Config.HSNCodeGST = rst.Fields("T5").Value

                LoadItem_Config.SaleCompDis = rst.Fields("T6").Value
                LoadItem_Config.PurCompDis = rst.Fields("T7").Value
                LoadItem_Config.SaleCompMarkup = rst.Fields("T8").Value
                LoadItem_Config.PurCompMarkup = rst.Fields("T9").Value

                LoadItem_Config.ItmDesc5 = rst.Fields("T71").Value
                LoadItem_Config.ItmDesc6 = rst.Fields("T72").Value
                LoadItem_Config.ItmDesc7 = rst.Fields("T73").Value
                LoadItem_Config.ItmDesc8 = rst.Fields("T74").Value
                LoadItem_Config.ItmDesc9 = rst.Fields("T75").Value
                LoadItem_Config.ItmDesc10 = rst.Fields("T76").Value

                LoadItem_Config.OptFld1 = rst.Fields("T51").Value
                LoadItem_Config.OptFld2 = rst.Fields("T52").Value
                LoadItem_Config.OptFld3 = rst.Fields("T53").Value
                'default pricelist
                LoadItem_Config.DefaultSaleMultiPriceList = Val(rst.Fields("T82").Value)
                LoadItem_Config.DefaultPurchaseMultiPriceList = Val(rst.Fields("T83").Value)

                ' MCName is copied from the raw V36 column. It is not converted through
                ' MasterCode2Name the way the account codes above are.
                LoadItem_Config.MCName = rst.Fields("V36").Value

                ' MoveNext must run on every pass, because without it EOF never turns true and the
                ' loop would repeat the same row forever.
                .MoveNext()
            Loop
            ' The recordset is closed after the last row has been read, so only the filled
            ' structure leaves the function. If the loop was skipped because there were no rows,
            ' it is still closed here.
            .Close()

        End With

    End Function

End Class
