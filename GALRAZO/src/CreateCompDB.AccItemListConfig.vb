Partial Public Class CreateCompDB

    ''' <summary>
    ''' Seeds the default column layout for two list screens. Rows with Type 2 hold ledger fields
    ''' and rows with Type 6 hold the fields of the second block. Each row goes into List 2 (shown
    ''' by default) or List 1 (available to add). No row here uses List 3, so a new company starts
    ''' with no group-by field. Nothing checks for rows already present, so a second run adds all
    ''' 266 rows again unless the table itself refuses duplicates.
    ''' </summary>
    Sub InsertAccItemListConfig()
        ' The other config rows are written first. An exception from that call leaves
        ' AccItemListConfig without any of the rows below.
        InsertAccItemListMultiConfig()
        ' A single Sql string is reused for every statement below. Each assignment replaces the
        ' whole text before the next Save_Sql_Access_Table call, so no part of one INSERT carries
        ' into the next.
        Dim Sql As String = ""
        ''For Ledgers------------------------------------
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (1,'Name',2,2)"  'For Ledger List ,1-Available Fields. 2-Selected Fields. 3-Group By
        ' Each row is sent on its own call, in the order written, and a call that throws stops
        ' every row after it. Values are pasted straight into the SQL text, so a name holding a
        ' single quote would end the literal early. Every name here is plain letters, digits and
        ' underscores. FieldName is stored exactly as spelled here, so anything that matches rows
        ' by name needs the same text.
        Save_Sql_Access_Table(Sql, 1)
        ' SrNo counts within one List of one Type, not across the table. The six Type 2 fields in
        ' List 2 take 1 to 6, and the same numbers come back in List 1 and in Type 6.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (2,'Alias',2,2)"
        ' Every call in this method passes the same second argument, 1. All 266 inserts therefore
        ' go to Save_Sql_Access_Table alike and differ only in their SQL text.
        Save_Sql_Access_Table(Sql, 1)
        ' SrNo 3 is Print_Name here, Print_Name again in Type 6 List 2, and Opening_Bal_DrCr in
        ' Type 2 List 1. Each List within each Type uses a SrNo only once, so SrNo, List and Type
        ' together reach exactly one row.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (3,'Print_Name',2,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (4,'Under_Group',2,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Opening_Bal sits in List 2, while Opening_Bal_DrCr goes to List 1 at SrNo 3. A new
        ' company starts with this field selected but has to add Opening_Bal_DrCr from the
        ' available list.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (5,'Opening_Bal',2,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Previous_Bal, the last List 2 row at SrNo 6, is split the same way. Previous_Bal_DrCr
        ' waits in List 1 at SrNo 4, one number after Opening_Bal_DrCr.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (6,'Previous_Bal',2,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' First row of the Type 2 List 1 block. Its numbering starts at 3, so SrNo 3 to 6 each
        ' occur twice within Type 2, once per List. SrNo alone never picks out a row, but within
        ' one Type each FieldName appears only once.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (3,'Opening_Bal_DrCr',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (4,'Previous_Bal_DrCr',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' The Type 2 List 1 rows follow no name order: Opening_Bal_DrCr, Previous_Bal_DrCr,
        ' BillByBill and so on. A new row can take 151 without renumbering anything, but fitting
        ' one between two existing rows shifts every later SrNo by one.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (5,'BillByBill',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Category1 and Category2 also exist as Type 6 List 1 rows at SrNo 3 and 4. A query on
        ' FieldName alone returns one row from each Type, so it has to filter on Type as well.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (6,'Category1',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (7,'Category2',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Credit_Day_Sale and Credit_Day_Purchase sit together at 8 and 9 with the sale row first.
        ' The same sale-before-purchase order holds for the price list tags at 10 and 11 and the
        ' default type rows at 17 to 20.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (8,'Credit_Day_Sale',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (9,'Credit_Day_Purchase',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (10,'Tag_Sales_Price_List',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (11,'Tag_Purchase_Price_List',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' SrNo goes from 11 straight to 13 here, and no Type 2 row carries 12. The List 1 block
        ' therefore has 147 rows ending at 150 rather than 148.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (13,'TDS_TCS_Account',1,2)"
        ' From 13 the numbering climbs by one per row, with no further gap, all the way to 150.
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (14,'Type_Dealer',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Transport and Station at 15 and 16 are plain value rows with no Enable_ row beside them,
        ' unlike the three flag and value pairs that follow.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (15,'Transport',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (16,'Station',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Enable_Def_Sale_Type at 17 is followed by Default_Sale_Type at 18, and the purchase pair
        ' repeats this at 19 and 20. Each flag therefore sits one SrNo ahead of its value.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (17,'Enable_Def_Sale_Type',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (18,'Default_Sale_Type',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (19,'Enable_Def_Purchase_Type',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (20,'Default_Purchase_Type',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Enable_Contact at 21 and Contact at 22 keep that flag-then-value order.
        ' Enable_Contact_Ledger at 29 and Contact_Ledger at 40 do not sit together.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (21,'Enable_Contact',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (22,'Contact',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Cheque_Format_Name at 23 and Cheque_Name at 88 are two separate FieldName strings, each
        ' with its own row in List 1.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (23,'Cheque_Format_Name',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' TDS_Applicable and TCS_Applicable at 24 and 25 are separate rows, while TDS_TCS_Account
        ' at 13 is a single row covering both prefixes.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (24,'TDS_Applicable',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (25,'TCS_Applicable',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (26,'Party_Payee',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Freeze_Sale_Type and Freeze_Purchase_Type at 27 and 28 follow the same
        ' sale-then-purchase order as the default type rows at 17 to 20.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (27,'Freeze_Sale_Type',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (28,'Freeze_Purchase_Type',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Enable_Contact_Ledger at 29 starts three Enable_ rows, 29 to 31. Their value rows,
        ' Contact_Ledger, DateofBirth and DateOfAnniversary, appear eleven numbers later at 40 to
        ' 42.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (29,'Enable_Contact_Ledger',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (30,'Enable_DateofBirth',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' The flag row is stored as Enable_DateOfAnniversry and the value row at 42 as
        ' DateOfAnniversary. The text after Enable_ is not the value row's name, so pairing the
        ' two by name needs both strings exactly as written.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (31,'Enable_DateOfAnniversry',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' The two Drug_Expiry_Date rows at 32 and 33 and the two Drug_License rows at 86 and 87
        ' are the only Type 2 names with the Drug_ prefix, and they are far apart in SrNo.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (32,'Drug_Expiry_Date1',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (33,'Drug_Expiry_Date2',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Four rows ending in _SalePrice run from 34 to 37: Parameter, Batch, ItemSRNo and MRP. No
        ' Type 2 row ends in a matching purchase suffix.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (34,'Parameter_SalePrice',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (35,'Batch_SalePrice',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (36,'ItemSRNo_SalePrice',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (37,'MRP_SalePrice',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (38,'Trade_Type',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (39,'Department',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (40,'Contact_Ledger',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' DateofBirth uses a lowercase o, as does Enable_DateofBirth at 30, while
        ' DateOfAnniversary uses a capital O. A case-sensitive lookup has to copy each spelling as
        ' it stands.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (41,'DateofBirth',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (42,'DateOfAnniversary',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Organisation at 43 comes just before the block at 44 to 56. That block holds four
        ' address lines, City, State, Country, Tel_No, Contact_Person, Mobile_No, Email_ID,
        ' Skype_ID and Website.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (43,'Organisation',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (44,'Address_Line1',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (45,'Address_Line2',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (46,'Address_Line3',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (47,'Address_Line4',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (48,'City',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (49,'State',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (50,'Country',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (51,'Tel_No',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (52,'Contact_Person',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (53,'Mobile_No',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (54,'Email_ID',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (55,'Skype_ID',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (56,'Website',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' The Alt_ block at 57 to 69 repeats those thirteen fields in the same order, so each Alt_
        ' row has a SrNo 13 above its partner. For example, City at 48 gives Alt_City at 61, and
        ' Website at 56 gives Alt_Website at 69.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (57,'Alt_Address_Line1',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (58,'Alt_Address_Line2',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (59,'Alt_Address_Line3',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (60,'Alt_Address_Line4',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (61,'Alt_City',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (62,'Alt_State',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (63,'Alt_Country',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (64,'Alt_Tel_No',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (65,'Alt_Contact_Person',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (66,'Alt_Mobile_No',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' After the Alt_ prefix, Alt_EMAil_ID differs from Email_ID at 54 in letter case. Putting
        ' Alt_ in front of the primary name gives a string that only a case-insensitive comparison
        ' matches.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (67,'Alt_EMAil_ID',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (68,'Alt_Skype_ID',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (69,'Alt_Website',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Fax at 70 comes after the Alt_ block and has no Alt_ partner, so the offset of 13 stops
        ' at Alt_Website.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (70,'Fax',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Enable_Email_Query and Enable_SMS_Query at 71 and 72 are flag rows with no value rows of
        ' their own in this table.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (71,'Enable_Email_Query',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (72,'Enable_SMS_Query',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (73,'ITPan',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (74,'Aadhaar_No',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (75,'Ward',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' LST_No, CST_No, TIN and LBT_No at 76 to 79 are followed by GSTIN at 80. GST_Applicaple,
        ' GST_Category and HSN_Code sit much later, at 128 to 131, not next to GSTIN.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (76,'LST_No',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (77,'CST_No',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (78,'TIN',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (79,'LBT_No',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (80,'GSTIN',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (81,'Service_Tax_No',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (82,'IECode',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Multi_Currency at 83 comes before Multi_Op_DefCurr and Multi_DefCurr at 84 and 85. These
        ' are the only three Type 2 rows with the Multi_ prefix.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (83,'Multi_Currency',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (84,'Multi_Op_DefCurr',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (85,'Multi_DefCurr',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (86,'Drug_License1',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (87,'Drug_License2',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Five rows sit together at 88 to 92: Cheque_Name, Bank_Name, Bank_Account_No, Branch_Name
        ' and IFSC_Code. They end just before MaxCrLmt at 93.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (88,'Cheque_Name',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (89,'Bank_Name',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (90,'Bank_Account_No',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (91,'Branch_Name',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (92,'IFSC_Code',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (93,'MaxCrLmt',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Notes1 to Notes10 take 94 to 103 in numeric order, so Notes10 comes last. The Type 6
        ' block has only Note1 and Note2, at 30 and 31, under a different name.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (94,'Notes1',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (95,'Notes2',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (96,'Notes3',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (97,'Notes4',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (98,'Notes5',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (99,'Notes6',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (100,'Notes7',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (101,'Notes8',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (102,'Notes9',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (103,'Notes10',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Type 2 Option_Field rows run in numeric order, Option_Field1 to Option_Field20 on SrNo
        ' 104 to 123. The Type 6 rows with the same names follow text order instead.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (104,'Option_Field1',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (105,'Option_Field2',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (106,'Option_Field3',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (107,'Option_Field4',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (108,'Option_Field5',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (109,'Option_Field6',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (110,'Option_Field7',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (111,'Option_Field8',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (112,'Option_Field9',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (113,'Option_Field10',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (114,'Option_Field11',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (115,'Option_Field12',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (116,'Option_Field13',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (117,'Option_Field14',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (118,'Option_Field15',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (119,'Option_Field16',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (120,'Option_Field17',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (121,'Option_Field18',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (122,'Option_Field19',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (123,'Option_Field20',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' TaxType at 124 follows the last Option_Field row. The Type 6 block uses Tax_Category and
        ' Tax_Type_Name instead, so the two Types share no tax field name.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (124,'TaxType',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Annual_DepRate and Half_DepRate at 125 and 126 are the only two rows ending in _DepRate.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (125,'Annual_DepRate',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (126,'Half_DepRate',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (127,'Balance_CompAct',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' GST_Applicaple, ITC_Eligibilty and GST_Category sit together at 128 to 130, with
        ' HSN_Code next at 131. Type 6 calls its code field HSN_GST_Code, so the two names differ
        ' across Types.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (128,'GST_Applicaple',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (129,'ITC_Eligibilty',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (130,'GST_Category',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (131,'HSN_Code',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (132,'Reverse_Charge',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' PinCode, Distance and Mode at 133 to 135 are far from the address rows at 44 to 50, so
        ' the address fields and PinCode are widely separated in SrNo order.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (133,'PinCode',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (134,'Distance',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (135,'Mode',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (136,'Maintain_Cr',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (137,'Allocate_ItemCost',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Enable_Salesman at 138 is one flag ahead of three salesman groups, each holding Name,
        ' Mode and Commission in that order. Salesman n starts at 136 plus 3n, so n = 2 gives
        ' Salesman2_Name at 142.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (138,'Enable_Salesman',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (139,'Salesman1_Name',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (140,'Salesman1_Mode',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (141,'Salesman1_Commission',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (142,'Salesman2_Name',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (143,'Salesman2_Mode',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (144,'Salesman2_Commission',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (145,'Salesman3_Name',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (146,'Salesman3_Mode',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (147,'Salesman3_Commission',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' The three AppliedOn rows sit outside the groups, at 148 to 150. Salesman n's AppliedOn
        ' row is at 147 plus n rather than beside its Name, Mode and Commission, so n = 3 gives
        ' 150.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (148,'Salesman1_AppliedOn',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (149,'Salesman2_AppliedOn',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ' Salesman3_AppliedOn at 150 closes the Type 2 rows. The Type 6 block below starts again
        ' at SrNo 1 for its own List 2.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (150,'Salesman3_AppliedOn',1,2)"
        Save_Sql_Access_Table(Sql, 1)
        ''For Group---------------------------
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (1,'Name',2,6)"
        ' Every Type 6 row comes after every Type 2 row. If any earlier call throws, the table
        ' holds no Type 6 rows at all.
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (2,'Alias',2,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (3,'Print_Name',2,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (4,'Under_Group',2,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Type 6 List 2 shares its first four names and SrNo values with Type 2 (Name, Alias,
        ' Print_Name, Under_Group on 1 to 4). From here the two differ, with Main_Unit and
        ' Opening_Balance_Main filling 5 and 6.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (5,'Main_Unit',2,6)"
        ' Main_Unit at 5 is in List 2, while Alternate_Unit at 1 and Sub_Unit at 103 are in List
        ' 1. Only the main unit column is selected from the start.
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (6,'Opening_Balance_Main',2,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Type 6 List 1 restarts at SrNo 1, unlike the Type 2 block that starts at 3, and runs
        ' without gaps to 107. Opening_Balance_Main sits in List 2, while
        ' Opening_Balance_Alternate and Opening_Balance_Sub are in this list, so only the main
        ' unit balance shows by default.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (1,'Alternate_Unit',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Applied_On_Sub_Price comes second because this block is sorted by name without regard to
        ' case. Alternate_Unit and Applied_On_Sub_Price share the A, and l comes before p.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (2,'Applied_On_Sub_Price',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (3,'Category1',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (4,'Category2',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (5,'Conversion_Factor_Alternate',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (6,'Conversion_Type_Alternate',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Converstion_Factor_Packing is spelled with a t, so it sorts after both Conversion_ rows
        ' at 5 and 6 rather than next to Conversion_Factor_Alternate. Rows 7 to 9 all use this
        ' spelling.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (7,'Converstion_Factor_Packing',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (8,'Converstion_Factor_Sub',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (9,'Converstion_Type_Sub',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Description1 at 10 begins the ten Description rows, which run to SrNo 19.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (10,'Description1',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Names in this block are numbered in text order, so Description10 takes 11 and comes
        ' before Description2 at 12. Fitting a new name into this order moves every later SrNo up
        ' by one.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (11,'Description10',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (12,'Description2',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (13,'Description3',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (14,'Description4',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (15,'Description5',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (16,'Description6',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (17,'Description7',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (18,'Description8',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (19,'Description9',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Expiry_Days at 20, Freeze_MC at 21 and HSN_GST_Code at 22 continue the name order with
        ' E, F and H.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (20,'Expiry_Days',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (21,'Freeze_MC',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (22,'HSN_GST_Code',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' MC_Name at 23 comes before the Minimum_ rows because, with case ignored, c comes before
        ' i.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (23,'MC_Name',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Minimum_Aliternate_Price is stored with this spelling and still sorts before
        ' Minimum_Main_Price, since A comes before M.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (24,'Minimum_Aliternate_Price',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (25,'Minimum_Main_Price',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (26,'Minimum_Sub_Price',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' MRP_Alternate at 27 follows Minimum_Sub_Price at 26, which shows the order ignores case.
        ' Comparing r with i puts Minimum first, whereas comparing the codes of capital R and
        ' lowercase i would put MRP first.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (27,'MRP_Alternate',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (28,'MRP_Main',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (29,'MRP_Sub',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Note1 at 30 follows MRP_Sub because N comes after M. The MRP_ rows at 27 to 29 run
        ' Alternate, Main, Sub, the same unit order as the Minimum_ rows at 24 to 26.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (30,'Note1',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (31,'Note2',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (32,'Opening_Balance_Alternate',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (33,'Opening_Balance_Sub',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Opening_Stock_Value_Main has no Alternate or Sub rows beside it. Opening_Balance, MRP
        ' and the Minimum prices each have three unit rows, with Opening_Balance_Main kept in List
        ' 2.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (34,'Opening_Stock_Value_Main',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Option_Field1 at 35 comes after Opening_Stock_Value_Main because Ope sorts before Opt.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (35,'Option_Field1',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Same text order here. Option_Field10 to Option_Field19 take 36 to 45, then Option_Field2
        ' is at 46 and Option_Field20 at 47, with Option_Field9 last at 54.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (36,'Option_Field10',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (37,'Option_Field11',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (38,'Option_Field12',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (39,'Option_Field13',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (40,'Option_Field14',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (41,'Option_Field15',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (42,'Option_Field16',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (43,'Option_Field17',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (44,'Option_Field18',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (45,'Option_Field19',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (46,'Option_Field2',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (47,'Option_Field20',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (48,'Option_Field3',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (49,'Option_Field4',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (50,'Option_Field5',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (51,'Option_Field6',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (52,'Option_Field7',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (53,'Option_Field8',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (54,'Option_Field9',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Packing_Unit at 55 follows Option_Field9 because O comes before P. The word Packing also
        ' appears in Converstion_Factor_Packing, Purchase_Price_Packing and Sale_Price_Packing.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (55,'Packing_Unit',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (56,'Pick_Item_Info',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' The Purchase_ rows at 57 to 70 and the Sale_ rows at 71 to 84 are fourteen each and line
        ' up by suffix. A Sale_ row sits 14 above its Purchase_ partner, so Purchase_Discount at
        ' 62 gives Sale_Discount at 76.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (57,'Purchase_Account_Name',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (58,'Purchase_Applied_On_Price',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (59,'Purchase_Compound_Discount',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (60,'Purchase_Compound_Markup',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (61,'Purchase_Default_Unit',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Purchase_Discount at 62 comes after Purchase_Default_Unit at 61 because, after
        ' Purchase_D, e comes before i.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (62,'Purchase_Discount',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (63,'Purchase_Markup',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (64,'Purchase_Notional_Value',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Purchase_Price_Allternate is stored with a double l, while its Sale_ partner at 79 is
        ' Sale_Price_Alternate. Swapping the prefix on one name does not give the other.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (65,'Purchase_Price_Allternate',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (66,'Purchase_Price_Main',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (67,'Purchase_Price_Packing',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (68,'Purchase_Price_Sub',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (69,'Purchase_Specify_Discount',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (70,'Purchase_Specify_Markup',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Sale_Account_Name at 71 opens the sale rows, which repeat the suffix order of the
        ' purchase rows above.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (71,'Sale_Account_Name',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (72,'Sale_Applied_On_Price',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (73,'Sale_Compound_Discount',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (74,'Sale_Compound_Markup',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (75,'Sale_Default_Unit',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (76,'Sale_Discount',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (77,'Sale_Markup',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (78,'Sale_Notional_Value',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (79,'Sale_Price_Alternate',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (80,'Sale_Price_Main',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (81,'Sale_Price_Packing',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (82,'Sale_Price_Sub',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (83,'Sale_Specify_Discount',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (84,'Sale_Specify_Markup',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' SaleMan_Applied_On1 at 85 follows Sale_Specify_Markup at 84 because, once case is
        ' folded, the underscore sorts before m. Compared by character code, capital M would come
        ' first and the two groups would swap places.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (85,'SaleMan_Applied_On1',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (86,'SaleMan_Applied_On2',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (87,'SaleMan_Applied_On3',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' SaleMan_Commission at 88 and Saleman_Commission1 to Saleman_Commission3 at 89 to 91
        ' differ in letter case as well as suffix. They are kept as separate rows.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (88,'SaleMan_Commission',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Saleman_Commission1 follows SaleMan_Commission at 88 because, ignoring case, the two
        ' names match up to the end of the shorter one, and the shorter sorts first.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (89,'Saleman_Commission1',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (90,'Saleman_Commission2',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (91,'Saleman_Commission3',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' SaleMan_Mode at 92 has no digit, like SaleMan_Commission at 88. By the same
        ' shorter-first rule it comes ahead of SaleMan_Mode1 to SaleMan_Mode3 at 93 to 95.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (92,'SaleMan_Mode',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (93,'SaleMan_Mode1',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (94,'SaleMan_Mode2',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (95,'SaleMan_Mode3',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' The per-salesman rows here are grouped by kind rather than by salesman: Applied_On at 85
        ' to 87, Commission at 89 to 91, Mode at 93 to 95 and Name at 96 to 98. In Type 2, each
        ' salesman's Name, Mode and Commission sit together instead.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (96,'SaleMan_Name1',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (97,'SaleMan_Name2',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (98,'SaleMan_Name3',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' The Self_Price_ rows at 99 to 101 follow the SaleMan_ rows because their second letter,
        ' e, comes after a.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (99,'Self_Price_Alternate',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (100,'Self_Price_Main',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (101,'Self_Price_Sub',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Stock_Valuation at 102 comes before Sub_Unit at 103 because St sorts before Su.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (102,'Stock_Valuation',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (103,'Sub_Unit',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Tax_Category at 104 and Tax_Type_Name at 105 part at their fifth character, C before T.
        ' Type_Of_Item at 106 follows them because a comes before y.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (104,'Tax_Category',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (105,'Tax_Type_Name',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (106,'Type_Of_Item',1,6)"
        Save_Sql_Access_Table(Sql, 1)
        ' Last Type 6 row. The List 1 block ends at SrNo 107, which gives Type 6 113 rows, Type 2
        ' 153 rows, and the whole method 266 inserts.
        Sql = " INSERT INTO AccItemListConfig  ([SrNo],[FieldName],[List],[Type]) VALUES (107,'Vendor_Name',1,6)"
        Save_Sql_Access_Table(Sql, 1)
    End Sub


End Class
