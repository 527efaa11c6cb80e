' Declares, nested in the partial class PrintFuntions, one record type that gathers the printable
' text of a voucher in one place: company, party, billed party, plain and target location,
' salesmen, voucher header and notes, totals and amounts in words, tax values and summaries, bill
' sundries, parameters, packing, bundle, settlement, QC and master-record fields. The type has no
' constructor, methods or properties, so values go in and come out only by assigning and reading
' its fields by name. Every field is a String that stays Nothing until assigned, so an unset field
' reads as Nothing rather than as zero or an empty string.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Being a Structure, an instance is copied whole on every assignment, ByVal argument and
    ''' function return: 1244 String references, about 9952 bytes in a 64-bit process or 4976 in a
    ''' 32-bit one. A method that must fill the caller's instance needs it ByRef, because writes to
    ''' a ByVal copy are lost on return. Setting a field on an instance read through a property or a
    ''' List(Of T) indexer does not compile in Visual Basic, while a local variable or array element
    ''' can be written in place. Assigning Nothing to a variable of this type resets every field to
    ''' Nothing in one step.
    ''' </summary>
    Public Structure StructPrintFieldsDetail
        ''' <summary>
        ''' Company fields start the record; each holds whatever text is assigned and nothing checks
        ''' it against another field, so Company_Name and Company_Print_Name may differ, or one may
        ''' stay Nothing while the other is set.
        ''' </summary>
        Public Company_Name As String
        ''' <summary>
        ''' In Visual Basic, s = "" is True when s is Nothing, and s &amp; "x" treats Nothing as
        ''' empty, but s.Length or s.Trim() on an unset field throws NullReferenceException, so test
        ''' fields with String.IsNullOrEmpty before calling methods on them.
        ''' </summary>
        Public Company_Print_Name As String
        Public Company_Short_Name As String
        Public Company_Country As String
        Public Company_State As String
        ''' <summary>
        ''' The four-line address (Company_Add_Line1 to Company_Add_Line4) and the two-line form in
        ''' Company_Add_2Line_Line1 and Company_Add_2Line_Line2 are six independent fields; the type
        ''' derives neither layout from the other, so the two-line form reads Nothing unless those
        ''' two fields are assigned directly.
        ''' </summary>
        Public Company_Add_Line1 As String
        Public Company_Add_Line2 As String
        Public Company_Add_2Line_Line1 As String
        Public Company_Add_2Line_Line2 As String
        Public Company_Add_Line3 As String
        Public Company_Add_Line4 As String
        ''' <summary>
        ''' Registration and contact numbers such as Company_PAN, Company_CIN and the phone fields
        ''' are kept as text, which keeps leading zeros, spaces and letters exactly as assigned;
        ''' converting one to a number would drop a leading zero, for example "0123" becomes 123.
        ''' </summary>
        Public Company_PAN As String
        Public Company_CIN As String
        Public Company_Mobile_Number As String
        Public Company_Tel_Number As String
        Public Company_Email As String
        Public Company_GST_Number As String
        Public Company_TAN_Number As String
        Public Company_TDS_Circle As String
        Public Company_Type_of_Dealer As String
        Public Company_Payer_Catogery As String
        ''' <summary>
        ''' Company_Currency_Symbol, _String, _Sub_String, _Font and _Char are five separate
        ''' strings; a font name or a symbol is stored like any other text, and the String type does
        ''' not limit Company_Currency_Char to one character.
        ''' </summary>
        Public Company_Currency_Symbol As String
        Public Company_Currency_String As String
        Public Company_Currency_Sub_String As String
        Public Company_Currency_Font As String
        Public Company_Currency_Char As String
        ''' <summary>
        ''' Transaction_Currency_Symbol and Tran_Currency_Symbol, like Tran_Cur_Symbol and
        ''' Currency_Symbol further on, are distinct fields: assigning one leaves the others
        ''' unchanged, so reading a different one of these names than the one that was filled yields
        ''' Nothing.
        ''' </summary>
        Public Transaction_Currency_Symbol As String
        Public Tran_Currency_Symbol As String
        Public Tran_Cur_Conv_Symbol As String
        Public Tran_Cur_Conv_String As String
        Public Tran_Currency_String As String
        Public Tran_Cur_Conv_Sub_String As String
        Public Tran_Currency_Sub_String As String
        Public Tran_Cur_String As String
        Public Tran_Cur_Symbol As String
        Public Currency_Symbol As String
        Public Currency_String As String
        ''' <summary>
        ''' Invoice_Heading, GST_Invoice_Type and the voucher header fields that follow carry
        ''' ready-to-print text; nothing in the type maps a voucher type to a heading, so each must
        ''' be set for the instance being printed.
        ''' </summary>
        Public Invoice_Heading As String
        Public GST_Invoice_Type As String
        ''' <summary>
        ''' Voucher_Date and Voucher_Number are text, so any ordering on them goes character by
        ''' character: with Option Compare Binary, "10" &lt; "9" is True because '1' sorts before
        ''' '9'. Parse them first when numeric or date order matters.
        ''' </summary>
        Public Voucher_Date As String
        Public Voucher_Number As String
        ''' <summary>
        ''' Narration, Narration1 and Narration2 are three unrelated fields; the type does not split
        ''' Narration into the numbered ones, so each is filled on its own.
        ''' </summary>
        Public Narration As String
        Public Narration1 As String
        Public Narration2 As String
        Public Voucher_Type As String
        Public Voucher_Type_Short_Name As String
        Public Voucher_Type_Long_Name As String
        Public Voucher_Series As String
        Public GST_Nature As String
        ''' <summary>
        ''' Total_Amount, like every amount in this record, is a String, so arithmetic needs an
        ''' explicit conversion whose result depends on the text: Val("1,250.50") returns 1 because
        ''' Val stops at the comma, while CDbl("1,250.50") gives 1250.5 under a culture that uses
        ''' comma grouping and period decimals.
        ''' </summary>
        Public Total_Amount As String
        ''' <summary>
        ''' User_Name_Vch_Created, User_Name, Vch_Approved_By and Vch_Audited_By are four separate
        ''' names, and User_Name_Current later in the record is a fifth; setting one of them does
        ''' not fill the rest.
        ''' </summary>
        Public User_Name_Vch_Created As String
        Public User_Name As String
        Public Vch_Approved_By As String
        Public Vch_Audited_By As String
        ''' <summary>
        ''' Transaction_Currency and Tran_Currency are separate fields, and
        ''' Transaction_Currency_Con_Factor is text too, so it must be converted to a number before
        ''' it can scale any amount.
        ''' </summary>
        Public Transaction_Currency As String
        Public Tran_Currency As String
        Public Transaction_Currency_Con_Factor As String
        ''' <summary>
        ''' Party_Name, Party_Print_Name and Party_Alias describe the voucher party; the
        ''' Party_..._Master block, the Billed_Party_ fields and the _Payment_Voucher party fields
        ''' further down are independent strings that the type never copies between.
        ''' </summary>
        Public Party_Name As String
        Public Party_Print_Name As String
        Public Party_Alias As String
        ''' <summary>
        ''' Party_Add_Line1 to Party_Add_Line4 and the pair Party_Add_2Line_Line1 and _Line2 follow
        ''' the same independent layout as the company address; neither form is built from the other
        ''' here.
        ''' </summary>
        Public Party_Add_Line1 As String
        Public Party_Add_Line2 As String
        Public Party_Add_2Line_Line1 As String
        Public Party_Add_2Line_Line2 As String
        Public Party_Add_Line3 As String
        Public Party_Add_Line4 As String
        ''' <summary>
        ''' Credit days and credit limit are text; comparing one with a number first needs a
        ''' conversion, and an empty string is not a valid number, so CInt("") or CDbl("") throws
        ''' InvalidCastException.
        ''' </summary>
        Public Party_Credit_Days_Sale As String
        Public Party_Credit_Days_Purchase As String
        Public Party_Credit_Limit As String
        Public Party_Tel_Number As String
        Public Party_Mobile_Number As String
        Public Party_Contact_Person As String
        Public Party_Email As String
        Public Party_SkypeID As String
        Public Party_Website As String
        ''' <summary>
        ''' The shipping address and contact fields, with Party_Shipping_City, _Country and _State
        ''' declared further down, form the shipping side; the type does not fall back to the
        ''' billing address, so an unassigned shipping field stays Nothing.
        ''' </summary>
        Public Party_Shipping_Add_Line1 As String
        Public Party_Shipping_Add_Line2 As String
        Public Party_Shipping_Add_Line3 As String
        Public Party_Shipping_Add_Line4 As String
        Public Party_Shipping_skype_Id As String
        Public Party_Shipping_Tel_Number As String
        Public Party_Shipping_Mobile_Number As String
        ''' <summary>
        ''' Party_GSTNo and Account_GSTNo are kept apart, so reading one shows nothing set in the
        ''' other; the same holds for Party_TINNo, Party_AadharNo, Party_IEC_Code and Party_IT_PAN,
        ''' each stored exactly as assigned.
        ''' </summary>
        Public Party_GSTNo As String
        Public Account_GSTNo As String
        Public Party_TINNo As String
        Public Party_AadharNo As String
        Public Party_IEC_Code As String
        Public Party_IT_PAN As String
        Public Party_IT_Ward As String
        Public Party_Payee_Catogery As String
        Public Party_Bank_Name As String
        Public Party_Bank_Account_Number As String
        ''' <summary>
        ''' Salesman commission data comes in three numbered sets of mode, value and amount, nine
        ''' fields in all; the aggregate Salesman_Commission_Amount and Commission_Amount fields
        ''' later are separate again, and only the shared number ties mode, value and amount of one
        ''' salesman together.
        ''' </summary>
        Public Salesman1_Commission_Mode As String
        Public Salesman2_Commission_Mode As String
        Public Salesman3_Commission_Mode As String
        Public Salesman1_Commission_Value As String
        Public Salesman2_Commission_Value As String
        Public Salesman3_Commission_Value As String
        Public Salesman1_Commission_Amount As String
        Public Salesman2_Commission_Amount As String
        Public Salesman3_Commission_Amount As String
        ''' <summary>
        ''' Amount_Grand_Total holds the total as text, with its wording in Amount_In_Words and a
        ''' two-line split in Amount_In_Words_Line1 and _Line2; the type keeps no link between
        ''' figure and words, so changing the figure alone leaves the words as they were.
        ''' </summary>
        Public Amount_Grand_Total As String
        Public Amount_In_Words As String
        Public Amount_In_Words_Line1 As String
        Public Amount_In_Words_Line2 As String
        ''' <summary>
        ''' Cheque_Vch_Date and Cheque_PDC_Date are whole-date strings, while the Date_Char,
        ''' Month_Char and Year_Char fields below carry _Cheque_Vch_ and _Cheque_PDC_ in their
        ''' names; neither form is computed from the other here.
        ''' </summary>
        Public Cheque_Vch_Date As String
        Public Cheque_PDC_Date As String
        ''' <summary>
        ''' Cash_Tendered and Cash_to_be_Return are stored separately; the type computes neither
        ''' from the other or from any total, so each needs its own value.
        ''' </summary>
        Public Cash_Tendered As String
        Public Cash_to_be_Return As String
        ''' <summary>
        ''' Amount_Grand_Total_In_Words and its two line fields are a second set of wording,
        ''' distinct from Amount_In_Words above; filling one set does not fill the other.
        ''' </summary>
        Public Amount_Grand_Total_In_Words As String
        Public Amount_Grand_Total_In_Words_Line1 As String
        Public Amount_Grand_Total_In_Words_Line2 As String
        ''' <summary>
        ''' Org_Purchase_BillNo and Org_Purchase_BillDate are distinct from Original_Purchase_BillNo
        ''' and Original_Purchase_BillDate further down; reading one pair yields Nothing if only the
        ''' other was filled.
        ''' </summary>
        Public Org_Purchase_BillNo As String
        Public Org_Purchase_BillDate As String
        ''' <summary>
        ''' Preparation and removal date-time values stay as text in whatever format they were
        ''' assigned, so their printed layout is fixed when the string is built, not by this type.
        ''' </summary>
        Public Invoice_Prepration_Date_Time As String
        Public Invoice_Removal_Date_Time As String
        ''' <summary>
        ''' Each of the two cheque dates has eight piece fields: two Date_Char, two Month_Char and
        ''' four Year_Char, so 2 + 2 + 4 = 8 per date and 16 in all. The String type does not hold
        ''' any piece to one character, so whatever fills them decides the split, and an unset piece
        ''' stays Nothing.
        ''' </summary>
        Public Date_Char1_Cheque_Vch_Date As String
        Public Date_Char1_Cheque_PDC_Date As String
        Public Date_Char2_Cheque_Vch_Date As String
        Public Date_Char2_Cheque_PDC_Date As String
        Public Month_Char1_Cheque_Vch_Month As String
        Public Month_Char1_Cheque_PDC_Month As String
        Public Month_Char2_Cheque_Vch_Month As String
        Public Month_Char2_Cheque_PDC_Month As String
        Public Year_Char1_Cheque_Vch_Year As String
        Public Year_Char1_Cheque_PDC_Year As String
        Public Year_Char2_Cheque_Vch_Year As String
        Public Year_Char2_Cheque_PDC_Year As String
        Public Year_Char3_Cheque_Vch_Year As String
        Public Year_Char3_Cheque_PDC_Year As String
        Public Year_Char4_Cheque_Vch_Year As String
        Public Year_Char4_Cheque_PDC_Year As String
        Public Original_Purchase_BillNo As String
        Public Original_Purchase_BillDate As String
        Public Original_Purchase_GoodsDesc As String
        ''' <summary>
        ''' TAX_INVOICE, Sale_Purchase_Type and Voucher_Process are free text; the type enforces no
        ''' fixed set of values for them.
        ''' </summary>
        Public TAX_INVOICE As String
        Public Sale_Purchase_Type As String
        Public Voucher_Process As String
        ''' <summary>
        ''' Salesman alias and print name come in three numbered slots each, matching the three
        ''' slots used for names, addresses, mobile numbers and emails further down; the slot number
        ''' is the only thing tying these fields together.
        ''' </summary>
        Public Salesman1_Alias As String
        Public Salesman2_Alias As String
        Public Salesman3_Alias As String
        Public Salesman1_Print_Name As String
        Public Salesman2_Print_Name As String
        Public Salesman3_Print_Name As String
        ''' <summary>
        ''' Location_Optional_Field1 to Location_Optional_Field6 begin a set of twenty numbered
        ''' fields that continues with 7 to 9 and then 10 to 20 further down; declaration order has
        ''' no effect on access by name, so the split only changes where each field is found in the
        ''' source.
        ''' </summary>
        Public Location_Optional_Field1 As String
        Public Location_Optional_Field2 As String
        Public Location_Optional_Field3 As String
        Public Location_Optional_Field4 As String
        Public Location_Optional_Field5 As String
        Public Location_Optional_Field6 As String
        ''' <summary>
        ''' Location_Add1 and Location_Add2 here, with Location_Add3 and Location_Add4 later, make
        ''' four address lines; like the optional fields they are declared in two places.
        ''' </summary>
        Public Location_Add1 As String
        Public Location_Add2 As String
        ''' <summary>
        ''' Party_Type_of_Dealer_GST, Party_Distance and the numbered Party_Note fields start here;
        ''' notes 1 to 7 are declared in this run and notes 8 to 10 a little later, each a separate
        ''' string.
        ''' </summary>
        Public Party_Type_of_Dealer_GST As String
        Public Party_Distance As String
        Public Party_Note1 As String
        Public Party_Note2 As String
        Public Party_Note3 As String
        Public Party_Note4 As String
        Public Party_Note5 As String
        Public Party_Note6 As String
        Public Party_Note7 As String
        ''' <summary>
        ''' Party_Bank_Branch and Party_Bank_IFSC_Code sit apart from Party_Bank_Name and
        ''' Party_Bank_Account_Number above and from the Party_Bank_..._Master fields below; the
        ''' type copies none of these from another.
        ''' </summary>
        Public Party_Bank_Branch As String
        Public Party_Bank_IFSC_Code As String
        ''' <summary>
        ''' Party_Optional_Field1 to Party_Optional_Field20 are twenty separate fields, not an
        ''' array, so code that walks them must name each one or use reflection; the unnumbered
        ''' Party_Optional_Field further down is another field with no tie to these.
        ''' </summary>
        Public Party_Optional_Field1 As String
        Public Party_Optional_Field2 As String
        Public Party_Optional_Field3 As String
        Public Party_Optional_Field4 As String
        Public Party_Optional_Field5 As String
        Public Party_Optional_Field6 As String
        Public Party_Optional_Field7 As String
        Public Party_Optional_Field8 As String
        Public Party_Optional_Field9 As String
        Public Party_Optional_Field10 As String
        Public Party_Optional_Field11 As String
        Public Party_Optional_Field12 As String
        Public Party_Optional_Field13 As String
        Public Party_Optional_Field14 As String
        Public Party_Optional_Field15 As String
        Public Party_Optional_Field16 As String
        Public Party_Optional_Field17 As String
        Public Party_Optional_Field18 As String
        Public Party_Optional_Field19 As String
        Public Party_Optional_Field20 As String
        ''' <summary>
        ''' Party_DLNo and Party_DLNo2 are two independent strings, and the
        ''' Party_DrugLicense1_Master and Party_DrugLicense2_Master fields further down are
        ''' different fields again.
        ''' </summary>
        Public Party_DLNo As String
        Public Party_DLNo2 As String
        Public Party_Note8 As String
        Public Party_Note9 As String
        Public Party_Note10 As String
        ''' <summary>
        ''' Party_PIN_Code, Party_Transport, Party_Station_of_Delivery and Station are text; Station
        ''' has no party prefix and is not tied by the type to Party_Station_of_Delivery.
        ''' </summary>
        Public Party_PIN_Code As String
        Public Party_Transport As String
        Public Party_Station_of_Delivery As String
        Public Station As String
        ''' <summary>
        ''' Target location fields mirror the plain Location_ fields: name, alias, print name, four
        ''' address lines and twenty optional fields, with Target_Location_Group and
        ''' Target_Location_Stock_Account declared later; the two sides are never cross-filled here,
        ''' so reading target fields when only plain location fields were set yields Nothing.
        ''' </summary>
        Public Target_Location_Name As String
        Public Target_Location_Alias As String
        Public Target_Location_Print_Name As String
        Public Location_Add3 As String
        Public Location_Add4 As String
        Public Location_Optional_Field7 As String
        Public Location_Optional_Field8 As String
        Public Location_Optional_Field9 As String
        Public Target_Location_Add1 As String
        Public Target_Location_Add2 As String
        Public Target_Location_Add3 As String
        Public Target_Location_Add4 As String
        ''' <summary>
        ''' Target_Location_Optional_Field1 to Target_Location_Optional_Field20 are declared in one
        ''' unbroken run of twenty, unlike the plain Location_Optional_Field set, which is split
        ''' across three runs.
        ''' </summary>
        Public Target_Location_Optional_Field1 As String
        Public Target_Location_Optional_Field2 As String
        Public Target_Location_Optional_Field3 As String
        Public Target_Location_Optional_Field4 As String
        Public Target_Location_Optional_Field5 As String
        Public Target_Location_Optional_Field6 As String
        Public Target_Location_Optional_Field7 As String
        Public Target_Location_Optional_Field8 As String
        Public Target_Location_Optional_Field9 As String
        Public Target_Location_Optional_Field10 As String
        Public Target_Location_Optional_Field11 As String
        Public Target_Location_Optional_Field12 As String
        Public Target_Location_Optional_Field13 As String
        Public Target_Location_Optional_Field14 As String
        Public Target_Location_Optional_Field15 As String
        Public Target_Location_Optional_Field16 As String
        Public Target_Location_Optional_Field17 As String
        Public Target_Location_Optional_Field18 As String
        Public Target_Location_Optional_Field19 As String
        Public Target_Location_Optional_Field20 As String
        ''' <summary>
        ''' Location_Name, Location_Alias and Location_Print_Name are followed by
        ''' Location_Optional_Field10 to 20, completing the set begun with 1 to 6 and 7 to 9; 6 + 3
        ''' + 11 gives the twenty slots.
        ''' </summary>
        Public Location_Name As String
        Public Location_Alias As String
        Public Location_Print_Name As String
        Public Location_Optional_Field10 As String
        Public Location_Optional_Field11 As String
        Public Location_Optional_Field12 As String
        Public Location_Optional_Field13 As String
        Public Location_Optional_Field14 As String
        Public Location_Optional_Field15 As String
        Public Location_Optional_Field16 As String
        Public Location_Optional_Field17 As String
        Public Location_Optional_Field18 As String
        Public Location_Optional_Field19 As String
        Public Location_Optional_Field20 As String
        ''' <summary>
        ''' Three salesman slots each carry a name, four address lines, a mobile number and an
        ''' email, so 3 × 7 = 21 fields run from here to Salesman3_Email.
        ''' </summary>
        Public Salesman1_Name As String
        Public Salesman2_Name As String
        Public Salesman3_Name As String
        Public Salesman1_Add_Line1 As String
        Public Salesman1_Add_Line2 As String
        Public Salesman1_Add_Line3 As String
        Public Salesman1_Add_Line4 As String
        Public Salesman2_Add_Line1 As String
        Public Salesman2_Add_Line2 As String
        Public Salesman2_Add_Line3 As String
        Public Salesman2_Add_Line4 As String
        Public Salesman3_Add_Line1 As String
        Public Salesman3_Add_Line2 As String
        Public Salesman3_Add_Line3 As String
        Public Salesman3_Add_Line4 As String
        Public Salesman1_MobileNo As String
        Public Salesman2_MobileNo As String
        Public Salesman3_MobileNo As String
        Public Salesman1_Email As String
        Public Salesman2_Email As String
        Public Salesman3_Email As String
        ''' <summary>
        ''' Party_State_Code, Party_State, Party_City, Party_Country and the shipping city, country
        ''' and state are independent strings; a state code is not derived from a state name or the
        ''' reverse.
        ''' </summary>
        Public Party_State_Code As String
        Public Target_Location_Group As String
        Public Target_Location_Stock_Account As String
        Public Party_Shipping_City As String
        Public Party_Shipping_Country As String
        Public Party_Shipping_State As String
        Public Party_Group As String
        Public Party_Group_Alias As String
        Public Party_City As String
        Public Party_Country As String
        Public Party_State As String
        ''' <summary>
        ''' Source_Bin_Name here and Target_Bin_Name later are separate, as are Credit_Days_Master
        ''' and Credit_Days_Invoice; no field in this type chooses between a master value and a
        ''' voucher value.
        ''' </summary>
        Public Source_Bin_Name As String
        Public Credit_Days_Master As String
        ''' <summary>
        ''' Voucher_Optional_Field_Name1 to 20 and Voucher_Optional_Field1 to 20 further down are
        ''' forty independent fields; any match between slot N of one run and slot N of the other
        ''' rests on the numbers alone, because the type does not link them.
        ''' </summary>
        Public Voucher_Optional_Field_Name1 As String
        Public Voucher_Optional_Field_Name2 As String
        Public Voucher_Optional_Field_Name3 As String
        Public Voucher_Optional_Field_Name4 As String
        Public Voucher_Optional_Field_Name5 As String
        Public Voucher_Optional_Field_Name6 As String
        Public Voucher_Optional_Field_Name7 As String
        Public Voucher_Optional_Field_Name8 As String
        Public Voucher_Optional_Field_Name9 As String
        Public Voucher_Optional_Field_Name10 As String
        Public Voucher_Optional_Field_Name11 As String
        Public Voucher_Optional_Field_Name12 As String
        Public Voucher_Optional_Field_Name13 As String
        Public Voucher_Optional_Field_Name14 As String
        Public Voucher_Optional_Field_Name15 As String
        Public Voucher_Optional_Field_Name16 As String
        Public Voucher_Optional_Field_Name17 As String
        Public Voucher_Optional_Field_Name18 As String
        Public Voucher_Optional_Field_Name19 As String
        Public Voucher_Optional_Field_Name20 As String
        ''' <summary>
        ''' Salesman_Name_All, Salesman_Alias_All and Salesman_Print_Name_All are single strings
        ''' apart from the three numbered salesman slots; the type does not join the slots into
        ''' them, so they are assigned on their own.
        ''' </summary>
        Public Salesman_Name_All As String
        Public Salesman_Alias_All As String
        Public Salesman_Print_Name_All As String
        Public Location_Group As String
        Public Location_Stock_Account As String
        ''' <summary>
        ''' The PC_Total fields hold main, alt and sub quantities, packed quantities, gross weight
        ''' and amount as text; the matching unit names sit in the PC_Total_..._Unit fields declared
        ''' later, so a quantity and its unit are two separate assignments.
        ''' </summary>
        Public Item_Desccription_Grand_Total As String
        Public PC_Total_MainQty As String
        Public PC_Total_AltQty As String
        Public PC_Total_SubQty As String
        Public PC_Total_PackMainQty As String
        Public PC_Total_PackAltQty As String
        Public PC_Total_PackSubQty As String
        Public PC_Total_GrossWeight As String
        Public PC_Total_Amount As String
        ''' <summary>
        ''' Discount grand totals come in five numbered fields and markup grand totals in four;
        ''' Discount_Amt_Grand_Total, Markup_Grand_Total and the Multiple_ fields later are separate
        ''' aggregates that the type does not sum from the numbered ones.
        ''' </summary>
        Public Item_Net_Value As String
        Public Item_Grand_Total As String
        Public Amount_Grand_Total_Cr As String
        Public Amount_Grand_Total_Dr As String
        Public Discount1_Amt_Grand_Total As String
        Public Discount2_Amt_Grand_Total As String
        Public Discount3_Amt_Grand_Total As String
        Public Discount4_Amt_Grand_Total As String
        Public Discount5_Amt_Grand_Total As String
        Public Markup1_Amt_Grand_Total As String
        Public Markup2_Amt_Grand_Total As String
        Public Markup3_Amt_Grand_Total As String
        Public Markup4_Amt_Grand_Total As String
        ''' <summary>
        ''' Item_Desccription1_Total to Item_Desccription20_Total are twenty numbered totals;
        ''' Item_Desccription_Grand_Total and Item_Desccription_Sub_Total are two more fields
        ''' outside the numbering.
        ''' </summary>
        Public Item_Desccription1_Total As String
        Public Item_Desccription2_Total As String
        Public Item_Desccription3_Total As String
        Public Item_Desccription4_Total As String
        Public Item_Desccription5_Total As String
        Public Item_Desccription6_Total As String
        Public Item_Desccription7_Total As String
        Public Item_Desccription8_Total As String
        Public Item_Desccription9_Total As String
        Public Item_Desccription10_Total As String
        Public Item_Desccription11_Total As String
        Public Item_Desccription12_Total As String
        Public Item_Desccription13_Total As String
        Public Item_Desccription14_Total As String
        Public Item_Desccription15_Total As String
        Public Item_Desccription16_Total As String
        Public Item_Desccription17_Total As String
        Public Item_Desccription18_Total As String
        Public Item_Desccription19_Total As String
        Public Item_Desccription20_Total As String
        ''' <summary>
        ''' Grand totals, sub totals and plain totals of the same quantity or amount exist side by
        ''' side, for example MRP_Grand_Total, MRP_Sub_Total and MRP_Total, and each is its own
        ''' string; nothing in the type keeps them consistent with one another.
        ''' </summary>
        Public Discount_Amt_Grand_Total As String
        Public Markup_Grand_Total As String
        Public GST_Amount_Sub_Total As String
        Public GST_In_Words As String
        Public MRP_Grand_Total As String
        Public Quantity_Sub_Total_Main_Unit As String
        Public Quantity_Sub_Total_Alt_Unit As String
        Public Quantity_Sub_Total_Sub_Unit As String
        Public Multiple_Disc_Amt_Grand_Total As String
        Public Multiple_Markup5_Amt_Grand_Total As String
        Public Total_Cash_Bank_Amount As String
        Public Multiple_Markup_Amt_Grand_Total As String
        ''' <summary>
        ''' The _First fields (price, amount, quantities, name, alias, print name, group and twenty
        ''' optional fields) form one item slot, and Total_No_of_Items is a count kept as text;
        ''' there is no per-item list, so only one item's details fit in these fields.
        ''' </summary>
        Public Item_Price_First As String
        Public Item_Amount_First As String
        Public Total_No_of_Items As String
        Public Item_Qty_Main_Unit_First As String
        Public Item_Qty_Sub_Unit_First As String
        Public Item_Qty_Alt_Unit_First As String
        ''' <summary>
        ''' Bill sundry data sits in ten numbered slots per attribute: amount, basis, percentage,
        ''' name, alias, print name, subtotal and add/less type, with amount 10 and percentages 8 to
        ''' 10 declared further down; 10 slots × 8 attributes gives 80 fields.
        ''' </summary>
        Public Bill_Sundry1_Amount As String
        Public Bill_Sundry2_Amount As String
        Public Bill_Sundry3_Amount As String
        Public Bill_Sundry4_Amount As String
        Public Bill_Sundry5_Amount As String
        Public Bill_Sundry6_Amount As String
        Public Bill_Sundry7_Amount As String
        Public Bill_Sundry8_Amount As String
        Public Bill_Sundry9_Amount As String
        Public Bill_Sundry1_Basis As String
        Public Bill_Sundry2_Basis As String
        Public Bill_Sundry3_Basis As String
        Public Bill_Sundry4_Basis As String
        Public Bill_Sundry5_Basis As String
        Public Bill_Sundry6_Basis As String
        Public Bill_Sundry7_Basis As String
        Public Bill_Sundry8_Basis As String
        Public Bill_Sundry9_Basis As String
        Public Bill_Sundry10_Basis As String
        ''' <summary>
        ''' Free quantities in main, alt and sub units are separate from the Quantity_Billed_ and
        ''' Quantity_Sub_Total_ fields; the type does not add free and billed quantities together.
        ''' </summary>
        Public Quantity_Free_Sub_Total_Main_Unit As String
        Public Quantity_Free_Sub_Total_Alt_Unit As String
        Public Quantity_Free_Sub_Total_Sub_Unit As String
        Public Bill_Sundry1_Percentage As String
        Public Bill_Sundry2_Percentage As String
        Public Bill_Sundry3_Percentage As String
        Public Bill_Sundry4_Percentage As String
        Public Bill_Sundry5_Percentage As String
        Public Bill_Sundry6_Percentage As String
        Public Bill_Sundry7_Percentage As String
        ''' <summary>
        ''' Consumed and generated totals form two parallel sets of main, alt and sub quantities
        ''' plus an amount, eight fields in all, and Consumed_Amount_In_Words further down is a
        ''' ninth that is not derived from Consumed_Total_Amount.
        ''' </summary>
        Public Amount_Sub_Total As String
        Public Consumed_Total_Main_Qty As String
        Public Consumed_Total_Alt_Qty As String
        Public Consumed_Total_Sub_Qty As String
        Public Generated_Total_Main_Qty As String
        Public Generated_Total_Alt_Qty As String
        Public Generated_Total_Sub_Qty As String
        Public Consumed_Total_Amount As String
        Public Generated_Total_Amount As String
        ''' <summary>
        ''' GST_Before_Tax, Amount_Before_GST_Tax_Sub_Total and Amount_Before_Tax_Total are three
        ''' distinct fields, so reading one does not see a value set in another.
        ''' </summary>
        Public GST_Before_Tax As String
        Public Amount_Before_GST_Tax_Sub_Total As String
        Public List_Price_Sub_Total As String
        Public Discount_Amt_Sub_Total As String
        Public Markup_Sub_Total As String
        Public Amount_Total As String
        Public Amount_Before_Tax_Total As String
        Public List_Price_Total As String
        Public MRP_Total As String
        Public Quantity_Main_Total As String
        Public Quantity_Alt_Total As String
        Public Quantity_Sub_Total As String
        ''' <summary>
        ''' The _Payment_Voucher party fields and Party_As_Per_Cheque_Printing_Name are separate
        ''' from Party_Name and Party_Print_Name above; filling the general party fields leaves
        ''' these Nothing.
        ''' </summary>
        Public Party_Name_Payment_Voucher As String
        Public Party_As_Per_Cheque_Printing_Name As String
        Public Party_PrintName_Payment_Voucher As String
        Public Party_Alias_Payment_Voucher As String
        Public Bill_Sundry8_Percentage As String
        Public Bill_Sundry9_Percentage As String
        Public Bill_Sundry10_Percentage As String
        Public Bill_Sundry10_Amount As String
        Public Consumed_Amount_In_Words As String
        ''' <summary>
        ''' The unsuffixed Packed_ fields here, together with Packed_ItemName to Packed_Supplier
        ''' further down, form one packed slot of 20 fields; the suffixed slots _4 to _9 near the
        ''' end repeat the same 20 names, so the type holds 7 × 20 = 140 packed fields and a packed
        ''' item beyond these slots has no field.
        ''' </summary>
        Public Packed_AltQty As String
        Public Packed_MainQty As String
        Public Packed_Param1 As String
        Public Packed_Param2 As String
        Public Packed_Param3 As String
        Public Packed_Param4 As String
        Public Packed_Param5 As String
        Public Packed_MRP As String
        Public Packed_SubQty As String
        Public Packed_LotNo As String
        Public Packed_TrackingId As String
        Public Packed_BCN As String
        Public Packed_Amount As String
        ''' <summary>
        ''' Item_Name_First and Item_Alias_First join the other _First fields and are independent of
        ''' Item_Name_Master and Item_AliasName_Master below.
        ''' </summary>
        Public Item_Name_First As String
        Public Item_Alias_First As String
        ''' <summary>
        ''' Unit_Total_Alt, _Sub and _Main and the later Unit_Total, Alt_Unit_Total, Sub_Unit_Total
        ''' and Main_Unit_Total are two sets of similar names; they are not aliases, so each name
        ''' reads only what was assigned to it.
        ''' </summary>
        Public Unit_Total_Alt As String
        Public Unit_Total_Sub As String
        Public Unit_Total_Main As String
        Public PC_Total_MainUnit As String
        Public PC_Total_AltUnit As String
        Public PC_Total_PackSubUnit As String
        Public PC_Total_PackMainUnit As String
        Public PC_Total_PackAltUnit As String
        Public PC_Total_SubUnit As String
        ''' <summary>
        ''' Bill sundry names and aliases run 1 to 10 in one block each; only the shared number ties
        ''' the name in slot N to the amount, basis and percentage in slot N.
        ''' </summary>
        Public Bill_Sundry1_Name As String
        Public Bill_Sundry2_Name As String
        Public Bill_Sundry3_Name As String
        Public Bill_Sundry4_Name As String
        Public Bill_Sundry5_Name As String
        Public Bill_Sundry6_Name As String
        Public Bill_Sundry7_Name As String
        Public Bill_Sundry8_Name As String
        Public Bill_Sundry9_Name As String
        Public Bill_Sundry10_Name As String
        Public Bill_Sundry1_Alias As String
        Public Bill_Sundry2_Alias As String
        Public Bill_Sundry3_Alias As String
        Public Bill_Sundry4_Alias As String
        Public Bill_Sundry5_Alias As String
        Public Bill_Sundry6_Alias As String
        Public Bill_Sundry7_Alias As String
        Public Bill_Sundry8_Alias As String
        Public Bill_Sundry9_Alias As String
        Public Bill_Sundry10_Alias As String
        ''' <summary>
        ''' Item_Print_Name_First, Item_Group_First, Item_Group_Alias_First and
        ''' Optional_Field1_Of_First_Item to Optional_Field20_Of_First_Item complete the single
        ''' first-item slot; these twenty optional fields are separate from
        ''' Item_Option_Field1_Master to 20 below.
        ''' </summary>
        Public Item_Print_Name_First As String
        Public Item_Group_First As String
        Public Item_Group_Alias_First As String
        Public Optional_Field1_Of_First_Item As String
        Public Optional_Field2_Of_First_Item As String
        Public Optional_Field3_Of_First_Item As String
        Public Optional_Field4_Of_First_Item As String
        Public Optional_Field5_Of_First_Item As String
        Public Optional_Field6_Of_First_Item As String
        Public Optional_Field7_Of_First_Item As String
        Public Optional_Field8_Of_First_Item As String
        Public Optional_Field9_Of_First_Item As String
        Public Optional_Field10_Of_First_Item As String
        Public Optional_Field11_Of_First_Item As String
        Public Optional_Field12_Of_First_Item As String
        Public Optional_Field13_Of_First_Item As String
        Public Optional_Field14_Of_First_Item As String
        Public Optional_Field15_Of_First_Item As String
        Public Optional_Field16_Of_First_Item As String
        Public Optional_Field17_Of_First_Item As String
        Public Optional_Field18_Of_First_Item As String
        Public Optional_Field19_Of_First_Item As String
        Public Optional_Field20_Of_First_Item As String
        Public Bill_Sundry1_Print_Name As String
        Public Bill_Sundry2_Print_Name As String
        Public Bill_Sundry3_Print_Name As String
        Public Bill_Sundry4_Print_Name As String
        Public Bill_Sundry5_Print_Name As String
        Public Bill_Sundry6_Print_Name As String
        Public Bill_Sundry7_Print_Name As String
        Public Bill_Sundry8_Print_Name As String
        Public Bill_Sundry9_Print_Name As String
        ''' <summary>
        ''' Total_No_of_Items_Unique and Total_No_of_Unique_Items are two separate fields; assigning
        ''' one does not set the other, and as strings a count like "12" must be parsed before it is
        ''' compared with another count.
        ''' </summary>
        Public Total_No_of_Items_Unique As String
        Public Total_No_of_Unique_Items As String
        Public Unit_Total As String
        Public Alt_Unit_Total As String
        Public Sub_Unit_Total As String
        Public Main_Unit_Total As String
        Public Bill_Sundry10_Print_Name As String
        ''' <summary>
        ''' Packed_ItemName to Packed_Supplier complete the unsuffixed packed slot begun earlier
        ''' with Packed_AltQty: the 13 fields there plus these 7 give its 20.
        ''' </summary>
        Public Packed_ItemName As String
        Public Packed_ItemAlias As String
        Public Packed_ItemPrintName As String
        Public Packed_MainUnit As String
        Public Packed_AltUnit As String
        Public Packed_SubUnit As String
        Public Packed_Supplier As String
        Public Item_Desccription_Sub_Total As String
        ''' <summary>
        ''' Company_DL_Number and Company_DL_Number_2 are two independent strings, like Party_DLNo
        ''' and Party_DLNo2 for the party.
        ''' </summary>
        Public Company_DL_Number As String
        Public Company_DL_Number_2 As String
        ''' <summary>
        ''' Credit_Days_Invoice and the transport and vehicle fields hold free text; GR_No and
        ''' GR_Date are separate from GR_No_And_Date, which the type does not build from them.
        ''' </summary>
        Public Credit_Days_Invoice As String
        Public Transport As String
        Public TransportID As String
        Public GR_No As String
        Public GR_Date As String
        Public Vehicle_Number As String
        Public Pin_No As String
        ''' <summary>
        ''' Dispatch name, four address lines, location, PIN code and state code form one dispatch
        ''' point; they are independent of the company address fields, so leaving them unset yields
        ''' Nothing rather than the company's address.
        ''' </summary>
        Public Dispatch_Name As String
        Public Dispatch_Add1 As String
        Public Dispatch_Add2 As String
        Public Dispatch_Add3 As String
        Public Dispatch_Add4 As String
        Public Dispatch_Location As String
        Public Dispatch_PinCode As String
        ''' <summary>
        ''' E_Way_Bill_No, E_Way_Bill_Date and the E_Invoice acknowledgement number, date and IRN
        ''' are plain strings; the type does no length or format check, so any text assigned is
        ''' carried as is.
        ''' </summary>
        Public E_Way_Bill_No As String
        Public E_Way_Bill_Date As String
        Public Mode_Of_Transport As String
        Public GR_No_And_Date As String
        Public Station_of_Transport As String
        Public Distance_In_Km As String
        Public E_Invoice_Ack_No As String
        Public E_Invoice_Ack_Date As String
        Public E_Invoice_IRN As String
        Public Place_Of_Supply As String
        Public Dispatch_State_Code As String
        ''' <summary>
        ''' Voucher_Optional_Field1 to 20 are declared in one run here; Voucher_Optional_Field with
        ''' no number and Vch_Opt_Field further down are two more fields apart from them.
        ''' </summary>
        Public Voucher_Optional_Field1 As String
        Public Voucher_Optional_Field2 As String
        Public Voucher_Optional_Field3 As String
        Public Voucher_Optional_Field4 As String
        Public Voucher_Optional_Field5 As String
        Public Voucher_Optional_Field6 As String
        Public Voucher_Optional_Field7 As String
        Public Voucher_Optional_Field8 As String
        Public Voucher_Optional_Field9 As String
        Public Voucher_Optional_Field10 As String
        Public Voucher_Optional_Field11 As String
        Public Voucher_Optional_Field12 As String
        Public Voucher_Optional_Field13 As String
        Public Voucher_Optional_Field14 As String
        Public Voucher_Optional_Field15 As String
        Public Voucher_Optional_Field16 As String
        Public Voucher_Optional_Field17 As String
        Public Voucher_Optional_Field18 As String
        Public Voucher_Optional_Field19 As String
        Public Voucher_Optional_Field20 As String
        ''' <summary>
        ''' Item_Add_Field1_Total to Item_Add_Field3_Total are three numbered totals with separate
        ''' grand and sub totals; none is summed from the others here.
        ''' </summary>
        Public Item_Add_Field1_Total As String
        Public Item_Add_Field2_Total As String
        Public Item_Add_Field3_Total As String
        Public Item_Add_Field_Grand_Total As String
        Public Item_Add_Field_Sub_Total As String
        ''' <summary>
        ''' Voucher creation date and time are two fields, as are the printing date and time further
        ''' down, so a combined value needs both read and joined.
        ''' </summary>
        Public Voucher_Creation_Time As String
        Public Voucher_Creation_Date As String
        Public Target_Bin_Name As String
        ''' <summary>
        ''' Bundle fields form one bundle slot: price, amount, list prices in three units, discount,
        ''' markup, quantities in three units, item names, HSN and units; only one bundle fits, and
        ''' every value is text.
        ''' </summary>
        Public Bundle_Price As String
        Public Bundle_Amount As String
        Public Bundle_ListPrice_Main As String
        Public Bundle_ListPrice_Alt As String
        Public Bundle_ListPrice_Sub As String
        Public Bundle_Discount As String
        Public Bundle_Markup As String
        Public Bundle_LotUID As String
        Public Bundle_MainQty As String
        Public Bundle_AltQty As String
        Public Bundle_SubQty As String
        Public Bundle_ItemName As String
        Public Bundle_ItemAlias As String
        Public Bundle_ItemPrintName As String
        Public Bundle_ItemHSN As String
        Public Bundle_MainUnit As String
        Public Bundle_AltUnit As String
        Public Bundle_SubUnit As String
        ''' <summary>
        ''' Settlement data uses two parallel naming sets, Settelment_Amt1 to 5 with Settelment_Acc1
        ''' to 5, and Settelment_Amount1 to 5 with Settelment_Account1 to 5, plus party and details
        ''' variants; these 24 strings are never copied between, so reading the Amount set after
        ''' filling the Amt set yields Nothing.
        ''' </summary>
        Public Settelment_Amt1 As String
        Public Settelment_Amt2 As String
        Public Settelment_Amt3 As String
        Public Settelment_Amt4 As String
        Public Settelment_Amt5 As String
        Public Settelment_Party_Amt As String
        Public Settelment_Party_Amount As String
        Public Settelment_Amount1 As String
        Public Settelment_Amount2 As String
        Public Settelment_Amount3 As String
        Public Settelment_Amount4 As String
        Public Settelment_Amount5 As String
        Public Settelment_Acc1 As String
        Public Settelment_Acc2 As String
        Public Settelment_Acc3 As String
        Public Settelment_Acc4 As String
        Public Settelment_Acc5 As String
        Public Settelment_Party_Acc As String
        Public Settelment_Details_Party As String
        Public Settelment_Account1 As String
        Public Settelment_Account2 As String
        Public Settelment_Account3 As String
        Public Settelment_Account4 As String
        Public Settelment_Account5 As String
        ''' <summary>
        ''' Billed_Party fields form a full separate party record with name, four address lines plus
        ''' a two-line form, contact, tax identifiers, dealer type and state; they are not copied
        ''' from the Party_ fields, so each must be set even when both parties are the same.
        ''' </summary>
        Public Billed_Party_Name As String
        Public Billed_Party_Add1 As String
        Public Billed_Party_Add2 As String
        Public Billed_Party_MobileNo As String
        Public Billed_Party_Email_ID As String
        Public Billed_Party_ITPAN As String
        Public Billed_Party_GSTIN As String
        Public Billed_Party_Aadhar As String
        Public Billed_Party_Add3 As String
        Public Billed_Party_Add4 As String
        Public Billed_Party_DealerType As String
        Public Billed_Party_Add_2Line_Line1 As String
        Public Billed_Party_Add_2Line_Line2 As String
        Public Billed_Party_State As String
        Public Billed_Party_State_code As String
        ''' <summary>
        ''' Tax values appear at several levels for CGST, SGST and IGST: per-invoice values, sub
        ''' totals, grand totals, plain totals and wording; each is its own string and nothing keeps
        ''' GST_Total equal to its parts, so CGST and SGST totals of 90 each do not put 180 in
        ''' GST_Total unless it is assigned.
        ''' </summary>
        Public Taxable_Value_Invoice As String
        Public CGST_Value_Invoice As String
        Public SGST_Value_Invoice As String
        Public IGST_Amount_Sub_Total As String
        Public IGST_Grand_Total As String
        Public IGST_Value_Invoice As String
        Public IGST_in_Words As String
        Public CGST_Amount_Sub_Total As String
        Public CGST_Grand_Total As String
        Public CGST_In_Words As String
        Public SGST_Grand_Total As String
        Public SGST_In_Words As String
        Public SGST_UTGST_Amount_Sub_Total As String
        Public GST_Value_Invoice As String
        Public GST_Grand_Total As String
        Public IGST_Total As String
        Public CGST_Total As String
        Public SGST_Total As String
        Public GST_Total As String
        ''' <summary>
        ''' Param1 to Param5 each have an alias and a value here, and later a name plus
        ''' _Alias_Continue and _Value_Continue; the slot number is the only link between these
        ''' groups.
        ''' </summary>
        Public Param1_Alias As String
        Public Param1_Value As String
        Public Param2_Alias As String
        Public Param2_Value As String
        Public Param3_Alias As String
        Public Param3_Value As String
        Public Param4_Alias As String
        Public Param4_Value As String
        Public Param5_Alias As String
        Public Param5_Value As String
        ''' <summary>
        ''' UBC_No and the single Param_ fields hold parameter quantities, prices, dates, lot,
        ''' tracking, batch and supplier; their _Continue counterparts further down are separate
        ''' fields, so setting the single form does not fill the continuous form.
        ''' </summary>
        Public UBC_No As String
        Public Param_Qty_Main As String
        Public Param_Qty_Alt As String
        Public Param_Qty_Sub As String
        Public Param_Amount As String
        Public Param_ListPrice As String
        Public Param_Price As String
        Public Param_SalesPrice1 As String
        Public Param_SalesPrice2 As String
        Public Param_SalesPrice3 As String
        Public Param_MRP As String
        Public Param_Markup As String
        Public Param_Discount As String
        Public Param_LotNo As String
        Public Param_TrackingID As String
        Public Param_Narration As String
        Public Param_In_Date As String
        Public Param_BatchNo As String
        Public Param_Expiry_Date As String
        Public Param_Mfg_Date As String
        ''' <summary>
        ''' Param_Supplier_First and Param_Supplier are two fields, and neither is read from the
        ''' other.
        ''' </summary>
        Public Param_Supplier_First As String
        Public Param_Supplier As String
        Public Purchase_Order_No As String
        Public Sale_Order_No As String
        Public Purchase_Challan_No As String
        Public Sale_Challan_No As String
        ''' <summary>
        ''' From here the _Master fields hold party and item data as text: names, addresses,
        ''' identifiers, notes, banking, salesman settings, balances and credit limits for the
        ''' party, and units, conversion factors, prices, discounts and markups for the item. A
        ''' factor such as "12" must be turned into a number before it can multiply a quantity.
        ''' </summary>
        Public Item_Note1_Master As String
        Public Item_Note2_Master As String
        Public Party_Add2_Master As String
        Public Party_CSTNo_Master As String
        Public Party_Add3_Master As String
        Public Party_Tax_Type_Master As String
        Public Party_Email_Master As String
        Public Party_Fax_Master As String
        Public Party_Date_Master As String
        Public Party_PinCode_Master As String
        Public Party_Distance_Master As String
        Public Party_Name_Master As String
        Public Party_AadhaarNo_Master As String
        Public Party_GSTIN_Master As String
        Public Party_IECode_Master As String
        Public Party_ITPan_Master As String
        Public Party_Station_Master As String
        Public Party_TelNo_Master As String
        Public Party_Notes1_Master As String
        Public Party_Notes2_Master As String
        Public Party_Notes3_Master As String
        Public Party_Notes4_Master As String
        Public Party_Notes5_Master As String
        Public Party_Notes6_Master As String
        Public Party_Notes7_Master As String
        Public Party_Notes8_Master As String
        Public Party_Notes9_Master As String
        Public Party_Notes10_Master As String
        Public Party_Add4_Master As String
        Public Party_HSN_Code_Master As String
        Public Party_TIN_Master As String
        Public Party_Ward_Master As String
        Public Party_MobileNo_Master As String
        Public Party_Add1_Master As String
        Public Party_Website_Master As String
        Public Party_Ship_Add1_Master As String
        Public Party_Ship_Add2_Master As String
        Public Party_Ship_Add3_Master As String
        Public Party_Ship_Add4_Master As String
        Public Party_Ship_TelNo_Master As String
        Public Party_AliasName_Master As String
        Public Party_Transport_Master As String
        Public Party_Ship_Email_Master As String
        Public Party_Ship_Skype_Id_Master As String
        Public Party_Ship_Website_Master As String
        Public Party_DrugLicense1_Master As String
        Public Party_DrugLicense2_Master As String
        Public Party_Cheque_Name_Master As String
        Public Party_Bank_Branch_Master As String
        Public Party_Bank_IFSCCode_Master As String
        ''' <summary>
        ''' Party_Option_Field1_Master to 20 are a third set of twenty party optional fields, apart
        ''' from Party_Optional_Field1 to 20 and Party_Optional_Field; the sets differ in name
        ''' (Option against Optional) and are never linked.
        ''' </summary>
        Public Party_Option_Field1_Master As String
        Public Party_Option_Field2_Master As String
        Public Party_Option_Field3_Master As String
        Public Party_Option_Field4_Master As String
        Public Party_Option_Field5_Master As String
        Public Party_Option_Field6_Master As String
        Public Party_Option_Field7_Master As String
        Public Party_Option_Field8_Master As String
        Public Party_Option_Field9_Master As String
        Public Party_Option_Field10_Master As String
        Public Party_Option_Field11_Master As String
        Public Party_Option_Field12_Master As String
        Public Party_Option_Field13_Master As String
        Public Party_Option_Field14_Master As String
        Public Party_Option_Field15_Master As String
        Public Party_Option_Field16_Master As String
        Public Party_Option_Field17_Master As String
        Public Party_Option_Field18_Master As String
        Public Party_Option_Field19_Master As String
        Public Party_Option_Field20_Master As String
        Public Party_Contact_Person_Master As String
        Public Party_Type_Of_Dealer_Master As String
        ''' <summary>
        ''' Party_Opnening_Balance_Master and Party_Previous_Balance_Master have companion
        ''' _DRCR_Master fields declared further down; figure and companion are separate strings, so
        ''' a print needing both must read both.
        ''' </summary>
        Public Party_Opnening_Balance_Master As String
        Public Party_Previous_Balance_Master As String
        Public Party_Max_Credit_Limit_Master As String
        Public Party_Ship_MobileNo_Master As String
        Public Party_DateofAnniversary_Master As String
        Public Party_Parent_Group_Master As String
        Public Party_Ship_ContactPerson_Master As String
        Public Party_Bank_Account_No_Master As String
        Public Party_Annual_Deprition_Rate_Master As String
        Public Party_Half_Deprition_Rate_Master As String
        Public Party_Balance_Company_Act_Master As String
        Public Party_ITC_Eligibilty_Master As String
        Public Party_Credit_Day_Purchase_Master As String
        Public Party_Multi_Opening_Default_Currency_Master As String
        Public Party_Transport_Mode_Master As String
        Public Party_Party_Payee_Master As String
        Public Party_Salesman_Mode1_Master As String
        Public Party_Credit_Day_Sale_Master As String
        Public Party_Salesman_Commission1_Master As String
        Public Party_Salesman_Mode2_Master As String
        Public Party_Salesman_Commission2_Master As String
        Public Party_Salesman_Commission3_Master As String
        Public Party_Salesman_AppliedOn1_Master As String
        Public Party_Salesman_AppliedOn2_Master As String
        Public Party_Salesman_AppliedOn3_Master As String
        Public Party_Opnening_Balance_DRCR_Master As String
        Public Party_Previous_Balance_DRCR_Master As String
        Public Item_AliasName_Master As String
        Public Item_Name_Master As String
        Public Item_PrintName_Master As String
        Public Item_HSN_Code_Master As String
        ''' <summary>
        ''' Item_Option_Field1_Master to Item_Option_Field20_Master are twenty more separate fields,
        ''' not an array, so walking them needs each name or reflection.
        ''' </summary>
        Public Item_Option_Field1_Master As String
        Public Item_Option_Field2_Master As String
        Public Item_Option_Field3_Master As String
        Public Item_Option_Field4_Master As String
        Public Item_Option_Field5_Master As String
        Public Item_Option_Field6_Master As String
        Public Item_Option_Field7_Master As String
        Public Item_Option_Field8_Master As String
        Public Item_Option_Field9_Master As String
        Public Item_Option_Field10_Master As String
        Public Item_Option_Field11_Master As String
        Public Item_Option_Field12_Master As String
        Public Item_Option_Field13_Master As String
        Public Item_Option_Field14_Master As String
        Public Item_Option_Field15_Master As String
        Public Item_Option_Field16_Master As String
        Public Item_Option_Field17_Master As String
        Public Item_Option_Field18_Master As String
        Public Item_Option_Field19_Master As String
        Public Item_Option_Field20_Master As String
        ''' <summary>
        ''' Conversion factors, conversion types and opening balances for alt, sub and packing
        ''' units, and sale, purchase, MRP, minimum and self prices for main, alt and sub units are
        ''' all text; Item_Main_Sale_Price_Master and Item_Alt_Sale_Price_Master, for example, are
        ''' two strings the type never converts between, whatever factor is stored.
        ''' </summary>
        Public Item_Alt_Conversion_Factor_Master As String
        Public Item_Pick_Item_Info_Master As String
        Public Item_Saleman_Mode_Master As String
        Public Item_Saleman_Commission_Master As String
        Public Item_Alt_Conversion_Type_Master As String
        Public Item_Alt_Opening_Balance_Master As String
        Public Item_Sub_Conversion_Factor_Master As String
        Public Item_Sale_Compound_Markup_Master As String
        Public Item_Purchase_Compound_Markup_Master As String
        Public Item_Sub_Conversion_Type_Master As String
        Public Item_Sub_Opnening_Balance_Master As String
        Public Item_Packing_Conversion_Factor_Master As String
        Public Item_Packing_Sale_Price_Master As String
        Public Item_Packing_Purchase_Price_Master As String
        Public Item_Sale_Price_Applied_On_Master As String
        Public Item_Purchase_Price_Applied_On_Master As String
        Public Item_Sub_Price_Applied_On_Master As String
        Public Item_Main_Sale_Price_Master As String
        Public Item_Main_Opning_Stock_Value_Master As String
        Public Item_Alt_Sale_Price_Master As String
        Public Item_Sub_Sale_Price_Master As String
        Public Item_Main_Purchase_Price_Master As String
        Public Item_Alt_Purchase_Price_Master As String
        Public Item_Sub_Purchase_Price_Master As String
        Public Item_Main_MRP_Price_Master As String
        Public Item_Alt_MRP_Price_Master As String
        Public Item_Sub_MRP_Price_Master As String
        Public Item_Main_Min_Price_Master As String
        Public Item_Alt_Min_Price_Master As String
        Public Item_Sub_Min_Price_Master As String
        Public Item_Main_Opening_Bal_Master As String
        Public Item_Main_Self_Price_Master As String
        Public Item_Alt_Self_Price_Master As String
        Public Item_Sub_Self_Price_Master As String
        Public Item_Sale_Disount_Master As String
        Public Item_Purchase_Disount_Master As String
        Public Item_Sale_Markup_Master As String
        Public Item_Purchase_Markup_Master As String
        Public Item_Type_Of_Item_Master As String
        Public Item_Sale_Compound_Discount_Master As String
        Public Item_Purchase_Compound_Discount_Master As String
        Public Item_Sub_Unit_Master As String
        ''' <summary>
        ''' Party_City_Master, state and country names for billing and shipping, print name,
        ''' currency, GST category and categories share the Party_..._Master naming but are declared
        ''' after the item block; declaration order has no effect on access.
        ''' </summary>
        Public Party_City_Master As String
        Public Party_CountryName_Master As String
        Public Party_Ship_City_Master As String
        Public Party_StateName_Master As String
        Public Party_PrintName_Master As String
        Public Party_Ship_StateName_Master As String
        Public Party_Ship_CountryName_Master As String
        Public Party_Multi_Default_Currency_Master As String
        Public Party_GST_Category_Master As String
        Public Party_Category1_Master As String
        Public Party_Category2_Master As String
        Public Party_Bank_Name_Master As String
        Public Party_Salesman_Name1_Master As String
        Public Party_Salesman_Name2_Master As String
        Public Party_Salesman_Name3_Master As String
        Public Party_Default_Sale_Type_Master As String
        Public Party_Default_Purchase_Type_Master As String
        ''' <summary>
        ''' Item group, units, accounts, tax category and specific discount and markup master fields
        ''' are plain strings with no link to the voucher-level unit and discount fields of similar
        ''' meaning.
        ''' </summary>
        Public Item_Parent_Group_Master As String
        Public Item_Main_Unit_Master As String
        Public Item_Packing_Unit_Master As String
        Public Item_Sales_Account_Name_Master As String
        Public Item_Purchase_Account_Name_Master As String
        Public Item_MC_Name_Master As String
        Public Item_Vendor_Name_Master As String
        Public Item_Default_Sale_Unit_Master As String
        Public Item_Default_Purchase_Unit_Master As String
        Public Item_Alt_Unit_Master As String
        Public Item_Tax_Category_Master As String
        Public Item_Category1_Master As String
        Public Item_Category2_Master As String
        Public Item_Tax_Goods_Service_Master As String
        Public Item_Sale_Specific_Discount_Master As String
        Public Item_Purchase_Specific_Discount_Master As String
        Public Item_Sale_Specific_Markup_Master As String
        Public Item_Purchase_Specific_Markup_Master As String
        ''' <summary>
        ''' The serial number fields with Continuous in their names are single strings; the type
        ''' holds no collection, so several serial numbers can only appear already joined into one
        ''' value.
        ''' </summary>
        Public Serial_No_Supplier As String
        Public Single_Serial_Number_MRP As String
        Public Serial_Number_Continuous As String
        Public Serial_Number_Continuous_MRP As String
        Public Serial_Number_Continuous_MRP_SP As String
        ''' <summary>
        ''' QC fields hold voucher references, received, short, rejected and accepted quantities in
        ''' main, alt and sub units, five parameters and a BCN, all text; 4 kinds × 3 units gives
        ''' the 12 quantity fields from QC_Param_Rec_Main_Qty to QC_Param_Accepted_Sub_Qty.
        ''' </summary>
        Public QC_Short_Vch As String
        Public QC_Rejected_Vch As String
        Public QC_Rework_Vch As String
        Public QC_Param_Rec_Main_Qty As String
        Public QC_Param_Rec_Alt_Qty As String
        Public QC_Param_Rec_Sub_Qty As String
        Public QC_Param_Short_Main_Qty As String
        Public QC_Param_Short_Alt_Qty As String
        Public QC_Param_Short_Sub_Qty As String
        Public QC_Param_Rejected_Main_Qty As String
        Public QC_Param_Rejected_Alt_Qty As String
        Public QC_Param_Rejected_Sub_Qty As String
        Public QC_Param_Accepted_Main_Qty As String
        Public QC_Param_Accepted_Alt_Qty As String
        Public QC_Param_Accepted_Sub_Qty As String
        Public QC_Parameter_1 As String
        Public QC_Parameter_2 As String
        Public QC_Parameter_3 As String
        Public QC_Parameter_4 As String
        Public QC_Parameter_5 As String
        Public QC_BCN As String
        Public Invoice_Copy_Type As String
        ''' <summary>
        ''' The numbered Vch_Notes fields are individual strings, and Vch_Notes further down is one
        ''' more unnumbered field; each is set and read only by its own name.
        ''' </summary>
        Public Vch_Notes1 As String
        Public Vch_Notes2 As String
        Public Vch_Notes3 As String
        Public Vch_Notes5 As String
        Public Vch_Notes6 As String
        Public Vch_Notes7 As String
        Public Vch_Notes8 As String
        Public Vch_Notes9 As String
        Public Vch_Notes10 As String
        Public Vch_Opt_Field As String
        Public Voucher_Optional_Field As String
        ''' <summary>
        ''' User_Image, and later Party_Image, Account_Image, Item_Image, Item_Batch_Image,
        ''' UBC_Image and Serial_No_Image, are String fields, so an image can be carried here only
        ''' as text.
        ''' </summary>
        Public User_Image As String
        Public User_Name_Current As String
        Public Daily_Message1 As String
        Public Daily_Message2 As String
        ''' <summary>
        ''' Payment_Receipt_Mode, Account_Alt_Curr_Symbol, PDC_Date and the printing date and time
        ''' are free text with no tie to the voucher date or cheque date fields.
        ''' </summary>
        Public Payment_Receipt_Mode As String
        Public Account_Alt_Curr_Symbol As String
        Public PDC_Date As String
        Public Voucher_Printing_Time As String
        Public Voucher_Printing_Date As String
        Public Vch_Notes As String
        Public Stock_Updation_Date As String
        ''' <summary>
        ''' Tax summary text comes as a header, seven line fields and a total, once without HSN and
        ''' once with it, plus whole-summary fields; the line fields hold at most seven lines, so a
        ''' nine-line summary leaves two lines with no line field.
        ''' </summary>
        Public Tax_Summary_Header As String
        Public Tax_Summary_Header_With_HSN As String
        Public Tax_Summary_Line1 As String
        Public Tax_Summary_Line2 As String
        Public Tax_Summary_Line3 As String
        Public Tax_Summary_Line4 As String
        Public Tax_Summary_Line5 As String
        Public Tax_Summary_Line6 As String
        Public Tax_Summary_Line7 As String
        Public Tax_Summary_Total As String
        Public Tax_Summary_With_HSN_Line1 As String
        Public Tax_Summary_With_HSN_Line2 As String
        Public Tax_Summary_With_HSN_Line3 As String
        Public Tax_Summary_With_HSN_Line4 As String
        Public Tax_Summary_With_HSN_Line5 As String
        Public Tax_Summary_With_HSN_Line6 As String
        Public Tax_Summary_With_HSN_Line7 As String
        Public Tax_Summary_Total_With_HSN As String
        Public Tax_Summary As String
        Public Tax_Summary_With_HSN As String
        Public Tax_Summary_With_HSN_Alt_Qty As String
        Public Tax_Summary_With_HSN_Main_Qty As String
        Public Tax_Summary_With_HSN_Sub_Qty As String
        Public Tax_Summary_Without_HSN As String
        ''' <summary>
        ''' Party and account balances, previous balances and their wordings are separate pairs;
        ''' updating a balance figure does not update its In_Words field.
        ''' </summary>
        Public Type_Of_Dealer As String
        Public Party_Optional_Field As String
        Public Account_Optional_Field As String
        Public Party_Image As String
        Public Account_Image As String
        Public Party_Balance As String
        Public Account_Balance As String
        Public Party_Balance_In_Words As String
        Public Account_Balance_In_Words As String
        Public Party_Previous_Balance As String
        Public Party_Previous_Balance_In_Words As String
        Public Account_Previous_Balance As String
        Public Account_Previous_Balance_In_Words As String
        Public Party_Credit_Balance_Available As String
        Public Account_Credit_Balance_Available As String
        ''' <summary>
        ''' Bill_By_Bill_ReferanceNo_ContinuousHeader and Bill_By_Bill_ReferanceNo_Continuous are
        ''' two strings, so a header and its body are assigned separately.
        ''' </summary>
        Public Bill_By_Bill_ReferanceNo_ContinuousHeader As String
        Public Bill_By_Bill_ReferanceNo_Continuous As String
        Public Party_Note As String
        Public Account_Note As String
        Public Bin_Name_Continues As String
        Public Target_Location_Optional_Field As String
        Public Location_Optional_Field As String
        ''' <summary>
        ''' Salesman_Commission_Amount, Salesman_Commission_Perc and the Commission_ fields are
        ''' aggregates apart from the numbered Salesman1 to Salesman3 commission fields; the type
        ''' does not sum the three slots into them.
        ''' </summary>
        Public Salesman_Commission_Amount As String
        Public Salesman_Commission_Perc As String
        Public Commission_Amount As String
        Public Commission_Basis As String
        Public Commission_Percentage As String
        ''' <summary>
        ''' Quantity_Grand_Total and its main, alt and sub unit versions are four separate strings,
        ''' distinct from the sub totals and billed quantities elsewhere.
        ''' </summary>
        Public Quantity_Grand_Total_Main_Unit As String
        Public Quantity_Grand_Total As String
        Public Quantity_Grand_Total_Alt_Unit As String
        Public Quantity_Grand_Total_Sub_Unit As String
        ''' <summary>
        ''' Cess and additional cess values per invoice and per CGST, GST, IGST and SGST grand total
        ''' are independent fields; none is derived from the tax totals above.
        ''' </summary>
        Public Cess_Value_Invoice As String
        Public Additional_Cess_Value_Invoice As String
        Public Addl_Cess_CGST_Grand_Total As String
        Public Addl_Cess_GST_Grand_Total As String
        Public Addl_Cess_IGST_Grand_Total As String
        Public Addl_Cess_SGST_Grand_Total As String
        ''' <summary>
        ''' BS_SubTotal and BS_Type_Add_Less sit beside the ten numbered Bill_Sundry subtotal and
        ''' add/less fields; the unnumbered pair is not filled from any numbered slot by this type.
        ''' </summary>
        Public BS_SubTotal As String
        Public Bill_Sundry1_Subtotal As String
        Public Bill_Sundry2_Subtotal As String
        Public Bill_Sundry3_Subtotal As String
        Public Bill_Sundry4_Subtotal As String
        Public Bill_Sundry5_Subtotal As String
        Public Bill_Sundry6_Subtotal As String
        Public Bill_Sundry7_Subtotal As String
        Public Bill_Sundry8_Subtotal As String
        Public Bill_Sundry9_Subtotal As String
        Public Bill_Sundry10_Subtotal As String
        Public BS_Type_Add_Less As String
        Public Bill_Sundry1_Type_Add_Less As String
        Public Bill_Sundry2_Type_Add_Less As String
        Public Bill_Sundry3_Type_Add_Less As String
        Public Bill_Sundry4_Type_Add_Less As String
        Public Bill_Sundry5_Type_Add_Less As String
        Public Bill_Sundry6_Type_Add_Less As String
        Public Bill_Sundry7_Type_Add_Less As String
        Public Bill_Sundry8_Type_Add_Less As String
        Public Bill_Sundry9_Type_Add_Less As String
        Public Bill_Sundry10_Type_Add_Less As String
        Public Settelment_Details As String
        Public Item_Opt_Field As String
        ''' <summary>
        ''' Item minimum, maximum and re-order levels and current stock are text, so checking stock
        ''' against a level needs both converted; comparing the strings directly orders "100" before
        ''' "20".
        ''' </summary>
        Public Item_Min_Level As String
        Public Item_Max_Level As String
        Public Item_Re_Order_Level As String
        Public Item_Stock_Val_Method As String
        Public Item_Notes As String
        Public Item_Image As String
        Public Item_Converrtion_Factor_Voucher_AU As String
        Public Item_Converrtion_Factor_Voucher_SU As String
        Public Item_Current_Stock As String
        ''' <summary>
        ''' Billed quantities in main, alt and sub units are three more quantity fields, separate
        ''' from the sub totals, grand totals and free quantities declared elsewhere.
        ''' </summary>
        Public Quantity_Billed_Main_Unit As String
        Public Quantity_Billed_Alt_Unit As String
        Public Quantity_Billed_Sub_Unit As String
        ''' <summary>
        ''' Amount_Grand_Total_Base_Currency is not computed from Amount_Grand_Total and
        ''' Transaction_Currency_Con_Factor here; it holds only what is assigned.
        ''' </summary>
        Public Amount_Grand_Total_Base_Currency As String
        ''' <summary>
        ''' Item cost amount and cost prices per unit are text, and Item_Cost_Amount_Sub_Total
        ''' further down is a separate field the type does not add up.
        ''' </summary>
        Public Item_Cost_Amount As String
        Public Item_Cost_Price_Main_Unit As String
        Public Item_Cost_Price_Alt_Unit As String
        Public Item_Cost_Price_Sub_Unit As String
        Public MRP_Amount As String
        Public MRP_Free_Amount As String
        Public Price_Catogery As String
        Public Discount_Percentage_All As String
        Public Markup_Percentage_All As String
        ''' <summary>
        ''' Discount_Basis1 to 5 and Markup_Basis1 to 5 each end with an _All field and a
        ''' Multiple_..._Item_Total_Opr_On field; the _All field is another string, not built by the
        ''' type from the five numbered ones.
        ''' </summary>
        Public Discount_Basis1 As String
        Public Discount_Basis2 As String
        Public Discount_Basis3 As String
        Public Discount_Basis4 As String
        Public Discount_Basis5 As String
        Public Discount_Basis_All As String
        Public Multiple_Discount_Item_Total_Opr_On As String
        Public Markup_Basis1 As String
        Public Markup_Basis2 As String
        Public Markup_Basis3 As String
        Public Markup_Basis4 As String
        Public Markup_Basis5 As String
        Public Markup_Basis_All As String
        Public Multiple_Markup_Item_Total_Opr_On As String
        ''' <summary>
        ''' Batch_Number_Continuous and the Serial_Number_ description and warranty fields are
        ''' single strings, so any list or date they show is already formatted text.
        ''' </summary>
        Public Batch_Number_Continuous As String
        Public Item_Batch_Image As String
        Public Serial_Number_Description As String
        Public Serial_Number_Description_If_Any As String
        Public Serial_Number_Warranty_Month_Year As String
        Public Serial_Number_Warranty_Date As String
        ''' <summary>
        ''' Cess, additional cess, MRP, pre-cess tax and cost sub totals sit apart from their grand
        ''' totals; each is a separate string with no sum kept between levels.
        ''' </summary>
        Public Cess_Sub_Total As String
        Public Add_Cess_Sub_Total As String
        Public MRP_Sub_Total As String
        Public GST_TAX_Before_Cess_Sub_Total As String
        Public Item_Cost_Amount_Sub_Total As String
        Public Add_Cess_On_GST_Amount As String
        Public Add_Cess_On_GST_Perc As String
        Public Surcharge_Total As String
        Public Account_Payee_Symbol As String
        ''' <summary>
        ''' Param1_Name to Param5_Name, each followed by _Alias_Continue and _Value_Continue, give
        ''' fifteen fields, different from Param1_Alias and Param1_Value declared earlier.
        ''' </summary>
        Public Param1_Name As String
        Public Param1_Alias_Continue As String
        Public Param1_Value_Continue As String
        Public Param2_Name As String
        Public Param2_Alias_Continue As String
        Public Param2_Value_Continue As String
        Public Param3_Name As String
        Public Param3_Alias_Continue As String
        Public Param3_Value_Continue As String
        Public Param4_Name As String
        Public Param4_Alias_Continue As String
        Public Param4_Value_Continue As String
        Public Param5_Name As String
        Public Param5_Alias_Continue As String
        Public Param5_Value_Continue As String
        ''' <summary>
        ''' The Param_Continuous variants with price, UBC, tracking or lot number are eight single
        ''' strings, and Param_Continuous_2 is a ninth; the type does not pick among them, and each
        ''' holds only what was assigned to it.
        ''' </summary>
        Public Param_Continuous As String
        Public Param_Continuous_With_Price As String
        Public Param_Continuous_With_UBC As String
        Public Param_Continuous_With_UBC_Price As String
        Public Param_Continuous_With_Tracking As String
        Public Param_Continuous_With_Tracking_Price As String
        Public Param_Continuous_With_LotNo As String
        Public Param_Continuous_With_LotNo_Price As String
        Public Param_Continuous_2 As String
        Public UBC_No_Continue As String
        Public UBC_Image As String
        ''' <summary>
        ''' The _Continue quantity, price, date and supplier fields mirror most of the single Param_
        ''' fields declared earlier but are separate storage, so a value set on one form is not seen
        ''' on the other.
        ''' </summary>
        Public Param_Qty_Main_Continue As String
        Public Param_Qty_Alt_Continue As String
        Public Param_Qty_Sub_Continue As String
        Public Param_Amount_Continue As String
        Public Param_ListPrice_Continue As String
        Public Param_Price_Continue As String
        Public Param_SalesPrice1_Continue As String
        Public Param_SalesPrice2_Continue As String
        Public Param_SalesPrice3_Continue As String
        Public Param_MRP_Continue As String
        Public Param_Markup_Continue As String
        Public Param_Discount_Continue As String
        Public Param_LotNo_Continue As String
        Public Param_TrackingID_Continue As String
        Public Param_Narration_Continue As String
        Public Param_In_Date_Continue As String
        Public Param_BatchNo_Continue As String
        Public Param_Expiry_Date_Continue As String
        Public Param_Mfg_Date_Continue As String
        Public Param_Supplier_Continue As String
        ''' <summary>
        ''' Param_Qty_Main_Total, _Alt_Total, _Sub_Total and Param_Amount_Total are text totals the
        ''' type does not compute; as strings, "2" + "3" gives "23" in Visual Basic, not 5, so
        ''' summing needs numeric conversion first.
        ''' </summary>
        Public Param_Qty_Main_Total As String
        Public Param_Qty_Alt_Total As String
        Public Param_Qty_Sub_Total As String
        Public Param_Amount_Total As String
        Public MasterParameterCode2Name As String
        Public MasterParameterCode2Alias As String
        ''' <summary>
        ''' Batch_No, Batch_No_Continuous and Batch_No_Continuous_ExpDt are three separate strings,
        ''' as are Serial_No_Continuous and Serial_No_Image.
        ''' </summary>
        Public Batch_No As String
        Public Batch_No_Continuous As String
        Public Batch_No_Continuous_ExpDt As String
        Public Serial_No_Continuous As String
        Public Serial_No_Image As String
        Public ColumnerParameters As String
        Public Voucher_Labour_Charges As String
        ''' <summary>
        ''' FG_Items_Receivable_With_Process fields give main, alt and sub quantities twice, once
        ''' plain and once in the parameter form, six strings in all.
        ''' </summary>
        Public FG_Items_Receivable_With_Process_Main_Qty As String
        Public FG_Items_Receivable_With_Process_Alt_Qty As String
        Public FG_Items_Receivable_With_Process_Sub_Qty As String
        Public FG_Items_Receivable_With_Process_Parameter_Main_Qty As String
        Public FG_Items_Receivable_With_Process_Parameter_Alt_Qty As String
        Public FG_Items_Receivable_With_Process_Parameter_Sub_Qty As String
        ''' <summary>
        ''' Packed slot _4 holds the same 20 fields as the unsuffixed slot: item name, alias and
        ''' print name, main, alt and sub quantity with their units, five parameters, MRP, supplier,
        ''' lot number, tracking id, BCN and amount.
        ''' </summary>
        Public Packed_ItemName_4 As String
        Public Packed_ItemAlias_4 As String
        Public Packed_ItemPrintName_4 As String
        Public Packed_MainQty_4 As String
        Public Packed_MainUnit_4 As String
        Public Packed_AltQty_4 As String
        Public Packed_AltUnit_4 As String
        Public Packed_SubQty_4 As String
        Public Packed_SubUnit_4 As String
        Public Packed_Param1_4 As String
        Public Packed_Param2_4 As String
        Public Packed_Param3_4 As String
        Public Packed_Param4_4 As String
        Public Packed_Param5_4 As String
        Public Packed_MRP_4 As String
        Public Packed_Supplier_4 As String
        Public Packed_LotNo_4 As String
        Public Packed_TrackingId_4 As String
        Public Packed_BCN_4 As String
        Public Packed_Amount_4 As String
        ''' <summary>
        ''' Slot _5 repeats the 20-field pattern; slots differ only by suffix, so code that fills
        ''' slot N must use names ending in _N and cannot index them in a loop without reflection.
        ''' </summary>
        Public Packed_ItemName_5 As String
        Public Packed_ItemAlias_5 As String
        Public Packed_ItemPrintName_5 As String
        Public Packed_MainQty_5 As String
        Public Packed_MainUnit_5 As String
        Public Packed_AltQty_5 As String
        Public Packed_AltUnit_5 As String
        Public Packed_SubQty_5 As String
        Public Packed_SubUnit_5 As String
        Public Packed_Param1_5 As String
        Public Packed_Param2_5 As String
        Public Packed_Param3_5 As String
        Public Packed_Param4_5 As String
        Public Packed_Param5_5 As String
        Public Packed_MRP_5 As String
        Public Packed_Supplier_5 As String
        Public Packed_LotNo_5 As String
        Public Packed_TrackingId_5 As String
        Public Packed_BCN_5 As String
        Public Packed_Amount_5 As String
        ''' <summary>
        ''' Slot _6 repeats the same pattern; each of its fields stays Nothing until assigned, even
        ''' when the earlier slots are full.
        ''' </summary>
        Public Packed_ItemName_6 As String
        Public Packed_ItemAlias_6 As String
        Public Packed_ItemPrintName_6 As String
        Public Packed_MainQty_6 As String
        Public Packed_MainUnit_6 As String
        Public Packed_AltQty_6 As String
        Public Packed_AltUnit_6 As String
        Public Packed_SubQty_6 As String
        Public Packed_SubUnit_6 As String
        Public Packed_Param1_6 As String
        Public Packed_Param2_6 As String
        Public Packed_Param3_6 As String
        Public Packed_Param4_6 As String
        Public Packed_Param5_6 As String
        Public Packed_MRP_6 As String
        Public Packed_Supplier_6 As String
        Public Packed_LotNo_6 As String
        Public Packed_TrackingId_6 As String
        Public Packed_BCN_6 As String
        Public Packed_Amount_6 As String
        ''' <summary>
        ''' Slot _7 follows the same 20 names with the _7 suffix; a value written to a slot _7 field
        ''' is not visible through any other slot.
        ''' </summary>
        Public Packed_ItemName_7 As String
        Public Packed_ItemAlias_7 As String
        Public Packed_ItemPrintName_7 As String
        Public Packed_MainQty_7 As String
        Public Packed_MainUnit_7 As String
        Public Packed_AltQty_7 As String
        Public Packed_AltUnit_7 As String
        Public Packed_SubQty_7 As String
        Public Packed_SubUnit_7 As String
        Public Packed_Param1_7 As String
        Public Packed_Param2_7 As String
        Public Packed_Param3_7 As String
        Public Packed_Param4_7 As String
        Public Packed_Param5_7 As String
        Public Packed_MRP_7 As String
        Public Packed_Supplier_7 As String
        Public Packed_LotNo_7 As String
        Public Packed_TrackingId_7 As String
        Public Packed_BCN_7 As String
        Public Packed_Amount_7 As String
        ''' <summary>
        ''' Slot _8 repeats the pattern; no field in the type records how many packed slots are in
        ''' use, so a reader can only infer it from which fields are Nothing.
        ''' </summary>
        Public Packed_ItemName_8 As String
        Public Packed_ItemAlias_8 As String
        Public Packed_ItemPrintName_8 As String
        Public Packed_MainQty_8 As String
        Public Packed_MainUnit_8 As String
        Public Packed_AltQty_8 As String
        Public Packed_AltUnit_8 As String
        Public Packed_SubQty_8 As String
        Public Packed_SubUnit_8 As String
        Public Packed_Param1_8 As String
        Public Packed_Param2_8 As String
        Public Packed_Param3_8 As String
        Public Packed_Param4_8 As String
        Public Packed_Param5_8 As String
        Public Packed_MRP_8 As String
        Public Packed_Supplier_8 As String
        Public Packed_LotNo_8 As String
        Public Packed_TrackingId_8 As String
        Public Packed_BCN_8 As String
        Public Packed_Amount_8 As String
        ''' <summary>
        ''' Slot _9 is the last suffixed slot; with the unsuffixed slot and _4 to _9 there are seven
        ''' packed slots of 20 fields each.
        ''' </summary>
        Public Packed_ItemName_9 As String
        Public Packed_ItemAlias_9 As String
        Public Packed_ItemPrintName_9 As String
        Public Packed_MainQty_9 As String
        Public Packed_MainUnit_9 As String
        Public Packed_AltQty_9 As String
        Public Packed_AltUnit_9 As String
        Public Packed_SubQty_9 As String
        Public Packed_SubUnit_9 As String
        Public Packed_Param1_9 As String
        Public Packed_Param2_9 As String
        Public Packed_Param3_9 As String
        Public Packed_Param4_9 As String
        Public Packed_Param5_9 As String
        Public Packed_MRP_9 As String
        Public Packed_Supplier_9 As String
        Public Packed_LotNo_9 As String
        Public Packed_TrackingId_9 As String
        Public Packed_BCN_9 As String
        ''' <summary>
        ''' Comparing two instances with Equals walks all 1244 fields, and for a structure with
        ''' reference fields the default ValueType.Equals does this by reflection, which is slow on
        ''' a type this wide.
        ''' </summary>
        Public Packed_Amount_9 As String
    End Structure

End Class
