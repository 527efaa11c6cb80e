Imports VB = Microsoft.VisualBasic
Imports System.Math


Partial Public Class PrintFuntions
    '<><><><><><><><><><>< NON-PRIMITIVE TYPES ><><><><><><><><><>
    Public Structure StructPrintFieldsArrayDetail
        ''' <summary>
        ''' Holds one printable value per field for an invoice line. Every member is a String, so
        ''' amounts, quantities, rates and dates are kept here as text, and any sum over them has to
        ''' convert them back to numbers first. A member that is never assigned is Nothing, not an
        ''' empty string. Because this is a Structure, assigning one variable to another copies
        ''' every field, so filling in the copy leaves the original unchanged.
        ''' </summary>
        Public Job_Id_Adjust As String
        ''' <summary>
        ''' Dates here and in the Batch, Serial_No and Recieve_Finish_Goods groups are also text.
        ''' Comparing two of them with &lt; or &gt; compares characters, not calendar days, so parse
        ''' them to dates before comparing.
        ''' </summary>
        Public Job_Id_Date_Adjust As String
        ''' <summary>
        ''' The Reference_ members hold Param1 to Param5, three quantities (Main, Alt, Sub), an
        ''' amount and a tracking ID. The same Main/Alt/Sub quantity triple recurs in the Param,
        ''' Packed, Serial_No, Batch, Item_MRP, QC and Recieve_Finish_Goods groups.
        ''' </summary>
        Public Reference_No As String
        Public Reference_Param1 As String
        Public Reference_Param2 As String
        Public Reference_Param3 As String
        Public Reference_Param4 As String
        Public Reference_Param5 As String
        Public Reference_MainQty As String
        Public Reference_AltQty As String
        Public Reference_SubQty As String
        Public Reference_Amount As String
        Public Reference_Tracking_ID As String
        ''' <summary>
        ''' Members ending in _First form their own group. Nothing in this structure links them to
        ''' unsuffixed members such as Amount or Expiry_Date, so each one has to be assigned on its
        ''' own.
        ''' </summary>
        Public Param_Amount_First As String
        Public Param_Price_First As String
        Public Param_MRP_First As String
        ''' <summary>
        ''' Each ParamN keeps its alias and its value in two separate members. A printout that shows
        ''' both needs both filled, and an alias that is never assigned stays Nothing.
        ''' </summary>
        Public Param1_Alias_First As String
        Public Param1_Value_First As String
        Public Param2_Alias_First As String
        Public Param2_Value_First As String
        Public Param3_Alias_First As String
        Public Param3_Value_First As String
        Public Param4_Alias_First As String
        Public Param4_Value_First As String
        Public Param5_Alias_First As String
        Public Param5_Value_First As String
        Public UBC_No_First As String
        Public Param_In_Date_First As String
        Public Param_LotNo_First As String
        Public Param_BatchNo_First As String
        Public Param_Expiry_Date_First As String
        Public Param_Qty_Main_First As String
        Public Param_Qty_Alt_First As String
        Public Param_Qty_Sub_First As String
        Public Param_Markup_First As String
        Public Param_Discount_First As String
        Public Param_ListPrice_First As String
        Public Param_SalesPrice1_First As String
        Public Param_SalesPrice2_First As String
        Public Param_SalesPrice3_First As String
        Public Param_TrackingID_First As String
        Public Param_Narration_First As String
        ''' <summary>
        ''' Each tax rate and its amount are separate strings. The structure has no methods, so no
        ''' member is computed from another. Whoever fills a percentage member must also fill the
        ''' matching amount member, or the two can disagree on paper.
        ''' </summary>
        Public IGST_Perc As String
        Public IGST_Amount As String
        Public CGST_Perc As String
        Public CGST_Amount As String
        Public SGST_UTGST_Perc As String
        Public SGST_UTGST_Amount As String
        Public GST_Perc As String
        Public GST_Amount As String
        Public GST_Per_Unit As String
        ''' <summary>
        ''' Account_City and Account_Shipping_City are declared here, apart from the rest of their
        ''' sets. The billing address lines and the shipping address lines come later as separate
        ''' members.
        ''' </summary>
        Public Account_City As String
        Public Account_Shipping_City As String
        Public Payment_Receipt_Mode_Narration As String
        Public Account_Name As String
        Public Account_Print_Name As String
        Public Account_Alias As String
        Public Account_Group As String
        Public Account_Group_Alias As String
        Public Account_Add_Line1 As String
        Public Account_Add_Line2 As String
        Public Account_Add_Line3 As String
        Public Account_Add_Line4 As String
        Public Account_Credit_Days_Sale As String
        Public Account_Credit_Days_Purchase As String
        Public Account_Credit_Limit As String
        Public Account_Country As String
        Public Account_State As String
        Public Account_Tel_Number As String
        Public Account_Mobile_Number As String
        Public Account_Contact_Person As String
        Public Account_Email As String
        Public Account_SkypeID As String
        Public Account_Website As String
        ''' <summary>
        ''' The shipping set is narrower than the billing set. It has no email, website, contact
        ''' person or PIN code members, so those values exist only on the billing side.
        ''' </summary>
        Public Account_Shipping_Add_Line1 As String
        Public Account_Shipping_Add_Line2 As String
        Public Account_Shipping_Add_Line3 As String
        Public Account_Shipping_Add_Line4 As String
        ''' <summary>
        ''' Visual Basic names are not case-sensitive, so skype_Id and Skype_Id refer to this same
        ''' member. The billing counterpart is Account_SkypeID, which is a different name.
        ''' </summary>
        Public Account_Shipping_skype_Id As String
        Public Account_Shipping_Country As String
        Public Account_Shipping_State As String
        Public Account_Shipping_Tel_Number As String
        Public Account_Shipping_Mobile_Number As String
        Public Account_TINNo As String
        Public Account_AadharNo As String
        Public Account_IEC_Code As String
        Public Account_IT_PAN As String
        Public Account_IT_Ward As String
        Public Account_Payee_Catogery As String
        Public Account_Bank_Name As String
        Public Account_Bank_Account_Number As String
        Public Account_Bank_Branch As String
        Public Account_Bank_IFSC_Code As String
        ''' <summary>
        ''' Account_Optional_Field1 to 20 and Account_Note1 to 10 are plain numbered slots. They are
        ''' separate from Item_Opt_Field1 to 20 and from Item_Add_Field_1 to 3, and a value written
        ''' to one group never shows up in another.
        ''' </summary>
        Public Account_Optional_Field1 As String
        Public Account_Optional_Field2 As String
        Public Account_Optional_Field3 As String
        Public Account_Optional_Field4 As String
        Public Account_Optional_Field5 As String
        Public Account_Optional_Field6 As String
        Public Account_Optional_Field7 As String
        Public Account_Optional_Field8 As String
        Public Account_Optional_Field9 As String
        Public Account_Optional_Field10 As String
        Public Account_Optional_Field11 As String
        Public Account_Optional_Field12 As String
        Public Account_Optional_Field13 As String
        Public Account_Optional_Field14 As String
        Public Account_Optional_Field15 As String
        Public Account_Optional_Field16 As String
        Public Account_Optional_Field17 As String
        Public Account_Optional_Field18 As String
        Public Account_Optional_Field19 As String
        Public Account_Optional_Field20 As String
        Public Account_DLNo As String
        Public Account_DLNo2 As String
        Public Account_State_Code As String
        Public Account_Type_of_Dealer_GST As String
        Public Account_Distance As String
        Public Account_Note1 As String
        Public Account_Note2 As String
        Public Account_Note3 As String
        Public Account_Note4 As String
        Public Account_Note5 As String
        Public Account_Note6 As String
        Public Account_Note7 As String
        Public Account_Note8 As String
        Public Account_Note9 As String
        Public Account_Note10 As String
        Public Account_PIN_Code As String
        Public Account_Transport As String
        Public Account_Station_of_Delivery As String
        ''' <summary>
        ''' Account_Type_Dr_Cr, Amount_Cr, Amount_Dr and the two Amount_With_ members are
        ''' independent strings. This structure does not derive the debit or credit side from the
        ''' type member.
        ''' </summary>
        Public Account_Type_Dr_Cr As String
        Public Amount_Cr As String
        Public Amount_Dr As String
        Public Amount_With_Cr As String
        Public Amount_With_Dr As String
        ''' <summary>
        ''' The two words lines and the full words text are three separate members. Nothing here
        ''' splits Cheque_Amount_in_Words into Line1 and Line2, so a filler that sets only the full
        ''' text leaves both lines Nothing.
        ''' </summary>
        Public Cheque_Amount_in_Words_Line1 As String
        Public Cheque_Amount_in_Words_Line2 As String
        Public Cheque_Amount_in_Words As String
        Public Cheque_Amount_in_Digit As String
        ''' <summary>
        ''' Sr_No and Serial_No, declared further down, are different members, and setting one
        ''' leaves the other Nothing.
        ''' </summary>
        Public Sr_No As String
        ''' <summary>
        ''' Item descriptions come in four separate sets: Item_Description1 to 20,
        ''' Item_Desccription1 to 20 with _If_Any, Item_Description1 to 10 with _Master, and
        ''' Item_Desc1 to 20 with _Name_If_Any_Value. The sets share no storage, and code must use
        ''' each name exactly as declared.
        ''' </summary>
        Public Item_Description1 As String
        Public Item_Description2 As String
        Public Item_Description3 As String
        Public Item_Description4 As String
        Public Item_Description5 As String
        Public Item_Description6 As String
        Public Item_Description7 As String
        Public Item_Description8 As String
        Public Item_Description9 As String
        Public Item_Description10 As String
        Public Item_Description11 As String
        Public Item_Description12 As String
        Public Item_Description13 As String
        Public Item_Description14 As String
        Public Item_Description15 As String
        Public Item_Description16 As String
        Public Item_Description17 As String
        Public Item_Description18 As String
        Public Item_Description19 As String
        Public Item_Description20 As String
        Public Item_Desccription1_If_Any As String
        Public Item_Desccription2_If_Any As String
        Public Item_Desccription3_If_Any As String
        Public Item_Desccription4_If_Any As String
        Public Item_Desccription5_If_Any As String
        Public Item_Desccription6_If_Any As String
        Public Item_Desccription7_If_Any As String
        Public Item_Desccription8_If_Any As String
        Public Item_Desccription9_If_Any As String
        Public Item_Desccription10_If_Any As String
        Public Item_Desccription11_If_Any As String
        Public Item_Desccription12_If_Any As String
        Public Item_Desccription13_If_Any As String
        Public Item_Desccription14_If_Any As String
        Public Item_Desccription15_If_Any As String
        Public Item_Desccription16_If_Any As String
        Public Item_Desccription17_If_Any As String
        Public Item_Desccription18_If_Any As String
        Public Item_Desccription19_If_Any As String
        Public Item_Desccription20_If_Any As String
        ''' <summary>
        ''' Billed quantities and free quantities are kept as separate Main/Alt/Sub triples. Any
        ''' total that includes free goods has to parse and add both triples itself.
        ''' </summary>
        Public Quantity_Main_Unit As String
        Public Quantity_Alt_Unit As String
        Public Quantity_Sub_Unit As String
        Public Quantity_Free_Main_Unit As String
        Public Quantity_Free_Alt_Unit As String
        Public Quantity_Free_Sub_Unit As String
        ''' <summary>
        ''' Amount, Amount_Before_Discount and Amount_Before_Markup are three stored strings, not
        ''' one value viewed three ways. A change to a discount must be written into each of them by
        ''' the code that fills them.
        ''' </summary>
        Public Amount As String
        Public Amount_Before_Discount As String
        Public Amount_Before_Markup As String
        ''' <summary>
        ''' List_Price and List_Price_Main_Unit are both declared and are distinct members, as are
        ''' the Alt and Sub unit list prices.
        ''' </summary>
        Public List_Price_Main_Unit As String
        Public List_Price As String
        Public List_Price_Alt_Unit As String
        Public List_Price_Sub_Unit As String
        Public MRP_Billed_Amount As String
        Public Nett_Price_Main_Unit As String
        Public Nett_Price_Alt_Unit As String
        Public Nett_Price_Sub_Unit As String
        ''' <summary>
        ''' Discount_Percentage1 to 5 and Markup_Percentage1 to 5 match Discount_Amount1 to 5 and
        ''' Markup_Amount1 to 5 by number only, and the amount members are declared further down.
        ''' Totals live in yet other members, such as Multiple_Discount_Amount_Item_Total and
        ''' Discount_Amount_All.
        ''' </summary>
        Public Discount_Percentage1 As String
        Public Discount_Percentage2 As String
        Public Discount_Percentage3 As String
        Public Discount_Percentage4 As String
        Public Discount_Percentage5 As String
        Public Markup_Percentage1 As String
        Public Markup_Percentage2 As String
        Public Markup_Percentage3 As String
        Public Markup_Percentage4 As String
        Public Markup_Percentage5 As String
        Public GST_Before_Tax As String
        ''' <summary>
        ''' PC_MainQty sits here, apart from PC_AltQty and PC_SubQty further down. Member order has
        ''' no effect on code that reads or writes members by name.
        ''' </summary>
        Public PC_MainQty As String
        Public Voucher_Item_Wastage As String
        Public Voucher_Item_WorkingArea As String
        Public Voucher_Item_ModeType As String
        Public Nett_Price_After_Markup As String
        ''' <summary>
        ''' Amount_Before_GST_Tax and the three Price_Before_GST_Tax_ members are stored text,
        ''' separate from GST_Before_Tax above.
        ''' </summary>
        Public Amount_Before_GST_Tax As String
        Public Price_Before_GST_Tax_Main_Unit As String
        Public Price_Before_GST_Tax_Alt_Unit As String
        Public Price_Before_GST_Tax_Sub_Unit As String
        Public Markup_Amount1 As String
        Public Markup_Amount2 As String
        Public Markup_Amount3 As String
        Public Markup_Amount4 As String
        Public Markup_Amount5 As String
        Public Discount_Amount1 As String
        Public Discount_Amount2 As String
        Public Discount_Amount3 As String
        Public Discount_Amount4 As String
        Public Discount_Amount5 As String
        ''' <summary>
        ''' The PC_ members continue here with quantities, pack quantities and units. PC_Name,
        ''' PC_Alias and PC_PrintName appear later, and all of them are plain strings.
        ''' </summary>
        Public PC_AltQty As String
        Public PC_SubQty As String
        Public PC_PackingNo As String
        Public PC_Marka As String
        Public PC_PackMainQty As String
        Public PC_PackAltQty As String
        Public PC_PackSubQty As String
        Public PC_GrossWeight As String
        Public PC_Amount As String
        Public PC_Remark As String
        Public PC_MainUnit As String
        Public PC_AltUnit As String
        Public PC_SubUnit As String
        Public PC_PackSubUnit As String
        Public PC_PackAltUnit As String
        Public PC_PackMainUnit As String
        ''' <summary>
        ''' Item_Notes1 carries the Item_ prefix and Notes2 does not. They are two separate members
        ''' and must be written with these exact names.
        ''' </summary>
        Public Item_Notes1 As String
        Public Notes2 As String
        Public Item_Opt_Field1 As String
        Public Item_Opt_Field2 As String
        Public Item_Opt_Field3 As String
        Public Item_Opt_Field4 As String
        Public Item_Opt_Field5 As String
        Public Item_Opt_Field6 As String
        Public Item_Opt_Field7 As String
        Public Item_Opt_Field8 As String
        Public Item_Opt_Field9 As String
        Public Item_Opt_Field10 As String
        Public Item_Opt_Field11 As String
        Public Item_Opt_Field12 As String
        Public Item_Opt_Field13 As String
        Public Item_Opt_Field14 As String
        Public Item_Opt_Field15 As String
        Public Item_Opt_Field16 As String
        Public Item_Opt_Field17 As String
        Public Item_Opt_Field18 As String
        Public Item_Opt_Field19 As String
        Public Item_Opt_Field20 As String
        ''' <summary>
        ''' From here the Item_ members hold names, groups, units with their aliases, print names
        ''' and UQC, conversion factors, per-unit prices, accounts and a default location, all as
        ''' text.
        ''' </summary>
        Public Item_Name As String
        Public Item_Print_Name As String
        Public Item_Alias As String
        Public Item_Group As String
        Public Item_Group_Alias As String
        Public Item_Catogery As String
        Public Item_Catogery_Group As String
        Public Item_Main_Unit As String
        Public Item_Sub_Unit As String
        Public Item_Alt_Unit As String
        Public Item_Main_Unit_Alias As String
        Public Item_Sub_Unit_Alias As String
        Public Item_Alt_Unit_Alias As String
        Public Item_Main_Unit_Print_Name As String
        Public Item_Sub_Unit_Print_Name As String
        Public Item_Alt_Unit_Print_Name As String
        Public Item_Main_Unit_UQC As String
        Public Item_Sub_Unit_UQC As String
        Public Item_Alt_Unit_UQC As String
        ''' <summary>
        ''' Both conversion factors are text, so any conversion between main, alt and sub quantities
        ''' must parse them first. A factor that is never assigned is Nothing, not zero.
        ''' </summary>
        Public Item_Con_Factor_Main_Alt As String
        Public Item_Con_Factor_Alt_Sub As String
        Public Item_Description1_Master As String
        Public Item_Description2_Master As String
        Public Item_Description3_Master As String
        Public Item_Description4_Master As String
        Public Item_Description5_Master As String
        Public Item_Description6_Master As String
        Public Item_Description7_Master As String
        Public Item_Description8_Master As String
        Public Item_Description9_Master As String
        Public Item_Description10_Master As String
        ''' <summary>
        ''' The price members here run Main, Sub, Alt, while the quantity and list-price members
        ''' elsewhere run Main, Alt, Sub. The name, not the position, decides which unit a value
        ''' belongs to.
        ''' </summary>
        Public Item_Sale_Price_Main_Unit As String
        Public Item_Sale_Price_Sub_Unit As String
        Public Item_Sale_Price_Alt_Unit As String
        Public Item_Purchase_Price_Main_Unit As String
        Public Item_Purchase_Price_Sub_Unit As String
        Public Item_Purchase_Price_Alt_Unit As String
        Public Item_MRP_Price_Main_Unit As String
        Public Item_MRP_Price_Sub_Unit As String
        Public Item_MRP_Price_Alt_Unit As String
        Public Item_Min_Price_Main_Unit As String
        Public Item_Min_Price_Sub_Unit As String
        Public Item_Min_Price_Alt_Unit As String
        Public Item_Self_Val_Price_MU As String
        Public Item_Type As String
        Public Item_Sales_Account As String
        Public Item_Purchase_Account As String
        Public Item_Default_Vendor As String
        Public Item_Default_Location_Name As String
        Public Item_Default_Location_Print_Name As String
        Public Item_Default_Location_Alias As String
        Public Item_Description As String
        Public Item_Desc1_Name_If_Any_Value As String
        Public Item_Desc2_Name_If_Any_Value As String
        Public Item_Desc3_Name_If_Any_Value As String
        Public Item_Desc4_Name_If_Any_Value As String
        Public Item_Desc5_Name_If_Any_Value As String
        Public Item_Desc6_Name_If_Any_Value As String
        Public Item_Desc7_Name_If_Any_Value As String
        Public Item_Desc8_Name_If_Any_Value As String
        Public Item_Desc9_Name_If_Any_Value As String
        Public Item_Desc10_Name_If_Any_Value As String
        Public Item_Desc11_Name_If_Any_Value As String
        Public Item_Desc12_Name_If_Any_Value As String
        Public Item_Desc13_Name_If_Any_Value As String
        Public Item_Desc14_Name_If_Any_Value As String
        Public Item_Desc15_Name_If_Any_Value As String
        Public Item_Desc16_Name_If_Any_Value As String
        Public Item_Desc17_Name_If_Any_Value As String
        Public Item_Desc18_Name_If_Any_Value As String
        Public Item_Desc19_Name_If_Any_Value As String
        Public Item_Desc20_Name_If_Any_Value As String
        ''' <summary>
        ''' The Multiple_ totals and the _All amounts are stored alongside the numbered discount and
        ''' markup amounts. This structure does not add Discount_Amount1 to 5 into them.
        ''' </summary>
        Public Multiple_Discount_Amount_Item_Total As String
        Public Discount_Amount_All As String
        Public Nett_Price_After_Discount As String
        Public Multiple_Markup_Amount_Item_Total As String
        Public Markup_Amount_All As String
        Public Item_Tax_Catogery As String
        Public Item_HSN As String
        Public Multiple_Markup_Basis_Item_Total As String
        ''' <summary>
        ''' Worker details are kept per line, with four address members laid out like the account
        ''' address lines.
        ''' </summary>
        Public Voucher_Item_Worker As String
        Public Voucher_Item_Worker_Group As String
        Public Voucher_Item_Worker_Phone As String
        Public Voucher_Item_Worker_Add1 As String
        Public Voucher_Item_Worker_Add2 As String
        Public Voucher_Item_Worker_Add3 As String
        Public Voucher_Item_Worker_Add4 As String
        Public Voucher_Item_Machine As String
        Public WorkOrder_Total_Qty As String
        ''' <summary>
        ''' The order and challan references for purchase and sale are four separate members, so
        ''' more than one of them can be set on the same line.
        ''' </summary>
        Public Purchase_Order_Item_RefNo As String
        Public Sale_Order_Item_RefNo As String
        Public Purchase_Challan_Item_RefNo As String
        Public Sale_Challan_Item_RefNo As String
        Public PC_Name As String
        Public PC_Alias As String
        Public PC_PrintName As String
        Public Item_Tracking_ID As String
        ''' <summary>
        ''' The BS_ members form one set of fourteen. All of them are text, and none is derived from
        ''' another here.
        ''' </summary>
        Public BS_Amount As String
        Public BS_Alias As String
        Public BS_Operated_On As String
        Public BS_Narration As String
        Public BS_CalculatedOn As String
        Public BS_Percentage As String
        Public BS_Basis As String
        Public BS_Name As String
        Public BS_SubTotal_Heading As String
        Public BS_Sale_Party_Account_Name As String
        Public BS_Purchase_Party_Account_Name As String
        Public BS_Sales_Account_Name As String
        Public BS_Purchase_Account_Name As String
        Public BS_Print_Name As String
        Public At_The_Rate As String
        ''' <summary>
        ''' Packed slots exist for the numbers 1, 2, 3 and 10. Each slot has thirteen members: three
        ''' quantities, Param1 to 5, MRP, LotNo, TrackingId, BCN and Amount. Sets 2 and 10 are
        ''' declared in a different order, which does not affect access by name.
        ''' </summary>
        Public Packed_MainQty_1 As String
        Public Packed_AltQty_1 As String
        Public Packed_SubQty_1 As String
        Public Packed_Param1_1 As String
        Public Packed_Param2_1 As String
        Public Packed_Param3_1 As String
        Public Packed_Param4_1 As String
        Public Packed_Param5_1 As String
        Public Packed_MRP_1 As String
        Public Packed_LotNo_1 As String
        Public Packed_TrackingId_1 As String
        Public Packed_BCN_1 As String
        Public Packed_Amount_1 As String
        Public Packed_MainQty_2 As String
        Public Packed_Param1_2 As String
        Public Packed_SubQty_2 As String
        Public Packed_AltQty_2 As String
        Public Packed_Param2_2 As String
        Public Packed_Param3_2 As String
        Public Packed_Param4_2 As String
        Public Packed_Param5_2 As String
        Public Packed_MRP_2 As String
        Public Packed_LotNo_2 As String
        Public Packed_TrackingId_2 As String
        Public Packed_BCN_2 As String
        Public Packed_Amount_2 As String
        Public Packed_MainQty_3 As String
        Public Packed_AltQty_3 As String
        Public Packed_SubQty_3 As String
        Public Packed_Param1_3 As String
        Public Packed_Param2_3 As String
        Public Packed_Param3_3 As String
        Public Packed_Param4_3 As String
        Public Packed_Param5_3 As String
        Public Packed_MRP_3 As String
        Public Packed_LotNo_3 As String
        Public Packed_TrackingId_3 As String
        Public Packed_BCN_3 As String
        Public Packed_Amount_3 As String
        Public Packed_MainQty_10 As String
        Public Packed_Param1_10 As String
        Public Packed_AltQty_10 As String
        Public Packed_Param2_10 As String
        Public Packed_Param3_10 As String
        Public Packed_Param4_10 As String
        Public Packed_SubQty_10 As String
        Public Packed_Param5_10 As String
        Public Packed_MRP_10 As String
        Public Packed_LotNo_10 As String
        Public Packed_TrackingId_10 As String
        Public Packed_BCN_10 As String
        Public Packed_Amount_10 As String
        ''' <summary>
        ''' Each packed slot number also has an item name, alias, print name, three units and a
        ''' supplier. These match the quantities above by sharing the same numeric suffix.
        ''' </summary>
        Public Packed_ItemName_1 As String
        Public Packed_ItemAlias_1 As String
        Public Packed_ItemPrintName_1 As String
        Public Packed_MainUnit_1 As String
        Public Packed_AltUnit_1 As String
        Public Packed_SubUnit_1 As String
        Public Packed_Supplier_1 As String
        Public Packed_ItemName_2 As String
        Public Packed_ItemAlias_2 As String
        Public Packed_ItemPrintName_2 As String
        Public Packed_MainUnit_2 As String
        Public Packed_AltUnit_2 As String
        Public Packed_SubUnit_2 As String
        Public Packed_Supplier_2 As String
        Public Packed_ItemName_3 As String
        Public Packed_ItemAlias_3 As String
        Public Packed_ItemPrintName_3 As String
        Public Packed_MainUnit_3 As String
        Public Packed_AltUnit_3 As String
        Public Packed_SubUnit_3 As String
        Public Packed_Supplier_3 As String
        Public Packed_ItemName_10 As String
        Public Packed_ItemAlias_10 As String
        Public Packed_ItemPrintName_10 As String
        Public Packed_MainUnit_10 As String
        Public Packed_AltUnit_10 As String
        Public Packed_SubUnit_10 As String
        Public Packed_Supplier_10 As String

        ''' <summary>
        ''' Bill_Refernces and Bill_By_Bill_ReferanceNo are two different members, so write both
        ''' names exactly as spelled here.
        ''' </summary>
        Public Bill_Refernces As String
        Public Due_Date As String
        Public Bill_By_Bill_ReferanceNo As String
        ''' <summary>
        ''' Item_Add_Field_1 to 3 and the In_Line and Continue members are separate strings. Any
        ''' splitting or joining of text across them happens outside this structure.
        ''' </summary>
        Public Item_Add_Field_1 As String
        Public Item_Add_Field_2 As String
        Public Item_Add_Field_3 As String
        Public Item_Add_Field_In_Line As String
        Public Item_Add_Field_Continue As String
        Public Item_Add_Field_Continue_1 As String
        Public Item_Add_Field_Continue_2 As String
        Public Item_Add_Field_Continue_3 As String

        ''' <summary>
        ''' The Serial_No members have their own Main/Alt/Sub quantities, twenty descriptions and
        ''' three sales prices, independent of the item and batch sets.
        ''' </summary>
        Public Serial_No As String
        Public Serial_No_Price As String
        Public Serial_No_MRP As String
        Public Serial_No_In_Date As String
        Public Serial_No_Qty_Main As String
        Public Serial_No_Qty_Alt As String
        Public Serial_No_Qty_Sub As String
        Public Serial_No_Description1 As String
        Public Serial_No_Description2 As String
        Public Serial_No_Description3 As String
        Public Serial_No_Description4 As String
        Public Serial_No_Description5 As String
        Public Serial_No_Description6 As String
        Public Serial_No_Description7 As String
        Public Serial_No_Description8 As String
        Public Serial_No_Description9 As String
        Public Serial_No_Description10 As String
        Public Serial_No_Description11 As String
        Public Serial_No_Description12 As String
        Public Serial_No_Description13 As String
        Public Serial_No_Description14 As String
        Public Serial_No_Description15 As String
        Public Serial_No_Description16 As String
        Public Serial_No_Description17 As String
        Public Serial_No_Description18 As String
        Public Serial_No_Description19 As String
        Public Serial_No_Description20 As String
        Public Serial_No_SalesPrice1 As String
        Public Serial_No_SalesPrice2 As String
        Public Serial_No_SalesPrice3 As String
        Public Serial_No_Supplier As String
        ''' <summary>
        ''' The Single_Serial_Number members are separate from Serial_No and Serial_No_MRP, even
        ''' where they hold the same text.
        ''' </summary>
        Public Single_Serial_Number_MRP As String
        Public Single_Serial_Number As String
        Public Single_Serial_Number_MRP_SP As String
        ''' <summary>
        ''' The Recieve_Finish_Goods group holds Param1 to Param5, with Param5 declared after the
        ''' Job_Id. Access is by name, so this order changes nothing.
        ''' </summary>
        Public Recieve_Finish_Goods_Param1 As String
        Public Recieve_Finish_Goods_Param2 As String
        Public Recieve_Finish_Goods_Param3 As String
        Public Recieve_Finish_Goods_Param4 As String
        Public Recieve_Finish_Goods_Main_Qty As String
        Public Recieve_Finish_Goods_Alt_Qty As String
        Public Recieve_Finish_Goods_Sub_Qty As String
        Public Recieve_Finish_Goods_Job_Id As String
        Public Recieve_Finish_Goods_Param5 As String
        Public Recieve_Finish_Goods_DueDate As String
        Public Recieve_Finish_Goods_Item_Name As String
        Public Recieve_Finish_Goods_Process_Name As String

        ''' <summary>
        ''' Batch data sits under several overlapping names: Expiry_Date and Batch_Expiry_Date,
        ''' Mafg_Date and Batch_Mfg_Date, Batch_Alt_Quantity and Batch_Alt_Qty, Batch_Sub_Quantity
        ''' and Batch_Sub_Qty. Each pair is two members, so setting one leaves its partner Nothing.
        ''' </summary>
        Public Batch_Number As String
        Public Expiry_Date As String
        Public Batch_MRP As String
        Public Mafg_Date As String
        Public Batch_Price As String
        Public Batch_Discount As String
        Public Batch_Markup As String
        Public Batch_Description1 As String
        Public Batch_Description2 As String
        Public Batch_Description3 As String
        Public Batch_Description4 As String
        Public Batch_Description5 As String
        Public Batch_Description6 As String
        Public Batch_Description7 As String
        Public Batch_Description8 As String
        Public Batch_Description9 As String
        Public Batch_Description10 As String
        Public Batch_Description11 As String
        Public Batch_Description12 As String
        Public Batch_Description13 As String
        Public Batch_Description14 As String
        Public Batch_Description15 As String
        Public Batch_Description16 As String
        Public Batch_Description17 As String
        Public Batch_Description18 As String
        Public Batch_Description19 As String
        Public Batch_Description20 As String
        Public Batch_Expiry_Date As String
        Public Batch_Mfg_Date As String
        Public Batch_Alt_Quantity As String
        Public Batch_Sub_Quantity As String
        Public Batch_Sale_Price As String
        ''' <summary>
        ''' The month-year forms are kept beside the full dates as separate members. A change to a
        ''' date must also be written to its month-year member if both are printed.
        ''' </summary>
        Public Expiry_Month_Year As String
        Public Mfg_Month_Year As String
        Public Batch_Main_Qty As String
        Public Batch_Alt_Qty As String
        Public Batch_Sub_Qty As String
        Public Batch_SalesPrice1 As String
        Public Batch_SalesPrice2 As String
        Public Batch_SalesPrice3 As String
        Public Batch_Narration As String
        Public Batch_Mfg_Month_Year As String
        Public Batch_Expiry_Month_Year As String
        Public Batch_Party_Drug_License1 As String
        Public Batch_Party_Drug_License2 As String
        ''' <summary>
        ''' The _Continuous members are further separate strings, kept alongside the plain mfg and
        ''' expiry members.
        ''' </summary>
        Public Batch_Mfg_Date_Continuous As String
        Public Batch_Expiry_Continuous As String
        Public Batch_Expiry_Mfg_Date_Continuous As String
        Public Batch_Manufacturer As String
        Public Batch_Supplier As String

        ''' <summary>
        ''' The Item_MRP group holds an MRP, an amount, Main/Alt/Sub quantities and three sales
        ''' prices. It is separate from Item_MRP_Price_Main_Unit and the other per-unit MRP prices
        ''' above.
        ''' </summary>
        Public Item_MRP As String
        Public Item_MRP_Amount As String
        Public Item_MRP_Main_Qty As String
        Public Item_MRP_Alt_Qty As String
        Public Item_MRP_Sub_Qty As String
        Public Item_MRP_SalesPrice1 As String
        Public Item_MRP_SalesPrice2 As String
        Public Item_MRP_SalesPrice3 As String

        ''' <summary>
        ''' QC quantities come in five Main/Alt/Sub triples: received, short, rejected, accepted and
        ''' rework. Nothing here checks that the last four add up to the received amount, and any
        ''' such check must parse each triple first.
        ''' </summary>
        Public QC_ItemName As String
        Public QC_ItemAlias As String
        Public QC_ItemPrintName As String
        Public QC_Location As String
        Public QC_Rec_Main_Qty As String
        Public QC_Rec_Alt_Qty As String
        Public QC_Rec_Sub_Qty As String
        Public QC_Short_Main_Qty As String
        Public QC_Short_Alt_Qty As String
        Public QC_Short_Sub_Qty As String
        Public QC_Rejected_Main_Qty As String
        Public QC_Rejected_Alt_Qty As String
        Public QC_Rejected_Sub_Qty As String
        Public QC_Accepted_Main_Qty As String
        Public QC_Accepted_Alt_Qty As String
        Public QC_Accepted_Sub_Qty As String
        Public QC_ReWork_Main_Qty As String
        Public QC_ReWork_Alt_Qty As String
        Public QC_ReWork_Sub_Qty As String
        ''' <summary>
        ''' The narration, and each QC outcome, has two description members, _1 and _2.
        ''' </summary>
        Public QC_Narration_1 As String
        Public QC_Narration_2 As String
        Public QC_Short_Desc_1 As String
        Public QC_Short_Desc_2 As String
        Public QC_Reject_Desc_1 As String
        Public QC_Reject_Desc_2 As String
        Public QC_ReWork_Desc_1 As String
        Public QC_ReWork_Desc_2 As String
        Public QC_Accepted_Desc_1 As String
        Public QC_Accepted_Desc_2 As String

    End Structure
    ''' <summary>
    ''' Returns, as formatted text, the total value at MRP of every ItemParameterDetails row that
    ''' carries this voucher code. The total covers the whole voucher, not a single line of it.
    ''' </summary>
    Public Function MRP_Total_Parameter_MU(TMPVCHCODE As Long, TMPSRNO As Long) As String
        ' The formatting call below overwrites this on every path that reaches the return, so the
        ' empty start value is never what gets returned.
        Dim TMPMenupgDetail As String = ""
        ' MainQty is the running Double sum. Double keeps fractional MRP values, but it can carry
        ' small binary rounding until the result is formatted.
        Dim MainQty As Double
        ' Only VCHCODE filters the rows, and TMPSRNO is not in the query. A Long always prints as
        ' digits with an optional minus sign, so the clause compares VCHCODE against a bare number
        ' with no quotes.
        Dim tmpSQL As String = "select mrp,MainQty  from ItemParameterDetails  where VCHCODE= " & TMPVCHCODE & " "
        ' KP_DBFY_Rs is shared, not local, so it must be closed before it is opened on a new
        ' query, because ADO raises an error when an already open recordset is opened again. Any
        ' other code walking this recordset loses its rows at this point.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The loop only reads rows and never writes back through this recordset.
        KP_DBFY_Rs.Open(tmpSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim MRP As String = ""
        MainQty = 0
        ' An empty voucher skips the loop and leaves the total at 0. That zero is still formatted
        ' and returned, not left blank.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Columns are read by position, following the select list: 0 is mrp and 1 is MainQty.
            ' Adding a column ahead of them in the select would shift what gets multiplied. A
            ' value that CDbl cannot convert throws out of the function, with the recordset still
            ' open.
            Do While Not (KP_DBFY_Rs.EOF)
                ' Rows with a null mrp are skipped and add nothing to the total.
                If Not IsDBNull(KP_DBFY_Rs(0).Value) AndAlso Not IsDBNull(KP_DBFY_Rs(1).Value) Then
                    ' Despite its name, MainQty adds up money, not quantity: each row adds its mrp
                    ' times its MainQty. Rows of mrp 50 with quantity 2 and mrp 20 with quantity 3
                    ' give 100 + 60 = 160.
                    MainQty = MainQty + (CDbl(KP_DBFY_Rs(0).Value) * CDbl(KP_DBFY_Rs(1).Value))
                End If
                ' MoveNext must stay inside the loop. Without it, EOF never becomes true and the
                ' loop never ends.
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        ' Only the final sum is made positive, not each row. A total of -160 prints as 160, but
        ' rows of +100 and -60 still net to 40 before this line.
        If MainQty < 0 Then MainQty = MainQty * (-1)
        ' Callers get text, not a number, so any further arithmetic on this total has to parse it
        ' back first.
        TMPMenupgDetail = NumToWords.KPCurrencyFormat(MainQty, 2)

        ' The recordset is not closed before returning, so it keeps these rows until the next code
        ' that uses it closes it first.
        Return TMPMenupgDetail
    End Function
    ''' <summary>
    ''' Returns, as formatted text, how much the buyer saved on one voucher: its total value at MRP
    ''' less the amount billed in TRAN1.
    ''' </summary>
    Public Function Total_Saving_Parameter(TMPVCHCODE As Long, TMPSRNO As Long) As String
        ' This is assigned by the formatting call on every path that reaches the return.
        Dim TMPMenupgDetail As String = ""
        ' MainQty holds the MRP money total, exactly as in MRP_Total_Parameter_MU. Amount holds
        ' the billed amount read from TRAN1.
        Dim MainQty As Double
        Dim Amount As Double
        ' tmpSQL holds each of the two queries in turn, first the parameter rows and then TRAN1.
        Dim tmpSQL As String

        ' This is the same query and summing loop as in MRP_Total_Parameter_MU. Keep the two in
        ' step, or the printed saving will no longer equal the printed MRP total less the bill.
        tmpSQL = "select mrp,MainQty  from ItemParameterDetails  where VCHCODE= " & TMPVCHCODE & " "

        ' This follows the same shared-recordset rule as MRP_Total_Parameter_MU: close first,
        ' because opening an already open recordset raises an error.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(tmpSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim MRP As String = ""
        MainQty = 0
        ' As in MRP_Total_Parameter_MU, a voucher with no parameter rows gives an MRP total of 0,
        ' so the saving becomes minus the billed amount.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' The same positional reads apply here: column 0 is mrp and column 1 is MainQty. A
            ' non-numeric value makes CDbl throw out of the function.
            Do While Not (KP_DBFY_Rs.EOF)
                If Not IsDBNull(KP_DBFY_Rs(0).Value) AndAlso Not IsDBNull(KP_DBFY_Rs(1).Value) Then
                    MainQty = MainQty + (CDbl(KP_DBFY_Rs(0).Value) * CDbl(KP_DBFY_Rs(1).Value))
                End If
                ' MoveNext moves the loop toward EOF, and removing it would make the loop endless.
                KP_DBFY_Rs.MoveNext()
            Loop
        End If
        ' The MRP total is made positive before the billed amount is read, the same way
        ' MRP_Total_Parameter_MU does it, so the two printed figures agree.
        If MainQty < 0 Then MainQty = MainQty * (-1)

        ' This second query can only run after the loop above, since it reuses the recordset that
        ' loop reads from.
        tmpSQL = "SELECT Amount FROM TRAN1 WHERE  VCHCODE= " & TMPVCHCODE & " "

        ' The MRP sum must be finished before this line, because the same shared recordset is
        ' closed here and reused for the billed amount.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' Amount is the only column selected, so it is read at position 0 below.
        KP_DBFY_Rs.Open(tmpSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Amount = 0
        ' After Open the cursor sits on the first row, so no MoveFirst is needed before reading
        ' it. The value converts to Double implicitly on assignment, and a non-numeric Amount
        ' throws.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Only the first TRAN1 row with this voucher code is read, with no loop. A null
            ' Amount, or no matching row at all, leaves Amount at 0, and the saving then equals
            ' the whole MRP total.
            If Not IsDBNull(KP_DBFY_Rs(0).Value) Then Amount = (KP_DBFY_Rs(0).Value)
        End If
        ' The billed amount is made positive separately from the MRP total. A voucher that stores
        ' its amount with a negative sign still subtracts as a positive value.
        If Amount < 0 Then Amount = Amount * (-1)
        ' The saving is the MRP total minus the billed amount, with each made positive on its own
        ' before the subtraction. With an MRP total of 160 and a billed amount of 140 this gives
        ' 20. With a bill of 175 it gives -15, which is formatted and returned as a negative
        ' saving rather than held at zero.
        TMPMenupgDetail = NumToWords.KPCurrencyFormat(MainQty - Amount, 2)

        ' As in MRP_Total_Parameter_MU, the recordset is left open on the TRAN1 rows, and the next
        ' user of KP_DBFY_Rs closes it before reusing it.
        Return TMPMenupgDetail
    End Function

End Class
