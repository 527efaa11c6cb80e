' Holds the text values a printed voucher draws on and resets them between documents. One record,
' udtPrintFieldsDetail, carries company, voucher, party, location and salesman values as strings.
' udtPrintFieldsArrayDetail offers 2000 row slots, and CharSize and CharAlign hold two more
' settings. ClearData blanks the single record only, so a caller runs it before loading the next
' document's values and then fills the record itself. The array rows and the two settings keep
' whatever they held, and the combined address and narration fields end up as a single space, not
' empty.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' This is the single record that ClearData resets. It is a public field, so any caller can
    ''' read or change it between a ClearData call and printing, and all of them see the same
    ''' values.
    ''' </summary>
    Public udtPrintFieldsDetail As StructPrintFieldsDetail
    ''' <summary>
    ''' The upper bound is 1999, so the array has 2000 elements indexed 0 through 1999, and index
    ''' 2000 is out of range. ClearData never touches these rows, so rows filled for one document
    ''' stay in place for the next unless a caller overwrites them.
    ''' </summary>
    Public udtPrintFieldsArrayDetail(1999) As StructPrintFieldsArrayDetail
    ''' <summary>
    ''' As a Long field it starts at 0. ClearData does not reset it, so a value set for one document
    ''' carries over to the next.
    ''' </summary>
    Public CharSize As Long
    ''' <summary>
    ''' A String field starts as Nothing rather than the empty string, and ClearData leaves it
    ''' alone. VB's = operator treats Nothing and "" as equal, but calling a method on it such as
    ''' Length fails while it is still Nothing.
    ''' </summary>
    Public CharAlign As String

    ''' <summary>
    ''' Sets every listed member of udtPrintFieldsDetail to the empty string, in section order. Any
    ''' field a caller does not refill after this call prints blank instead of showing the previous
    ''' document's value. Amounts, dates, factors and codes are all reset to "" rather than to "0"
    ''' or a date, so code that converts them to numbers must handle the empty case.
    ''' </summary>
    Public Sub ClearData()

        '========================================================================================================================================================
        '  ========   Company Details
        '========================================================================================================================================================
        udtPrintFieldsDetail.Company_Name = ""
        ' The print, short and full company names are separate fields, and each is cleared on its
        ' own.
        udtPrintFieldsDetail.Company_Print_Name = ""
        udtPrintFieldsDetail.Company_Short_Name = ""
        udtPrintFieldsDetail.Company_Country = ""
        udtPrintFieldsDetail.Company_State = ""

        ' These four address lines must be cleared before the combined lines below are built,
        ' because those lines read them.
        udtPrintFieldsDetail.Company_Add_Line1 = ""
        udtPrintFieldsDetail.Company_Add_Line2 = ""
        udtPrintFieldsDetail.Company_Add_Line3 = ""
        udtPrintFieldsDetail.Company_Add_Line4 = ""

        ' Built from the lines just cleared, so the result is "" + " " + "" = " ", a single space.
        ' A test for an empty value on this field is therefore false after ClearData. It is not
        ' kept in step afterwards, so a caller that fills the four lines must rebuild both
        ' combined lines itself.
        udtPrintFieldsDetail.Company_Add_2Line_Line1 = udtPrintFieldsDetail.Company_Add_Line1 + " " + udtPrintFieldsDetail.Company_Add_Line2
        udtPrintFieldsDetail.Company_Add_2Line_Line2 = udtPrintFieldsDetail.Company_Add_Line3 + " " + udtPrintFieldsDetail.Company_Add_Line4


        ' Registration and contact identifiers are held as plain text and reset to "".
        udtPrintFieldsDetail.Company_PAN = ""
        udtPrintFieldsDetail.Company_CIN = ""
        udtPrintFieldsDetail.Company_Mobile_Number = ""
        udtPrintFieldsDetail.Company_Tel_Number = ""
        udtPrintFieldsDetail.Company_Email = ""

        udtPrintFieldsDetail.Company_GST_Number = ""
        udtPrintFieldsDetail.Company_TAN_Number = ""
        udtPrintFieldsDetail.Company_TDS_Circle = ""
        udtPrintFieldsDetail.Company_Type_of_Dealer = ""
        udtPrintFieldsDetail.Company_Payer_Catogery = ""

        ' The symbol, string, sub-string, font and character for the company currency are kept
        ' apart from the transaction currency fields below, so each set must be cleared and
        ' refilled separately.
        udtPrintFieldsDetail.Company_Currency_Symbol = ""
        udtPrintFieldsDetail.Company_Currency_String = ""
        udtPrintFieldsDetail.Company_Currency_Sub_String = ""
        udtPrintFieldsDetail.Company_Currency_Font = ""
        udtPrintFieldsDetail.Company_Currency_Char = ""

        ' Transaction_Currency_Symbol and Tran_Currency_Symbol are distinct fields despite the
        ' similar names, and both are cleared.
        udtPrintFieldsDetail.Transaction_Currency_Symbol = ""
        udtPrintFieldsDetail.Tran_Currency_Symbol = ""

        ' The converted, plain and sub-string variants of the transaction currency text are
        ' separate fields, each reset here.
        udtPrintFieldsDetail.Tran_Cur_Conv_Symbol = ""
        udtPrintFieldsDetail.Tran_Cur_Conv_String = ""
        udtPrintFieldsDetail.Tran_Currency_String = ""
        udtPrintFieldsDetail.Tran_Cur_Conv_Sub_String = ""
        udtPrintFieldsDetail.Tran_Currency_Sub_String = ""

        udtPrintFieldsDetail.Tran_Cur_String = ""
        udtPrintFieldsDetail.Tran_Cur_Symbol = ""
        '========================================================================================================================================================

        '========================================================================================================================================================
        udtPrintFieldsDetail.Voucher_Date = ""
        ' The core voucher values, including the date, number and total, are stored as strings, so
        ' the date and amount become "" and not a zero value.
        udtPrintFieldsDetail.Voucher_Number = ""
        udtPrintFieldsDetail.Narration1 = ""
        udtPrintFieldsDetail.Narration2 = ""
        ' Same pattern as the combined address lines: joining two empty narrations gives a single
        ' space, not "".
        udtPrintFieldsDetail.Narration = udtPrintFieldsDetail.Narration1 + " " + udtPrintFieldsDetail.Narration2
        udtPrintFieldsDetail.GST_Nature = ""
        udtPrintFieldsDetail.Total_Amount = ""

        ' The user who created the voucher, the current user, and the approver and auditor names
        ' are cleared together.
        udtPrintFieldsDetail.User_Name_Vch_Created = ""
        udtPrintFieldsDetail.User_Name = ""
        udtPrintFieldsDetail.Vch_Approved_By = ""
        udtPrintFieldsDetail.Vch_Audited_By = ""

        ' The conversion factor is text here, so after clearing it is "" and cannot be parsed as a
        ' number until a caller sets it.
        udtPrintFieldsDetail.Transaction_Currency = ""
        udtPrintFieldsDetail.Tran_Currency = ""
        udtPrintFieldsDetail.Transaction_Currency_Con_Factor = ""
        ' Each of the three salesmen has its own mode, value and amount field, nine in all, and
        ' every one is cleared.
        udtPrintFieldsDetail.Salesman1_Commission_Mode = ""
        udtPrintFieldsDetail.Salesman2_Commission_Mode = ""
        udtPrintFieldsDetail.Salesman3_Commission_Mode = ""
        udtPrintFieldsDetail.Salesman1_Commission_Value = ""
        udtPrintFieldsDetail.Salesman2_Commission_Value = ""
        udtPrintFieldsDetail.Salesman3_Commission_Value = ""
        udtPrintFieldsDetail.Salesman1_Commission_Amount = ""
        udtPrintFieldsDetail.Salesman2_Commission_Amount = ""
        udtPrintFieldsDetail.Salesman3_Commission_Amount = ""
        ' The grand total and its wording, including the two-line split of the words, are reset
        ' here. They are not derived from each other in this method, so the caller must fill all
        ' of them.
        udtPrintFieldsDetail.Amount_Grand_Total = ""
        udtPrintFieldsDetail.Amount_In_Words = ""
        udtPrintFieldsDetail.Amount_In_Words_Line1 = ""
        udtPrintFieldsDetail.Amount_In_Words_Line2 = ""

        ' The cheque and post-dated cheque dates, cash tendered and change due are cleared
        ' alongside a second set of grand-total wording fields.
        udtPrintFieldsDetail.Cheque_Vch_Date = ""
        udtPrintFieldsDetail.Cheque_PDC_Date = ""
        udtPrintFieldsDetail.Cash_Tendered = ""
        udtPrintFieldsDetail.Cash_to_be_Return = ""
        udtPrintFieldsDetail.Amount_Grand_Total_In_Words = ""
        udtPrintFieldsDetail.Amount_Grand_Total_In_Words_Line1 = ""
        udtPrintFieldsDetail.Amount_Grand_Total_In_Words_Line2 = ""
        ' The Org_ and Original_ purchase bill number and date pairs are separate fields, and both
        ' pairs are reset.
        udtPrintFieldsDetail.Org_Purchase_BillNo = ""
        udtPrintFieldsDetail.Org_Purchase_BillDate = ""
        udtPrintFieldsDetail.Original_Purchase_BillNo = ""
        udtPrintFieldsDetail.Original_Purchase_BillDate = ""
        udtPrintFieldsDetail.Invoice_Prepration_Date_Time = ""

        ' Voucher_Process is also cleared in the voucher section further down. Both assignments
        ' set "", so their order has no effect.
        udtPrintFieldsDetail.Voucher_Process = ""
        ' The cheque and post-dated cheque dates each have per-character fields: two for the day,
        ' two for the month and four for the year. That gives sixteen fields, all blanked here.
        udtPrintFieldsDetail.Date_Char1_Cheque_Vch_Date = ""
        udtPrintFieldsDetail.Date_Char1_Cheque_PDC_Date = ""
        udtPrintFieldsDetail.Date_Char2_Cheque_Vch_Date = ""
        udtPrintFieldsDetail.Date_Char2_Cheque_PDC_Date = ""
        udtPrintFieldsDetail.Month_Char1_Cheque_Vch_Month = ""
        udtPrintFieldsDetail.Month_Char1_Cheque_PDC_Month = ""
        udtPrintFieldsDetail.Month_Char2_Cheque_Vch_Month = ""
        udtPrintFieldsDetail.Month_Char2_Cheque_PDC_Month = ""
        udtPrintFieldsDetail.Year_Char1_Cheque_Vch_Year = ""
        udtPrintFieldsDetail.Year_Char1_Cheque_PDC_Year = ""
        udtPrintFieldsDetail.Year_Char2_Cheque_Vch_Year = ""
        udtPrintFieldsDetail.Year_Char2_Cheque_PDC_Year = ""
        udtPrintFieldsDetail.Year_Char3_Cheque_Vch_Year = ""
        udtPrintFieldsDetail.Year_Char3_Cheque_PDC_Year = ""
        udtPrintFieldsDetail.Year_Char4_Cheque_Vch_Year = ""
        udtPrintFieldsDetail.Year_Char4_Cheque_PDC_Year = ""
        udtPrintFieldsDetail.Original_Purchase_GoodsDesc = ""
        '  ========   Invoice Format Detail
        '-----------------------------------------------
        udtPrintFieldsDetail.TAX_INVOICE = ""
        udtPrintFieldsDetail.Currency_Symbol = ""
        udtPrintFieldsDetail.Currency_String = ""
        udtPrintFieldsDetail.GST_Invoice_Type = ""

        '========================================================================================================================================================
        '  ========   Party Details
        '========================================================================================================================================================
        udtPrintFieldsDetail.Party_Name = ""
        ' Party name variants and the four address lines come first, because the combined party
        ' address lines below read those four lines.
        udtPrintFieldsDetail.Party_Print_Name = ""
        udtPrintFieldsDetail.Party_Alias = ""
        udtPrintFieldsDetail.Party_Add_Line1 = ""
        udtPrintFieldsDetail.Party_Add_Line2 = ""
        udtPrintFieldsDetail.Party_Add_Line3 = ""
        udtPrintFieldsDetail.Party_Add_Line4 = ""
        ' As with the company address, this becomes " " after clearing and must be rebuilt by the
        ' caller once the party address lines are filled.
        udtPrintFieldsDetail.Party_Add_2Line_Line1 = udtPrintFieldsDetail.Party_Add_Line1 + " " + udtPrintFieldsDetail.Party_Add_Line2
        udtPrintFieldsDetail.Party_Add_2Line_Line2 = udtPrintFieldsDetail.Party_Add_Line3 + " " + udtPrintFieldsDetail.Party_Add_Line4
        udtPrintFieldsDetail.Party_Credit_Days_Sale = ""
        udtPrintFieldsDetail.Party_Credit_Days_Purchase = ""
        udtPrintFieldsDetail.Party_Credit_Limit = ""
        udtPrintFieldsDetail.Party_Tel_Number = ""
        udtPrintFieldsDetail.Party_Mobile_Number = ""
        udtPrintFieldsDetail.Party_Contact_Person = ""
        udtPrintFieldsDetail.Party_Email = ""
        udtPrintFieldsDetail.Party_SkypeID = ""
        udtPrintFieldsDetail.Party_Website = ""
        ' The shipping address has its own four lines and contact numbers, and no combined version
        ' is built for it here.
        udtPrintFieldsDetail.Party_Shipping_Add_Line1 = ""
        udtPrintFieldsDetail.Party_Shipping_Add_Line2 = ""
        udtPrintFieldsDetail.Party_Shipping_Add_Line3 = ""
        udtPrintFieldsDetail.Party_Shipping_Add_Line4 = ""
        udtPrintFieldsDetail.Party_Shipping_skype_Id = ""
        udtPrintFieldsDetail.Party_Shipping_Tel_Number = ""
        udtPrintFieldsDetail.Party_Shipping_Mobile_Number = ""
        udtPrintFieldsDetail.Party_GSTNo = ""
        udtPrintFieldsDetail.Party_TINNo = ""
        udtPrintFieldsDetail.Party_AadharNo = ""
        udtPrintFieldsDetail.Party_IEC_Code = ""
        udtPrintFieldsDetail.Party_IT_PAN = ""
        udtPrintFieldsDetail.Party_IT_Ward = ""
        udtPrintFieldsDetail.Party_Payee_Catogery = ""
        udtPrintFieldsDetail.Party_Bank_Name = ""
        udtPrintFieldsDetail.Party_Bank_Account_Number = ""
        udtPrintFieldsDetail.Party_Type_of_Dealer_GST = ""
        udtPrintFieldsDetail.Party_Distance = ""
        udtPrintFieldsDetail.Party_Note1 = ""
        udtPrintFieldsDetail.Party_Note2 = ""
        udtPrintFieldsDetail.Party_Note3 = ""
        udtPrintFieldsDetail.Party_Note4 = ""
        udtPrintFieldsDetail.Party_Note5 = ""
        udtPrintFieldsDetail.Party_Note6 = ""
        udtPrintFieldsDetail.Party_Note7 = ""
        udtPrintFieldsDetail.Party_Bank_Branch = ""
        udtPrintFieldsDetail.Party_Bank_IFSC_Code = ""
        ' There are twenty numbered optional party fields, 1 through 20, and each is cleared
        ' individually.
        udtPrintFieldsDetail.Party_Optional_Field1 = ""
        udtPrintFieldsDetail.Party_Optional_Field2 = ""
        udtPrintFieldsDetail.Party_Optional_Field3 = ""
        udtPrintFieldsDetail.Party_Optional_Field4 = ""
        udtPrintFieldsDetail.Party_Optional_Field5 = ""
        udtPrintFieldsDetail.Party_Optional_Field6 = ""
        udtPrintFieldsDetail.Party_Optional_Field7 = ""
        udtPrintFieldsDetail.Party_Optional_Field8 = ""
        udtPrintFieldsDetail.Party_Optional_Field9 = ""
        udtPrintFieldsDetail.Party_Optional_Field10 = ""
        udtPrintFieldsDetail.Party_Optional_Field11 = ""
        udtPrintFieldsDetail.Party_Optional_Field12 = ""
        udtPrintFieldsDetail.Party_Optional_Field13 = ""
        udtPrintFieldsDetail.Party_Optional_Field14 = ""
        udtPrintFieldsDetail.Party_Optional_Field15 = ""
        udtPrintFieldsDetail.Party_Optional_Field16 = ""
        udtPrintFieldsDetail.Party_Optional_Field17 = ""
        udtPrintFieldsDetail.Party_Optional_Field18 = ""
        udtPrintFieldsDetail.Party_Optional_Field19 = ""
        udtPrintFieldsDetail.Party_Optional_Field20 = ""
        ' Licence numbers, notes 8 to 10, PIN code, transport and delivery station are reset after
        ' the optional fields. Each assignment is independent, so this order does not matter.
        udtPrintFieldsDetail.Party_DLNo = ""
        udtPrintFieldsDetail.Party_DLNo2 = ""
        udtPrintFieldsDetail.Party_Note8 = ""
        udtPrintFieldsDetail.Party_Note9 = ""
        udtPrintFieldsDetail.Party_Note10 = ""
        udtPrintFieldsDetail.Party_PIN_Code = ""
        udtPrintFieldsDetail.Party_Transport = ""
        udtPrintFieldsDetail.Party_Station_of_Delivery = ""
        udtPrintFieldsDetail.Station = ""

        '========================================================================================================================================================
        udtPrintFieldsDetail.Target_Location_Name = ""
        ' The target location has its own name, alias, print name and four address lines, separate
        ' from the Location_ fields further down.
        udtPrintFieldsDetail.Target_Location_Alias = ""
        udtPrintFieldsDetail.Target_Location_Print_Name = ""
        udtPrintFieldsDetail.Target_Location_Add1 = ""
        udtPrintFieldsDetail.Target_Location_Add2 = ""
        udtPrintFieldsDetail.Target_Location_Add3 = ""
        udtPrintFieldsDetail.Target_Location_Add4 = ""
        ' The target location's twenty optional fields mirror the party's, numbered 1 through 20.
        udtPrintFieldsDetail.Target_Location_Optional_Field1 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field2 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field3 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field4 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field5 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field6 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field7 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field8 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field9 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field10 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field11 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field12 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field13 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field14 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field15 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field16 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field17 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field18 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field19 = ""
        udtPrintFieldsDetail.Target_Location_Optional_Field20 = ""
        ' Party state code, shipping city and state, and party group and city fields are cleared
        ' within this block. Their position has no effect on the result.
        udtPrintFieldsDetail.Party_State_Code = ""
        udtPrintFieldsDetail.Target_Location_Group = ""
        udtPrintFieldsDetail.Target_Location_Stock_Account = ""
        udtPrintFieldsDetail.Party_Shipping_City = ""
        udtPrintFieldsDetail.Party_Shipping_Country = ""
        udtPrintFieldsDetail.Party_Shipping_State = ""
        udtPrintFieldsDetail.Party_Group = ""
        udtPrintFieldsDetail.Party_Group_Alias = ""
        udtPrintFieldsDetail.Party_City = ""
        udtPrintFieldsDetail.Party_Country = ""
        udtPrintFieldsDetail.Party_State = ""

        '========================================================================================================================================================
        udtPrintFieldsDetail.Location_Optional_Field1 = ""
        ' The Location_ set repeats the target location's layout: twenty optional fields, four
        ' address lines, name, alias, print name, group and stock account.
        udtPrintFieldsDetail.Location_Optional_Field2 = ""
        udtPrintFieldsDetail.Location_Optional_Field3 = ""
        udtPrintFieldsDetail.Location_Optional_Field4 = ""
        udtPrintFieldsDetail.Location_Optional_Field5 = ""
        udtPrintFieldsDetail.Location_Optional_Field6 = ""
        udtPrintFieldsDetail.Location_Optional_Field7 = ""
        udtPrintFieldsDetail.Location_Optional_Field8 = ""
        udtPrintFieldsDetail.Location_Optional_Field9 = ""
        udtPrintFieldsDetail.Location_Optional_Field10 = ""
        udtPrintFieldsDetail.Location_Optional_Field11 = ""
        udtPrintFieldsDetail.Location_Optional_Field12 = ""
        udtPrintFieldsDetail.Location_Optional_Field13 = ""
        udtPrintFieldsDetail.Location_Optional_Field14 = ""
        udtPrintFieldsDetail.Location_Optional_Field15 = ""
        udtPrintFieldsDetail.Location_Optional_Field16 = ""
        udtPrintFieldsDetail.Location_Optional_Field17 = ""
        udtPrintFieldsDetail.Location_Optional_Field18 = ""
        udtPrintFieldsDetail.Location_Optional_Field19 = ""
        udtPrintFieldsDetail.Location_Optional_Field20 = ""
        udtPrintFieldsDetail.Location_Add1 = ""
        udtPrintFieldsDetail.Location_Add2 = ""
        udtPrintFieldsDetail.Location_Add3 = ""
        udtPrintFieldsDetail.Location_Add4 = ""
        udtPrintFieldsDetail.Location_Name = ""
        udtPrintFieldsDetail.Location_Alias = ""
        udtPrintFieldsDetail.Location_Print_Name = ""
        udtPrintFieldsDetail.Location_Group = ""
        udtPrintFieldsDetail.Location_Stock_Account = ""

        '========================================================================================================================================================
        '  ========   Voucher Details
        '========================================================================================================================================================
        udtPrintFieldsDetail.Invoice_Heading = ""
        ' The invoice heading, sale or purchase type and the second clearing of Voucher_Process
        ' open the voucher details section.
        udtPrintFieldsDetail.Sale_Purchase_Type = ""
        udtPrintFieldsDetail.Voucher_Process = ""

        ' The voucher type in its plain, long and short forms, plus the series, are each cleared.
        udtPrintFieldsDetail.Voucher_Type = ""
        udtPrintFieldsDetail.Voucher_Type_Long_Name = ""
        udtPrintFieldsDetail.Voucher_Type_Short_Name = ""
        udtPrintFieldsDetail.Voucher_Series = ""

        ' Each of the three salesmen has nine fields: name, alias, print name, four address lines,
        ' email and mobile number.
        udtPrintFieldsDetail.Salesman1_Name = ""
        udtPrintFieldsDetail.Salesman1_Alias = ""
        udtPrintFieldsDetail.Salesman1_Print_Name = ""
        udtPrintFieldsDetail.Salesman1_Add_Line1 = ""
        udtPrintFieldsDetail.Salesman1_Add_Line2 = ""
        udtPrintFieldsDetail.Salesman1_Add_Line3 = ""
        udtPrintFieldsDetail.Salesman1_Add_Line4 = ""
        udtPrintFieldsDetail.Salesman1_Email = ""
        udtPrintFieldsDetail.Salesman1_MobileNo = ""

        udtPrintFieldsDetail.Salesman2_Name = ""
        udtPrintFieldsDetail.Salesman2_Alias = ""
        udtPrintFieldsDetail.Salesman2_Print_Name = ""
        udtPrintFieldsDetail.Salesman2_Add_Line1 = ""
        udtPrintFieldsDetail.Salesman2_Add_Line2 = ""
        udtPrintFieldsDetail.Salesman2_Add_Line3 = ""
        udtPrintFieldsDetail.Salesman2_Add_Line4 = ""
        udtPrintFieldsDetail.Salesman2_Email = ""
        udtPrintFieldsDetail.Salesman2_MobileNo = ""

        udtPrintFieldsDetail.Salesman3_Name = ""
        udtPrintFieldsDetail.Salesman3_Alias = ""
        udtPrintFieldsDetail.Salesman3_Print_Name = ""
        udtPrintFieldsDetail.Salesman3_Add_Line1 = ""
        udtPrintFieldsDetail.Salesman3_Add_Line2 = ""
        udtPrintFieldsDetail.Salesman3_Add_Line3 = ""
        udtPrintFieldsDetail.Salesman3_Add_Line4 = ""
        udtPrintFieldsDetail.Salesman3_Email = ""
        udtPrintFieldsDetail.Salesman3_MobileNo = ""

        ' The _All fields are set to "" directly rather than built from the three salesmen above,
        ' so a caller must fill them on its own.
        udtPrintFieldsDetail.Salesman_Name_All = ""
        udtPrintFieldsDetail.Salesman_Alias_All = ""
        udtPrintFieldsDetail.Salesman_Print_Name_All = ""

        '========================================================================================================================================================
        udtPrintFieldsDetail.Voucher_Optional_Field_Name1 = ""
        ' These twenty optional field names, 1 through 20, are the last fields cleared. Nothing
        ' after them resets the array, CharSize or CharAlign.
        udtPrintFieldsDetail.Voucher_Optional_Field_Name2 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name3 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name4 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name5 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name6 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name7 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name8 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name9 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name10 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name11 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name12 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name13 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name14 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name15 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name16 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name17 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name18 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name19 = ""
        udtPrintFieldsDetail.Voucher_Optional_Field_Name20 = ""

    End Sub

End Class
