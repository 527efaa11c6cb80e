Partial Public Class UpdateRelease

    ''' <summary>
    ''' Writes the AccItemMultiConfig rows for the account and item masters. That is 245 inserts:
    ''' 133 with Type 2 and 112 with Type 6. Rows are only inserted here and never read, updated or
    ''' deleted, so calling this twice sends every row twice. Whether the table must be emptied
    ''' first is left to the caller.
    ''' </summary>
    Public Sub InsertAccItemListMultiConfig()
        'Account
        Dim sqlstring As String = ""
        ' SrNo starts at 1 in each (List, Type) pair and runs with no gaps or repeats. Account
        ' List 2 takes 1 to 8, account List 1 takes 1 to 125, item List 2 takes 1 to 7 and item
        ' List 1 takes 1 to 105. SrNo alone does not pick out one row; SrNo, List and Type
        ' together do, for the rows inserted here.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 1,'Name','GrdTag_Acc_Name',2,2 )"
        ' The save comes right after each assignment because the next line overwrites sqlstring. A
        ' row whose save is moved or dropped is never written.
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 2,'Alias','GrdTag_Acc_AliasName',2,2 )"
        ' Every save in this method passes 1 as its second argument. Nothing here reads a result
        ' from the call, so the next statement is sent whatever happened to the previous one,
        ' unless Save_Sql_Access_Table itself raises an error and ends the method there.
        Save_Sql_Access_Table(sqlstring, 1)
        ' Each INSERT names its five target columns in brackets, so the values line up with that
        ' list and not with the order of columns in the table. SrNo, List and Type are unquoted
        ' numbers, while FieldName and TagName are quoted text. A new value containing an
        ' apostrophe would have to write it twice ('') to stay inside its literal.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 3,'Print_Name','GrdTag_Acc_PrintName',2,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' 'Group' is an SQL keyword, but here it sits inside a quoted string value, so it needs no
        ' brackets. Only column names, as in the bracketed column list, would need them.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 4,'Group','GrdTag_Acc_UnderGrp',2,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' FieldName uses words joined by underscores, while TagName is a separate, shorter
        ' spelling after the GrdTag_Acc_ prefix, as 'Opening_Bal' with 'GrdTag_Acc_OpnBal'.
        ' Neither value is built from the other here, so renaming one leaves the other unchanged,
        ' and both must be edited to keep a row consistent. Opening_Bal at 5 is followed at 6 by
        ' the row of the same name with a _DrCr suffix.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 5,'Opening_Bal','GrdTag_Acc_OpnBal',2,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 6,'Opening_Bal_DrCr','GrdTag_Acc_OpnBalDRCR',2,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Previous_Bal and Previous_Bal_DrCr repeat the layout of the opening pair two places
        ' higher, at 7 and 8. Their tags shorten Previous to Prv, just as the opening tags shorten
        ' Opening to Opn.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 7,'Previous_Bal','GrdTag_Acc_PrvBal',2,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' This is the last of the eight account rows with List 2. A new List 2 account field would
        ' take SrNo 9.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 8,'Previous_Bal_DrCr','GrdTag_Acc_PrvBalDRCR',2,2 )"
        Save_Sql_Access_Table(sqlstring, 1)

        ' List changes from 2 to 1 here, so SrNo starts over at 1 while Type stays 2.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 1,'Tax_Type','GrdTag_Acc_TaxType',1,2 )"
        ' Tax_Type is the second row in this method to get SrNo 1. It differs from the Name row
        ' above only in List and in its strings, since Type is 2 for both.
        Save_Sql_Access_Table(sqlstring, 1)
        ' Bill_By_Bill takes SrNo 2 in account List 1, and Alias also has SrNo 2 in account List
        ' 2. Each SrNo therefore appears once per list, and within Type 2 only List tells these
        ' two rows apart.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 2,'Bill_By_Bill','GrdTag_Acc_BillByBill',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Sale comes before purchase here, at 3 and 4. The same sale-then-purchase order recurs
        ' for the default types at 41 to 46 and, on the item side, for units, applied prices, tax
        ' inclusion, multi-price lists, discounts, markups, notional values and accounts.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 3,'Sale_Credit_Days','GrdTag_Acc_CreditDaySale',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 4,'Purchase_Credit_Days','GrdTag_Acc_CreditDayPur',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 5,'Multi_Currency','GrdTag_Acc_MultiCurrency',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' The four address rows take SrNo 6 to 9, so address line N sits at 5 + N. For example,
        ' Address_Line_3 is at 8.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 6,'Address_Line_1','GrdTag_Acc_Add1',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 7,'Address_Line_2','GrdTag_Acc_Add2',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 8,'Address_Line_3','GrdTag_Acc_Add3',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 9,'Address_Line4','GrdTag_Acc_Add4',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 10,'City','GrdTag_Acc_City',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' City, State and Country take 10 to 12. 'City' maps to GrdTag_Acc_City, but 'State' maps
        ' to GrdTag_Acc_StateName and 'Country' to GrdTag_Acc_CountryName, so a tag cannot be
        ' worked out from the FieldName alone and has to be copied from these rows.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 11,'State','GrdTag_Acc_StateName',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 12,'Country','GrdTag_Acc_CountryName',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 13,'Tel_No','GrdTag_Acc_TelNo',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 14,'Contact_Person','GrdTag_Acc_ContactPerson',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 15,'Mobile_No','GrdTag_Acc_MobileNo',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' TagName is stored exactly as written, mixed case included. Any lookup that compares
        ' case-sensitively must use this spelling.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 16,'Email','GrdTag_Acc_EMAil',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 17,'Whatsapp_No','GrdTag_Acc_Skype',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 18,'Website','GrdTag_Acc_Website',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' The Alt_ rows from 19 to 31 repeat the contact rows from 6 to 18 in the same order, each
        ' 13 higher. For example, Address_Line_1 is at 6 and Alt_Address_Line_1 at 19, and Email
        ' is at 16 while Alt_Email is at 29. Adding a field to one run without its partner in the
        ' other ends that fixed offset.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 19,'Alt_Address_Line_1','GrdTag_Acc_AddAlt1',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 20,'Alt_Address_Line_2','GrdTag_Acc_AddAlt2',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 21,'Alt_Address_Line_3','GrdTag_Acc_AddAlt3',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 22,'Alt_Address_Line4','GrdTag_Acc_AddAlt4',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Most Alt tags add 'Alt' after the base tag, as GrdTag_Acc_CityAlt follows
        ' GrdTag_Acc_City. The four address tags put it in the middle instead, as
        ' GrdTag_Acc_AddAlt1 against GrdTag_Acc_Add1, so the Alt form of a tag cannot be found by
        ' appending one fixed suffix.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 23,'Alt_City','GrdTag_Acc_CityAlt',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 24,'Alt_State','GrdTag_Acc_StateNameAlt',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 25,'Alt_Country','GrdTag_Acc_CountryNameAlt',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 26,'Alt_Tel_No','GrdTag_Acc_TelNoAlt',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 27,'Alt_Contact_Person','GrdTag_Acc_ContactPersonAlt',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 28,'Alt_Mobile_No','GrdTag_Acc_MobileNoAlt',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 29,'Alt_Email','GrdTag_Acc_EMAilAlt',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 30,'Alt_Whatsapp_No','GrdTag_Acc_SkypeAlt',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 31,'Alt_Website','GrdTag_Acc_WebsiteAlt',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Transport, Station, Pincode, Distance and Mode take 32 to 36. They sit directly after
        ' the last Alt_ row at 31 and before the first Enable_ row at 37, so a new Alt_ field
        ' would push all five of them up.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 32,'Transport','GrdTag_Acc_Transport',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 33,'Station','GrdTag_Acc_Station',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 34,'Pincode','GrdTag_Acc_PinCode',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 35,'Distance','GrdTag_Acc_Distance',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 36,'Mode','GrdTag_Acc_Mode',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Enable_Birth_Date (37) and Birth_Date (38) sit at neighbouring SrNo values, as do the
        ' other Enable_ and Specify_ rows and the rows named after them further down. Putting a
        ' new field between such a pair means renumbering every later row in this group.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 37,'Enable_Birth_Date','GrdTag_Acc_SpcDateofBirth',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 38,'Birth_Date','GrdTag_Acc_DateofBirth',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 39,'Enable_Anniversary_Date','GrdTag_Acc_SpcDateOfAnniversry',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 40,'Anniversary_Date','GrdTag_Acc_DateOfAnniversary',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Specify_Default_Sale_Type, Default_Sale_Type and Freeze_Sale_Type take 41 to 43, and the
        ' purchase trio repeats the pattern at 44 to 46. Adding a row inside one trio shifts the
        ' other.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 41,'Specify_Default_Sale_Type','GrdTag_Acc_SpcDefSaleType',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 42,'Default_Sale_Type','GrdTag_Acc_DefaultSaleType',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 43,'Freeze_Sale_Type','GrdTag_Acc_FreezeSaleType',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 44,'Specify_Default_Purchase_Type','GrdTag_Acc_SpcDefPurType',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 45,'Default_Purchase_Type','GrdTag_Acc_DefaultPurcType',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 46,'Freeze_Purchase_Type','GrdTag_Acc_FreezePurType',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Type_Dealer at 47 opens a run of registration and tax rows that lasts to ITPan at 57. A
        ' row inserted anywhere inside the run moves every later account List 1 row, up to
        ' OptFld20 at 125.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 47,'Type_Dealer','GrdTag_Acc_TypeDealer',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' For GSTIN, IECode, ReverseCharge, HSNCode, ITPan and Ward, the tag is the prefix
        ' followed by the FieldName unchanged. For CST_No, Aadhaar_No and GST_Category, the
        ' underscore is dropped or the word shortened, as in GrdTag_Acc_CSTNo and
        ' GrdTag_Acc_GSTCate.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 48,'GSTIN','GrdTag_Acc_GSTIN',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 49,'CST_No','GrdTag_Acc_CSTNo',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 50,'Aadhaar_No','GrdTag_Acc_AadhaarNo',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 51,'IECode','GrdTag_Acc_IECode',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 52,'GST_Applicaple','GrdTag_Acc_GSTApplicaple',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 53,'ITC_Eligibilty','GrdTag_Acc_ITCEligibilty',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 54,'GST_Category','GrdTag_Acc_GSTCate',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 55,'ReverseCharge','GrdTag_Acc_ReverseCharge',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 56,'HSNCode','GrdTag_Acc_HSNCode',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 57,'ITPan','GrdTag_Acc_ITPan',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 58,'Ward','GrdTag_Acc_Ward',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' TDS_Applicable and TCS_Applicable at 59 and 60 are followed by one TDS_TCS_Account row
        ' at 61, not by one account row for each of the two.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 59,'TDS_Applicable','GrdTag_Acc_TDSApplicable',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 60,'TCS_Applicable','GrdTag_Acc_TCSApplicable',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 61,'TDS_TCS_Account','GrdTag_Acc_TDSTCSAccount',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 62,'Party_Payee','GrdTag_Acc_PartyPayee',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' The drug-licence rows alternate between enable and expiry: Enable_Drug_Licence_N is at
        ' 61 + 2N and Drug_Licence_Expiry_Date_N at 62 + 2N. For N = 1 that gives 63 and 64, and
        ' for N = 2 it gives 65 and 66. The enable rows have tags GrdTag_Acc_DrugLicN, with no
        ' 'Enable' in them.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 63,'Enable_Drug_Licence_1','GrdTag_Acc_DrugLic1',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 64,'Drug_Licence_Expiry_Date_1','GrdTag_Acc_DrugExpiryDate1',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 65,'Enable_Drug_Licence_2','GrdTag_Acc_DrugLic2',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 66,'Drug_Licence_Expiry_Date_2','GrdTag_Acc_DrugExpiryDate2',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Annual_Dep_Rate to Scrapped_Value fill 67 to 74, eight rows in a row. Unlike the date
        ' and sale-type rows above, none of them has an Enable_ or Specify_ row just before it.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 67,'Annual_Dep_Rate','GrdTag_Acc_AnnualDepRate',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 68,'Half_Dep_Rate','GrdTag_Acc_HalfDepRate',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 69,'Classification','GrdTag_Acc_Classification',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 70,'Original_Cost','GrdTag_Acc_OriginalCost',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 71,'Life_In_Year','GrdTag_Acc_LifeInYear',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 72,'Purchase_Date','GrdTag_Acc_PurchaseDate',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 73,'Balance_Company_Act','GrdTag_Acc_BalanceCompAct',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 74,'Scrapped_Value','GrdTag_Acc_ScrappedValue',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Maintain_Credit_Limit at 75 is followed by Maximum_Credit_Limit at 76. Both tags shorten
        ' the words, to GrdTag_Acc_MaintainCr and GrdTag_Acc_MaxCrLmt.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 75,'Maintain_Credit_Limit','GrdTag_Acc_MaintainCr',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 76,'Maximum_Credit_Limit','GrdTag_Acc_MaxCrLmt',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Two Enable_Cost_Center rows at 77 and 78 come before Cost_Center_Default_Account at 79.
        ' Only the second enable row carries the default account's name, and it is the one
        ' directly before that account row.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 77,'Enable_Cost_Center_Amt','GrdTag_Acc_EnableCostCenterAmt',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 78,'Enable_Cost_Center_Default_Account','GrdTag_Acc_EnableCostCenterDefAccount',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 79,'Cost_Center_Default_Account','GrdTag_Acc_CostCenterDefAcc',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Tag_Sales_Price_List and Tag_Purchase_Price_List take 80 and 81, sale before purchase
        ' again, with tags shortened to GrdTag_Acc_TagSalesPList and GrdTag_Acc_TagPurPList.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 80,'Tag_Sales_Price_List','GrdTag_Acc_TagSalesPList',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 81,'Tag_Purchase_Price_List','GrdTag_Acc_TagPurPList',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' For the five _SalePrice rows from 82 to 86, TagName is exactly 'GrdTag_Acc_' followed by
        ' FieldName, underscore included. For example, 'Batch_SalePrice' becomes
        ' 'GrdTag_Acc_Batch_SalePrice'. Most other account rows drop or shorten part of the name
        ' in their tag.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 82,'ItemSRNo_SalePrice','GrdTag_Acc_ItemSRNo_SalePrice',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 83,'Batch_SalePrice','GrdTag_Acc_Batch_SalePrice',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 84,'Parameter_SalePrice','GrdTag_Acc_Parameter_SalePrice',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 85,'MRP_SalePrice','GrdTag_Acc_MRP_SalePrice',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 86,'Bundle_SalePrice','GrdTag_Acc_Bundle_SalePrice',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Specify_Salesman, Enable_Target and Enable_Budget take 87 to 89. Each stands alone,
        ' unlike the Enable_ rows at 37 and 39, which are followed by a row named after them.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 87,'Specify_Salesman','GrdTag_Acc_SpcSalesman',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 88,'Enable_Target','GrdTag_Acc_EnableTarget',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 89,'Enable_Budget','GrdTag_Acc_EnableBudget',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Cheque_Format_Name and Cheque_Name at 90 and 91 are followed by four bank rows at 92 to
        ' 95. These are the last fixed account fields before the Notes_ block.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 90,'Cheque_Format_Name','GrdTag_Acc_ChequeFormatName',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 91,'Cheque_Name','GrdTag_Acc_ChequeName',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 92,'Bank_Name','GrdTag_Acc_BankName',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 93,'Bank_Account_No','GrdTag_Acc_BankAccNo',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 94,'Branch_Name','GrdTag_Acc_BranchName',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' IFSC_Code at 95 is the highest fixed account SrNo. The Notes_ offset of 95 + N and the
        ' Optional_Field_ offset of 105 + N both rest on it, so a fixed field added above this row
        ' raises both offsets by one.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 95,'IFSC_Code','GrdTag_Acc_IFSCCode',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Notes_N takes SrNo 95 + N, so Notes_1 is 96 and Notes_10 is 105.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 96,'Notes_1','GrdTag_Acc_Notes1',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Each Notes_N FieldName keeps the underscore, but its tag drops it, so Notes_2 pairs with
        ' GrdTag_Acc_Notes2. The item rows further down use the FieldName Note_N, without the s,
        ' while their tags keep Notes.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 97,'Notes_2','GrdTag_Acc_Notes2',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 98,'Notes_3','GrdTag_Acc_Notes3',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 99,'Notes_4','GrdTag_Acc_Notes4',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 100,'Notes_5','GrdTag_Acc_Notes5',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 101,'Notes_6','GrdTag_Acc_Notes6',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 102,'Notes_7','GrdTag_Acc_Notes7',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 103,'Notes_8','GrdTag_Acc_Notes8',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 104,'Notes_9','GrdTag_Acc_Notes9',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 105,'Notes_10','GrdTag_Acc_Notes10',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)

        ' GrdTag_Acc_OptFldN takes SrNo 105 + N, for example OptFld1 at 106 and OptFld20 at 125. A
        ' new fixed account field placed before this block would move all twenty.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 106,'Optional_Field_1','GrdTag_Acc_OptFld1',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Optional_Field_N is spelled out in FieldName and written as OptFldN in the tag, with the
        ' same N in both. For example, Optional_Field_2 at 107 has tag GrdTag_Acc_OptFld2.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 107,'Optional_Field_2','GrdTag_Acc_OptFld2',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 108,'Optional_Field_3','GrdTag_Acc_OptFld3',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 109,'Optional_Field_4','GrdTag_Acc_OptFld4',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 110,'Optional_Field_5','GrdTag_Acc_OptFld5',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 111,'Optional_Field_6','GrdTag_Acc_OptFld6',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 112,'Optional_Field_7','GrdTag_Acc_OptFld7',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 113,'Optional_Field_8','GrdTag_Acc_OptFld8',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 114,'Optional_Field_9','GrdTag_Acc_OptFld9',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 115,'Optional_Field_10','GrdTag_Acc_OptFld10',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' OptFld11 at 116 is 105 + 11. All twenty rows keep that relation, so when a row is
        ' renumbered, its SrNo literal and the N in both of its strings must change together.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 116,'Optional_Field_11','GrdTag_Acc_OptFld11',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 117,'Optional_Field_12','GrdTag_Acc_OptFld12',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 118,'Optional_Field_13','GrdTag_Acc_OptFld13',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 119,'Optional_Field_14','GrdTag_Acc_OptFld14',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 120,'Optional_Field_15','GrdTag_Acc_OptFld15',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 121,'Optional_Field_16','GrdTag_Acc_OptFld16',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 122,'Optional_Field_17','GrdTag_Acc_OptFld17',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 123,'Optional_Field_18','GrdTag_Acc_OptFld18',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 124,'Optional_Field_19','GrdTag_Acc_OptFld19',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' SrNo 125 is the highest account List 1 number. The next account List 1 field would take
        ' 126.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 125,'Optional_Field_20','GrdTag_Acc_OptFld20',1,2 )"
        Save_Sql_Access_Table(sqlstring, 1)

        'Item
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 1,'Name','GrdTag_Itm_Name',2,6 )"
        ' Item rows use Type 6 and GrdTag_Itm_ tags in place of Type 2 and GrdTag_Acc_. SrNo
        ' starts over at 1, so item Name and account Name both have SrNo 1 and List 2. The
        ' FieldName values shared by both masters ('Name', 'Alias', 'Print_Name', 'Group') are
        ' told apart only by Type and TagName.
        Save_Sql_Access_Table(sqlstring, 1)
        ' Items repeat the account List 2 order for their first four rows: Name, Alias, Print_Name
        ' and Group at 1 to 4. Their tags swap GrdTag_Acc_ for GrdTag_Itm_ and keep the rest, as
        ' in GrdTag_Itm_AliasName against GrdTag_Acc_AliasName.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 2,'Alias','GrdTag_Itm_AliasName',2,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 3,'Print_Name','GrdTag_Itm_PrintName',2,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 4,'Group','GrdTag_Itm_UnderGrp',2,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Main_Unit at 5 and the opening stock value and balance rows at 6 and 7 are in item List
        ' 2, while the Alt_ and Sub_ unit rows are in List 1 from 5 to 11. Under Type 6, both
        ' lists therefore hold SrNo 5 to 7.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 5,'Main_Unit','GrdTag_Itm_MainUnit',2,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 6,'Main_Opn_Stock_Value','GrdTag_Itm_MainOpnStkValue',2,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Items have seven List 2 rows against eight for accounts. Main_Unit, Main_Opn_Stock_Value
        ' and Main_Opn_Bal take SrNo 5 to 7 where accounts have their balance rows. A new List 2
        ' item field would take 8.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 7,'Main_Opn_Bal','GrdTag_Itm_MainOpnBal',2,6 )"
        Save_Sql_Access_Table(sqlstring, 1)

        ' Item List 1 rows start over at SrNo 1 and run to 105 without gaps.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 1,'Tax_Category','GrdTag_Itm_TaxCategory',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' HSNCode is a FieldName in both masters: account SrNo 56 has tag GrdTag_Acc_HSNCode and
        ' this row has GrdTag_Itm_HSNCodeGST. The two rows differ by Type and TagName, not by
        ' display name.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 2,'HSNCode','GrdTag_Itm_HSNCodeGST',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 3,'Type_Of_Item','GrdTag_Itm_TypeOfItem',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' The unit rows run as Def_Unit_Sale at 4, the Alt_ trio at 5 to 7, Def_Unit_Purchase at 8
        ' and the Sub_ trio at 9 to 11. Each trio holds unit, conversion factor and opening
        ' balance, so each Sub_ row is 4 above its Alt_ row; for example, Alt_Opn_Bal is 7 and
        ' Sub_Opn_Bal is 11.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 4,'Def_Unit_Sale','GrdTag_Itm_DefUnitSale',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 5,'Alt_Unit','GrdTag_Itm_AltUnit',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 6,'Alt_Conversion_Factor','GrdTag_Itm_AltConFact',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 7,'Alt_Opn_Bal','GrdTag_Itm_AltOpnBal',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 8,'Def_Unit_Purchase','GrdTag_Itm_DefUnitPur',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 9,'Sub_Unit','GrdTag_Itm_SubUnit',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 10,'Sub_Conversion_Factor','GrdTag_Itm_SubConFact',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 11,'Sub_Opn_Bal','GrdTag_Itm_SubOpnBal',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Sale_Price_Applied_ON and Purchase_Price_Applied_ON at 12 and 13 come just before the
        ' price block that begins at 14. Their tags shorten the words to SalePriceAppON and
        ' PurPriceAppON.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 12,'Sale_Price_Applied_ON','GrdTag_Itm_SalePriceAppON',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 13,'Purchase_Price_Applied_ON','GrdTag_Itm_PurPriceAppON',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Main_ has five price rows (14 to 18), while Alt_ and Sub_ have four each (19 to 22 and
        ' 23 to 26) with no self price. The numbering only works out because of that difference,
        ' so adding a price to one unit shifts the rows of the next.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 14,'Main_Sale_Price','GrdTag_Itm_MainSalePrice',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 15,'Main_Purchase_Price','GrdTag_Itm_MainPurPrice',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 16,'Main_MRP_Price','GrdTag_Itm_MainMRPPrice',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 17,'Main_Minimum_Price','GrdTag_Itm_MainMinPrice',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 18,'Main_Self_Price','GrdTag_Itm_MainSelfPrice',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Within each unit the prices run sale, purchase, MRP, minimum. With k = 0 to 3 for those
        ' four, a Main_ price is at 14 + k, an Alt_ price at 19 + k and a Sub_ price at 23 + k.
        ' For example, Alt_MRP_Price is 19 + 2 = 21 and Sub_Minimum_Price is 23 + 3 = 26.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 19,'Alt_Sale_Price','GrdTag_Itm_AltSalePrice',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 20,'Alt_Purchase_Price','GrdTag_Itm_AltPurPrice',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 21,'Alt_MRP_Price','GrdTag_Itm_AltMRPPrice',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 22,'Alt_Minimum_Price','GrdTag_Itm_AltMinPrice',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 23,'Sub_Sale_Price','GrdTag_Itm_SubSalePrice',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 24,'Sub_Purchase_Price','GrdTag_Itm_SubPurPrice',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 25,'Sub_MRP_Price','GrdTag_Itm_SubMRPPrice',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 26,'Sub_Minimum_Price','GrdTag_Itm_SubMinPrice',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Tax_Inclusive_Sale and Tax_Inclusive_Purchase at 27 and 28 follow the last Sub_ price at
        ' 26, so they move if a price row is added to any unit above.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 27,'Tax_Inclusive_Sale','GrdTag_Itm_TaxInclusiveSale',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 28,'Tax_Inclusive_Purchase','GrdTag_Itm_TaxInclusivePur',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' The multi-price rows form two trios: Multi_Price_X, then
        ' Enable_Default_X_Multi_Price_List, then Default_X_Multi_Price_List. Sale takes 29 to 31
        ' and purchase 32 to 34, each purchase row 3 above its sale row; for example,
        ' Default_Sale_Multi_Price_List is 31 and Default_Purchase_Multi_Price_List is 34.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 29,'Multi_Price_Sale','GrdTag_Itm_MultiPriceSale',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 30,'Enable_Default_Sale_Multi_Price_List','GrdTag_Itm_EnableDefaultSaleMultiPriceList',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 31,'Default_Sale_Multi_Price_List','GrdTag_Itm_DefaultSaleMultiPriceList',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' In the tags, this first purchase row shortens Purchase to Pur, as
        ' GrdTag_Itm_MultiPricePur, while the other two purchase rows of the trio spell Purchase
        ' out in full.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 32,'Multi_Price_Purchase','GrdTag_Itm_MultiPricePur',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 33,'Enable_Default_Purchase_Multi_Price_List','GrdTag_Itm_EnableDefaultPurchaseMultiPriceList',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 34,'Default_Purchase_Multi_Price_List','GrdTag_Itm_DefaultPurchaseMultiPriceList',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Discount and markup rows follow one pattern of three: a compound row, a
        ' Specify_..._Structure row and a specify row, with sale before purchase. Discounts take
        ' 35 to 40 and markups 41 to 46, so each markup row is 6 above its discount row; for
        ' example, Specify_Sales_Discount_Structure is 36 and Specify_Sales_Markup_Structure is
        ' 42.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 35,'Sale_Compound_Discount','GrdTag_Itm_SaleCompDis',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 36,'Specify_Sales_Discount_Structure','GrdTag_Itm_SpcSalesDisStru',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 37,'Sale_Specify_Discount','GrdTag_Itm_SaleSpcDiscount',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 38,'Purchase_Compound_Disount','GrdTag_Itm_PurCompDis',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 39,'Specify_Purchase_Discount_Structure','GrdTag_Itm_SpcPurDisStru',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 40,'Purchase_Specify_Discount','GrdTag_Itm_PurSpcDiscount',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Markup tags match the discount tags with a markup word in place of the discount word.
        ' SaleCompDis becomes SaleCompMarkup, SpcSalesDisStru becomes SpcSalesMarkStru, and
        ' SaleSpcDiscount becomes SaleSpcMarkup.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 41,'Sale_Compound_Markup','GrdTag_Itm_SaleCompMarkup',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 42,'Specify_Sales_Markup_Structure','GrdTag_Itm_SpcSalesMarkStru',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 43,'Sale_Specify_Markup','GrdTag_Itm_SaleSpcMarkup',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 44,'Purchase_Compound_Markup','GrdTag_Itm_PurCompMarkup',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 45,'Specify_Purchase_Markup_Structure','GrdTag_Itm_SpcPurMarkStru',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 46,'Purchase_Specify_Markup','GrdTag_Itm_PurSpcMarkup',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Sale_Notional_Value and Purchase_Notional_Value at 47 and 48 close the pricing rows.
        ' Set_Critical_Level follows on its own at 49.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 47,'Sale_Notional_Value','GrdTag_Itm_SaleNotionalValue',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 48,'Purchase_Notional_Value','GrdTag_Itm_PurNotionalValue',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 49,'Set_Critical_Level','GrdTag_Itm_SetCritical',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' From Enable_Batch at 50 to Enable_Parameter at 54, the tags use other words than the
        ' FieldName. Enable_Batch has GrdTag_Itm_BatchWise, Batch_Expiry has GrdTag_Itm_ExpiryDays
        ' and Enable_Parameter has GrdTag_Itm_ParameterDet, so each TagName has to be copied from
        ' these rows rather than built from the FieldName.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 50,'Enable_Batch','GrdTag_Itm_BatchWise',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 51,'Batch_Expiry','GrdTag_Itm_ExpiryDays',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 52,'Enable_Serial_No','GrdTag_Itm_SerialNoWise',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 53,'Enable_MRP_Wise','GrdTag_Itm_MRPWise',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 54,'Enable_Parameter','GrdTag_Itm_ParameterDet',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 55,'Pick_Item_Info','GrdTag_Itm_PickItemInfo',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Maintain_Stock, Stock_Value_Method and Stock_Valuation fill 56 to 58. They are the last
        ' rows before the account and vendor rows that begin at 59.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 56,'Maintain_Stock','GrdTag_Itm_MaintainStk',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 57,'Stock_Value_Method','GrdTag_Itm_StkValueMethod',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 58,'Stock_Valuation','GrdTag_Itm_StkValuation',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)

        ' SrNo continues from 58 across the blank line. The grouping of the lines has no effect on
        ' the stored order.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 59,'Specify_Sales_Acc_YesNo','GrdTag_Itm_SpcSalesAccYesNo',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 60,'SpecifySales_Acc','GrdTag_Itm_SpcSalesAcc',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 61,'Sales_Acc_Name','GrdTag_Itm_SalesAccName',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' The sales account rows at 59 to 61 and the purchase account rows at 62 to 64 follow one
        ' order: a _YesNo row, a specify row, then the account name. Each purchase row is 3 above
        ' its sales row; for example, Sales_Acc_Name is 61 and Purchase_Acc_Name is 64.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 62,'Specify_Purchase_Acc_YesNo','GrdTag_Itm_SpcPurcAccYesNo',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 63,'Specify_Purchase_Acc','GrdTag_Itm_SpcPurcAcc',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 64,'Purchase_Acc_Name','GrdTag_Itm_PurAccName',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Specify_Default_Vendor_YesNo at 65 opens a third group of three in the same run, so the
        ' vendor rows take 65 to 67, directly after the purchase account rows.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 65,'Specify_Default_Vendor_YesNo','GrdTag_Itm_SpcDefVenderYesNo',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 66,'Vendor_Name','GrdTag_Itm_VenderName',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Vendor_Name (66) comes before Specify_Default_Vendor (67) here, unlike the account rows,
        ' where the specify row comes first. SrNo, not the naming, fixes the position.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 67,'Specify_Default_Vendor','GrdTag_Itm_SpcDefVender',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Specify_Default_MC, MC_Name and FreezeMC take 68 to 70. Here the specify row comes
        ' first, as in the account rows, and not after the name row as with the vendor.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 68,'Specify_Default_MC','GrdTag_Itm_SpcDefMC',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 69,'MC_Name','GrdTag_Itm_MCName',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 70,'FreezeMC','GrdTag_Itm_FreezeMC',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Enable_Saleman_Commision, Saleman_Mode and Saleman_Commission take 71 to 73. They end
        ' the fixed item fields, and the Description_ block starts at 74.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 71,'Enable_Saleman_Commision','GrdTag_Itm_EnableSalemanCommision',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 72,'Saleman_Mode','GrdTag_Itm_SalemanMode',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 73,'Saleman_Commission','GrdTag_Itm_SalemanCommission',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)

        ' Description_N takes SrNo 73 + N, so Description_1 is 74 and Description_10 is 83.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 74,'Description_1','GrdTag_Itm_ItmDesc1',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Each Description_N is stored with tag GrdTag_Itm_ItmDescN, which repeats 'Itm' after the
        ' prefix. For example, Description_2 at 75 has tag GrdTag_Itm_ItmDesc2.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 75,'Description_2','GrdTag_Itm_ItmDesc2',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 76,'Description_3','GrdTag_Itm_ItmDesc3',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 77,'Description_4','GrdTag_Itm_ItmDesc4',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 78,'Description_5','GrdTag_Itm_ItmDesc5',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 79,'Description_6','GrdTag_Itm_ItmDesc6',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 80,'Description_7','GrdTag_Itm_ItmDesc7',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 81,'Description_8','GrdTag_Itm_ItmDesc8',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 82,'Description_9','GrdTag_Itm_ItmDesc9',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 83,'Description_10','GrdTag_Itm_ItmDesc10',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)

        ' Items have only two note rows (84 and 85), against ten on the account side. Item
        ' numbering goes straight on to 86 after them.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 84,'Note_1','GrdTag_Itm_Notes1',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 85,'Note_2','GrdTag_Itm_Notes2',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)

        ' GrdTag_Itm_OptFldN takes SrNo 85 + N, twenty less than the account offset of 105 + N.
        ' OptFld1 is 86 and OptFld20 is 105.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 86,'Optional_Field_1','GrdTag_Itm_OptFld1',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' Item optional fields use the same FieldName, Optional_Field_N, as the account ones. Rows
        ' such as Optional_Field_2 therefore occur twice, at 107 with Type 2 and at 87 with Type
        ' 6, and only Type and TagName tell them apart.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 87,'Optional_Field_2','GrdTag_Itm_OptFld2',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 88,'Optional_Field_3','GrdTag_Itm_OptFld3',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 89,'Optional_Field_4','GrdTag_Itm_OptFld4',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 90,'Optional_Field_5','GrdTag_Itm_OptFld5',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 91,'Optional_Field_6','GrdTag_Itm_OptFld6',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 92,'Optional_Field_7','GrdTag_Itm_OptFld7',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 93,'Optional_Field_8','GrdTag_Itm_OptFld8',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 94,'Optional_Field_9','GrdTag_Itm_OptFld9',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 95,'Optional_Field_10','GrdTag_Itm_OptFld10',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' OptFld11 here is 85 + 11 = 96, while the account OptFld11 is at 116. Any change in the
        ' number of item List 1 rows before 86 would move all twenty of these numbers.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 96,'Optional_Field_11','GrdTag_Itm_OptFld11',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 97,'Optional_Field_12','GrdTag_Itm_OptFld12',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 98,'Optional_Field_13','GrdTag_Itm_OptFld13',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 99,'Optional_Field_14','GrdTag_Itm_OptFld14',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 100,'Optional_Field_15','GrdTag_Itm_OptFld15',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 101,'Optional_Field_16','GrdTag_Itm_OptFld16',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 102,'Optional_Field_17','GrdTag_Itm_OptFld17',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 103,'Optional_Field_18','GrdTag_Itm_OptFld18',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 104,'Optional_Field_19','GrdTag_Itm_OptFld19',1,6 )"
        Save_Sql_Access_Table(sqlstring, 1)
        ' SrNo 105 is the highest item List 1 number. The next item List 1 field would take 106.
        sqlstring = " INSERT INTO AccItemMultiConfig ([SrNo],[FieldName],[TagName],[List],[Type]) VALUES ( 105,'Optional_Field_20','GrdTag_Itm_OptFld20',1,6 )"
        ' This is the last of the 245 saves. The method then returns, and nothing in it counts or
        ' checks the rows that were written.
        Save_Sql_Access_Table(sqlstring, 1)

    End Sub

End Class
