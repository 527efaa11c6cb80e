' Turns a voucher type number plus its mode and type text into a pair of record-type IDs, and
' declares the two numbered constant sets that this lookup uses. GetVchRectypeID joins the three
' inputs into one text key and runs it through a single Select Case, which fills a udtRectypeID
' with one ID for the new record and one for the record it is adjusted against. The voucher-type
' constants (SALE, PURCHASE, MATERIAL_ISSUE and the rest) only supply the key's numeric prefix,
' while only RecTypeID_ constants are ever placed in the result. The function keeps no state
' between calls, so calls may come in any order.
Namespace BusyToDollar
Module TranModule
    ''' <summary>
    ''' Pair of record-type IDs returned by GetVchRectypeID. It is a value type, so the caller gets
    ''' its own copy, and a fresh instance has both fields at zero.
    ''' </summary>
    Public Structure udtRectypeID
        ''' <summary>
        ''' Set from the mode text: the ID for the voucher's own type and mode, such as
        ''' RecTypeID_SaleOrd_FixMode for a fixed-mode sale order whatever it is raised against.
        ''' </summary>
        Dim newRectypeID As Integer
        ''' <summary>
        ''' For Direct keys this nearly always equals newRectypeID; for Against keys it takes the ID
        ''' of the document named in the type text (quote, order, challan, indent and so on).
        ''' </summary>
        Dim AdjRectypeID As Integer
    End Structure

    ''' <summary>
    ''' Builds a key from Vchtype, Mode and Type, picks the single Case whose text equals it, and
    ''' returns the IDs set there. Mode and Type default to empty, so a call with only Vchtype gives
    ''' a key of bare digits such as "12", which no Case matches, and the result is 0 and 0.
    ''' </summary>
    Public Function GetVchRectypeID(ByVal Vchtype As Long, Optional ByVal Mode As String = "", Optional ByVal Type As String = "") As udtRectypeID
        ' No separator is placed between the parts, so each Case string is the type number
        ' followed by the two texts run together. Example: SALE_ORDER (12), "Fixed Mode", "Against
        ' Quote" gives "12Fixed ModeAgainst Quote".
        Dim strvchmode As String = CStr(Vchtype) & Mode & Type
        ' Not assigned before the Select, so any key with no matching Case leaves both fields at
        ' zero. No RecTypeID_ constant is zero, so zero in either field marks an unmatched key.
        Dim vchmode As udtRectypeID

        ' For this one type text, the key drops the mode when the voucher type is the literal 11
        ' or 6, the current values of MATERIAL_ISSUE and PRODUCTION. If either constant changes,
        ' these literals do not follow it. The And evaluates both sides, which is harmless here
        ' because neither side has side effects.
        If Type = "Against Open Work Order" And (Vchtype = 11 Or Vchtype = 6) Then
            ' Example: Vchtype 11 with any mode and "Against Open Work Order" gives "11Against
            ' Open Work Order", the mode-less key matched in the MATERIAL_ISSUE section.
            strvchmode = CStr(Vchtype) & Type
        End If
        ' Matching is on whole text, so the wording and spacing of Mode and Type must equal the
        ' Case strings exactly. Each Case is built with CStr of a named constant, so the keys
        ' follow those constants if they change. All Case strings are distinct, so their order
        ' within the Select does not change the result.
        Select Case (strvchmode)

            '----------------INVOICE----------------'
            'SALES QUOTATION
            Case CStr(SALE_QUOTATION) & "Fixed ModeDirect"
                ' Direct keys like this set both fields to the same ID. Example: "26Fixed
                ' ModeDirect" returns 1 and 1.
                vchmode.newRectypeID = RecTypeID_SaleQuo_FixMode
                vchmode.AdjRectypeID = RecTypeID_SaleQuo_FixMode
            'SALE ORDER
            Case CStr(SALE_ORDER) & "Fixed ModeDirect"
                ' The two fields are written in either order across these Cases; the order of the
                ' assignments has no effect.
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_FixMode
                vchmode.newRectypeID = RecTypeID_SaleOrd_FixMode
            Case CStr(SALE_ORDER) & "Fixed ModeAgainst Quote"
                ' Traced: "12Fixed ModeAgainst Quote" returns AdjRectypeID 1 (fixed-mode sale
                ' quotation) and newRectypeID 3 (fixed-mode sale order).
                vchmode.AdjRectypeID = RecTypeID_SaleQuo_FixMode
                vchmode.newRectypeID = RecTypeID_SaleOrd_FixMode
            Case CStr(SALE_ORDER) & "Open ModeAgainst Quote"
                vchmode.AdjRectypeID = RecTypeID_SaleQuo_FixMode
                ' The mode picks the new ID and the type picks the adjust ID on their own: open
                ' mode gives 5 and "Against Quote" gives 1.
                vchmode.newRectypeID = RecTypeID_SaleOrd_OpenMode
            Case CStr(SALE_ORDER) & "Open ModeDirect"
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_OpenMode
                vchmode.newRectypeID = RecTypeID_SaleOrd_OpenMode

            Case CStr(SALE_QUOTATION) & "Open ModeDirect"
                vchmode.newRectypeID = RecTypeID_SaleQuo_OpenMode
                vchmode.AdjRectypeID = RecTypeID_SaleQuo_OpenMode
            Case CStr(SALE_ORDER) & "Job OrderDirect"
                ' Sale order in Job Order mode: 4 for both fields when direct.
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_JobOrder
                vchmode.newRectypeID = RecTypeID_SaleOrd_JobOrder
            Case CStr(SALE_ORDER) & "Job OrderAgainst Quote"
                ' A job order raised against a quote adjusts against the fixed-mode quotation ID
                ' 1, the same as the other sale order modes.
                vchmode.AdjRectypeID = RecTypeID_SaleQuo_FixMode
                vchmode.newRectypeID = RecTypeID_SaleOrd_JobOrder
            Case CStr(SALE_ORDER) & "Job OrderAgainst Open Quote"
                ' "Open Quote" in the type text picks the open-mode quotation ID 2 in place of 1.
                vchmode.AdjRectypeID = RecTypeID_SaleQuo_OpenMode
                vchmode.newRectypeID = RecTypeID_SaleOrd_JobOrder
            Case CStr(SALE_ORDER) & "Fixed ModeAgainst Open Quote"
                vchmode.AdjRectypeID = RecTypeID_SaleQuo_OpenMode
                vchmode.newRectypeID = RecTypeID_SaleOrd_FixMode
            Case CStr(SALE_ORDER) & "Open ModeAgainst Open Quote"
                vchmode.AdjRectypeID = RecTypeID_SaleQuo_OpenMode
                vchmode.newRectypeID = RecTypeID_SaleOrd_OpenMode

            'PURCHASE QUOTATION
            Case CStr(PURCHASE_QUOTATION) & "Fixed ModeDirect"
                ' The purchase side repeats the sale pattern with its own IDs: quotation 16 and
                ' 17, order 18, 20 and 21.
                vchmode.newRectypeID = RecTypeID_PurQuo_FixMode
                vchmode.AdjRectypeID = RecTypeID_PurQuo_FixMode
            'PURCHASE ORDER
            Case CStr(PURCHASE_ORDER) & "Fixed ModeDirect"
                ' Keys here start with "13", the PURCHASE_ORDER number.
                vchmode.AdjRectypeID = RecTypeID_PurOrd_FixMode
                vchmode.newRectypeID = RecTypeID_PurOrd_FixMode
            Case CStr(PURCHASE_ORDER) & "Fixed ModeAgainst Quote"
                vchmode.AdjRectypeID = RecTypeID_PurQuo_FixMode
                vchmode.newRectypeID = RecTypeID_PurOrd_FixMode
            Case CStr(PURCHASE_ORDER) & "Fixed ModeAgainst Requisition"
                ' Against Requisition adjusts against RecTypeID_Indent_PurchaseRequisitions, 38,
                ' an ID that is also the new ID of an INDENT Purchase Requisitions entry.
                vchmode.AdjRectypeID = RecTypeID_Indent_PurchaseRequisitions
                vchmode.newRectypeID = RecTypeID_PurOrd_FixMode
            Case CStr(PURCHASE_ORDER) & "Open ModeAgainst Requisition"
                vchmode.AdjRectypeID = RecTypeID_Indent_PurchaseRequisitions
                vchmode.newRectypeID = RecTypeID_PurOrd_OpenMode
            Case CStr(PURCHASE_ORDER) & "Open ModeAgainst Quote"
                vchmode.AdjRectypeID = RecTypeID_PurQuo_FixMode
                vchmode.newRectypeID = RecTypeID_PurOrd_OpenMode
            Case CStr(PURCHASE_ORDER) & "Open ModeDirect"
                vchmode.AdjRectypeID = RecTypeID_PurOrd_OpenMode
                vchmode.newRectypeID = RecTypeID_PurOrd_OpenMode
            Case CStr(PURCHASE_ORDER) & "Job OrderDirect"
                vchmode.AdjRectypeID = RecTypeID_PurOrd_JobOrder
                vchmode.newRectypeID = RecTypeID_PurOrd_JobOrder
            Case CStr(PURCHASE_ORDER) & "Job OrderAgainst Quote"
                ' Job-order purchase orders against a quote adjust against 16, and against an open
                ' quote against 17.
                vchmode.AdjRectypeID = RecTypeID_PurQuo_FixMode
                vchmode.newRectypeID = RecTypeID_PurOrd_JobOrder
            Case CStr(PURCHASE_ORDER) & "Job OrderAgainst Open Quote"
                vchmode.AdjRectypeID = RecTypeID_PurQuo_OpenMode
                vchmode.newRectypeID = RecTypeID_PurOrd_JobOrder
            Case CStr(PURCHASE_ORDER) & "Fixed ModeAgainst Order"
                ' Traced: "13Fixed ModeAgainst Order" returns AdjRectypeID 3, the sale order
                ' fixed-mode ID, and newRectypeID 18.
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_FixMode
                vchmode.newRectypeID = RecTypeID_PurOrd_FixMode
            Case CStr(PURCHASE_ORDER) & "Fixed ModeAgainst Open Order"
                ' The open-order form gives adjust ID 5, the open-mode sale order.
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_OpenMode
                vchmode.newRectypeID = RecTypeID_PurOrd_FixMode

            Case CStr(PURCHASE_QUOTATION) & "Open ModeDirect"
                ' Open-mode purchase quotation, 17 for both fields, placed after the purchase
                ' order Cases; because the keys differ, its position does not matter.
                vchmode.newRectypeID = RecTypeID_PurQuo_OpenMode
                vchmode.AdjRectypeID = RecTypeID_PurQuo_OpenMode
            Case CStr(PURCHASE_ORDER) & "Fixed ModeAgainst Open Quote"
                ' Against Open Quote gives adjust ID 17 for both fixed and open purchase orders;
                ' only the new ID, 18 or 21, changes with the mode.
                vchmode.AdjRectypeID = RecTypeID_PurQuo_OpenMode
                vchmode.newRectypeID = RecTypeID_PurOrd_FixMode
            Case CStr(PURCHASE_ORDER) & "Open ModeAgainst Open Quote"
                vchmode.AdjRectypeID = RecTypeID_PurQuo_OpenMode
                vchmode.newRectypeID = RecTypeID_PurOrd_OpenMode

            'SALES
            Case CStr(SALE) & "Fixed ModeDirect"
                ' SALE keys start with "9"; every SALE Case sets newRectypeID to 14 and only the
                ' adjust ID varies.
                vchmode.newRectypeID = RecTypeID_Sales_FixMode
                vchmode.AdjRectypeID = RecTypeID_Sales_FixMode
            Case CStr(SALE) & "Fixed ModeAgainst Quote"
                ' Against Quote, Open Quote, Order and Open Order give adjust IDs 1, 2, 3 and 5.
                vchmode.AdjRectypeID = RecTypeID_SaleQuo_FixMode
                vchmode.newRectypeID = RecTypeID_Sales_FixMode
            Case CStr(SALE) & "Fixed ModeAgainst Open Quote"
                vchmode.AdjRectypeID = RecTypeID_SaleQuo_OpenMode
                vchmode.newRectypeID = RecTypeID_Sales_FixMode
            Case CStr(SALE) & "Fixed ModeAgainst Order"
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_FixMode
                vchmode.newRectypeID = RecTypeID_Sales_FixMode
            Case CStr(SALE) & "Fixed ModeAgainst Open Order"
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_OpenMode
                vchmode.newRectypeID = RecTypeID_Sales_FixMode
            Case CStr(SALE) & "Fixed ModeAgainst Challan"
                ' Against Challan gives adjust ID 8, the ID a MATERIAL_ISSUE "Sales ChallanDirect"
                ' entry gets as its new ID.
                vchmode.AdjRectypeID = RecTypeID_Del_SaleChallan
                vchmode.newRectypeID = RecTypeID_Sales_FixMode
            Case CStr(SALE) & "Issued after Job WorkAgainst Job Work"
                ' This key carries a mode other than "Fixed Mode": "9Issued after Job WorkAgainst
                ' Job Work" returns adjust 28 and new 14.
                vchmode.AdjRectypeID = RecTypeID_MRN_RecForJobWork
                vchmode.newRectypeID = RecTypeID_Sales_FixMode
            Case CStr(SALE) & "Fixed ModeAgainst Job Work"
                ' The same "Against Job Work" type with "Fixed Mode" adjusts against 12, not 28,
                ' so the mode text changes the adjust ID here.
                vchmode.AdjRectypeID = RecTypeID_Del_AfterJobWork
                vchmode.newRectypeID = RecTypeID_Sales_FixMode
            Case CStr(SALE) & "Fixed ModeAgainst Packing"
                ' Against Packing adjusts against 55, the new ID of a PACKING_LIST fixed-mode
                ' entry.
                vchmode.AdjRectypeID = RecTypeID_PackList_FixedModeDirect
                vchmode.newRectypeID = RecTypeID_Sales_FixMode
                'PURCHASE
            Case CStr(PURCHASE) & "Fixed ModeDirect"
                ' PURCHASE keys start with "2"; every PURCHASE Case gives newRectypeID 32.
                vchmode.newRectypeID = RecTypeID_Pur_FixMode
                vchmode.AdjRectypeID = RecTypeID_Pur_FixMode
            Case CStr(PURCHASE) & "Fixed ModeAgainst Quote"
                ' Adjust IDs follow the sale side shape on purchase IDs: quote 16, open quote 17,
                ' order 18, open order 21.
                vchmode.AdjRectypeID = RecTypeID_PurQuo_FixMode
                vchmode.newRectypeID = RecTypeID_Pur_FixMode
            Case CStr(PURCHASE) & "Fixed ModeAgainst Open Quote"
                vchmode.AdjRectypeID = RecTypeID_PurQuo_OpenMode
                vchmode.newRectypeID = RecTypeID_Pur_FixMode
            Case CStr(PURCHASE) & "Fixed ModeAgainst Order"
                vchmode.AdjRectypeID = RecTypeID_PurOrd_FixMode
                vchmode.newRectypeID = RecTypeID_Pur_FixMode
            Case CStr(PURCHASE) & "Fixed ModeAgainst Open Order"
                vchmode.AdjRectypeID = RecTypeID_PurOrd_OpenMode
                vchmode.newRectypeID = RecTypeID_Pur_FixMode
            Case CStr(PURCHASE) & "Fixed ModeAgainst Requisition"
                ' Requisition gives 38; challan gives 25, the ID of a MATERIAL_RECEIPT purchase
                ' challan.
                vchmode.AdjRectypeID = RecTypeID_Indent_PurchaseRequisitions
                vchmode.newRectypeID = RecTypeID_Pur_FixMode
            Case CStr(PURCHASE) & "Fixed ModeAgainst Challan"
                vchmode.AdjRectypeID = RecTypeID_MRN_PurChallan
                vchmode.newRectypeID = RecTypeID_Pur_FixMode
            Case CStr(PURCHASE) & "Fixed ModeAgainst Job Work"
                ' This key and the "Received after Job Work" key below both give the pair 29 and
                ' 32.
                vchmode.AdjRectypeID = RecTypeID_MRN_RecAfterJobWork 'MRN After Job Issue
                vchmode.newRectypeID = RecTypeID_Pur_FixMode
            Case CStr(PURCHASE) & "Received after Job WorkAgainst Job Work"
                vchmode.AdjRectypeID = RecTypeID_MRN_RecAfterJobWork 'MRN After Job Issue
                vchmode.newRectypeID = RecTypeID_Pur_FixMode
                'MATERIAL ISSUE(RGP)
            Case CStr(MATERIAL_ISSUE) & "RGP - Returnable GoodsDirect"
                ' MATERIAL_ISSUE keys start with "11" and use the mode text to name the kind of
                ' issue.
                vchmode.AdjRectypeID = RecTypeID_Del_RGP
                vchmode.newRectypeID = RecTypeID_Del_RGP
            Case CStr(MATERIAL_ISSUE) & "RGP - Returnable GoodsAgainst RGP In"
                ' Against RGP In adjusts against 23, the new ID of a MATERIAL_RECEIPT RGP entry.
                vchmode.AdjRectypeID = RecTypeID_MRN_RGP
                vchmode.newRectypeID = RecTypeID_Del_RGP
                'MATERIAL ISSUE(NRGP)
            Case CStr(MATERIAL_ISSUE) & "NRGP - Non Returnable GoodsDirect"
                vchmode.AdjRectypeID = RecTypeID_Del_NRGP
                vchmode.newRectypeID = RecTypeID_Del_NRGP
            Case CStr(MATERIAL_ISSUE) & "Issued for Job WorkAgainst Work Order"
                ' Against Work Order adjusts against 41, the ID of a WORK_ORDER fixed-mode entry,
                ' while the new ID is the NRGP issue ID 7.
                vchmode.AdjRectypeID = RecTypeID_JobCard_FixMode
                vchmode.newRectypeID = RecTypeID_Del_NRGP
            Case CStr(MATERIAL_ISSUE) & "Sales ChallanDirect"
                ' Sales challan issues use 8 as the new ID; the Against variants below reuse the
                ' sale quote and order IDs 1, 2, 3 and 5 as adjust IDs.
                vchmode.AdjRectypeID = RecTypeID_Del_SaleChallan
                vchmode.newRectypeID = RecTypeID_Del_SaleChallan
            Case CStr(MATERIAL_ISSUE) & "Sales ChallanAgainst Quote"
                vchmode.AdjRectypeID = RecTypeID_SaleQuo_FixMode
                vchmode.newRectypeID = RecTypeID_Del_SaleChallan
            Case CStr(MATERIAL_ISSUE) & "Sales ChallanAgainst Open Quote"
                vchmode.AdjRectypeID = RecTypeID_SaleQuo_OpenMode
                vchmode.newRectypeID = RecTypeID_Del_SaleChallan
            Case CStr(MATERIAL_ISSUE) & "Sales ChallanAgainst Order"
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_FixMode
                vchmode.newRectypeID = RecTypeID_Del_SaleChallan
            Case CStr(MATERIAL_ISSUE) & "Sales ChallanAgainst Open Order"
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_OpenMode
                vchmode.newRectypeID = RecTypeID_Del_SaleChallan
            Case CStr(MATERIAL_ISSUE) & "Challan ReversalDirect"
                ' Challan reversal on the issue side is 9; against a challan it adjusts against
                ' 25, the purchase challan receipt ID.
                vchmode.AdjRectypeID = RecTypeID_Del_ChallanReversal
                vchmode.newRectypeID = RecTypeID_Del_ChallanReversal
            Case CStr(MATERIAL_ISSUE) & "Challan ReversalAgainst Challan"
                vchmode.AdjRectypeID = RecTypeID_MRN_PurChallan
                vchmode.newRectypeID = RecTypeID_Del_ChallanReversal
            Case CStr(MATERIAL_ISSUE) & "Purchase Return ChallanDirect"
                ' Purchase return challan, 10 for both; PURCHASE_RETURN "Against Challan" adjusts
                ' against this ID.
                vchmode.AdjRectypeID = RecTypeID_Del_PurReturnChallan
                vchmode.newRectypeID = RecTypeID_Del_PurReturnChallan
            Case CStr(MATERIAL_ISSUE) & "Issued for Job WorkDirect"
                ' Issued for Job Work is 11 direct, and against a job order it adjusts against 20,
                ' the purchase order job-order ID.
                vchmode.AdjRectypeID = RecTypeID_Del_ForJobWork
                vchmode.newRectypeID = RecTypeID_Del_ForJobWork
            Case CStr(MATERIAL_ISSUE) & "Issued for Job WorkAgainst Job Order"
                vchmode.AdjRectypeID = RecTypeID_PurOrd_JobOrder
                vchmode.newRectypeID = RecTypeID_Del_ForJobWork
            Case CStr(MATERIAL_ISSUE) & "Issued after Job WorkDirect"
                ' Issued after Job Work is 12 direct; against a job order it adjusts against 4,
                ' the sale order job-order ID, and against job work against 28.
                vchmode.AdjRectypeID = RecTypeID_Del_AfterJobWork
                vchmode.newRectypeID = RecTypeID_Del_AfterJobWork
            Case CStr(MATERIAL_ISSUE) & "Issued after Job WorkAgainst Job Order"
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_JobOrder
                vchmode.newRectypeID = RecTypeID_Del_AfterJobWork
            Case CStr(MATERIAL_ISSUE) & "Issued after Job WorkAgainst Job Work"
                vchmode.AdjRectypeID = RecTypeID_MRN_RecForJobWork
                vchmode.newRectypeID = RecTypeID_Del_AfterJobWork
            Case CStr(MATERIAL_ISSUE) & "RGP - Returnable GoodsAgainst Open Work Order"
                ' Both of these mode-carrying Open Work Order keys give adjust 50 and new 6.
                vchmode.AdjRectypeID = RecTypeID_StkTransfer_JobIssueDirect
                vchmode.newRectypeID = RecTypeID_Del_RGP
            Case CStr(MATERIAL_ISSUE) & "Issued after Job WorkAgainst Open Work Order"
                vchmode.AdjRectypeID = RecTypeID_StkTransfer_JobIssueDirect
                vchmode.newRectypeID = RecTypeID_Del_RGP
            Case CStr(MATERIAL_ISSUE) & "Against Open Work Order"
                ' The mode-less key made when Type is "Against Open Work Order" and Vchtype is 11.
                ' Traced: "11Against Open Work Order" returns adjust 50 and new 6.
                vchmode.AdjRectypeID = RecTypeID_StkTransfer_JobIssueDirect
                vchmode.newRectypeID = RecTypeID_Del_RGP

                'MATERIAL RECEIPT
            Case CStr(MATERIAL_RECEIPT) & "RGP - Returnable GoodsDirect"
                ' MATERIAL_RECEIPT keys start with "4". RGP receipt is 23, and against RGP Out it
                ' adjusts against 6, the RGP issue ID.
                vchmode.AdjRectypeID = RecTypeID_MRN_RGP
                vchmode.newRectypeID = RecTypeID_MRN_RGP
            Case CStr(MATERIAL_RECEIPT) & "RGP - Returnable GoodsAgainst RGP Out"
                vchmode.AdjRectypeID = RecTypeID_Del_RGP
                vchmode.newRectypeID = RecTypeID_MRN_RGP
            Case CStr(MATERIAL_RECEIPT) & "NRGP - Non Returnable GoodsDirect"
                ' NRGP receipt uses 24 for both fields.
                vchmode.AdjRectypeID = RecTypeID_MRN_NRGP
                vchmode.newRectypeID = RecTypeID_MRN_NRGP
            Case CStr(MATERIAL_RECEIPT) & "Received after Job WorkAgainst Work Order"
                ' Against Work Order adjusts against 41 with new ID 29. The trailing note names
                ' this as the after-job-issue receipt.
                vchmode.AdjRectypeID = RecTypeID_JobCard_FixMode
                vchmode.newRectypeID = RecTypeID_MRN_RecAfterJobWork 'MRN After Job Issue
            Case CStr(MATERIAL_RECEIPT) & "Purchase ChallanDirect"
                ' Purchase challan receipt is 25; its Against variants adjust against quote 16,
                ' open quote 17, order 18, open order 21 and requisition 38.
                vchmode.AdjRectypeID = RecTypeID_MRN_PurChallan
                vchmode.newRectypeID = RecTypeID_MRN_PurChallan
            Case CStr(MATERIAL_RECEIPT) & "Purchase ChallanAgainst Quote"
                vchmode.AdjRectypeID = RecTypeID_PurQuo_FixMode
                vchmode.newRectypeID = RecTypeID_MRN_PurChallan
            Case CStr(MATERIAL_RECEIPT) & "Purchase ChallanAgainst Open Quote"
                vchmode.AdjRectypeID = RecTypeID_PurQuo_OpenMode
                vchmode.newRectypeID = RecTypeID_MRN_PurChallan
            Case CStr(MATERIAL_RECEIPT) & "Purchase ChallanAgainst Order"
                vchmode.AdjRectypeID = RecTypeID_PurOrd_FixMode
                vchmode.newRectypeID = RecTypeID_MRN_PurChallan
            Case CStr(MATERIAL_RECEIPT) & "Purchase ChallanAgainst Open Order"
                vchmode.AdjRectypeID = RecTypeID_PurOrd_OpenMode
                vchmode.newRectypeID = RecTypeID_MRN_PurChallan
            Case CStr(MATERIAL_RECEIPT) & "Purchase ChallanAgainst Requisition"
                vchmode.AdjRectypeID = RecTypeID_Indent_PurchaseRequisitions
                vchmode.newRectypeID = RecTypeID_MRN_PurChallan
            Case CStr(MATERIAL_RECEIPT) & "Received after Job WorkDirect"
                ' Received after Job Work is 29 direct.
                vchmode.AdjRectypeID = RecTypeID_MRN_RecAfterJobWork
                vchmode.newRectypeID = RecTypeID_MRN_RecAfterJobWork
            Case CStr(MATERIAL_RECEIPT) & "Received after Job WorkAgainst Job Work"
                ' Unlike most Against keys, this one gives 29 for both fields, the same pair as
                ' the Direct key above.
                vchmode.AdjRectypeID = RecTypeID_MRN_RecAfterJobWork
                vchmode.newRectypeID = RecTypeID_MRN_RecAfterJobWork
            Case CStr(MATERIAL_RECEIPT) & "Received after Job WorkAgainst Job Order"
                ' Against Job Order adjusts against 11, the ID of an "Issued for Job WorkDirect"
                ' issue.
                vchmode.AdjRectypeID = RecTypeID_Del_ForJobWork
                vchmode.newRectypeID = RecTypeID_MRN_RecAfterJobWork
            Case CStr(MATERIAL_RECEIPT) & "Received for Job WorkDirect"
                ' Received for Job Work is 28 direct, and against a job order it adjusts against
                ' 4.
                vchmode.AdjRectypeID = RecTypeID_MRN_RecForJobWork
                vchmode.newRectypeID = RecTypeID_MRN_RecForJobWork
            Case CStr(MATERIAL_RECEIPT) & "Received for Job WorkAgainst Job Order"
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_JobOrder
                vchmode.newRectypeID = RecTypeID_MRN_RecForJobWork

            Case CStr(MATERIAL_RECEIPT) & "Challan ReversalDirect"
                ' A Direct key whose adjust ID, 8, differs from its new ID, 26. The Direct and
                ' "Against Challan" keys give the same pair.
                vchmode.AdjRectypeID = RecTypeID_Del_SaleChallan
                vchmode.newRectypeID = RecTypeID_MRN_ChallanReversal
            Case CStr(MATERIAL_RECEIPT) & "Challan ReversalAgainst Challan"
                vchmode.AdjRectypeID = RecTypeID_Del_SaleChallan
                vchmode.newRectypeID = RecTypeID_MRN_ChallanReversal
            Case CStr(MATERIAL_RECEIPT) & "Sales Return ChallanDirect"
                ' Sales return challan receipt, 27 for both; SALE_RETURN "Against Challan" adjusts
                ' against it.
                vchmode.AdjRectypeID = RecTypeID_MRN_SaleReturnChallan
                vchmode.newRectypeID = RecTypeID_MRN_SaleReturnChallan
                'SALE RETURN
            Case CStr(SALE_RETURN) & "Fixed ModeDirect"
                ' SALE_RETURN keys start with "3": new ID 15, adjust 15 direct or 27 against a
                ' challan.
                vchmode.newRectypeID = RecTypeID_SalesReturn_FixMode
                vchmode.AdjRectypeID = RecTypeID_SalesReturn_FixMode
            Case CStr(SALE_RETURN) & "Fixed ModeAgainst Challan"
                vchmode.AdjRectypeID = RecTypeID_MRN_SaleReturnChallan
                vchmode.newRectypeID = RecTypeID_SalesReturn_FixMode

                'PURCHASE RETURN
            Case CStr(PURCHASE_RETURN) & "Fixed ModeDirect"
                ' PURCHASE_RETURN keys start with "10": new ID 33, adjust 33 direct or 10 against
                ' a challan.
                vchmode.newRectypeID = RecTypeID_PurReturn_FixMode
                vchmode.AdjRectypeID = RecTypeID_PurReturn_FixMode
            Case CStr(PURCHASE_RETURN) & "Fixed ModeAgainst Challan"
                vchmode.AdjRectypeID = RecTypeID_Del_PurReturnChallan
                vchmode.newRectypeID = RecTypeID_PurReturn_FixMode
                'STOCK TRANSFER
            Case CStr(STOCK_TRANSFER) & "Fixed ModeDirect"
                ' STOCK_TRANSFER keys start with "5". Here newRectypeID is written first, which
                ' has no effect on the result.
                vchmode.newRectypeID = RecTypeID_StkTransfer_FixMode
                vchmode.AdjRectypeID = RecTypeID_StkTransfer_FixMode
            Case CStr(STOCK_TRANSFER) & "Fixed ModeAgainst Indent"
                vchmode.newRectypeID = RecTypeID_StkTransfer_FixMode
                ' Against Indent adjusts against 37, the INDENT in-house requisitions ID.
                vchmode.AdjRectypeID = RecTypeID_Indent_InHouseRequisitions
            Case CStr(STOCK_TRANSFER) & "Job IssueAgainst Indent"
                ' In Job Issue mode against an indent, the new ID is still the fixed-mode 34, not
                ' the job-issue ID 50.
                vchmode.newRectypeID = RecTypeID_StkTransfer_FixMode
                vchmode.AdjRectypeID = RecTypeID_Indent_InHouseRequisitions
            Case CStr(STOCK_TRANSFER) & "Fixed ModeAgainst Work Order"
                vchmode.newRectypeID = RecTypeID_StkTransfer_FixMode
                ' Against Work Order gives adjust 41; Order and Open Order give 3 and 5.
                vchmode.AdjRectypeID = RecTypeID_JobCard_FixMode
            Case CStr(STOCK_TRANSFER) & "Fixed ModeAgainst Order"
                vchmode.newRectypeID = RecTypeID_StkTransfer_FixMode
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_FixMode
            Case CStr(STOCK_TRANSFER) & "Fixed ModeAgainst Open Order"
                vchmode.newRectypeID = RecTypeID_StkTransfer_FixMode
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_OpenMode
            Case CStr(STOCK_TRANSFER) & "Job IssueDirect"
                ' Job Issue direct is 50, the ID that every "Against Open Work Order" key in this
                ' Select uses as its adjust ID.
                vchmode.newRectypeID = RecTypeID_StkTransfer_JobIssueDirect
                vchmode.AdjRectypeID = RecTypeID_StkTransfer_JobIssueDirect
            Case CStr(STOCK_TRANSFER) & "Job IssueAgainst Open Work Order"
                ' Against an open work order, the new ID becomes 51 and the adjust ID stays 50.
                vchmode.newRectypeID = RecTypeID_StkTransfer_JobIssueAgOpnJobCard
                vchmode.AdjRectypeID = RecTypeID_StkTransfer_JobIssueDirect
                'Stock Journal
            Case CStr(STOCK_JOURNAL) & "Fixed ModeDirect"
                ' STOCK_JOURNAL keys start with "8"; fixed mode is 35.
                vchmode.newRectypeID = RecTypeID_StkJournal_FixMode
                vchmode.AdjRectypeID = RecTypeID_StkJournal_FixMode
            Case CStr(STOCK_JOURNAL) & "Fixed ModeAgainst Production Order"
                vchmode.newRectypeID = RecTypeID_StkJournal_FixMode
                ' Against Production Order adjusts against 39, the INDENT production order ID.
                vchmode.AdjRectypeID = RecTypeID_Indent_ProductionOrder
            Case CStr(STOCK_JOURNAL) & "Fixed ModeAgainst Work Order"
                vchmode.newRectypeID = RecTypeID_StkJournal_FixMode
                vchmode.AdjRectypeID = RecTypeID_JobCard_FixMode
            Case CStr(STOCK_JOURNAL) & "Fixed ModeAgainst Open Work Order"
                ' Against an open work order, the new ID becomes 52 with adjust 50.
                vchmode.newRectypeID = RecTypeID_StkJournal_AgainstOpnJobCard
                vchmode.AdjRectypeID = RecTypeID_StkTransfer_JobIssueDirect
            Case CStr(STOCK_JOURNAL) & "Fixed ModeBundle Stk.Jrnl"
                ' The type text here has no "Against" or "Direct"; "8Fixed ModeBundle Stk.Jrnl"
                ' returns 35 for both fields, the same as direct.
                vchmode.newRectypeID = RecTypeID_StkJournal_FixMode
                vchmode.AdjRectypeID = RecTypeID_StkJournal_FixMode
                'PRODUCTION
            Case CStr(PRODUCTION) & "Fixed ModeDirect"
                ' PRODUCTION keys start with "6"; every PRODUCTION Case gives new ID 36.
                vchmode.newRectypeID = RecTypeID_Production_FixMode
                vchmode.AdjRectypeID = RecTypeID_Production_FixMode
            Case CStr(PRODUCTION) & "Fixed ModeAgainst Production Order"
                vchmode.newRectypeID = RecTypeID_Production_FixMode
                ' Adjust IDs are 39 for a production order, 41 for a work order, and 3 and 5 for
                ' an order and an open order.
                vchmode.AdjRectypeID = RecTypeID_Indent_ProductionOrder
            Case CStr(PRODUCTION) & "Fixed ModeAgainst Work Order"
                vchmode.newRectypeID = RecTypeID_Production_FixMode
                vchmode.AdjRectypeID = RecTypeID_JobCard_FixMode
            Case CStr(PRODUCTION) & "Fixed ModeAgainst Order"
                vchmode.newRectypeID = RecTypeID_Production_FixMode
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_FixMode
            Case CStr(PRODUCTION) & "Fixed ModeAgainst Open Order"
                vchmode.newRectypeID = RecTypeID_Production_FixMode
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_OpenMode

            Case CStr(INDENT) & "In-House RequisitionsDirect"
                ' INDENT keys start with "31"; the mode text names the kind of indent, with IDs
                ' 37, 38 and 39.
                vchmode.newRectypeID = RecTypeID_Indent_InHouseRequisitions
                vchmode.AdjRectypeID = RecTypeID_Indent_InHouseRequisitions
            Case CStr(INDENT) & "In-House RequisitionsAgainst Open Work Order"
                ' In-house requisitions against an open work order adjust against 50.
                vchmode.AdjRectypeID = RecTypeID_StkTransfer_JobIssueDirect
                vchmode.newRectypeID = RecTypeID_Indent_InHouseRequisitions
            Case CStr(INDENT) & "Purchase RequisitionsDirect"
                vchmode.newRectypeID = RecTypeID_Indent_PurchaseRequisitions
                vchmode.AdjRectypeID = RecTypeID_Indent_PurchaseRequisitions
            Case CStr(INDENT) & "Production OrderDirect"
                vchmode.newRectypeID = RecTypeID_Indent_ProductionOrder
                vchmode.AdjRectypeID = RecTypeID_Indent_ProductionOrder
            Case CStr(INDENT) & "Production OrderAgainst Order"
                ' Production orders raised against an order adjust against the sale order IDs 3 or
                ' 5.
                vchmode.newRectypeID = RecTypeID_Indent_ProductionOrder
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_FixMode
            Case CStr(INDENT) & "Production OrderAgainst Open Order"
                vchmode.newRectypeID = RecTypeID_Indent_ProductionOrder
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_OpenMode

                'JOB WORK TRANSFER
            Case CStr(JOB_WORK_TRANSFER) & "Fixed ModeDirect"
                ' JOB_WORK_TRANSFER keys start with "39", a voucher-type number that is not the
                ' same thing as RecTypeID 39.
                vchmode.newRectypeID = RecTypeID_JobWorkTransfer_FixMode
                vchmode.AdjRectypeID = RecTypeID_JobWorkTransfer_FixMode
            Case CStr(JOB_WORK_TRANSFER) & "Fixed ModeAgainst Job Order"
                ' Against Job Order still gives 40 for both fields, the same pair as Direct.
                vchmode.newRectypeID = RecTypeID_JobWorkTransfer_FixMode
                vchmode.AdjRectypeID = RecTypeID_JobWorkTransfer_FixMode
                'JOB CARD
            Case CStr(WORK_ORDER) & "Fixed ModeDirect"
                ' WORK_ORDER keys start with "30"; fixed mode gives 41 for both.
                vchmode.newRectypeID = RecTypeID_JobCard_FixMode
                vchmode.AdjRectypeID = RecTypeID_JobCard_FixMode
                'GATEPASS IN
            Case CStr(GATE_PASS_IN) & "Fixed ModeDirect"
                ' GATE_PASS_IN keys start with "28": 42 direct, and against an order the adjust ID
                ' is 18, the purchase order fixed-mode ID.
                vchmode.newRectypeID = RecTypeID_GatePassIN
                vchmode.AdjRectypeID = RecTypeID_GatePassIN
            Case CStr(GATE_PASS_IN) & "Fixed ModeAgainst Order"
                vchmode.newRectypeID = RecTypeID_GatePassIN
                vchmode.AdjRectypeID = RecTypeID_PurOrd_FixMode
                'GATEPASS OUT 
            Case CStr(GATE_PASS_OUT) & "Fixed ModeDirect"
                ' GATE_PASS_OUT keys start with "29", and the new ID is always 43.
                vchmode.newRectypeID = RecTypeID_GatePassOUT
                vchmode.AdjRectypeID = RecTypeID_GatePassOUT
            Case CStr(GATE_PASS_OUT) & "Fixed ModeSales"
                ' These type texts name the source document with no "Against": "29Fixed ModeSales"
                ' gives adjust 14, "Delivery Note" gives 6 and "Purchase Return" gives 33.
                vchmode.newRectypeID = RecTypeID_GatePassOUT
                vchmode.AdjRectypeID = RecTypeID_Sales_FixMode
            Case CStr(GATE_PASS_OUT) & "Fixed ModeDelivery Note"
                vchmode.newRectypeID = RecTypeID_GatePassOUT
                vchmode.AdjRectypeID = RecTypeID_Del_RGP
            Case CStr(GATE_PASS_OUT) & "Fixed ModePurchase Return"
                vchmode.newRectypeID = RecTypeID_GatePassOUT
                vchmode.AdjRectypeID = RecTypeID_PurReturn_FixMode

                'INTERNAL CHALLAN OUT
            Case CStr(INTERNAL_CHALLAN_OUT) & "Fixed ModeDirect"
                ' INTERNAL_CHALLAN_OUT keys start with "40": fixed mode gives 44 and Job Issue
                ' mode gives 45.
                vchmode.newRectypeID = RecTypeID_IntChallanOut_StkTransfer
                vchmode.AdjRectypeID = RecTypeID_IntChallanOut_StkTransfer
            Case CStr(INTERNAL_CHALLAN_OUT) & "Job IssueDirect"
                vchmode.newRectypeID = RecTypeID_IntChallanOut_Process
                vchmode.AdjRectypeID = RecTypeID_IntChallanOut_Process

            Case CStr(INTERNAL_CHALLAN_OUT) & "Fixed ModeConsumption"
                ' Consumption mode uses 48 for both fields.
                vchmode.newRectypeID = RecTypeID_IntChallanOut_Consumption
                vchmode.AdjRectypeID = RecTypeID_IntChallanOut_Consumption

            Case CStr(INTERNAL_CHALLAN_OUT) & "Fixed ModeAgainst Open Work Order"
                ' Against an open work order, the mode picks the new ID (44 fixed or 45 job issue)
                ' and the adjust ID is 50 in both.
                vchmode.AdjRectypeID = RecTypeID_StkTransfer_JobIssueDirect
                vchmode.newRectypeID = RecTypeID_IntChallanOut_StkTransfer
            Case CStr(INTERNAL_CHALLAN_OUT) & "Job IssueAgainst Open Work Order"
                vchmode.AdjRectypeID = RecTypeID_StkTransfer_JobIssueDirect
                vchmode.newRectypeID = RecTypeID_IntChallanOut_Process
            Case CStr(INTERNAL_CHALLAN_OUT) & "Fixed ModeAgainst Indent"
                ' Against an indent, the adjust ID is 37 for both modes, with new ID 44 or 45.
                vchmode.newRectypeID = RecTypeID_IntChallanOut_StkTransfer
                vchmode.AdjRectypeID = RecTypeID_Indent_InHouseRequisitions
            Case CStr(INTERNAL_CHALLAN_OUT) & "Job IssueAgainst Indent"
                vchmode.newRectypeID = RecTypeID_IntChallanOut_Process
                vchmode.AdjRectypeID = RecTypeID_Indent_InHouseRequisitions
                'INTERNAL CHALLAN IN
            Case CStr(INTERNAL_CHALLAN_IN) & "Fixed ModeAgainst Stock Transfer"
                ' INTERNAL_CHALLAN_IN keys start with "41" and have no Direct key. Each one
                ' adjusts against the matching challan-out ID: stock transfer 46 against 44, and
                ' process 47 against 45.
                vchmode.newRectypeID = RecTypeID_IntChallanIN_StkTransfer
                vchmode.AdjRectypeID = RecTypeID_IntChallanOut_StkTransfer
            Case CStr(INTERNAL_CHALLAN_IN) & "Fixed ModeAgainst Process Transfer"
                vchmode.newRectypeID = RecTypeID_IntChallanIN_Process
                vchmode.AdjRectypeID = RecTypeID_IntChallanOut_Process
            Case CStr(PSTK_VERIFICATION) & "Fixed ModeDirect"
                ' PSTK_VERIFICATION keys start with "36"; direct gives 49 for both.
                vchmode.newRectypeID = RecTypeID_PSTK_VERIFICATION
                vchmode.AdjRectypeID = RecTypeID_PSTK_VERIFICATION
            Case CStr(Job_Card_No) & "Fixed ModeDirect"
                ' Job_Card_No keys start with "42", and every such Case gives new ID 53.
                vchmode.newRectypeID = RecTypeID_JobCardDirect
                vchmode.AdjRectypeID = RecTypeID_JobCardDirect

            Case CStr(Job_Card_No) & "Fixed ModeAgainst Order"
                vchmode.newRectypeID = RecTypeID_JobCardDirect
                ' Adjust IDs are 3 against an order, 4 against a job order and 28 against job work
                ' in.
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_FixMode
            Case CStr(Job_Card_No) & "Fixed ModeAgainst Job Order"
                vchmode.newRectypeID = RecTypeID_JobCardDirect
                vchmode.AdjRectypeID = RecTypeID_SaleOrd_JobOrder
            Case CStr(Job_Card_No) & "Fixed ModeAgainst Job Work In"
                vchmode.newRectypeID = RecTypeID_JobCardDirect
                vchmode.AdjRectypeID = RecTypeID_MRN_RecForJobWork
            Case CStr(PACKING_LIST) & "Fixed ModeDirect"
                ' PACKING_LIST keys start with "35", and every such Case gives new ID 55.
                vchmode.newRectypeID = RecTypeID_PackList_FixedModeDirect
                vchmode.AdjRectypeID = RecTypeID_PackList_FixedModeDirect
            Case CStr(PACKING_LIST) & "Fixed ModeAgainst Challan"
                vchmode.newRectypeID = RecTypeID_PackList_FixedModeDirect
                ' Unlike other Against keys, these adjust IDs (56, 57, 58) belong to the packing
                ' list's own family, not to the ID of the challan, sale or work order named in the
                ' type text.
                vchmode.AdjRectypeID = RecTypeID_PackList_FixedModeAgainstChallan
            Case CStr(PACKING_LIST) & "Fixed ModeAgainst Sales"
                vchmode.newRectypeID = RecTypeID_PackList_FixedModeDirect
                vchmode.AdjRectypeID = RecTypeID_PackList_FixedModeAgainstSales
            Case CStr(PACKING_LIST) & "Fixed ModeAgainst Open Work Order"
                vchmode.newRectypeID = RecTypeID_PackList_FixedModeDirect
                vchmode.AdjRectypeID = RecTypeID_PackList_FixedModeAgainstOpenWorkOrder
            Case CStr(JOB_WORK_TRANSFER) & "Fixed ModeAgainst Job Work"
                ' This key covers type 39 against Job Work. The new code is 59, apart from the job work transfer
                ' code 40, and it adjusts against 29.
                vchmode.AdjRectypeID = RecTypeID_MRN_RecAfterJobWork
                vchmode.newRectypeID = RecTypeID_JOBWORKTransFixedModeAgainstJobWork

        End Select

        ' Returns a copy of the structure; when no Case matched, both fields are 0.
        Return vchmode
    End Function

    ''' <summary>
    ''' Record-type IDs placed in udtRectypeID. Values run from 1 to 59 and none is 0, so a zero
    ''' result can only come from an unmatched key. This number space is separate from the
    ''' voucher-type constants below, even where values coincide.
    ''' </summary>
    Public Const RecTypeID_SaleQuo_FixMode = 1
    Public Const RecTypeID_SaleQuo_OpenMode = 2
    Public Const RecTypeID_SaleOrd_FixMode = 3
    Public Const RecTypeID_SaleOrd_JobOrder = 4
    Public Const RecTypeID_SaleOrd_OpenMode = 5
    Public Const RecTypeID_Del_RGP = 6
    Public Const RecTypeID_Del_NRGP = 7
    Public Const RecTypeID_Del_SaleChallan = 8
    Public Const RecTypeID_Del_ChallanReversal = 9
    Public Const RecTypeID_Del_PurReturnChallan = 10
    Public Const RecTypeID_Del_ForJobWork = 11
    Public Const RecTypeID_Del_AfterJobWork = 12
    ''' <summary>
    ''' No constant here has the value 13.
    ''' </summary>
    Public Const RecTypeID_Sales_FixMode = 14
    Public Const RecTypeID_SalesReturn_FixMode = 15
    Public Const RecTypeID_PurQuo_FixMode = 16

    Public Const RecTypeID_PurQuo_OpenMode = 17
    Public Const RecTypeID_PurOrd_FixMode = 18
    ''' <summary>
    ''' No constant here has the value 19.
    ''' </summary>
    Public Const RecTypeID_PurOrd_JobOrder = 20
    Public Const RecTypeID_PurOrd_OpenMode = 21
    ''' <summary>
    ''' No constant here has the value 22.
    ''' </summary>
    Public Const RecTypeID_MRN_RGP = 23
    Public Const RecTypeID_MRN_NRGP = 24
    Public Const RecTypeID_MRN_PurChallan = 25
    Public Const RecTypeID_MRN_ChallanReversal = 26

    Public Const RecTypeID_MRN_SaleReturnChallan = 27
    Public Const RecTypeID_MRN_RecForJobWork = 28
    Public Const RecTypeID_MRN_RecAfterJobWork = 29

    ''' <summary>
    ''' No constants here have the values 30 or 31.
    ''' </summary>
    Public Const RecTypeID_Pur_FixMode = 32
    Public Const RecTypeID_PurReturn_FixMode = 33
    Public Const RecTypeID_StkTransfer_FixMode = 34
    Public Const RecTypeID_StkJournal_FixMode = 35
    Public Const RecTypeID_Production_FixMode = 36
    Public Const RecTypeID_Indent_InHouseRequisitions = 37
    Public Const RecTypeID_Indent_PurchaseRequisitions = 38
    Public Const RecTypeID_Indent_ProductionOrder = 39
    Public Const RecTypeID_JobWorkTransfer_FixMode = 40
    Public Const RecTypeID_JobCard_FixMode = 41
    Public Const RecTypeID_GatePassIN = 42
    Public Const RecTypeID_GatePassOUT = 43
    Public Const RecTypeID_IntChallanOut_StkTransfer = 44
    Public Const RecTypeID_IntChallanOut_Process = 45
    Public Const RecTypeID_IntChallanIN_StkTransfer = 46
    Public Const RecTypeID_IntChallanIN_Process = 47
    Public Const RecTypeID_IntChallanOut_Consumption = 48
    Public Const RecTypeID_PSTK_VERIFICATION = 49
    Public Const RecTypeID_StkTransfer_JobIssueDirect = 50
    Public Const RecTypeID_StkTransfer_JobIssueAgOpnJobCard = 51
    Public Const RecTypeID_StkJournal_AgainstOpnJobCard = 52
    Public Const RecTypeID_JobCardDirect = 53
    Public Const RecTypeID_JobCardAgainst = 54
    Public Const RecTypeID_PackList_FixedModeDirect = 55
    Public Const RecTypeID_PackList_FixedModeAgainstChallan = 56
    Public Const RecTypeID_PackList_FixedModeAgainstSales = 57
    Public Const RecTypeID_PackList_FixedModeAgainstOpenWorkOrder = 58
    Public Const RecTypeID_JOBWORKTransFixedModeAgainstJobWork = 59


    ''' <summary>
    ''' Voucher-type numbers that GetVchRectypeID turns into the text prefix of its keys, listed
    ''' here out of numeric order. They overlap the RecTypeID_ values (12 is SALE_ORDER here but
    ''' RecTypeID_Del_AfterJobWork above), so the two must not be mixed. Types with no Case in the
    ''' lookup, such as RECEIPT, PAYMENT, JOURNAL or CR_NOTE, always get 0 and 0.
    ''' </summary>
    Public Const SALE_ORDER = 12
    Public Const CR_NOTE = 18
    Public Const QCMATERIAL_OUT = 34
    Public Const QCMATERIAL_IN = 33
    Public Const PURCHASE_REQUISITION = 32
    Public Const INDENT = 31
    Public Const WORK_ORDER = 30
    Public Const GATE_PASS_OUT = 29
    Public Const GATE_PASS_IN = 28
    Public Const PURCHASE_QUOTATION = 27
    Public Const SALE_QUOTATION = 26
    Public Const PAYMENT = 19
    Public Const PACKING_LIST = 35
    Public Const SALE = 9
    Public Const PURCHASE = 2
    Public Const SALE_RETURN = 3
    Public Const MATERIAL_RECEIPT = 4
    Public Const STOCK_TRANSFER = 5
    ''' <summary>
    ''' GetVchRectypeID also tests the literal 6 for the Open Work Order key, so a new value here
    ''' would not reach that test.
    ''' </summary>
    Public Const PRODUCTION = 6
    Public Const RECEIPT = 14
    Public Const STOCK_JOURNAL = 8
    Public Const DR_NOTE = 17
    Public Const PURCHASE_RETURN = 10
    ''' <summary>
    ''' GetVchRectypeID also tests the literal 11 for the Open Work Order key, so a new value here
    ''' would not reach that test.
    ''' </summary>
    Public Const MATERIAL_ISSUE = 11
    Public Const PSTK_VERIFICATION = 36
    Public Const PURCHASE_ORDER = 13
    Public Const CONTRA = 15
    Public Const JOURNAL = 16
    Public Const UNASSEMBLE = 7
    ''' <summary>
    ''' 39 also prefixes the single key that yields RecTypeID_JOBWORKTransFixedModeAgainstJobWork.
    ''' </summary>
    Public Const JOB_WORK_TRANSFER = 39
    Public Const INTERNAL_CHALLAN_OUT = 40
    Public Const INTERNAL_CHALLAN_IN = 41
    ''' <summary>
    ''' Prefix "42" of the job card keys, which give new ID 53.
    ''' </summary>
    Public Const Job_Card_No = 42
    Public Const UNASSEMBLEPURCHASE = 700

End Module
End Namespace
