' Declares per-user flags for voucher types as Boolean fields, and the udtUserControl structure
' that bundles them with the master, report, admin and general detail structures. udtTransaction
' has one block per voucher type: a flag named after the type, followed by Add, Modify, List,
' Delete, View, Cancel, Print, Email, SMS and Export flags. As structures, both types are copied
' on assignment. A fresh udtTransaction has every flag False, because Boolean fields start False.
' The shared instance is ConfUserControl in GlobalConstant.
Option Strict Off
Option Explicit On

Partial Public Class UserControl
    ''' <summary>
    ''' Fields declared with Dim in a structure are Public, so any code holding a udtTransaction can
    ''' read and set every flag directly.
    ''' </summary>
    Structure udtTransaction
        ''' <summary>
        ''' This flag sits outside the per-voucher blocks and is not tied to any one voucher type.
        ''' </summary>
        Dim TransactionPermission As Boolean
        ''' <summary>
        ''' Sale quotation block; the voucher constant with the same name, SALE_QUOTATION, is 26.
        ''' </summary>
        Dim Sale_Quotation As Boolean
        Dim Sale_Quotation_Add As Boolean
        Dim Sale_Quotation_Modify As Boolean
        Dim Sale_Quotation_List As Boolean
        Dim Sale_Quotation_Delete As Boolean
        Dim Sale_Quotation_View As Boolean
        Dim Sale_Quotation_Cancel As Boolean
        Dim Sale_Quotation_Print As Boolean
        Dim Sale_Quotation_Email As Boolean
        Dim Sale_Quotation_SMS As Boolean
        Dim Sale_Quotation_Export As Boolean

        ''' <summary>
        ''' Matches JOB_WORK_TRANSFER, 39. Unlike the other blocks, its names have no underscore
        ''' between words, so a search for Job_Work will not find it.
        ''' </summary>
        Dim JobWorkTransfer As Boolean
        Dim JobWorkTransfer_Add As Boolean
        Dim JobWorkTransfer_Modify As Boolean
        Dim JobWorkTransfer_List As Boolean
        Dim JobWorkTransfer_Delete As Boolean
        Dim JobWorkTransfer_View As Boolean
        Dim JobWorkTransfer_Cancel As Boolean
        Dim JobWorkTransfer_Print As Boolean
        Dim JobWorkTransfer_Email As Boolean
        Dim JobWorkTransfer_SMS As Boolean
        Dim JobWorkTransfer_Export As Boolean

        ''' <summary>
        ''' Purchase quotation block; PURCHASE_QUOTATION is 27, one above the sale quotation
        ''' constant.
        ''' </summary>
        Dim Purchase_Quotation As Boolean
        Dim Purchase_Quotation_Add As Boolean
        Dim Purchase_Quotation_Modify As Boolean
        Dim Purchase_Quotation_List As Boolean
        Dim Purchase_Quotation_Delete As Boolean
        Dim Purchase_Quotation_View As Boolean
        Dim Purchase_Quotation_Cancel As Boolean
        Dim Purchase_Quotation_Print As Boolean
        Dim Purchase_Quotation_Email As Boolean
        Dim Purchase_Quotation_SMS As Boolean
        Dim Purchase_Quotation_Export As Boolean

        ''' <summary>
        ''' Purchase order block; PURCHASE_ORDER is 13.
        ''' </summary>
        Dim Purchase_Order As Boolean
        Dim Purchase_Order_Add As Boolean
        Dim Purchase_Order_Modify As Boolean
        Dim Purchase_Order_List As Boolean
        Dim Purchase_Order_Delete As Boolean
        Dim Purchase_Order_View As Boolean
        Dim Purchase_Order_Cancel As Boolean
        Dim Purchase_Order_Print As Boolean
        Dim Purchase_Order_Email As Boolean
        Dim Purchase_Order_SMS As Boolean
        Dim Purchase_Order_Export As Boolean

        ''' <summary>
        ''' Purchase block; its constant PURCHASE is 2, which is also the value of
        ''' Vouchers.Purchase1.
        ''' </summary>
        Dim Purchase As Boolean
        Dim Purchase_Add As Boolean
        Dim Purchase_Modify As Boolean
        Dim Purchase_List As Boolean
        Dim Purchase_Delete As Boolean
        Dim Purchase_View As Boolean
        Dim Purchase_Cancel As Boolean
        Dim Purchase_Print As Boolean
        Dim Purchase_Email As Boolean
        Dim Purchase_SMS As Boolean
        Dim Purchase_Export As Boolean

        ''' <summary>
        ''' Purchase return block; PURCHASE_RETURN is 10.
        ''' </summary>
        Dim Purchase_Return As Boolean
        Dim Purchase_Return_Add As Boolean
        Dim Purchase_Return_Modify As Boolean
        Dim Purchase_Return_List As Boolean
        Dim Purchase_Return_Delete As Boolean
        Dim Purchase_Return_View As Boolean
        Dim Purchase_Return_Cancel As Boolean
        Dim Purchase_Return_Print As Boolean
        Dim Purchase_Return_Email As Boolean
        Dim Purchase_Return_SMS As Boolean
        Dim Purchase_Return_Export As Boolean

        ''' <summary>
        ''' Sale order block; SALE_ORDER is 12.
        ''' </summary>
        Dim Sale_Order As Boolean
        Dim Sale_Order_Add As Boolean
        Dim Sale_Order_Modify As Boolean
        Dim Sale_Order_List As Boolean
        Dim Sale_Order_Delete As Boolean
        Dim Sale_Order_View As Boolean
        Dim Sale_Order_Cancel As Boolean
        Dim Sale_Order_Print As Boolean
        Dim Sale_Order_Email As Boolean
        Dim Sale_Order_SMS As Boolean
        Dim Sale_Order_Export As Boolean

        ''' <summary>
        ''' This block is named Sales, in the plural, while its voucher constant is SALE, 9. A
        ''' search for Sale_Add will not find Sales_Add.
        ''' </summary>
        Dim Sales As Boolean
        Dim Sales_Add As Boolean
        Dim Sales_Modify As Boolean
        Dim Sales_List As Boolean
        Dim Sales_Delete As Boolean
        Dim Sales_View As Boolean
        Dim Sales_Cancel As Boolean
        Dim Sales_Print As Boolean
        Dim Sales_Email As Boolean
        Dim Sales_SMS As Boolean
        Dim Sales_Export As Boolean

        ''' <summary>
        ''' Packing list block; PACKING_LIST is 35. Its list flag is named Packing_List_List because
        ''' the suffix is added to the block name.
        ''' </summary>
        Dim Packing_List As Boolean
        Dim Packing_List_Add As Boolean
        Dim Packing_List_Modify As Boolean
        Dim Packing_List_List As Boolean
        Dim Packing_List_Delete As Boolean
        Dim Packing_List_View As Boolean
        Dim Packing_List_Cancel As Boolean
        Dim Packing_List_Print As Boolean
        Dim Packing_List_Email As Boolean
        Dim Packing_List_SMS As Boolean
        Dim Packing_List_Export As Boolean

        ''' <summary>
        ''' Sale return block; SALE_RETURN is 3.
        ''' </summary>
        Dim Sale_Return As Boolean
        Dim Sale_Return_Add As Boolean
        Dim Sale_Return_Modify As Boolean
        Dim Sale_Return_List As Boolean
        Dim Sale_Return_Delete As Boolean
        Dim Sale_Return_View As Boolean
        Dim Sale_Return_Cancel As Boolean
        Dim Sale_Return_Print As Boolean
        Dim Sale_Return_Email As Boolean
        Dim Sale_Return_SMS As Boolean
        Dim Sale_Return_Export As Boolean

        ''' <summary>
        ''' Receipt block; RECEIPT is 14.
        ''' </summary>
        Dim Receipt As Boolean
        Dim Receipt_Add As Boolean
        Dim Receipt_Modify As Boolean
        Dim Receipt_List As Boolean
        Dim Receipt_Delete As Boolean
        Dim Receipt_View As Boolean
        Dim Receipt_Cancel As Boolean
        Dim Receipt_Print As Boolean
        Dim Receipt_Email As Boolean
        Dim Receipt_SMS As Boolean
        Dim Receipt_Export As Boolean

        ''' <summary>
        ''' Payment block; PAYMENT is 19, the only voucher constant between 18 and 26.
        ''' </summary>
        Dim Payment As Boolean
        Dim Payment_Add As Boolean
        Dim Payment_Modify As Boolean
        Dim Payment_List As Boolean
        Dim Payment_Delete As Boolean
        Dim Payment_View As Boolean
        Dim Payment_Cancel As Boolean
        Dim Payment_Print As Boolean
        Dim Payment_Email As Boolean
        Dim Payment_SMS As Boolean
        Dim Payment_Export As Boolean

        ''' <summary>
        ''' Journal block; JOURNAL is 16, which is also Vouchers.JournalVch.
        ''' </summary>
        Dim Journal As Boolean
        Dim Journal_Add As Boolean
        Dim Journal_Modify As Boolean
        Dim Journal_List As Boolean
        Dim Journal_Delete As Boolean
        Dim Journal_View As Boolean
        Dim Journal_Cancel As Boolean
        Dim Journal_Print As Boolean
        Dim Journal_Email As Boolean
        Dim Journal_SMS As Boolean
        Dim Journal_Export As Boolean

        ''' <summary>
        ''' Contra block; CONTRA is 15.
        ''' </summary>
        Dim Contra As Boolean
        Dim Contra_Add As Boolean
        Dim Contra_Modify As Boolean
        Dim Contra_List As Boolean
        Dim Contra_Delete As Boolean
        Dim Contra_View As Boolean
        Dim Contra_Cancel As Boolean
        Dim Contra_Print As Boolean
        Dim Contra_Email As Boolean
        Dim Contra_SMS As Boolean
        Dim Contra_Export As Boolean

        ''' <summary>
        ''' Debit note block; the matching constant is written DR_NOTE, 17, which is also
        ''' Vouchers.DebitNote.
        ''' </summary>
        Dim Debit_Note As Boolean
        Dim Debit_Note_Add As Boolean
        Dim Debit_Note_Modify As Boolean
        Dim Debit_Note_List As Boolean
        Dim Debit_Note_Delete As Boolean
        Dim Debit_Note_View As Boolean
        Dim Debit_Note_Cancel As Boolean
        Dim Debit_Note_Print As Boolean
        Dim Debit_Note_Email As Boolean
        Dim Debit_Note_SMS As Boolean
        Dim Debit_Note_Export As Boolean

        ''' <summary>
        ''' Credit note block; CR_NOTE is 18, which is also Vouchers.CRNote.
        ''' </summary>
        Dim Credit_Note As Boolean
        Dim Credit_Note_Add As Boolean
        Dim Credit_Note_Modify As Boolean
        Dim Credit_Note_List As Boolean
        Dim Credit_Note_Delete As Boolean
        Dim Credit_Note_View As Boolean
        Dim Credit_Note_Cancel As Boolean
        Dim Credit_Note_Print As Boolean
        Dim Credit_Note_Email As Boolean
        Dim Credit_Note_SMS As Boolean
        Dim Credit_Note_Export As Boolean

        ''' <summary>
        ''' Gate pass in block; GATE_PASS_IN is 28, one below GATE_PASS_OUT.
        ''' </summary>
        Dim Gate_Pass_In As Boolean
        Dim Gate_Pass_In_Add As Boolean
        Dim Gate_Pass_In_Modify As Boolean
        Dim Gate_Pass_In_List As Boolean
        Dim Gate_Pass_In_Delete As Boolean
        Dim Gate_Pass_In_View As Boolean
        Dim Gate_Pass_In_Cancel As Boolean
        Dim Gate_Pass_In_Print As Boolean
        Dim Gate_Pass_In_Email As Boolean
        Dim Gate_Pass_In_SMS As Boolean
        Dim Gate_Pass_In_Export As Boolean

        ''' <summary>
        ''' Material receipt block; MATERIAL_RECEIPT is 4.
        ''' </summary>
        Dim Material_Receipt As Boolean
        Dim Material_Receipt_Add As Boolean
        Dim Material_Receipt_Modify As Boolean
        Dim Material_Receipt_List As Boolean
        Dim Material_Receipt_Delete As Boolean
        Dim Material_Receipt_View As Boolean
        Dim Material_Receipt_Cancel As Boolean
        Dim Material_Receipt_Print As Boolean
        Dim Material_Receipt_Email As Boolean
        Dim Material_Receipt_SMS As Boolean
        Dim Material_Receipt_Export As Boolean

        ''' <summary>
        ''' QC material in block; its constant is written QCMATERIAL_IN, 33, with no underscore
        ''' after QC.
        ''' </summary>
        Dim QC_Material_In As Boolean
        Dim QC_Material_In_Add As Boolean
        Dim QC_Material_In_Modify As Boolean
        Dim QC_Material_In_List As Boolean
        Dim QC_Material_In_Delete As Boolean
        Dim QC_Material_In_View As Boolean
        Dim QC_Material_In_Cancel As Boolean
        Dim QC_Material_In_Print As Boolean
        Dim QC_Material_In_Email As Boolean
        Dim QC_Material_In_SMS As Boolean
        Dim QC_Material_In_Export As Boolean

        ''' <summary>
        ''' QC material out block; QCMATERIAL_OUT is 34.
        ''' </summary>
        Dim QC_Material_Out As Boolean
        Dim QC_Material_Out_Add As Boolean
        Dim QC_Material_Out_Modify As Boolean
        Dim QC_Material_Out_List As Boolean
        Dim QC_Material_Out_Delete As Boolean
        Dim QC_Material_Out_View As Boolean
        Dim QC_Material_Out_Cancel As Boolean
        Dim QC_Material_Out_Print As Boolean
        Dim QC_Material_Out_Email As Boolean
        Dim QC_Material_Out_SMS As Boolean
        Dim QC_Material_Out_Export As Boolean

        ''' <summary>
        ''' Material issue block; MATERIAL_ISSUE is 11.
        ''' </summary>
        Dim Material_Issue As Boolean
        Dim Material_Issue_Add As Boolean
        Dim Material_Issue_Modify As Boolean
        Dim Material_Issue_List As Boolean
        Dim Material_Issue_Delete As Boolean
        Dim Material_Issue_View As Boolean
        Dim Material_Issue_Cancel As Boolean
        Dim Material_Issue_Print As Boolean
        Dim Material_Issue_Email As Boolean
        Dim Material_Issue_SMS As Boolean
        Dim Material_Issue_Export As Boolean

        ''' <summary>
        ''' Gate pass out block; GATE_PASS_OUT is 29. It sits after material issue rather than
        ''' beside gate pass in, so the order of fields does not follow the constant values.
        ''' </summary>
        Dim Gate_Pass_Out As Boolean
        Dim Gate_Pass_Out_Add As Boolean
        Dim Gate_Pass_Out_Modify As Boolean
        Dim Gate_Pass_Out_List As Boolean
        Dim Gate_Pass_Out_Delete As Boolean
        Dim Gate_Pass_Out_View As Boolean
        Dim Gate_Pass_Out_Cancel As Boolean
        Dim Gate_Pass_Out_Print As Boolean
        Dim Gate_Pass_Out_Email As Boolean
        Dim Gate_Pass_Out_SMS As Boolean
        Dim Gate_Pass_Out_Export As Boolean

        ''' <summary>
        ''' Indent block; INDENT is 31.
        ''' </summary>
        Dim Indent As Boolean
        Dim Indent_Add As Boolean
        Dim Indent_Modify As Boolean
        Dim Indent_List As Boolean
        Dim Indent_Delete As Boolean
        Dim Indent_View As Boolean
        Dim Indent_Cancel As Boolean
        Dim Indent_Print As Boolean
        Dim Indent_Email As Boolean
        Dim Indent_SMS As Boolean
        Dim Indent_Export As Boolean

        ''' <summary>
        ''' Stock transfer block; STOCK_TRANSFER is 5.
        ''' </summary>
        Dim Stock_Transfer As Boolean
        Dim Stock_Transfer_Add As Boolean
        Dim Stock_Transfer_Modify As Boolean
        Dim Stock_Transfer_List As Boolean
        Dim Stock_Transfer_Delete As Boolean
        Dim Stock_Transfer_View As Boolean
        Dim Stock_Transfer_Cancel As Boolean
        Dim Stock_Transfer_Print As Boolean
        Dim Stock_Transfer_Email As Boolean
        Dim Stock_Transfer_SMS As Boolean
        Dim Stock_Transfer_Export As Boolean

        ''' <summary>
        ''' PStk_Verification block; its constant PSTK_VERIFICATION, 36, is written in upper case.
        ''' </summary>
        Dim PStk_Verification As Boolean
        Dim PStk_Verification_Add As Boolean
        Dim PStk_Verification_Modify As Boolean
        Dim PStk_Verification_List As Boolean
        Dim PStk_Verification_Delete As Boolean
        Dim PStk_Verification_View As Boolean
        Dim PStk_Verification_Cancel As Boolean
        Dim PStk_Verification_Print As Boolean
        Dim PStk_Verification_Email As Boolean
        Dim PStk_Verification_SMS As Boolean
        Dim PStk_Verification_Export As Boolean

        ''' <summary>
        ''' Work order block; WORK_ORDER is 30.
        ''' </summary>
        Dim Work_Order As Boolean
        Dim Work_Order_Add As Boolean
        Dim Work_Order_Modify As Boolean
        Dim Work_Order_List As Boolean
        Dim Work_Order_Delete As Boolean
        Dim Work_Order_View As Boolean
        Dim Work_Order_Cancel As Boolean
        Dim Work_Order_Print As Boolean
        Dim Work_Order_Email As Boolean
        Dim Work_Order_SMS As Boolean
        Dim Work_Order_Export As Boolean

        ''' <summary>
        ''' Production block; PRODUCTION is 6.
        ''' </summary>
        Dim Production As Boolean
        Dim Production_Add As Boolean
        Dim Production_Modify As Boolean
        Dim Production_List As Boolean
        Dim Production_Delete As Boolean
        Dim Production_View As Boolean
        Dim Production_Cancel As Boolean
        Dim Production_Print As Boolean
        Dim Production_Email As Boolean
        Dim Production_SMS As Boolean
        Dim Production_Export As Boolean

        ''' <summary>
        ''' Stock journal block; STOCK_JOURNAL is 8.
        ''' </summary>
        Dim Stock_Journal As Boolean
        Dim Stock_Journal_Add As Boolean
        Dim Stock_Journal_Modify As Boolean
        Dim Stock_Journal_List As Boolean
        Dim Stock_Journal_Delete As Boolean
        Dim Stock_Journal_View As Boolean
        Dim Stock_Journal_Cancel As Boolean
        Dim Stock_Journal_Print As Boolean
        Dim Stock_Journal_Email As Boolean
        Dim Stock_Journal_SMS As Boolean
        Dim Stock_Journal_Export As Boolean

        ''' <summary>
        ''' Unassemble block; UNASSEMBLE is 7. UNASSEMBLEPURCHASE, 700, has no block of its own.
        ''' </summary>
        Dim Unassemble As Boolean
        Dim Unassemble_Add As Boolean
        Dim Unassemble_Modify As Boolean
        Dim Unassemble_List As Boolean
        Dim Unassemble_Delete As Boolean
        Dim Unassemble_View As Boolean
        Dim Unassemble_Cancel As Boolean
        Dim Unassemble_Print As Boolean
        Dim Unassemble_Email As Boolean
        Dim Unassemble_SMS As Boolean
        Dim Unassemble_Export As Boolean

        ''' <summary>
        ''' Internal challan out block; INTERNAL_CHALLAN_OUT is 40, and the internal challan in
        ''' block that follows matches 41.
        ''' </summary>
        Dim Internal_Challan_Out As Boolean
        Dim Internal_Challan_Out_Add As Boolean
        Dim Internal_Challan_Out_Modify As Boolean
        Dim Internal_Challan_Out_List As Boolean
        Dim Internal_Challan_Out_Delete As Boolean
        Dim Internal_Challan_Out_View As Boolean
        Dim Internal_Challan_Out_Cancel As Boolean
        Dim Internal_Challan_Out_Print As Boolean
        Dim Internal_Challan_Out_Email As Boolean
        Dim Internal_Challan_Out_SMS As Boolean
        Dim Internal_Challan_Out_Export As Boolean

        Dim Internal_Challan_In As Boolean
        Dim Internal_Challan_In_Add As Boolean
        Dim Internal_Challan_In_Modify As Boolean
        Dim Internal_Challan_In_List As Boolean
        Dim Internal_Challan_In_Delete As Boolean
        Dim Internal_Challan_In_View As Boolean
        Dim Internal_Challan_In_Cancel As Boolean
        Dim Internal_Challan_In_Print As Boolean
        Dim Internal_Challan_In_Email As Boolean
        Dim Internal_Challan_In_SMS As Boolean
        Dim Internal_Challan_In_Export As Boolean

        'Declaration of JobCardCreation flag
        Dim Job_Card_Creation As Boolean
        ''' <summary>
        ''' These flags use the same ten suffixes as every other block. The constant with the
        ''' closest name is Job_Card_No, 42.
        ''' </summary>
        Dim Job_Card_Creation_Add As Boolean
        Dim Job_Card_Creation_Modify As Boolean
        Dim Job_Card_Creation_List As Boolean
        Dim Job_Card_Creation_Delete As Boolean
        Dim Job_Card_Creation_View As Boolean
        Dim Job_Card_Creation_Cancel As Boolean
        Dim Job_Card_Creation_Print As Boolean
        Dim Job_Card_Creation_Email As Boolean
        Dim Job_Card_Creation_SMS As Boolean
        Dim Job_Card_Creation_Export As Boolean
    End Structure
    ''' <summary>
    ''' Groups a user's five permission areas into one value; ConfUserControl in GlobalConstant is
    ''' the shared instance. Copying a udtUserControl also copies every transaction flag, because
    ''' udtTransaction is held by value.
    ''' </summary>
    Public Structure udtUserControl
        Dim MasterDetails As udtMaster
        ''' <summary>
        ''' Because it is held by value, a chained assignment through the ConfUserControl field,
        ''' such as ConfUserControl.TransactionDetails.Purchase_Add = True, updates the stored flag.
        ''' The same assignment made on a copy leaves ConfUserControl unchanged.
        ''' </summary>
        Dim TransactionDetails As udtTransaction
        Dim ReportDetails As udtReport
        Dim AdminDetails As udtAdmin
        Dim GeneralDetails As udtGeneral
    End Structure
End Class
