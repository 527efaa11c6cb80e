' Loads tax-category and sale/purchase-type master records, and header details of earlier
' vouchers, from the financial-year database on the shared KP_DBFY_Conn connection. Each function
' builds its SQL by concatenation, opens a client-side ADODB recordset, and copies the columns
' into a returned structure. LoadTaxCategory resolves the voucher-date tax rate from a dated
' change table. LoadSaleTypeMaster attaches the multi-tax rows of a type. The two voucher lookups
' take the row with the highest vchcode, and GetPurchaseVch_Details also totals that voucher's GST
' summary.
Imports ADODB

Partial Public Class NewMasterService


    ''' <summary>
    ''' Builds the tax category in three passes over one recordset: the Master1 row, then every
    ''' dated rate change into Info, then the rate in force on VchDated into the *_ForVch fields. If
    ''' no Master1 row exists, Name stays empty and the other fields keep their defaults.
    ''' </summary>
    Public Function LoadTaxCategory(ByVal Master_Code As Long, Optional ByRef VchDated As Date = Nothing) As udtMasterTaxCategory
        LoadTaxCategory.Name = ""
        Dim rst2 As Recordset
        Dim i As Integer
        Dim SQLs As String
        Dim ErrorMsg As String
        Dim rstTmp As Recordset

        SQLs = "SELECT * FROM Master1 where Code = " & Master_Code & " "
        ErrorMsg = ""

        rst2 = New ADODB.Recordset
        ' A client-side cursor makes RecordCount valid, and the Info array sizing below depends on
        ' that.
        rst2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rst2.State = 1 Then rst2.Close()
        rst2.Open("SELECT * FROM Master1 where Code = " & Master_Code & " ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

        ' Code should match at most one row; if several match, the last row read overwrites the
        ' earlier values.
        Do While rst2.EOF = False
            ' Single quotes are doubled here, so Name comes back already escaped for use inside a
            ' SQL string literal.
            LoadTaxCategory.Name = Replace(rst2("Name").Value, "'", "''")
            LoadTaxCategory.Type = (rst2("V1").Value)
            LoadTaxCategory.TaxIGST = (rst2("V2").Value)
            LoadTaxCategory.TaxSGST = (rst2("V3").Value)
            LoadTaxCategory.TaxCGST = (rst2("V4").Value)
            LoadTaxCategory.ZeroTaxType = (rst2("V5").Value)
            LoadTaxCategory.CalTaxOn = (rst2("V6").Value)
            LoadTaxCategory.ZeroTax = (rst2("V7").Value)
            LoadTaxCategory.BasisAppOn = (rst2("V8").Value)
            LoadTaxCategory.BasisCondition = (rst2("V9").Value)
            LoadTaxCategory.BasisAmt = (rst2("V10").Value)
            LoadTaxCategory.BasisIGST = (rst2("V11").Value)
            LoadTaxCategory.BasisCGST = (rst2("V12").Value)
            LoadTaxCategory.BasisSGST = (rst2("V13").Value)
            LoadTaxCategory.CessPer = (rst2("V15").Value)
            LoadTaxCategory.ACessPer = (rst2("V17").Value)

            'Tax Change
            LoadTaxCategory.BasisIGST_ForVch = (rst2("V2").Value)
            LoadTaxCategory.BasisCGST_ForVch = (rst2("V3").Value)
            LoadTaxCategory.BasisSGST_ForVch = (rst2("V4").Value)

            LoadTaxCategory.StockAccount = (rst2("V14").Value)

            ' The B and T columns may be NULL and fall back to 0 or an empty string. The V columns
            ' above are assigned without a null check.
            LoadTaxCategory.TaxOnMRP = IIf(IsDBNull(rst2("B1").Value), 0, rst2("B1").Value)
            LoadTaxCategory.TaxChange = IIf(IsDBNull(rst2("B2").Value), 0, rst2("B2").Value)


            LoadTaxCategory.TaxMRPName = IIf(IsDBNull(rst2("T1").Value), "", rst2("T1").Value)

            rst2.MoveNext()
        Loop
        rst2.Close()
        rstTmp = Nothing

        'Tax Category Tax change...... 
        If rst2.State = 1 Then rst2.Close()
        ' The same recordset object is reopened and keeps its client cursor location.
        rst2.Open("SELECT *  FROM TaxCateChangeTax where   MasterCode = " & Master_Code & " ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        i = 0
        Do While rst2.EOF = False
            ' The array is resized to RecordCount on each pass, not RecordCount - 1, so three rows
            ' give indexes 0 to 3 with the last slot left at defaults. Preserve keeps the rows
            ' already filled.
            ReDim Preserve LoadTaxCategory.Info(rst2.RecordCount)

            LoadTaxCategory.Info(i).SrNo = (rst2("SrNo").Value)
            LoadTaxCategory.Info(i).WEF = (rst2("WEF").Value)
            ' Each rate is passed through KPCurrencyFormat with 2 places and converted back to a
            ' number, so the stored value carries at most two decimals.
            LoadTaxCategory.Info(i).IGSTPer = CDbl(KPCurrencyFormat(rst2("IGSTTax").Value, 2))
            LoadTaxCategory.Info(i).CGSTPer = CDbl(KPCurrencyFormat(rst2("CGSTTax").Value, 2))
            LoadTaxCategory.Info(i).SGSTPer = CDbl(KPCurrencyFormat(rst2("SGSTTax").Value, 2))
            LoadTaxCategory.Info(i).TaxType = CLng(KPCurrencyFormat(rst2("TaxType").Value, 2))

            i = i + 1
            rst2.MoveNext()
        Loop
        rst2.Close()
        rstTmp = Nothing


        'Tax Change For backward Effect
        If rst2.State = 1 Then rst2.Close()

        ' Picks the latest change whose WEF is on or before the voucher date. For example, changes
        ' effective on day 10 at 18 and on day 40 at 12 give 18 for a voucher on day 25. If no
        ' change qualifies, the Master1 rates stay in place.
        rst2.Open("SELECT top 1  IGSTTax ,CGSTTax ,SGSTTax  FROM TaxCateChangeTax where   MasterCode = " & Master_Code & " and WEF <= " & KP_DateQry(VchDated) & "  order by wef desc ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        Do While rst2.EOF = False
            LoadTaxCategory.BasisIGST_ForVch = CDbl(rst2("IGSTTax").Value)
            LoadTaxCategory.BasisCGST_ForVch = CDbl(rst2("CGSTTax").Value)
            LoadTaxCategory.BasisSGST_ForVch = CDbl(rst2("SGSTTax").Value)

            i = i + 1
            rst2.MoveNext()
        Loop
        rst2.Close()
        rstTmp = Nothing
        On Error GoTo L0
L0:
    End Function

    ''' <summary>
    ''' Loads a sale/purchase type from Master1 and then its rows from MasterSTPTMultiTax. If the
    ''' code has no Master1 row, the header fields stay at their defaults, but the multi-tax rows
    ''' are still loaded.
    ''' </summary>
    Public Function LoadSaleTypeMaster(ByVal Master_Code As Long, Optional ByVal TaxPer As Long = 0) As udtMasterSalePurchaseType
        Dim rst2 As Recordset
        Dim i As Integer

        rst2 = New ADODB.Recordset
        rst2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        If rst2.State = 1 Then rst2.Close()
        rst2.Open("SELECT * FROM Master1 where Code = " & Master_Code & " ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        If rst2.RecordCount > 0 Then
            LoadSaleTypeMaster.MasterCode = Master_Code
            LoadSaleTypeMaster.Name = rst2("Name").Value
            LoadSaleTypeMaster.AccInfo = (rst2("V1").Value)
            LoadSaleTypeMaster.GoodsAcc = (rst2("V2").Value)
            LoadSaleTypeMaster.ServiceAcc = (rst2("V3").Value)
            LoadSaleTypeMaster.TaxType = (rst2("V4").Value)
            LoadSaleTypeMaster.Region = (rst2("V5").Value)
            LoadSaleTypeMaster.TypeTrans = (rst2("V6").Value)
            LoadSaleTypeMaster.TaxRate = (rst2("V7").Value)
            LoadSaleTypeMaster.CGST = (rst2("V8").Value)
            LoadSaleTypeMaster.SGST = (rst2("V9").Value)
            LoadSaleTypeMaster.IGST = (rst2("V10").Value)
            LoadSaleTypeMaster.Cess = (rst2("V11").Value)
            LoadSaleTypeMaster.AdCess = (rst2("V12").Value)
            LoadSaleTypeMaster.TaxAccCess = rst2("V19").Value
            LoadSaleTypeMaster.TaxAccAddcess = rst2("V20").Value
            LoadSaleTypeMaster.SaleECom = (rst2("B1").Value)
            LoadSaleTypeMaster.PortalName = (rst2("V13").Value)

            LoadSaleTypeMaster.CalMRP = IIf(IsDBNull(rst2("B2").Value), 0, rst2("B2").Value)
            ' A NULL V14 gives CalTaxOn the value 2, unlike the other nullable columns here, which
            ' fall back to 0, False or an empty string.
            LoadSaleTypeMaster.CalTaxOn = IIf(IsDBNull(rst2("V14").Value), 2, rst2("V14").Value)
            LoadSaleTypeMaster.TaxMRPMode = IIf(IsDBNull(rst2("V15").Value), 0, rst2("V15").Value)

            LoadSaleTypeMaster.TaxInclu = IIf(IsDBNull(rst2("B3").Value), 0, rst2("B3").Value)
            LoadSaleTypeMaster.HideTaxRate = IIf(IsDBNull(rst2("B4").Value), False, rst2("B4").Value)
            LoadSaleTypeMaster.AdjTaxInSale = IIf(IsDBNull(rst2("B5").Value), False, rst2("B5").Value)
            LoadSaleTypeMaster.SkipGST = IIf(IsDBNull(rst2("B6").Value), 0, rst2("B6").Value)

            LoadSaleTypeMaster.TaxAccCGST = rst2("V16").Value
            LoadSaleTypeMaster.TaxAccSGST = rst2("V17").Value
            LoadSaleTypeMaster.TaxAccIGST = rst2("V18").Value

            LoadSaleTypeMaster.InvHeading = IIf(IsDBNull(rst2("T1").Value), "", rst2("T1").Value)
            LoadSaleTypeMaster.InvDescription = IIf(IsDBNull(rst2("T2").Value), "", rst2("T2").Value)

        End If

        rst2.Close()


        ' A positive TaxPer limits the multi-tax rows to that rate. Zero or a negative value
        ' returns every row for the master. TaxPer is a Long, so only whole-number rates can be
        ' matched.
        If TaxPer > 0 Then
            If rst2.State = 1 Then rst2.Close()
            rst2.Open("SELECT *  FROM MasterSTPTMultiTax where TaxPer = " & TaxPer & " and  MasterCode = " & Master_Code & " ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        Else
            If rst2.State = 1 Then rst2.Close()
            rst2.Open("SELECT *  FROM MasterSTPTMultiTax where   MasterCode = " & Master_Code & " ", KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        End If

        i = 0
        ' The array is sized to RecordCount, so there is always one spare trailing element. With
        ' no rows, it still holds a single element with default values.
        ReDim LoadSaleTypeMaster.stptMultitax(rst2.RecordCount)
        Do While rst2.EOF = False
            LoadSaleTypeMaster.stptMultitax(i).SrNo = rst2("SrNo").Value
            LoadSaleTypeMaster.stptMultitax(i).Taxtype = rst2("Taxtype").Value
            LoadSaleTypeMaster.stptMultitax(i).CGSTPer = rst2("CGSTPer").Value
            LoadSaleTypeMaster.stptMultitax(i).SGSTPer = rst2("SGSTPer").Value
            LoadSaleTypeMaster.stptMultitax(i).IGSTPer = rst2("IGSTPer").Value
            LoadSaleTypeMaster.stptMultitax(i).Type = rst2("Type").Value
            LoadSaleTypeMaster.stptMultitax(i).SaleAcc = rst2("SaleAcc").Value
            LoadSaleTypeMaster.stptMultitax(i).CGSTAcc = rst2("CGSTAcc").Value
            LoadSaleTypeMaster.stptMultitax(i).SGSTAcc = rst2("SGSTAcc").Value
            LoadSaleTypeMaster.stptMultitax(i).IGSTAcc = rst2("IGSTAcc").Value
            i = i + 1
            rst2.MoveNext()
        Loop
        rst2.Close()
        On Error GoTo L0
L0:
    End Function
    ''' <summary>
    ''' Finds the most recent voucher (highest vchcode) with the given type, party and number,
    ''' formats its date, and sums its GST amounts. Response starts as "NOVchFound" and becomes
    ''' "VchFound" only when the header row exists.
    ''' </summary>
    Public Function GetPurchaseVch_Details(ByVal MasterVchType As Integer, ByVal Partycode As Long, ByVal VchNo As String, Optional ByRef DDMMType As Integer = 0, Optional ByRef DDMMSeprator As Integer = 0) As udtPurchaseVch_Details
        GetPurchaseVch_Details.Response = "NOVchFound"

        Dim rstMain As Recordset
        Dim strSQL As String
        Dim KD_Date As Date

        rstMain = New ADODB.Recordset
        rstMain.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ' The voucher number has its quotes doubled because it is the only string placed inside
        ' quotes in this SQL. The subquery turns the code in v3 into the type's name.
        strSQL = "Select top 1 dated , vchcode,v23 ,v24, (select Name from master1 where code = tran1.v3) as stptName" & _
                "  from tran1 where v1 = " & Partycode & " and [VchType] = " & MasterVchType & " " & _
                " and VchNo = '" & Replace(VchNo, "'", "''") & "' " & _
                " order by vchcode desc"


        If rstMain.State = 1 Then rstMain.Close()
        rstMain.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rstMain.RecordCount > 0 Then
            GetPurchaseVch_Details.Response = "VchFound"
            ' Fields are read by position here, so the select list order matters: index 0 is dated
            ' and index 1 is vchcode.
            GetPurchaseVch_Details.VchCode = rstMain.Fields(1).Value
            GetPurchaseVch_Details.CurrencyCode = rstMain.Fields("v23").Value
            GetPurchaseVch_Details.CurrencyRate = rstMain.Fields("v24").Value
            GetPurchaseVch_Details.STPTType = rstMain.Fields("stptName").Value
            KD_Date = rstMain.Fields(0).Value

            'Date String getting
            If DDMMType = 0 And DDMMSeprator = 0 Then
                ' The separators are quoted in the format string so they print literally. Without
                ' the quotes, an unquoted / would be replaced by the culture's date separator.
                GetPurchaseVch_Details.DateString = CDate(KD_Date).ToString("dd'-'MM'-'yyyy")
            End If
            If DDMMType = 0 And DDMMSeprator = 1 Then
                GetPurchaseVch_Details.DateString = CDate(KD_Date).ToString("dd'/'MM'/'yyyy")
            End If
            If DDMMType = 0 And DDMMSeprator = 2 Then
                GetPurchaseVch_Details.DateString = CDate(KD_Date).ToString("dd'.'MM'.'yyyy")
            End If
            If DDMMType = 1 And DDMMSeprator = 0 Then
                GetPurchaseVch_Details.DateString = CDate(KD_Date).ToString("MM'-'dd'-'yyyy")
            End If
            If DDMMType = 1 And DDMMSeprator = 1 Then
                GetPurchaseVch_Details.DateString = CDate(KD_Date).ToString("MM'/'dd'/'yyyy")
            End If
            If DDMMType = 1 And DDMMSeprator = 2 Then
                GetPurchaseVch_Details.DateString = CDate(KD_Date).ToString("MM'.'dd'.'yyyy")
            End If
        End If
        ' VchCode stays at its default unless the header query found a row, so the summary query
        ' runs only for a found voucher.
        If GetPurchaseVch_Details.VchCode > 0 Then
            strSQL = "Select sum(taxamt) as tax , sum(IGSTAmt) as IGST , sum(CGSTAmt) as CGST , sum(SGSTAmt) as SGST " & _
                    " from GSTSummary where vchcode =  " & GetPurchaseVch_Details.VchCode

            If rstMain.State = 1 Then rstMain.Close()
            rstMain.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            ' An aggregate query returns one row even when no GSTSummary rows match, but the sums
            ' are then NULL. The IsDBNull checks leave the amounts at zero in that case.
            If rstMain.RecordCount > 0 Then
                ' VchTaxableAmt is filled from the summed taxamt column.
                If Not IsDBNull(rstMain.Fields(0).Value) Then GetPurchaseVch_Details.VchTaxableAmt = CDbl(rstMain.Fields(0).Value)
                If Not IsDBNull(rstMain.Fields(1).Value) Then GetPurchaseVch_Details.IGSTAmt = CDbl(rstMain.Fields(1).Value)
                If Not IsDBNull(rstMain.Fields(2).Value) Then GetPurchaseVch_Details.CGSTAmt = CDbl(rstMain.Fields(2).Value)
                If Not IsDBNull(rstMain.Fields(3).Value) Then GetPurchaseVch_Details.SGSTAmt = rstMain.Fields(3).Value
            End If

        End If
    End Function
    ''' <summary>
    ''' Returns header settings from the most recent voucher (highest vchcode) of the given type,
    ''' for any party, so a new voucher can start with the previous one's choices.
    ''' </summary>
    Public Function GetPreviousVchHeader_Details(ByVal MasterVchType As Integer) As udtTran_PreviousVchHeaderDetails
        GetPreviousVchHeader_Details.Response = "NOVchFound"

        Dim rstMain As Recordset
        Dim strSQL As String
        Dim KD_Date As Date

        rstMain = New ADODB.Recordset
        rstMain.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        ' The subqueries turn codes into names: v3 into the sale/purchase type, v1 and v38 into
        ' the two parties, and v2 into the material centre. Each name is NULL when its code has no
        ' Master1 row.
        strSQL = "Select top 1 dated , vchcode,v23 ,v24,v25,v31,v33,v32,v34,MatIssRecType,Type,RecType,AdjRecType, (select Name from master1 where code = tran1.v3) as stptName," & _
            " (select Name from master1 where code = tran1.v1) as PartyName, (select Name from master1 where code = tran1.v38) as PartyName2, (select Name from master1 where code = tran1.v2) as MCName" & _
            "  from tran1 where  [VchType] = " & MasterVchType & "  " & _
            "  order by vchcode desc"


        If rstMain.State = 1 Then rstMain.Close()
        rstMain.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        If rstMain.RecordCount > 0 Then
            GetPreviousVchHeader_Details.Response = "VchFound"

            ' Only the looked-up names are guarded against NULL. The price-list, type and currency
            ' fields below are assigned directly from their columns.
            If Not IsDBNull(rstMain.Fields("stptName").Value) Then GetPreviousVchHeader_Details.SalePurTypeName = rstMain.Fields("stptName").Value
            If Not IsDBNull(rstMain.Fields("PartyName").Value) Then GetPreviousVchHeader_Details.PartyName = rstMain.Fields("PartyName").Value
            If Not IsDBNull(rstMain.Fields("PartyName2").Value) Then GetPreviousVchHeader_Details.PartyName2 = rstMain.Fields("PartyName2").Value
            If Not IsDBNull(rstMain.Fields("MCName").Value) Then GetPreviousVchHeader_Details.MatCentName = rstMain.Fields("MCName").Value

            GetPreviousVchHeader_Details.ItemMultiPriceLst = rstMain.Fields("v25").Value
            GetPreviousVchHeader_Details.ParameterPriceLst = rstMain.Fields("v34").Value

            GetPreviousVchHeader_Details.ItemSrnoPriceLst = rstMain.Fields("v31").Value
            GetPreviousVchHeader_Details.BatchPriceLst = rstMain.Fields("v33").Value
            GetPreviousVchHeader_Details.MRPWisePriceLst = rstMain.Fields("v32").Value
            GetPreviousVchHeader_Details.MatIssRecType = rstMain.Fields("MatIssRecType").Value
            GetPreviousVchHeader_Details.Type = rstMain.Fields("Type").Value

            GetPreviousVchHeader_Details.Rectype = rstMain.Fields("RecType").Value
            GetPreviousVchHeader_Details.RectypeAdjustID = rstMain.Fields("AdjRecType").Value

            GetPreviousVchHeader_Details.CurrencyCode = rstMain.Fields("v23").Value
            GetPreviousVchHeader_Details.CurrencyRate = rstMain.Fields("v24").Value

            KD_Date = rstMain.Fields(0).Value
        End If
    End Function
End Class
