Partial Public Class CreateCompDB

    ''' <summary>
    ''' Writes the fixed menu rows for a new company database into two tables: first EditionSetting,
    ''' then Setting. Each statement goes through its own Save_Sql_Access_Table call, and this
    ''' method opens no transaction. If one call fails, whether the rows before it stay depends on
    ''' that helper. Nothing here checks for existing rows. Calling it on a database that already
    ''' holds them adds a second copy, unless the tables' own keys reject it.
    ''' </summary>
    Public Sub InsertDefaultMaster_Edition()
        ' Only the numbers 1 to 4 from these locals reach the Type column of EditionSetting, not
        ' the names. Renaming them changes nothing stored, and the Type a row gets is set only by
        ' which local its statement uses.
        Dim VchType_Master As Integer = 1, VchType_Tran As Integer = 2, VchType_Reports As Integer = 3, VchType_HR As Integer = 4

        ' Both locals are Integers, so the & operator turns them into bare digit text. PrntGrp
        ' therefore enters every statement that uses it as an unquoted number literal, not a
        ' quoted string, and the receiving column gets a numeric 0.
        Dim ID, PrntGrp As Integer
        ' PrntGrp is never reassigned, so every row in the first two EditionSetting blocks gets 0.
        ' It is the fourth value in the list, so it lands in the Grp column. The PrntGrp column
        ' itself receives the first empty string.
        PrntGrp = 0
        ID = 1
        ' The values 1 to 4 go into the ID column and are shared by whole blocks. 1 holds the
        ' masters (SrNo 1 to 20), 2 the vouchers (21 to 49), 3 the reports (50 to 216) and 4 the
        ' configuration (217 to 231). ID is therefore not a row key. SrNo runs from 1 to 231 with
        ' no gaps and no repeats.
        Dim EditionSetting01 = 1, EditionSetting02 = 2, EditionSetting03 = 3, EditionSetting04 = 4
        ' Every statement is built by plain concatenation. The only non-literal parts are these
        ' integer locals. A new text value containing an apostrophe would need it doubled inside
        ' the SQL literal.
        Dim Str As String = ""

        '============= NodeID = 1
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",1," & VchType_Tran & "," & PrntGrp & ",'','','Account','AccAdd')"
        ' All EditionSetting rows use the same eight-column list, and the Setting rows further
        ' down use fourteen. Every call passes 0 as the second argument.
        Save_Sql_Access_Table(Str, 0)

        ' Traced through the concatenation, this statement ends in VALUES ( 1,2,2,0,'','','Account
        ' Group','AccGrpAdd'). EditionSetting01 supplies 1, the literal supplies SrNo 2,
        ' VchType_Tran supplies 2 and PrntGrp supplies 0. Setting later stores the same Name and
        ' TagName at NodeID 1, SrNo 2.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",2," & VchType_Tran & "," & PrntGrp & ",'','','Account Group','AccGrpAdd')"
        ' Str is overwritten by the next row's assignment. Each Save call must therefore come
        ' straight after its own assignment, or that statement never reaches the database and only
        ' the later one is sent.
        Save_Sql_Access_Table(Str, 0)

        ' The master rows carry the same SrNo as their Setting counterparts; Item is SrNo 3 in
        ' both tables. For SrNo 1 to 20 the number, Name and TagName agree in both tables, so any
        ' of the three can pair a master row with its Setting row.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",3," & VchType_Tran & "," & PrntGrp & ",'','','Item','ItemAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Every master row in this block stores Type 2, taken from VchType_Tran. The Setting rows
        ' for the same masters are written with the literal EditionType 1, so the two tables give
        ' each master a different number.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",4," & VchType_Tran & "," & PrntGrp & ",'','','Item Group','ItemGrpAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Material Center keeps only the Add tag 'MCAdd' here. Setting pairs that same tag with
        ' 'MCModify' and 'MCList' at SrNo 5, and EditionSetting has no column for the Modify and
        ' List tags.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",5," & VchType_Tran & "," & PrntGrp & ",'','','Material Center','MCAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Setting uses the identical Name text 'Material Center Group' at SrNo 6, so a match on
        ' Name finds the same pair as a match on TagName.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",6," & VchType_Tran & "," & PrntGrp & ",'','','Material Center Group','MCGrpAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Type reads 2 here for the same reason as in the rest of the block. The expression uses
        ' VchType_Tran, not the block's ID local, so the ID value and the Type value are set
        ' independently in each statement.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",7," & VchType_Tran & "," & PrntGrp & ",'','','Unit','UnitAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' TagName 'UnitConAdd' also appears in Setting at NodeID 1, SrNo 8. Changing the text in
        ' one INSERT and not the other breaks the one-to-one pairing between the two tables.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",8," & VchType_Tran & "," & PrntGrp & ",'','','Unit Conversion','UnitConAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' The value list has eight entries for the eight columns, in the order ID, SrNo, Type,
        ' Grp, PrntGrp, SubGrp, Name, TagName. A new column needs a value at the same position in
        ' every one of the 231 EditionSetting statements.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",9," & VchType_Tran & "," & PrntGrp & ",'','','Bill Sundry','BSAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' The two empty strings after the Grp value fill the PrntGrp and SubGrp columns. No master
        ' row sets either one, unlike the report rows further down, which put group names there.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",10," & VchType_Tran & "," & PrntGrp & ",'','','Sale Type','STAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Purchase Type follows Sale Type as SrNo 10 and 11, and Setting keeps the same two
        ' numbers. Reordering the rows here without doing the same there makes SrNo stop agreeing
        ' between the tables.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",11," & VchType_Tran & "," & PrntGrp & ",'','','Purchase Type','PTAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' SrNo is typed into each string rather than taken from a counter. A new master placed
        ' between existing ones therefore needs every later literal renumbered by hand to keep the
        ' 1 to 231 run free of gaps and repeats.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",12," & VchType_Tran & "," & PrntGrp & ",'','','Tax Category','TCAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Account Category (13) and its group (14) come as a pair, like Item Category (15 and 16).
        ' Each group row directly follows its category, and its tag ends in 'GrpAdd'.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",13," & VchType_Tran & "," & PrntGrp & ",'','','Account Category','ACAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' 'ACGrpAdd' is paired in Setting SrNo 14 with 'ACGrpModify' and 'ACGrpList'. The Modify
        ' and List tags are built from the same stem by swapping the 'Add' ending.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",14," & VchType_Tran & "," & PrntGrp & ",'','','Account Category Group','ACGrpAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' The Setting counterpart at SrNo 15 adds the tags 'ICModify' and 'ICList'. Only the Add
        ' tag is kept in this table.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",15," & VchType_Tran & "," & PrntGrp & ",'','','Item Category','ICAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Because PrntGrp is fixed at 0, this row's Grp is 0 like every other ID 1 row. No master
        ' row in EditionSetting carries a nonzero grouping value.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",16," & VchType_Tran & "," & PrntGrp & ",'','','Item Category Group','ICGrpAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' 'SalesmanAdd' is the exact TagName text at both this row and Setting SrNo 17. A lookup
        ' by tag must use this text, including its case.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",17," & VchType_Tran & "," & PrntGrp & ",'','','Salesman','SalesmanAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' The stored TagName is 'DisStructureAdd'. Setting SrNo 18 uses the same text, next to
        ' 'DisStructureModify' and 'DisStructureList'.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",18," & VchType_Tran & "," & PrntGrp & ",'','','Discount Structure','DisStructureAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' SrNo 19 pairs with Setting SrNo 19. This row and the next close the masters. SrNo 20 is
        ' the highest ID 1 number, and the voucher block resumes at 21 with no gap.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",19," & VchType_Tran & "," & PrntGrp & ",'','','Markup Structure','MarkupStructureAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' The dot in 'Std.Narration' is plain text inside the quoted literal and needs no
        ' escaping. Only an apostrophe would change how the SQL string is parsed.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting01 & ",20," & VchType_Tran & "," & PrntGrp & ",'','','Std.Narration','StdNarrAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' The voucher block uses EditionSetting02 for ID, while Type varies per row among the
        ' VchType locals. Type is therefore not constant within an ID.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",21," & VchType_Tran & "," & PrntGrp & ",'','','Purchase','PURCHASE')"
        Save_Sql_Access_Table(Str, 0)

        ' Sale Return gets Type 1 from VchType_Master although its ID is 2. Setting stores this
        ' voucher at NodeID 2, SrNo 31 with EditionType 2, so the two tables give it different
        ' numbers.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",22," & VchType_Master & "," & PrntGrp & ",'','','Sale Return','SALE_RETURN')"
        Save_Sql_Access_Table(Str, 0)

        ' Type 3 here agrees with the EditionType 3 that Setting gives Material Receipt at SrNo
        ' 40. The tags still differ: 'MATERIAL_RECEIPT' here, 'MatRetAdd' there.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",23," & VchType_Reports & "," & PrntGrp & ",'','','Material Receipt','MATERIAL_RECEIPT')"
        Save_Sql_Access_Table(Str, 0)

        ' Type 2 matches Setting's EditionType 2 for Stock Transfer, but Setting files it at SrNo
        ' 46 and this table at 24. SrNo cannot pair voucher rows across the two tables the way it
        ' pairs master rows.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",24," & VchType_Tran & "," & PrntGrp & ",'','','Stock Transfer','STOCK_TRANSFER')"
        Save_Sql_Access_Table(Str, 0)

        ' Production is Type 3 here and EditionType 3 at Setting SrNo 49. Its tag is the
        ' upper-case 'PRODUCTION', while Setting uses 'ProductionAdd', 'ProductionMod' and
        ' 'ProductionList'.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",25," & VchType_Reports & "," & PrntGrp & ",'','','Production','PRODUCTION')"
        Save_Sql_Access_Table(Str, 0)

        ' Stock Journal takes Type 1 from VchType_Master here. Setting gives it EditionType 2 at
        ' NodeID 2, SrNo 50, so the numbers differ for this voucher.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",26," & VchType_Master & "," & PrntGrp & ",'','','Stock Journal','STOCK_JOURNAL')"
        Save_Sql_Access_Table(Str, 0)

        ' Sales is the one voucher whose number is 1 in both tables: Type 1 here from
        ' VchType_Master, and EditionType 1 at Setting SrNo 29. No other NodeID 2 row in Setting
        ' has EditionType 1.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",27," & VchType_Master & "," & PrntGrp & ",'','','Sales','SALE')"
        Save_Sql_Access_Table(Str, 0)

        ' Unassemble is Type 1 here and EditionType 4 at Setting SrNo 51, a gap of three between
        ' the two numbers for the same voucher.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",28," & VchType_Master & "," & PrntGrp & ",'','','Unassemble','UNASSEMBLE')"
        Save_Sql_Access_Table(Str, 0)

        ' Purchase Return agrees across the tables at 2. In Setting it sits directly after
        ' Purchase (SrNo 24 and 25), while here seven rows separate the two (SrNo 21 and 29).
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",29," & VchType_Tran & "," & PrntGrp & ",'','','Purchase Return','PURCHASE_RETURN')"
        Save_Sql_Access_Table(Str, 0)

        ' Material Issue is Type 3 here but EditionType 4 at Setting SrNo 43. Its Setting tag stem
        ' is 'MatIssue'.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",30," & VchType_Reports & "," & PrntGrp & ",'','','Material Issue','MATERIAL_ISSUE')"
        Save_Sql_Access_Table(Str, 0)

        ' Sale Order and Purchase Order (31 and 32) both take Type 3 from VchType_Reports. Setting
        ' also gives them 3, at SrNo 28 and 23.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",31," & VchType_Reports & "," & PrntGrp & ",'','','Sale Order','SALE_ORDER')"
        Save_Sql_Access_Table(Str, 0)

        ' The tag 'PURCHASE_ORDER' is upper case with underscores. Every voucher tag from SrNo 21
        ' to 40 follows that form, while Setting's matching tag is 'PurchOrderAdd'.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",32," & VchType_Reports & "," & PrntGrp & ",'','','Purchase Order','PURCHASE_ORDER')"
        Save_Sql_Access_Table(Str, 0)

        ' Receipt through Payment (SrNo 33 to 38) is a run of six Type 2 rows. Setting gives each
        ' of these six vouchers EditionType 2 as well.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",33," & VchType_Tran & "," & PrntGrp & ",'','','Receipt','RECEIPT')"
        Save_Sql_Access_Table(Str, 0)

        ' Contra has the same Name in both tables. Its Setting row is at SrNo 36 with the tags
        ' 'ContraMod', 'ContraList' and 'ContraAdd'.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",34," & VchType_Tran & "," & PrntGrp & ",'','','Contra','CONTRA')"
        Save_Sql_Access_Table(Str, 0)

        ' Journal is SrNo 35 here and SrNo 34 in Setting. Only the Name text 'Journal' is shared
        ' between the two rows; both the numbers and the tags differ.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",35," & VchType_Tran & "," & PrntGrp & ",'','','Journal','JOURNAL')"
        Save_Sql_Access_Table(Str, 0)

        ' 'DR_NOTE' and 'CR_NOTE' shorten the Name, while most tags in this run spell it out in
        ' full. Setting uses 'DrNoteAdd' and 'CrNoteAdd' for the same two vouchers.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",36," & VchType_Tran & "," & PrntGrp & ",'','','Debit Note','DR_NOTE')"
        Save_Sql_Access_Table(Str, 0)

        ' Credit Note is SrNo 37 here and 38 in Setting, one number apart, like Debit Note (36 and
        ' 37).
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",37," & VchType_Tran & "," & PrntGrp & ",'','','Credit Note','CR_NOTE')"
        Save_Sql_Access_Table(Str, 0)

        ' Payment closes the run of Type 2 rows. The next two statements switch to VchType_Reports
        ' for the quotation rows.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",38," & VchType_Tran & "," & PrntGrp & ",'','','Payment','PAYMENT')"
        Save_Sql_Access_Table(Str, 0)

        ' Both quotation rows (39 and 40) carry Type 3, the same number Setting gives them as
        ' EditionType at SrNo 26 and 22.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",39," & VchType_Reports & "," & PrntGrp & ",'','','Sale Quotation','SALE_QUOTATION')"
        Save_Sql_Access_Table(Str, 0)

        ' The Purchase Quotation tag is 'PURCHASE_QUOTATION' here and 'PurchQuotationAdd' in
        ' Setting. The tag texts of the two tables cannot be matched for vouchers.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",40," & VchType_Reports & "," & PrntGrp & ",'','','Purchase Quotation','PURCHASE_QUOTATION')"
        Save_Sql_Access_Table(Str, 0)

        ' Gate Pass In starts the run of mixed-case tags. Its tag ends in upper-case 'IN', while
        ' the next row's tag ends 'Out', so a case-sensitive lookup must copy each tag's casing
        ' exactly.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",41," & VchType_HR & "," & PrntGrp & ",'','','Gate Pass In','Gate_Pass_IN')"
        Save_Sql_Access_Table(Str, 0)

        ' From SrNo 41 to 47 the Type is VchType_HR (4).
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",42," & VchType_HR & "," & PrntGrp & ",'','','Gate Pass Out','Gate_Pass_Out')"
        Save_Sql_Access_Table(Str, 0)

        ' Setting gives Work Order EditionType 4 at SrNo 48, the same value VchType_HR supplies
        ' here, though the SrNo differs (43 here).
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",43," & VchType_HR & "," & PrntGrp & ",'','','Work Order','Work_Order')"
        Save_Sql_Access_Table(Str, 0)

        ' Indent uses its Name unchanged as its tag, 'Indent'. Setting writes the tag as
        ' 'IndentAdd'.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",44," & VchType_HR & "," & PrntGrp & ",'','','Indent','Indent')"
        Save_Sql_Access_Table(Str, 0)

        ' Purchase Requisition is SrNo 45 here but the first voucher in Setting (NodeID 2, SrNo
        ' 21). The two tables list vouchers in different orders.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",45," & VchType_HR & "," & PrntGrp & ",'','','Purchase Requisition','Purchase_Requisition')"
        Save_Sql_Access_Table(Str, 0)

        ' The QC tags join 'QC' to 'Material' with no space ('QCMaterial_In'), unlike the Name.
        ' Setting uses 'QCMaterialInAdd' for the same entry.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",46," & VchType_HR & "," & PrntGrp & ",'','','QC Material In','QCMaterial_In')"
        Save_Sql_Access_Table(Str, 0)

        ' QC Material Out is the last row that takes VchType_HR in this block. Both QC rows agree
        ' with Setting's EditionType 4 at SrNo 41 and 42.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",47," & VchType_HR & "," & PrntGrp & ",'','','QC Material Out','QCMaterial_Out')"
        Save_Sql_Access_Table(Str, 0)

        ' Packing List returns to Type 3, matching Setting's EditionType 3 at SrNo 30. Its tag
        ' here is 'Packing_List'.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",48," & VchType_Reports & "," & PrntGrp & ",'','','Packing List','Packing_List')"
        Save_Sql_Access_Table(Str, 0)

        ' SrNo 49 is the last voucher row. Its Name is 'PStk Tracking' and its TagName
        ' 'PStk_Taking', so lookups must use the tag exactly as stored. Setting has no row named
        ' 'PStk Tracking'.
        Str = " INSERT INTO EditionSetting  ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES ( " & EditionSetting02 & ",49," & VchType_Reports & "," & PrntGrp & ",'','','PStk Tracking','PStk_Taking')"
        Save_Sql_Access_Table(Str, 0)

        '================================GOT Reports

        'Final Accounts="",'Final Accounts=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,50," & VchType_HR & ",0,'Final Results','Final Results','Profit & Loss A/c','ProfitAndLoss')"
        ' From here through SrNo 216, the ID is the literal 3 rather than EditionSetting03.
        ' Changing that local would not move these rows.
        Save_Sql_Access_Table(Str, 0)

        ' Balance Sheet's tag here is 'Balance'. Setting stores this report as 'BalanceSheet' at
        ' NodeID 3, SrNo 50. The tag 'Balance' is used again at SrNo 57, so it does not pick out
        ' Balance Sheet alone.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,51," & VchType_HR & ",0,'','Final Results','Balance Sheet','Balance')"
        ' In the report rows, the PrntGrp column holds a 'Group >> Subgroup' path only on the
        ' first row of each run. The rows that follow leave it empty and repeat the group in
        ' SubGrp.
        Save_Sql_Access_Table(Str, 0)

        'Trail Balance =""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,52," & VchType_HR & ",0,'Trail Balance >>Opening Trial','Trail Balance','Alphabetical','Opening Trial - Alphabetical')"
        ' In the statement just built, the path in PrntGrp has no space after '>>' ('>>Opening
        ' Trial'), while row 55 writes '>> Closing'. A comparison on this column must accept both
        ' spacings.
        Save_Sql_Access_Table(Str, 0)

        ' The three Opening Trial tags (52 to 54) each carry the 'Opening Trial - ' prefix, so
        ' they are unique. The Closing Trial rows below reuse bare tags such as 'Detailed'.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,53," & VchType_HR & ",0,'','Trail Balance','Grouped','Opening Trial - Grouped')"
        Save_Sql_Access_Table(Str, 0)

        ' Hierarchical ends the Opening Trial run. The next row sets a new PrntGrp path, which
        ' begins the Closing Trial rows.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,54," & VchType_HR & ",0,'','Trail Balance','Hierarchical','Opening Trial - Hierarchical')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 55 has Name and TagName 'Balances Only', the same text as rows 92, 95 and 98 under
        ' Stock Status. Only SrNo and SubGrp separate the four rows.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,55," & VchType_HR & ",0,'Trail Balance >> Closing Trial - Alphabetical','Trail Balance','Balances Only','Balances Only')"
        Save_Sql_Access_Table(Str, 0)

        ' TagName is not unique within EditionSetting. 'Detailed' appears at SrNo 56, 58, 60, 93,
        ' 96 and 99, and 'Balances Only' several times as well. Telling these rows apart needs
        ' SrNo or SubGrp.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,56," & VchType_HR & ",0,'','Trail Balance','Detailed','Detailed')"
        Save_Sql_Access_Table(Str, 0)

        ' SubGrp is 'Closing Trial' for SrNo 57, 59 and 60, but 'Trail Balance' for 58. Grouping
        ' EditionSetting rows on SubGrp splits this set.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,57," & VchType_HR & ",0,'Trail Balance >>Closing Trial - Grouped','Closing Trial','Balance Only','Balance')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 58 has no path of its own. The nearest earlier row with a PrntGrp path is 57, 'Trail
        ' Balance >>Closing Trial - Grouped'.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,58," & VchType_HR & ",0,'','Trail Balance','Detailed','Detailed')"
        Save_Sql_Access_Table(Str, 0)

        ' Rows 57 and 59 use the Name 'Balance Only', while row 55 uses 'Balances Only'. Their
        ' tags also differ: 57 is 'Balance', 59 is 'Balance Only' and 55 is 'Balances Only'.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,59," & VchType_HR & ",0,'Trail Balance >>Closing Trial - Hierarchical','Closing Trial','Balance Only','Balance Only')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 60 closes the Trail Balance section. In Setting, each of the six Closing Trial rows
        ' has its own tag, but here 56, 58 and 60 all share 'Detailed'.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,60," & VchType_HR & ",0,'','Closing Trial','Detailed','Detailed')"
        Save_Sql_Access_Table(Str, 0)

        'Account Books =""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,61," & VchType_HR & ",0,'Daily Balances','Daily Balances','Daily Balances','Daily Balances')"
        Save_Sql_Access_Table(Str, 0)

        ' This row is the only one in EditionSetting with an empty TagName. A lookup by tag cannot
        ' reach it.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,62," & VchType_HR & ",0,'Account Books','Account Books','Day Book','')"
        Save_Sql_Access_Table(Str, 0)

        ' The Name and tag keep the text 'profeshional' as written. Setting's row 62 uses the tag
        ' 'DayBookprofeshional', so a match must copy these texts exactly.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,63," & VchType_HR & ",0,'','Account Books','Day Book (profeshional)','Day Book (profeshional)')"
        Save_Sql_Access_Table(Str, 0)

        ' 'Ledger' is one of the report tags that Setting also uses unchanged, at NodeID 3, SrNo
        ' 63.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,64," & VchType_HR & ",0,'','Account Books','Ledger','Ledger')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 65 opens the Account Registers run, but SubGrp stays 'Account Books'. The subgroup
        ' name 'Account Registers' appears only inside this row's PrntGrp path.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,65," & VchType_HR & ",0,'Account Books >> Account Registers','Account Books','Sales Register','Sales Register')"
        Save_Sql_Access_Table(Str, 0)

        ' 'Purchase Register' is used as a tag again at SrNo 109 and 119 under Inventory Books, so
        ' the tag alone does not pick one row.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,66," & VchType_HR & ",0,'','Account Books','Purchase Register','Purchase Register')"
        Save_Sql_Access_Table(Str, 0)

        ' 'Sales Return Register' repeats at 110 and 120 in the same way, always with the same
        ' Name and tag.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,67," & VchType_HR & ",0,'','Account Books','Sales Return Register','Sales Return Register')"
        Save_Sql_Access_Table(Str, 0)

        ' 'Purchase Return Register' recurs at 111 and 121, completing the four register names
        ' that the account and inventory runs share.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,68," & VchType_HR & ",0,'','Account Books','Purchase Return Register','Purchase Return Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Payment Register appears only in this account run here. Setting also lists a Payment
        ' Register under Inventory Registers (Standard) at SrNo 115.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,69," & VchType_HR & ",0,'','Account Books','Payment Register','Payment Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Receipt Register is SrNo 70 here and 71 in Setting. From this point the two tables'
        ' Account Registers numbers differ by one.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,70," & VchType_HR & ",0,'','Account Books','Receipt Register','Receipt Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Journal Register keeps the same text as Name and tag. Setting's tag removes the space
        ' ('JournalRegister').
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,71," & VchType_HR & ",0,'','Account Books','Journal Register','Journal Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Contra Register is SrNo 72 here and 73 in Setting, keeping the offset of one.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,72," & VchType_HR & ",0,'','Account Books','Contra Register','Contra Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Debit Note Register follows the same pattern, SrNo 73 here and 74 in Setting.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,73," & VchType_HR & ",0,'','Account Books','Debit Note Register','Debit Note Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 74 ends the Account Registers run. Setting continues that run one row further with
        ' 'Pending PDC' (SrNo 76), which has no EditionSetting row.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,74," & VchType_HR & ",0,'','Account Books','Credit Note Register','Credit Note Register')"
        Save_Sql_Access_Table(Str, 0)

        'Outstanding Analysis="",'Outstanding Analysis=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,75," & VchType_HR & ",0,'Outstanding Analysis','Outstanding Analysis','Bills Receivable','Bills Receivable')"
        Save_Sql_Access_Table(Str, 0)

        ' Bills Payable follows Bills Receivable as SrNo 76. Both rows carry the empty PrntGrp and
        ' depend on row 75 for the 'Outstanding Analysis' path.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,76," & VchType_HR & ",0,'','Outstanding Analysis','Bills Payable','Bills Payable')"
        Save_Sql_Access_Table(Str, 0)

        ' The parentheses in the tag 'Ageing (Receivables)' are plain literal text. Setting writes
        ' the same report as 'AgeingReceivables', without them.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,77," & VchType_HR & ",0,'','Outstanding Analysis','Ageing (Receivables)','Ageing (Receivables)')"
        Save_Sql_Access_Table(Str, 0)

        ' 'Ageing (Payable)' is singular, while its neighbour says 'Receivables'. Setting keeps
        ' the same wording in 'AgeingPayable'.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,78," & VchType_HR & ",0,'','Outstanding Analysis','Ageing (Payable)','Ageing (Payable)')"
        Save_Sql_Access_Table(Str, 0)

        ' On Account Entries keeps the same Name in Setting (SrNo 81), two numbers higher than its
        ' SrNo 79 here.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,79," & VchType_HR & ",0,'','Outstanding Analysis','On Account Entries','On Account Entries')"
        Save_Sql_Access_Table(Str, 0)

        ' Bill Reference Details is SrNo 80 here and 82 in Setting, keeping the offset of two.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,80," & VchType_HR & ",0,'','Outstanding Analysis','Bill Reference Details','Bill Reference Details')"
        Save_Sql_Access_Table(Str, 0)

        ' Bills Summary has no space in its Setting tag ('BillsSummary'). Here Name and tag are
        ' identical.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,81," & VchType_HR & ",0,'','Outstanding Analysis','Bills Summary','Bills Summary')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 82 closes Outstanding Analysis. The next group restarts the path in PrntGrp with its
        ' own name, 'Interest Calculation'.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,82," & VchType_HR & ",0,'','Outstanding Analysis','Bill Wise Statement','Bill Wise Statement')"
        Save_Sql_Access_Table(Str, 0)

        'Interest Calculation="",'Interest Calculation=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,83," & VchType_HR & ",0,'Interest Calculation','Interest Calculation','Product Basis','Product Basis')"
        Save_Sql_Access_Table(Str, 0)

        ' 'Mahajani' is another tag that Setting reuses unchanged, at NodeID 3, SrNo 86.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,84," & VchType_HR & ",0,'','Interest Calculation','Mahajani','Mahajani')"
        Save_Sql_Access_Table(Str, 0)

        ' 'Bills Receivable' and 'Bills Payable' repeat here with the same TagName as SrNo 75 and
        ' 76. Only SubGrp (Interest Calculation versus Outstanding Analysis) and SrNo tell them
        ' apart.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,85," & VchType_HR & ",0,'','Interest Calculation','Bills Receivable','Bills Receivable')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 86 ends Interest Calculation. The four rows 83 to 86 all have SubGrp 'Interest
        ' Calculation', and only 83 has the path.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,86," & VchType_HR & ",0,'','Interest Calculation','Bills Payable','Bills Payable')"
        Save_Sql_Access_Table(Str, 0)

        'Stock Status="",'Stock Status=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,87," & VchType_HR & ",0,'Stock Status','Stock Status','Closing Stock - Group Wise','Closing Stock - Group Wise')"
        Save_Sql_Access_Table(Str, 0)

        ' Setting puts this report at SrNo 96 with the tag 'ClosingStockMCWise', as a Grp 1 row
        ' under SubGrp 'Closing Stock'. Here it sits among the Stock Status rows with no subgroup.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,88," & VchType_HR & ",0,'','Stock Status','Closing Stock - MC Wise','Closing Stock - MC Wise')"
        Save_Sql_Access_Table(Str, 0)

        ' Both tables give the HSN report SrNo 89. The tag here keeps the parentheses; Setting's
        ' tag 'StockStatusHSNCode-Wise' drops them but keeps the hyphen.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,89," & VchType_HR & ",0,'','Stock Status','Stock Status(HSN Code-Wise)','Stock Status(HSN Code-Wise)')"
        Save_Sql_Access_Table(Str, 0)

        ' Opening Stock Grouped and Hierarchical are SrNo 90 and 91 in both tables. Setting files
        ' them under Grp 1 with SubGrp 'Opening Stock', while here they are plain Stock Status
        ' rows.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,90," & VchType_HR & ",0,'','Stock Status','Opening Stock - Grouped','Opening Stock - Grouped')"
        Save_Sql_Access_Table(Str, 0)

        ' Opening Stock - Hierarchical ends the unpathed Stock Status rows. Every Stock Status row
        ' after it belongs to a PrntGrp path set at 92, 95 or 98.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,91," & VchType_HR & ",0,'','Stock Status','Opening Stock - Hierarchical','Opening Stock - Hierarchical')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 92 starts a three-row run (92 to 94) under 'Closing Stock - Alphabetical'. In
        ' Setting, SrNo 92 to 94 are the Opening Stock - Alphabetical rows, so an equal SrNo here
        ' does not mean the same report.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,92," & VchType_HR & ",0,'Stock Status >> Closing Stock - Alphabetical','Stock Status','Balances Only','Balances Only')"
        Save_Sql_Access_Table(Str, 0)

        ' 'Detailed' at 93 has the same SubGrp ('Stock Status') as the 'Detailed' rows at 96 and
        ' 99. The three rows differ only in their SrNo.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,93," & VchType_HR & ",0,'','Stock Status','Detailed','Detailed')"
        Save_Sql_Access_Table(Str, 0)

        ' 'Columnar' repeats at 97 and 100 with the same ID, Type, Grp, SubGrp, Name and tag. SrNo
        ' is the only column that separates the three.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,94," & VchType_HR & ",0,'','Stock Status','Columnar','Columnar')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 95 opens 'Closing Stock - Hierarchical'. Setting's SrNo 95 is instead 'Closing Stock
        ' - Group Wise', with the caption 'Stock Status >> Closing Stock'.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,95," & VchType_HR & ",0,'Stock Status >> Closing Stock - Hierarchical','Stock Status','Balances Only','Balances Only')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 96 takes its path from row 95. Setting's SrNo 96 is the MC Wise closing stock report
        ' instead.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,96," & VchType_HR & ",0,'','Stock Status','Detailed','Detailed')"
        Save_Sql_Access_Table(Str, 0)

        ' The Hierarchical run here is 95 to 97. In Setting, the Hierarchical rows are 100 to 102.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,97," & VchType_HR & ",0,'','Stock Status','Columnar','Columnar')"
        Save_Sql_Access_Table(Str, 0)

        ' Here Opening Stock - Alphabetical is 98 to 100. Setting uses SrNo 92 to 94 for that
        ' subgroup and 97 to 102 for the Closing Stock variants, so the two tables' numbers do not
        ' line up in this range.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,98," & VchType_HR & ",0,'Stock Status >> Opening Stock - Alphabetical','Stock Status','Balances Only','Balances Only')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 99 is the third 'Detailed' row in Stock Status. It depends on the path at 98 for its
        ' meaning.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,99," & VchType_HR & ",0,'','Stock Status','Detailed','Detailed')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 100 closes Stock Status. Its SrNo is followed directly by 101 in this table, while
        ' Setting jumps from 94 to 103 and inserts 95 to 102 last.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,100," & VchType_HR & ",0,'','Stock Status','Columnar','Columnar')"
        Save_Sql_Access_Table(Str, 0)

        'Inventory Books =""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,101," & VchType_HR & ",0,'Inventory Books','Inventory Books','Day Book','Day Book')"
        Save_Sql_Access_Table(Str, 0)

        'Stock Ledger="",'Stock Ledger=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,102," & VchType_HR & ",0,'Inventory Books >> Stock Ledger','Inventory Books','Item - Wise','Item - Wise')"
        Save_Sql_Access_Table(Str, 0)

        ' Rows 102 to 107 form the Stock Ledger run. Its name appears only in row 102's PrntGrp
        ' path, and SubGrp stays 'Inventory Books' on all six rows.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,103," & VchType_HR & ",0,'','Inventory Books','Merged Items','Merged Items')"
        Save_Sql_Access_Table(Str, 0)

        ' Bill Sundry Ledger is the only report here named after the Bill Sundry master (SrNo 9).
        ' Setting's tag is 'BillSundryLedger'.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,104," & VchType_HR & ",0,'','Inventory Books','Bill Sundry Ledger','Bill Sundry Ledger')"
        Save_Sql_Access_Table(Str, 0)

        ' Item Day Book here is SrNo 105, and in Setting SrNo 107, with tag 'ItemDayBook'.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,105," & VchType_HR & ",0,'','Inventory Books','Item Day Book','Item Day Book')"
        Save_Sql_Access_Table(Str, 0)

        ' Item MC Ledger here is SrNo 106, and in Setting SrNo 108, with tag 'ItemMCLedger'.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,106," & VchType_HR & ",0,'','Inventory Books','Item MC Ledger','Item MC Ledger')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 107 writes 'Material Centre' with the -re ending, while the master rows use
        ' 'Material Center'. Setting's tag for this report is 'StockLedgerMaterialCentre'.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,107," & VchType_HR & ",0,'','Inventory Books','Material Centre','Material Centre')"
        Save_Sql_Access_Table(Str, 0)

        'Inventory Registers (Standard)="",'Inventory Registers (Standard)=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,108," & VchType_HR & ",0,'Inventory Books >> Inventory Registers (Standard)','Inventory Books','Sales Register','Sales Register')"
        Save_Sql_Access_Table(Str, 0)

        ' The Standard run here (108 to 117) lists stock vouchers such as Material Issue and
        ' Production. Setting's Standard run (SrNo 110 to 119) lists Receipt, Payment, Journal,
        ' Contra and note registers instead, so the two tables hold different entries under this
        ' heading.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,109," & VchType_HR & ",0,'','Inventory Books','Purchase Register','Purchase Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Sales Return Register here repeats the Name and tag used at 67 and 120. SubGrp is
        ' 'Inventory Books' here and 'Account Books' at 67.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,110," & VchType_HR & ",0,'','Inventory Books','Sales Return Register','Sales Return Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Purchase Return Register here repeats the text at 68 and 121. Only SrNo and SubGrp set
        ' the three apart.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,111," & VchType_HR & ",0,'','Inventory Books','Purchase Return Register','Purchase Return Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Material Issue Register appears at 112 and 122, once in each register run, with the same
        ' tag.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,112," & VchType_HR & ",0,'','Inventory Books','Material Issue Register','Material Issue Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Material Receipt Register appears at 113 and 123, again with identical Name and tag.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,113," & VchType_HR & ",0,'','Inventory Books','Material Receipt Register','Material Receipt Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Stock Transfer Register at 114 and 124 likewise shares a tag, and 124 is the last row of
        ' the Columnar run.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,114," & VchType_HR & ",0,'','Inventory Books','Stock Transfer Register','Stock Transfer Register')"
        Save_Sql_Access_Table(Str, 0)

        ' The Production, Unassemble and Stock Journal registers (115 to 117) exist only in the
        ' Standard run here. The Columnar run stops at Stock Transfer.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,115," & VchType_HR & ",0,'','Inventory Books','Production Register','Production Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Unassemble Register has no counterpart in Setting's Standard run, which ends with Credit
        ' Note Register.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,116," & VchType_HR & ",0,'','Inventory Books','Unassemble Register','Unassemble Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 117 ends the Standard run. The next row sets a new PrntGrp path, which starts the
        ' Columnar run.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,117," & VchType_HR & ",0,'','Inventory Books','Stock Journal Register','Stock Journal Register')"
        Save_Sql_Access_Table(Str, 0)

        'Inventory Registers (Columnar)="",'Inventory Registers (Columnar)=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,118," & VchType_HR & ",0,'Inventory Books >> Inventory Registers (Columnar)','Inventory Books','Sales Register','Sales Register')"
        Save_Sql_Access_Table(Str, 0)

        ' The Columnar run (118 to 124) repeats the first seven Standard rows in the same order
        ' and text. It differs only in SrNo and in the PrntGrp path on its first row.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,119," & VchType_HR & ",0,'','Inventory Books','Purchase Register','Purchase Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 120 matches row 110 in every column except SrNo. Under the same ID, Type and SubGrp,
        ' the path from 118 is what sets it apart.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,120," & VchType_HR & ",0,'','Inventory Books','Sales Return Register','Sales Return Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Setting's Columnar run holds the same seven register names as this one, at SrNo 120 to
        ' 126.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,121," & VchType_HR & ",0,'','Inventory Books','Purchase Return Register','Purchase Return Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Material Issue Register is the fifth Columnar row, SrNo 122 here and 124 in Setting.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,122," & VchType_HR & ",0,'','Inventory Books','Material Issue Register','Material Issue Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Material Receipt Register is SrNo 123 here and 125 in Setting, keeping the offset of
        ' two.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,123," & VchType_HR & ",0,'','Inventory Books','Material Receipt Register','Material Receipt Register')"
        Save_Sql_Access_Table(Str, 0)

        ' Stock Transfer Register ends the Columnar run at 124. Setting's Columnar run ends at 126
        ' with the same entry.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,124," & VchType_HR & ",0,'','Inventory Books','Stock Transfer Register','Stock Transfer Register')"
        Save_Sql_Access_Table(Str, 0)

        'Inventory Summary =""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,125," & VchType_HR & ",0,'Inventory Summary','Inventory Summary','Daily Balances','Daily Balances')"
        ' The statement just built, SrNo 125, repeats the Name and tag 'Daily Balances' used at
        ' row 61. SubGrp tells them apart: 'Inventory Summary' here, 'Daily Balances' at 61.
        Save_Sql_Access_Table(Str, 0)

        ' Daily Summary is SrNo 126 here and 128 in Setting, where it carries EditionType 4.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,126," & VchType_HR & ",0,'','Inventory Summary','Daily Summary','Daily Summary')"
        Save_Sql_Access_Table(Str, 0)

        ' Transaction Summary is SrNo 127 here and 129 in Setting.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,127," & VchType_HR & ",0,'','Inventory Summary','Transaction Summary','Transaction Summary')"
        Save_Sql_Access_Table(Str, 0)

        ' The slash and dots in 'Min./Max. Balances' are literal text in both Name and tag.
        ' Setting's tag for the same report is 'MinMaxBalances'.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,128," & VchType_HR & ",0,'','Inventory Summary','Min./Max. Balances','Min./Max. Balances')"
        Save_Sql_Access_Table(Str, 0)

        ' Check Negative Stock keeps its Name as its tag. Setting removes the spaces
        ' ('CheckNegativeStock').
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,129," & VchType_HR & ",0,'','Inventory Summary','Check Negative Stock','Check Negative Stock')"
        Save_Sql_Access_Table(Str, 0)

        ' Unmoved Items is SrNo 130 here and 132 in Setting.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,130," & VchType_HR & ",0,'','Inventory Summary','Unmoved Items','Unmoved Items')"
        Save_Sql_Access_Table(Str, 0)

        ' The hyphen in 'Item-Wise Discount' has no spaces around it, unlike 'Item - Wise' at 135.
        ' Tag matches must use each form exactly.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,131," & VchType_HR & ",0,'','Inventory Summary','Item-Wise Discount','Item-Wise Discount')"
        Save_Sql_Access_Table(Str, 0)

        ' Stock Ageing FIFO Basis is the last Inventory Summary row without a subgroup path,
        ' before Monthly Summary begins at 133.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,132," & VchType_HR & ",0,'','Inventory Summary','Stock Ageing FIFO Basis','Stock Ageing FIFO Basis')"
        Save_Sql_Access_Table(Str, 0)

        'Monthly Summary="",'Monthly Summary=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,133," & VchType_HR & ",0,'Inventory Summary >> Monthly Summary','Inventory Summary','Vertical','Vertical')"
        Save_Sql_Access_Table(Str, 0)

        ' Setting gives Vertical and Horizontal differently prefixed tags
        ' ('InventorySummaryVertical' and 'MonthlySummaryHorizontal'). Here both tags are the bare
        ' Name.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,134," & VchType_HR & ",0,'','Inventory Summary','Horizontal','Horizontal')"
        Save_Sql_Access_Table(Str, 0)

        'Consolidated Summary="",'Consolidated Summary=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,135," & VchType_HR & ",0,'Inventory Summary >> Consolidated Summary','Inventory Summary','Item - Wise','Item - Wise')"
        Save_Sql_Access_Table(Str, 0)

        ' The tag 'Item - Wise' at 135 is also used at 102 and 149. These Consolidated Summary
        ' rows need SubGrp or SrNo to be told apart from the others.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,136," & VchType_HR & ",0,'','Inventory Summary','Item Group - Wise','Item Group - Wise')"
        Save_Sql_Access_Table(Str, 0)

        'Item Critical Level="",'Item Critical Level=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,137," & VchType_HR & ",0,'Inventory Summary >> Item Critical Level','Inventory Summary','Minimum Level','Minimum Level')"
        Save_Sql_Access_Table(Str, 0)

        ' Maximum Level follows Minimum Level within the Item Critical Level path set on row 137.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,138," & VchType_HR & ",0,'','Inventory Summary','Maximum Level','Maximum Level')"
        Save_Sql_Access_Table(Str, 0)

        ' The three Critical Level rows (137 to 139) keep SubGrp 'Inventory Summary'. In Setting
        ' the same rows carry SubGrp 'Item Critical Level' and Grp 1.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,139," & VchType_HR & ",0,'','Inventory Summary','Reorder Level','Reorder Level')"
        Save_Sql_Access_Table(Str, 0)

        'Vendor Stock Details="",'Vendor Stock Details=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,140," & VchType_HR & ",0,'Inventory Summary >> Vendor Stock Details','Inventory Summary','Vendor-Item Wise Stock','Vendor-Item Wise Stock')"
        ' Row 140 is the only entry of its run. The next row starts a new group with both PrntGrp
        ' and SubGrp set to 'MIS Reports'.
        Save_Sql_Access_Table(Str, 0)

        'MIS Reports=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,141," & VchType_Master & ",0,'MIS Reports','MIS Reports','Cash Flow','Cash Flow')"
        ' The MIS Reports rows, SrNo 141 to 149, are stored with VchType_Master (1). The other
        ' report rows use VchType_HR (4).
        Save_Sql_Access_Table(Str, 0)

        ' Setting gives the MIS rows a uniform value as well: Cash Flow through the Profitability
        ' rows (SrNo 143 to 151) all carry EditionType 1.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,142," & VchType_Master & ",0,'','MIS Reports','Funds Flow','Funds Flow')"
        Save_Sql_Access_Table(Str, 0)

        ' Ratio Analysis is SrNo 143 here and 145 in Setting. Both tables keep the Name unchanged.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,143," & VchType_Master & ",0,'','MIS Reports','Ratio Analysis','Ratio Analysis')"
        Save_Sql_Access_Table(Str, 0)

        ' Multi Company Results keeps the same Name in both tables, and its Setting tag drops the
        ' spaces.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,144," & VchType_Master & ",0,'','MIS Reports','Multi Company Results','Multi Company Results')"
        Save_Sql_Access_Table(Str, 0)

        ' Party Abstract is the last MIS row without a subgroup path. Profitability Report follows
        ' with its own path on row 146.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,145," & VchType_Master & ",0,'','MIS Reports','Party Abstract','Party Abstract')"
        Save_Sql_Access_Table(Str, 0)

        'Profitability Report="",'Profitability Report=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,146," & VchType_Master & ",0,'MIS Reports >> Profitability Report','MIS Reports','Bill - Wise','Bill - Wise')"
        Save_Sql_Access_Table(Str, 0)

        ' 'Party - Wise' is a tag only at this row in EditionSetting. The same text appears
        ' elsewhere only inside PrntGrp paths, such as 'Sales Analysis >> Party - Wise'.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,147," & VchType_Master & ",0,'','MIS Reports','Party - Wise','Party - Wise')"
        Save_Sql_Access_Table(Str, 0)

        ' 'MC - Wise' follows the spaced-hyphen style of its neighbours. Setting's tag
        ' 'ProfitabilityMCWise' removes the spaces and adds a prefix.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,148," & VchType_Master & ",0,'','MIS Reports','MC - Wise','MC - Wise')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 149 is the last row stored with VchType_Master. From 150 to 231 every EditionSetting
        ' row uses VchType_HR.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,149," & VchType_Master & ",0,'','MIS Reports','Item - Wise','Item - Wise')"
        Save_Sql_Access_Table(Str, 0)

        'Check List
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,150," & VchType_HR & ",0,'Check List','Check List','Master Statistic','Master Statistic')"
        Save_Sql_Access_Table(Str, 0)

        ' Vouchers Statistics is SrNo 151 here and 153 in Setting. Both tables place it right
        ' after Master Statistic.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,151," & VchType_HR & ",0,'','Check List','Vouchers Statistics','Vouchers Statistics')"
        Save_Sql_Access_Table(Str, 0)

        ' List of Blocked Masters keeps its Name as its tag, spaces included.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,152," & VchType_HR & ",0,'','Check List','List of Blocked Masters','List of Blocked Masters')"
        Save_Sql_Access_Table(Str, 0)

        ' The spaces around the hyphen in 'De - Activated' are part of the tag. Setting's tag
        ' 'ListofDeActivatedMasters' removes them.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,153," & VchType_HR & ",0,'','Check List','List of De - Activated Masters','List of De - Activated Masters')"
        Save_Sql_Access_Table(Str, 0)

        'Voucher Numbering Reports="",'Voucher Numbering Reports=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,154," & VchType_HR & ",0,'Check List >> Voucher Numbering Reports','Check List','Blank Voucher Nos.','Blank Voucher Nos.')"
        Save_Sql_Access_Table(Str, 0)

        ' Duplicate Voucher Nos. keeps the trailing dot in its tag. Setting's tag
        ' 'DuplicateVoucherNos' drops it.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,155," & VchType_HR & ",0,'','Check List','Duplicate Voucher Nos.','Duplicate Voucher Nos.')"
        Save_Sql_Access_Table(Str, 0)

        ' Missing Voucher Nos. also ends its tag with a dot. Any lookup must include it.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,156," & VchType_HR & ",0,'','Check List','Missing Voucher Nos.','Missing Voucher Nos.')"
        Save_Sql_Access_Table(Str, 0)

        ' Unsequenced Voucher Nos. is the fourth of five Voucher Numbering rows. All five depend
        ' on row 154's path.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,157," & VchType_HR & ",0,'','Check List','Unsequenced Voucher Nos.','Unsequenced Voucher Nos.')"
        Save_Sql_Access_Table(Str, 0)

        ' Rows 154 to 158 keep SubGrp 'Check List'. The subgroup name 'Voucher Numbering Reports'
        ' exists only in row 154's PrntGrp path.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,158," & VchType_HR & ",0,'','Check List','Cancelled Voucher Nos.','Cancelled Voucher Nos.')"
        Save_Sql_Access_Table(Str, 0)

        'Sales Analysis="",'Sales Analysis=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,159," & VchType_HR & ",0,'Sales Analysis','Sales Analysis','Item Wise - Party Wise','Item Wise - Party Wise')"
        Save_Sql_Access_Table(Str, 0)

        ' Rows 159 and 160 are the only Sales Analysis rows at this level with no Purchase
        ' Analysis counterpart.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,160," & VchType_HR & ",0,'','Sales Analysis','Party Wise - Item Wise','Party Wise - Item Wise')"
        Save_Sql_Access_Table(Str, 0)

        ' The eight rows from 161 to 168 recur at 189 to 196 under Purchase Analysis with
        ' identical Name and tag. SubGrp is what tells sales from purchase.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,161," & VchType_HR & ",0,'','Sales Analysis','One Party - All Items','One Party - All Items')"
        Save_Sql_Access_Table(Str, 0)

        ' 'One Party - Group of Items' is SrNo 162 here and 164 in Setting, where its tag gets the
        ' 'Sales' prefix.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,162," & VchType_HR & ",0,'','Sales Analysis','One Party - Group of Items','One Party - Group of Items')"
        Save_Sql_Access_Table(Str, 0)

        ' 'One Party - All Item Groups' keeps the spaced hyphen in both Name and tag here.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,163," & VchType_HR & ",0,'','Sales Analysis','One Party - All Item Groups','One Party - All Item Groups')"
        Save_Sql_Access_Table(Str, 0)

        ' 'One Party Group - All Items' is SrNo 164 here. Its purchase twin is 192.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,164," & VchType_HR & ",0,'','Sales Analysis','One Party Group - All Items','One Party Group - All Items')"
        Save_Sql_Access_Table(Str, 0)

        ' 'One Item - All Parties' starts the item-based half of the Sales rows, SrNo 165 to 168.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,165," & VchType_HR & ",0,'','Sales Analysis','One Item - All Parties','One Item - All Parties')"
        Save_Sql_Access_Table(Str, 0)

        ' 'One Item - Group of Parties' is SrNo 166 here and 169 in Setting.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,166," & VchType_HR & ",0,'','Sales Analysis','One Item - Group of Parties','One Item - Group of Parties')"
        Save_Sql_Access_Table(Str, 0)

        ' 'One Item - All Party Groups' is SrNo 167 here and 170 in Setting.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,167," & VchType_HR & ",0,'','Sales Analysis','One Item - All Party Groups','One Item - All Party Groups')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 168 ends the Sales rows that have no subgroup path. Setting continues two rows
        ' further, with the 'Group - Group' combinations at 167 and 172.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,168," & VchType_HR & ",0,'','Sales Analysis','One Item Group - All Parties','One Item Group - All Parties')"
        Save_Sql_Access_Table(Str, 0)

        'Item - Wise="",'Item - Wise=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,169," & VchType_HR & ",0,'Sales Analysis >> Item - Wise','Sales Analysis','Standard - Date/Voucher - Wise','Standard - Date/Voucher - Wise')"
        Save_Sql_Access_Table(Str, 0)

        ' 'Standard - Monthly' is used as a tag eight times (170, 175, 180, 185, 198, 203, 208 and
        ' 213). Only SrNo or the nearest earlier PrntGrp path separates them.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,170," & VchType_HR & ",0,'','Sales Analysis','Standard - Monthly','Standard - Monthly')"
        Save_Sql_Access_Table(Str, 0)

        ' 'Standard - Quarterly' repeats the same way at 171, 176, 181, 186, 199, 204, 209 and
        ' 214.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,171," & VchType_HR & ",0,'','Sales Analysis','Standard - Quarterly','Standard - Quarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' 'Columnar (Self Configured)' recurs in every one of the eight Sales and Purchase
        ' subgroups, always as the fourth row.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,172," & VchType_HR & ",0,'','Sales Analysis','Columnar (Self Configured)','Columnar (Self Configured)')"
        Save_Sql_Access_Table(Str, 0)

        ' 'Columnar (Auto Configured)' closes each of those eight subgroups as its fifth row.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,173," & VchType_HR & ",0,'','Sales Analysis','Columnar (Auto Configured)','Columnar (Auto Configured)')"
        Save_Sql_Access_Table(Str, 0)

        'Party-Wise="",'Party-Wise=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,174," & VchType_HR & ",0,'Sales Analysis >> Party - Wise','Sales Analysis','Standard - Date/Voucher - Wise','Standard - Date/Voucher - Wise')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 175 follows the Party - Wise path set on row 174. Its Name and tag repeat row 170
        ' exactly.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,175," & VchType_HR & ",0,'','Sales Analysis','Standard - Monthly','Standard - Monthly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 176 repeats the Quarterly text of 171 under the Party - Wise path.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,176," & VchType_HR & ",0,'','Sales Analysis','Standard - Quarterly','Standard - Quarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 177 repeats the Self Configured text of 172.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,177," & VchType_HR & ",0,'','Sales Analysis','Columnar (Self Configured)','Columnar (Self Configured)')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 178 closes the Party - Wise run, repeating 173's Auto Configured text.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,178," & VchType_HR & ",0,'','Sales Analysis','Columnar (Auto Configured)','Columnar (Auto Configured)')"
        Save_Sql_Access_Table(Str, 0)

        'Item Group - Wise="",'Item Group - Wise=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,179," & VchType_HR & ",0,'Sales Analysis >> Item Group - Wise','Sales Analysis','Standard - Date Range','Standard - Date Range')"
        ' The Item Group and Party Group runs begin with 'Standard - Date Range' instead of
        ' 'Standard - Date/Voucher - Wise'. Rows 179, 184, 207 and 212 share that tag.
        Save_Sql_Access_Table(Str, 0)

        ' Row 180 repeats 'Standard - Monthly' under the Item Group - Wise path from 179.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,180," & VchType_HR & ",0,'','Sales Analysis','Standard - Monthly','Standard - Monthly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 181 repeats 'Standard - Quarterly' under the same path.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,181," & VchType_HR & ",0,'','Sales Analysis','Standard - Quarterly','Standard - Quarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 182 is the Self Configured entry of the Item Group run.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,182," & VchType_HR & ",0,'','Sales Analysis','Columnar (Self Configured)','Columnar (Self Configured)')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 183 ends the Item Group run, one row before the Party Group path starts.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,183," & VchType_HR & ",0,'','Sales Analysis','Columnar (Auto Configured)','Columnar (Auto Configured)')"
        Save_Sql_Access_Table(Str, 0)

        'Party Group - Wise="",'Party Group - Wise=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,184," & VchType_HR & ",0,'Sales Analysis >> Party Group - Wise','Sales Analysis','Standard - Date Range','Standard - Date Range')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 185 follows the Party Group - Wise path from 184.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,185," & VchType_HR & ",0,'','Sales Analysis','Standard - Monthly','Standard - Monthly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 186 repeats the Quarterly text under Party Group - Wise.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,186," & VchType_HR & ",0,'','Sales Analysis','Standard - Quarterly','Standard - Quarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 187 is the Self Configured entry of the last Sales subgroup.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,187," & VchType_HR & ",0,'','Sales Analysis','Columnar (Self Configured)','Columnar (Self Configured)')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 188 ends Sales Analysis. The next row sets Purchase Analysis as both PrntGrp and
        ' SubGrp.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,188," & VchType_HR & ",0,'','Sales Analysis','Columnar (Auto Configured)','Columnar (Auto Configured)')"
        Save_Sql_Access_Table(Str, 0)

        'Purchase Analysis=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,189," & VchType_HR & ",0,'Purchase Analysis','Purchase Analysis','One Party - All Items','One Party - All Items')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 190 matches row 162 in Name and tag. SubGrp 'Purchase Analysis' is the only column
        ' besides SrNo that differs.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,190," & VchType_HR & ",0,'','Purchase Analysis','One Party - Group of Items','One Party - Group of Items')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 191 is the purchase twin of 163.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,191," & VchType_HR & ",0,'','Purchase Analysis','One Party - All Item Groups','One Party - All Item Groups')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 192 is the purchase twin of 164.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,192," & VchType_HR & ",0,'','Purchase Analysis','One Party Group - All Items','One Party Group - All Items')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 193 is the purchase twin of 165.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,193," & VchType_HR & ",0,'','Purchase Analysis','One Item - All Parties','One Item - All Parties')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 194 is the purchase twin of 166.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,194," & VchType_HR & ",0,'','Purchase Analysis','One Item - Group of Parties','One Item - Group of Parties')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 195 is the purchase twin of 167.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,195," & VchType_HR & ",0,'','Purchase Analysis','One Item - All Party Groups','One Item - All Party Groups')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 196 ends the Purchase Analysis rows without a subgroup path. Purchase Analysis has
        ' nothing matching the two opening Sales rows 159 and 160.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,196," & VchType_HR & ",0,'','Purchase Analysis','One Item Group - All Parties','One Item Group - All Parties')"
        Save_Sql_Access_Table(Str, 0)

        'Item - Wise="",'Item - Wise=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,197," & VchType_HR & ",0,'Purchase Analysis >> Item - Wise','Purchase Analysis','Standard - Date/Voucher - Wise','Standard - Date/Voucher - Wise')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 198 repeats 'Standard - Monthly' under the purchase Item - Wise path from 197.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,198," & VchType_HR & ",0,'','Purchase Analysis','Standard - Monthly','Standard - Monthly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 199 repeats the Quarterly text under that path.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,199," & VchType_HR & ",0,'','Purchase Analysis','Standard - Quarterly','Standard - Quarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 200 is the Self Configured entry of the purchase Item - Wise run.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,200," & VchType_HR & ",0,'','Purchase Analysis','Columnar (Self Configured)','Columnar (Self Configured)')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 201 closes that run.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,201," & VchType_HR & ",0,'','Purchase Analysis','Columnar (Auto Configured)','Columnar (Auto Configured)')"
        Save_Sql_Access_Table(Str, 0)

        'Party-Wise="",'Party-Wise=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,202," & VchType_HR & ",0,'Purchase Analysis >> Party - Wise','Purchase Analysis','Standard - Date/Voucher - Wise','Standard - Date/Voucher - Wise')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 203 follows the purchase Party - Wise path set on 202.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,203," & VchType_HR & ",0,'','Purchase Analysis','Standard - Monthly','Standard - Monthly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 204 repeats the Quarterly text for purchase Party - Wise.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,204," & VchType_HR & ",0,'','Purchase Analysis','Standard - Quarterly','Standard - Quarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 205 is that run's Self Configured entry.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,205," & VchType_HR & ",0,'','Purchase Analysis','Columnar (Self Configured)','Columnar (Self Configured)')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 206 ends purchase Party - Wise.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,206," & VchType_HR & ",0,'','Purchase Analysis','Columnar (Auto Configured)','Columnar (Auto Configured)')"
        Save_Sql_Access_Table(Str, 0)

        'Item Group - Wise="",'Item Group - Wise=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,207," & VchType_HR & ",0,'Purchase Analysis >> Item Group - Wise','Purchase Analysis','Standard - Date Range','Standard - Date Range')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 208 follows the purchase Item Group - Wise path on 207.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,208," & VchType_HR & ",0,'','Purchase Analysis','Standard - Monthly','Standard - Monthly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 209 repeats the Quarterly text there.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,209," & VchType_HR & ",0,'','Purchase Analysis','Standard - Quarterly','Standard - Quarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 210 is the Self Configured entry of purchase Item Group - Wise.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,210," & VchType_HR & ",0,'','Purchase Analysis','Columnar (Self Configured)','Columnar (Self Configured)')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 211 ends that run.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,211," & VchType_HR & ",0,'','Purchase Analysis','Columnar (Auto Configured)','Columnar (Auto Configured)')"
        Save_Sql_Access_Table(Str, 0)

        'Party Group - Wise="",'Party Group - Wise=""
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,212," & VchType_HR & ",0,'Purchase Analysis >> Party Group - Wise','Purchase Analysis','Standard - Date Range','Standard - Date Range')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 213 follows the purchase Party Group - Wise path set on 212.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,213," & VchType_HR & ",0,'','Purchase Analysis','Standard - Monthly','Standard - Monthly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 214 repeats the Quarterly text there.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,214," & VchType_HR & ",0,'','Purchase Analysis','Standard - Quarterly','Standard - Quarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 215 is the Self Configured entry of the last purchase subgroup.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,215," & VchType_HR & ",0,'','Purchase Analysis','Columnar (Self Configured)','Columnar (Self Configured)')"
        Save_Sql_Access_Table(Str, 0)

        ' SrNo 216 is the last report row under ID 3. The configuration block after it takes its
        ' ID from the EditionSetting04 local again rather than a literal.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (3,216," & VchType_HR & ",0,'','Purchase Analysis','Columnar (Auto Configured)','Columnar (Auto Configured)')"
        Save_Sql_Access_Table(Str, 0)

        ' EditionSetting lists 15 configuration entries under ID 4, SrNo 217 to 231. Setting gets
        ' only eight configuration rows (NodeID 4, SrNo 221 to 228). Company Features, Voucher
        ' Configuration, both printing entries, Masters, Hardware and 'BackupConfig' have no
        ' Setting row in this method.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (" & EditionSetting04 & ",217," & VchType_HR & ",0,'Configuration','Configuration','Company Features','FeatureOptions')"
        Save_Sql_Access_Table(Str, 0)

        ' Voucher Configuration, like every row from 218 on, relies on row 217 for the
        ' 'Configuration' path. SubGrp repeats the group name on each row.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (" & EditionSetting04 & ",218," & VchType_HR & ",0,'','Configuration','Voucher Configuration','VoucherConfig')"
        Save_Sql_Access_Table(Str, 0)

        ' The printing entry 'Invoice / Document Printing' keeps spaces around the slash in its
        ' Name. Its tag 'InvDocPrintConfig' abbreviates it.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (" & EditionSetting04 & ",219," & VchType_HR & ",0,'','Configuration','Invoice / Document Printing','InvDocPrintConfig')"
        Save_Sql_Access_Table(Str, 0)

        ' Accounting Voucher Printing is tagged 'AccVchPrintConfig'. Neither printing tag appears
        ' in Setting.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (" & EditionSetting04 & ",220," & VchType_HR & ",0,'','Configuration','Accounting Voucher Printing','AccVchPrintConfig')"
        Save_Sql_Access_Table(Str, 0)

        ' Masters Configuration, SrNo 221, shares its number with Setting's Warning Alarms row
        ' (NodeID 4, SrNo 221), not with any masters entry.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (" & EditionSetting04 & ",221," & VchType_HR & ",0,'','Configuration','Masters Configuration','MastersConfig')"
        Save_Sql_Access_Table(Str, 0)

        ' Hardware Configuration, SrNo 222, matches Setting's Backup Configuration row by number
        ' only.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (" & EditionSetting04 & ",222," & VchType_HR & ",0,'','Configuration','Hardware Configuration','HardwareConfig')"
        Save_Sql_Access_Table(Str, 0)

        ' This row is the first of the two Backup Configuration entries, tagged 'BackupConfig'.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (" & EditionSetting04 & ",223," & VchType_HR & ",0,'','Configuration','Backup Configuration','BackupConfig')"
        Save_Sql_Access_Table(Str, 0)

        ' The tags shared with Setting sit at different SrNo values: 'WarningAlarams' is 224 here
        ' and 221 in Setting, so a match must go by tag, not by number.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (" & EditionSetting04 & ",224," & VchType_HR & ",0,'','Configuration','Warning Alarms','WarningAlarams')"
        Save_Sql_Access_Table(Str, 0)

        ' 'Backup Configuration' is inserted twice in EditionSetting with different tags:
        ' 'BackupConfig' at SrNo 223 and 'BackupConfiguration' here. Setting carries only
        ' 'BackupConfiguration'.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (" & EditionSetting04 & ",225," & VchType_HR & ",0,'','Configuration','Backup Configuration','BackupConfiguration')"
        Save_Sql_Access_Table(Str, 0)

        ' Ageing slabs and barcode (226 to 228) use the same tags as Setting 223 to 225, three
        ' numbers below the SrNo here.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (" & EditionSetting04 & ",226," & VchType_HR & ",0,'','Configuration','Ageing Time Slabs Account','AgeSlabsAccount')"
        Save_Sql_Access_Table(Str, 0)

        ' 'AgeSlabsInventory' here is 227, and in Setting 224.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (" & EditionSetting04 & ",227," & VchType_HR & ",0,'','Configuration','Ageing Time Slabs Inventory','AgeSlabsInventory')"
        Save_Sql_Access_Table(Str, 0)

        ' 'BarcodeConfig' here is 228, and in Setting 225. The Name differs in style ('Barcode
        ' Config'), but it is the same in both tables.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (" & EditionSetting04 & ",228," & VchType_HR & ",0,'','Configuration','Barcode Config','BarcodeConfig')"
        Save_Sql_Access_Table(Str, 0)

        ' UserConfig starts a new group with PrntGrp 'UserConfig', while ID stays 4 through
        ' EditionSetting04. The configuration entries and the user entries therefore share one ID.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (" & EditionSetting04 & ",229," & VchType_HR & ",0,'UserConfig','UserConfig','Add','UserAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' 'UserModify' is SrNo 230 here and 227 in Setting, keeping the offset of three seen in
        ' the configuration rows.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (" & EditionSetting04 & ",230," & VchType_HR & ",0,'','UserConfig','Modify','UserModify')"
        Save_Sql_Access_Table(Str, 0)

        ' SrNo 231 is the last EditionSetting row. The Setting inserts that follow number their
        ' own rows, starting again at 1 under NodeID 1.
        Str = " INSERT INTO EditionSetting ([ID],[SrNo],[Type],[Grp],[PrntGrp],[SubGrp],[Name],[TagName]) VALUES (" & EditionSetting04 & ",231," & VchType_HR & ",0,'','UserConfig','List','UserList')"
        Save_Sql_Access_Table(Str, 0)

        '------------------------------Setting
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 1, 1, 0, '','AccModify','AccList', '', '', '', '', '','Account','AccAdd')"
        ' In Setting, SrNo repeats across NodeID values. For example, 50 is both Stock Journal
        ' under NodeID 2 and Balance Sheet under NodeID 3, and 235 to 238 occur under NodeIDs 1
        ' and 3. A single row is identified only by NodeID and SrNo together.
        Save_Sql_Access_Table(Str, 0)

        ' Master rows in Setting carry three tags: the Modify tag in PrntGrp, the List tag in
        ' SubGrp and the Add tag in TagName. Grp and Caption stay 0 and empty.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 2, 1, 0, '','AccGrpModify','AccGrpList', '', '', '', '', '','Account Group','AccGrpAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' NodeID, SrNo and EditionType are literals in every Setting statement. None of the shared
        ' locals is used, so changing EditionSetting01 or the VchType locals has no effect on
        ' Setting.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 3, 1, 0, '','ItemModify','ItemList', '', '', '', '', '','Item','ItemAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' The Modify tag in PrntGrp and the List tag in SubGrp are built from the Add tag's stem.
        ' 'ItemGrpAdd' pairs with 'ItemGrpModify' and 'ItemGrpList'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 4, 1, 0, '','ItemGrpModify','ItemGrpList', '', '', '', '', '','Item Group','ItemGrpAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Material Center's three tags here are 'MCModify', 'MCList' and 'MCAdd'. Only 'MCAdd'
        ' also exists in EditionSetting.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 5, 1, 0, '','MCModify','MCList', '', '', '', '', '','Material Center','MCAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' The stem 'MCGrp' gives the three tags for Material Center Group by the same rule.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 6, 1, 0, '','MCGrpModify','MCGrpList', '', '', '', '', '','Material Center Group','MCGrpAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Unit is SrNo 7 in both tables, with the stem 'Unit'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 7, 1, 0, '','UnitModify','UnitList', '', '', '', '', '','Unit','UnitAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Unit Conversion uses the stem 'UnitCon'. Its Add tag matches EditionSetting SrNo 8.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 8, 1, 0, '','UnitConModify','UnitConList', '', '', '', '', '','Unit Conversion','UnitConAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Bill Sundry uses the stem 'BS'. Its Add tag matches EditionSetting SrNo 9.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 9, 1, 0, '','BSModify','BSList', '', '', '', '', '','Bill Sundry','BSAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Sale Type uses the stem 'ST' and SrNo 10 in both tables.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 10, 1, 0, '','STModify','STList', '', '', '', '', '','Sale Type','STAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Purchase Type uses the stem 'PT' and SrNo 11 in both tables.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 11, 1, 0, '','PTModify','PTList', '', '', '', '', '','Purchase Type','PTAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Tax Category uses the stem 'TC' and SrNo 12 in both tables.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 12, 1, 0, '','TCModify','TCList', '', '', '', '', '','Tax Category','TCAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Account Category uses the stem 'AC'. Its group row follows at SrNo 14, as in
        ' EditionSetting.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 13, 1, 0, '','ACModify','ACList', '', '', '', '', '','Account Category','ACAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Account Category Group uses the stem 'ACGrp'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 14, 1, 0, '','ACGrpModify','ACGrpList', '', '', '', '', '','Account Category Group','ACGrpAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Item Category uses the stem 'IC' and SrNo 15 in both tables.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 15, 1, 0, '','ICModify','ICList', '', '', '', '', '','Item Category','ICAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Item Category Group uses the stem 'ICGrp'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 16, 1, 0, '','ICGrpModify','ICGrpList', '', '', '', '', '','Item Category Group','ICGrpAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Salesman's stem is the whole word 'Salesman'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 17, 1, 0, '','SalesmanModify','SalesmanList', '', '', '', '', '','Salesman','SalesmanAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Discount Structure's stem is 'DisStructure', matching EditionSetting SrNo 18.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 18, 1, 0, '','DisStructureModify','DisStructureList', '', '', '', '', '','Discount Structure','DisStructureAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Markup Structure's stem is 'MarkupStructure', matching EditionSetting SrNo 19.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 19, 1, 0, '','MarkupStructureModify','MarkupStructureList', '', '', '', '', '','Markup Structure','MarkupStructureAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' SrNo 20 matches EditionSetting's last master row. The NodeID 1 rows after this one have
        ' no EditionSetting counterpart.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 20, 1, 0, '','StdNarrModify','StdNarrList', '', '', '', '', '','Std.Narration','StdNarrAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' After SrNo 20, the master rows under NodeID 1 jump to 235. Sorting all Setting rows by
        ' SrNo alone puts these after the reports and configuration rows.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 235, 1, 0, '','ContactModify','ContactList', '', '', '', '', '','Contact','ContactAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Contact Group at 236 follows Contact at 235, with the stem 'ContactGrp'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 236, 1, 0, '','ContactGrpModify','ContactGrpList', '', '', '', '', '','Contact Group','ContactGrpAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Currency at 237 uses the stem 'Currency' for all three tags.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 237, 1, 0, '','CurrencyModify','CurrencyList', '', '', '', '', '','Currency','CurrencyAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Currency Coversion is the one master row whose TagName does not end in 'Add': it is the
        ' bare stem 'CurrencyCoversion', while PrntGrp and SubGrp still end in 'Modify' and
        ' 'List'. A lookup for its Add tag must use the bare stem.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 238, 1, 0, '','CurrencyCoversionModify','CurrencyCoversionList', '', '', '', '', '','Currency Coversion','CurrencyCoversion')"
        Save_Sql_Access_Table(Str, 0)

        ' NodeID 1 jumps from 238 to 243. The numbers 239 to 242 are used only by NodeID 3 rows,
        ' the commission and credit limit reports inserted later.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 243, 1, 0, '','StateModify','StateList', '', '', '', '', '','State','StateAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' City at 244 follows State at 243 with the stem 'City'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 244, 1, 0, '','CityModify','CityList', '', '', '', '', '','City','CityAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Country at 245 uses the stem 'Country'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 245, 1, 0, '','CountryModify','CountryList', '', '', '', '', '','Country','CountryAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Transport at 246 uses the stem 'Transport'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 246, 1, 0, '','TransportModify','TransportList', '', '', '', '', '','Transport','TransportAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Bin at 247 is the highest SrNo written to Setting by this method.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (1, 247, 1, 0, '','BinModify','BinList', '', '', '', '', '','Bin','BinAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Voucher rows under NodeID 2 keep the same three-tag layout ending in 'Mod', 'List' and
        ' 'Add'. EditionType varies from 1 to 4 per row.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 21, 4, 0, '','PurchRequisitionMod','PurchRequisitionList', '', '', '', '', '','Purchase Requisition','PurchRequisitionAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Purchase Quotation has EditionType 3 here, matching the VchType_Reports value its
        ' EditionSetting row receives.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 22, 3, 0, '','PurchQuotationMod','PurchQuotationList', '', '', '', '', '','Purchase Quotation','PurchQuotationAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' The purchase chain comes first in Setting (requisition, quotation and order at 21 to
        ' 23). EditionSetting starts its voucher block with the Purchase voucher itself.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 23, 3, 0, '','PurchOrderMod','PurchOrderList', '', '', '', '', '','Purchase Order','PurchOrderAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Voucher tags in Setting ('PurcAdd', 'SalesAdd' and so on) differ from the voucher tags
        ' in EditionSetting ('PURCHASE', 'SALE'). The two tables share TagName text only for the
        ' master rows, such as 'AccAdd'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 24, 2, 0, '','PurcMod','PurcList', '', '', '', '', '','Purchase','PurcAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Purchase Return uses the stem 'PurchReturn', while Purchase itself uses 'Purc'. The
        ' stems of related vouchers are not built from a common prefix.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 25, 2, 0, '','PurchReturnMod','PurchReturnList', '', '', '', '', '','Purchase Return','PurchReturnAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Sale Quotation at 26 starts the sales chain, which runs through Sale Return at 31.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 26, 3, 0, '','SaleQuotationMod','SaleQuotationList', '', '', '', '', '','Sale Quotation','SaleQuotationAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Open Sales Order and Open Purchase Order (SrNo 27 and 35) have no EditionSetting row.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 27, 4, 0, '','OpenSalesOrderMod','OpenSalesOrderList', '', '', '', '', '','Open Sales Order','OpenSalesOrderAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Sale Order uses the stem 'SaleOrder', while the Sales voucher uses 'Sales'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 28, 3, 0, '','SaleOrderMod','SaleOrderList', '', '', '', '', '','Sale Order','SaleOrderAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Sales is the only NodeID 2 row with EditionType 1.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 29, 1, 0, '','SalesMod','SalesList', '', '', '', '', '','Sales','SalesAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' The List tag for Packing List doubles the word, 'PackingListList', because the stem
        ' already ends in 'List'. Building a tag as stem plus 'List' produces this text.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 30, 3, 0, '','PackingListMod','PackingListList', '', '', '', '', '','Packing List','PackingListAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' The Name is 'Sale Return', but the tag stem is 'SalesRet'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 31, 2, 0, '','SalesRetMod','SalesRetList', '', '', '', '', '','Sale Return','SalesRetAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Receipt uses the short stem 'Rec'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 32, 2, 0, '','RecMod','RecList', '', '', '', '', '','Receipt','RecAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Payment uses the short stem 'Pay'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 33, 2, 0, '','PayMod','PayList', '', '', '', '', '','Payment','PayAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Journal uses the short stem 'Jour'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 34, 2, 0, '','JourMod','JourList', '', '', '', '', '','Journal','JourAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Open Purchase Order at 35 breaks into the run of EditionType 2 rows with a 4.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 35, 4, 0, '','OpenPurchaseOrderMod','OpenPurchaseOrderList', '', '', '', '', '','Open Purchase Order','OpenPurchaseOrderAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Contra is one of the few vouchers whose stem equals its full Name.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 36, 2, 0, '','ContraMod','ContraList', '', '', '', '', '','Contra','ContraAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Debit Note uses the stem 'DrNote', the same abbreviation as EditionSetting's 'DR_NOTE'
        ' but in different case and without the underscore.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 37, 2, 0, '','DrNoteMod','DrNoteList', '', '', '', '', '','Debit Note','DrNoteAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Credit Note follows with the stem 'CrNote'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 38, 2, 0, '','CrNoteMod','CrNoteList', '', '', '', '', '','Credit Note','CrNoteAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Gate Pass In uses the stem 'GatePassIn', while EditionSetting's tag is 'Gate_Pass_IN'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 39, 4, 0, '','GatePassInMod','GatePassInList', '', '', '', '', '','Gate Pass In','GatePassInAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Material Receipt uses the stem 'MatRet' here. Its EditionSetting tag is
        ' 'MATERIAL_RECEIPT'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 40, 3, 0, '','MatRetMod','MatRetList', '', '', '', '', '','Material Receipt','MatRetAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' QC Material In is SrNo 41 here and 46 in EditionSetting.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 41, 4, 0, '','QCMaterialInMod','QCMaterialInList', '', '', '', '', '','QC Material In','QCMaterialInAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' QC Material Out is SrNo 42 here and 47 in EditionSetting.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 42, 4, 0, '','QCMaterialOutMod','QCMaterialOutList', '', '', '', '', '','QC Material Out','QCMaterialOutAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Material Issue uses the stem 'MatIssue'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 43, 4, 0, '','MatIssueMod','MatIssueList', '', '', '', '', '','Material Issue','MatIssueAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Gate Pass Out is SrNo 44 here, two numbers apart from Gate Pass In at 39 and 44.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 44, 4, 0, '','GatePassOutMod','GatePassOutList', '', '', '', '', '','Gate Pass Out','GatePassOutAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Indent is SrNo 45 here and 44 in EditionSetting.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 45, 4, 0, '','IndentMod','IndentList', '', '', '', '', '','Indent','IndentAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Stock Transfer uses the stem 'StkTrans'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 46, 2, 0, '','StkTransMod','StkTransList', '', '', '', '', '','Stock Transfer','StkTransAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' PStk Verification has no row of the same Name in EditionSetting.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 47, 4, 0, '','PStkVerificationMod','PStkVerificationList', '', '', '', '', '','PStk Verification','PStkVerificationAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Work Order uses the stem 'WorkOrder'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 48, 4, 0, '','WorkOrderMod','WorkOrderList', '', '', '', '', '','Work Order','WorkOrderAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Production uses the stem 'Production' and EditionType 3.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 49, 3, 0, '','ProductionMod','ProductionList', '', '', '', '', '','Production','ProductionAdd')"
        Save_Sql_Access_Table(Str, 0)

        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 50, 2, 0, '','StkJournalMod','StkJournalList', '', '', '', '', '','Stock Journal','StkJournalAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Unassemble carries EditionType 4 here.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 51, 4, 0, '','UnassembleMod','UnassembleList', '', '', '', '', '','Unassemble','UnassembleAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' The two internal challan rows (52 and 53) are the last NodeID 2 entries and have no
        ' EditionSetting row. Their Names carry abbreviations in parentheses that the tags leave
        ' out.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 52, 4, 0, '','IntChallanOutMod','IntChallanOutList', '', '', '', '', '','Internal Challan Out (ICO)','IntChallanOutAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' SrNo 53 is the highest NodeID 2 number. The NodeID 3 block that follows starts at 50,
        ' overlapping 50 to 53.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (2, 53, 4, 0, '','IntChallanInMod','IntChallanInList', '', '', '', '', '','Internal Challan In (ICI)','IntChallanInAdd')"
        Save_Sql_Access_Table(Str, 0)


        ' NodeID 3 report rows put the top menu group in PrntGrp. Caption is set only on the first
        ' row of each group or subgroup, as a 'Group >> Subgroup' path.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 50, 1, 0, 'Final Accounts','Final Accounts', '', '', '', '', '', '','Balance Sheet','BalanceSheet')"
        Save_Sql_Access_Table(Str, 0)

        ' The slash in 'Trading/Mfg Account' stays in the Name only; the tag is 'TradingAccount'.
        ' EditionSetting has no Trading Account row.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 51, 1, 0,'','Final Accounts', '', '', '', '', '', '','Trading/Mfg Account','TradingAccount')"
        Save_Sql_Access_Table(Str, 0)

        ' SrNo 51.1 places this row between 51 and 52 when ordered by SrNo, but only if the SrNo
        ' column keeps fractions. An integer column would turn it into a whole number and tie it
        ' with another row.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 51.1, 1, 0, '','Final Accounts', '', '', '', '', '', '','Profit & Loss A/c','ProfitAndLoss')"
        ' The 51.1 is typed into the string as text. It reaches the SQL with a dot regardless of
        ' the machine's decimal separator, which would not hold if a Double were joined with &.
        Save_Sql_Access_Table(Str, 0)

        ' With Grp 2, the Opening Trial rows fill SubGrp and also repeat 'Opening Trial Balances'
        ' in both SubGrp1 and SubGrp2.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 52, 1, 2,'Trail Balance >>Opening Trial','Final Accounts','Trail Balance','Opening Trial Balances','Opening Trial Balances', '', '', '','Alphabetical','OpnTrialAlphabetical')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 53 repeats the SubGrp, SubGrp1 and SubGrp2 values of 52. Only Name and TagName
        ' change within the Opening Trial run.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 53, 1, 2, '','Final Accounts','Trail Balance','Opening Trial Balances','Opening Trial Balances', '', '', '','Grouped','OpnTrialGrouped')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 54 closes the Opening Trial run. Its tag 'OpnTrialHierarchical' shares the
        ' 'OpnTrial' prefix with 52 and 53.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 54, 1, 2, '','Final Accounts','Trail Balance','Opening Trial Balances','Opening Trial Balances', '', '', '','Hierarchical','OpnTrialHierarchical')"
        Save_Sql_Access_Table(Str, 0)

        ' Closing Trial rows use Grp 3. SubGrp1 holds 'Closing Trial  Balances', with two spaces,
        ' and SubGrp2 holds the variant (Alphabetical, Grouped, Hierarchical).
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 55, 1, 3,'Trail Balance >> Closing Trial - Alphabetical','Final Accounts','Trail Balance','Closing Trial  Balances','Closing Trial - Alphabetical', '', '', '','Balances Only','BalancesOnly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 56 is 'Detailed' under Closing Trial - Alphabetical, yet its tag
        ' 'ClosingTrialAlphabetical' leaves out 'Detailed'. The row before it has the generic tag
        ' 'BalancesOnly'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 56, 1, 3, '','Final Accounts','Trail Balance','Closing Trial  Balances','Closing Trial - Alphabetical', '', '', '','Detailed','ClosingTrialAlphabetical')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 57 starts the Grouped pair. Its caption has no space after '>>', like the Opening
        ' Trial caption at 52.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 57, 1, 3,'Trail Balance >>Closing Trial - Grouped','Final Accounts','Trail Balance','Closing Trial  Balances','Closing Trial - Grouped', '', '', '','Balance Only','ClosingTrialGrpBalance')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 58 is tagged 'ClosingTrialDetailed', without 'Grp', while 57 is
        ' 'ClosingTrialGrpBalance'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 58, 1, 3, '','Final Accounts','Trail Balance','Closing Trial  Balances','Closing Trial - Grouped', '', '', '','Detailed','ClosingTrialDetailed')"
        Save_Sql_Access_Table(Str, 0)

        ' The tag 'ClosingTrialHierarchicalBalanceOnly' is unique, as is every Closing Trial tag
        ' in Setting. In EditionSetting, 'Detailed' repeats within the same run.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 59, 1, 3,'Trail Balance >>Closing Trial - Hierarchical','Final Accounts','Trail Balance','Closing Trial  Balances','Closing Trial - Hierarchical', '', '', '','Balance Only','ClosingTrialHierarchicalBalanceOnly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 60 closes the Grp 3 rows. No other Setting row uses Grp 3.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 60, 1, 3, '','Final Accounts','Trail Balance','Closing Trial  Balances','Closing Trial - Hierarchical', '', '', '','Detailed','ClosingTrialHierarchicalDetailed')"
        Save_Sql_Access_Table(Str, 0)

        ' Rows with Grp 0 leave every SubGrp column empty. Rows with Grp 1 fill SubGrp only, as in
        ' the Account Registers rows that follow.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 61, 1, 0,'Account Books','Account Books', '', '', '', '', '', '','Day Book','DayBook')"
        Save_Sql_Access_Table(Str, 0)

        ' Day Book (profeshional) gets EditionType 4, while the other Account Books rows without a
        ' subgroup (61 and 63 to 65) get 1.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 62, 4, 0, '','Account Books', '', '', '', '', '', '','Day Book (profeshional)','DayBookprofeshional')"
        Save_Sql_Access_Table(Str, 0)

        ' Ledger keeps the tag 'Ledger', the same text as EditionSetting SrNo 64.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 63, 1, 0, '','Account Books', '', '', '', '', '', '','Ledger','Ledger')"
        Save_Sql_Access_Table(Str, 0)

        ' Mutli Currency Ledger has no EditionSetting row. Its tag is built from the Name text
        ' exactly as written.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 64, 1, 0, '','Account Books', '', '', '', '', '', '','Mutli Currency Ledger','MutliCurrencyLedger')"
        Save_Sql_Access_Table(Str, 0)

        ' Setting files Daily Balances under Account Books at SrNo 65. EditionSetting gives it a
        ' group of its own at SrNo 61.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 65, 1, 0, '','Account Books', '', '', '', '', '', '','Daily Balances','DailyBalances')"
        Save_Sql_Access_Table(Str, 0)

        ' Sales Register is the only Account Registers row with EditionType 1; rows 67 to 76 use
        ' 2.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 66, 1, 1,'Account Books >> Account Registers','Account Books','Account Registers', '', '', '', '', '','Sales Register','SalesRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Purchase Register's tag drops the space ('PurchaseRegister'), unlike EditionSetting's
        ' 'Purchase Register'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 67, 2, 1, '','Account Books','Account Registers', '', '', '', '', '','Purchase Register','PurchaseRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Sales Return Register is tagged 'SalesReturnRegister', without a prefix. The inventory
        ' versions use 'InvRegStd' and 'InvRegCol' prefixes.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 68, 2, 1, '','Account Books','Account Registers', '', '', '', '', '','Sales Return Register','SalesReturnRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Purchase Return Register, SrNo 69, has EditionType 2 like the rest of this run.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 69, 2, 1, '','Account Books','Account Registers', '', '', '', '', '','Purchase Return Register','PurchaseReturnRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Payment Register comes before Receipt Register here (70 and 71), the reverse of
        ' EditionSetting's order (69 and 70).
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 70, 2, 1, '','Account Books','Account Registers', '', '', '', '', '','Payment Register','PaymentRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Receipt Register at 71 keeps the Account Registers SubGrp.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 71, 2, 1, '','Account Books','Account Registers', '', '', '', '', '','Receipt Register','ReceiptRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Journal Register at 72 keeps the Account Registers SubGrp.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 72, 2, 1, '','Account Books','Account Registers', '', '', '', '', '','Journal Register','JournalRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Contra Register at 73 keeps the Account Registers SubGrp.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 73, 2, 1, '','Account Books','Account Registers', '', '', '', '', '','Contra Register','ContraRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Debit Note Register at 74 keeps the Account Registers SubGrp.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 74, 2, 1, '','Account Books','Account Registers', '', '', '', '', '','Debit Note Register','DebitNoteRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Credit Note Register at 75 is the last register that has an EditionSetting counterpart.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 75, 2, 1, '','Account Books','Account Registers', '', '', '', '', '','Credit Note Register','CreditNoteRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Pending PDC, tagged 'PDCReport', ends the Account Registers run and has no
        ' EditionSetting row.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 76, 2, 1, '','Account Books','Account Registers', '', '', '', '', '','Pending PDC','PDCReport')"
        Save_Sql_Access_Table(Str, 0)

        ' The Outstanding tags carry a prefix ('OutstandingBillsReceivable'), so they do not
        ' collide with the Interest Calculation tags 'BillsReceivable' and 'BillsPayable' at SrNo
        ' 87 and 88.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 77, 1, 0,'Outstanding Analysis','Outstanding Analysis', '', '', '', '', '', '','Bills Receivable','OutstandingBillsReceivable')"
        Save_Sql_Access_Table(Str, 0)

        ' Bills Payable here has EditionType 4, while Bills Receivable above has 1.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 78, 4, 0, '','Outstanding Analysis', '', '', '', '', '', '','Bills Payable','OutstandingBillsPayable')"
        Save_Sql_Access_Table(Str, 0)

        ' Ageing (Receivables) has EditionType 1, following the receivable rows' pattern.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 79, 1, 0, '','Outstanding Analysis', '', '', '', '', '', '','Ageing (Receivables)','AgeingReceivables')"
        Save_Sql_Access_Table(Str, 0)

        ' EditionType alternates in this run: rows 77 and 79, on the receivable side, get 1, and
        ' rows 78 and 80, on the payable side, get 4.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 80, 4, 0, '','Outstanding Analysis', '', '', '', '', '', '','Ageing (Payable)','AgeingPayable')"
        Save_Sql_Access_Table(Str, 0)

        ' On Account Entries returns to EditionType 1, which holds for rows 81 to 84.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 81, 1, 0, '','Outstanding Analysis', '', '', '', '', '', '','On Account Entries','OnAccountEntries')"
        Save_Sql_Access_Table(Str, 0)

        ' Bill Reference Details is SrNo 82 here and 80 in EditionSetting.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 82, 1, 0, '','Outstanding Analysis', '', '', '', '', '', '','Bill Reference Details','BillReferenceDetails')"
        Save_Sql_Access_Table(Str, 0)

        ' Bills Summary is SrNo 83 here and 81 in EditionSetting.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 83, 1, 0, '','Outstanding Analysis', '', '', '', '', '', '','Bills Summary','BillsSummary')"
        Save_Sql_Access_Table(Str, 0)

        ' Bill Wise Statement ends Outstanding Analysis at 84.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 84, 1, 0, '','Outstanding Analysis', '', '', '', '', '', '','Bill Wise Statement','BillWiseStatement')"
        Save_Sql_Access_Table(Str, 0)

        ' All four Interest Calculation rows, 85 to 88, carry EditionType 4.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 85, 4, 0,'Interest Calculation','Interest Calculation', '', '', '', '', '', '','Product Basis','ProductBasis')"
        Save_Sql_Access_Table(Str, 0)

        ' Mahajani keeps its EditionSetting tag unchanged.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 86, 4, 0, '','Interest Calculation', '', '', '', '', '', '','Mahajani','Mahajani')"
        Save_Sql_Access_Table(Str, 0)

        ' 'BillsReceivable' here has no prefix and is unique in Setting, because the Outstanding
        ' row uses 'OutstandingBillsReceivable'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 87, 4, 0, '','Interest Calculation', '', '', '', '', '', '','Bills Receivable','BillsReceivable')"
        Save_Sql_Access_Table(Str, 0)

        ' 'BillsPayable' likewise differs from 'OutstandingBillsPayable' at 78.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 88, 4, 0, '','Interest Calculation', '', '', '', '', '', '','Bills Payable','BillsPayable')"
        Save_Sql_Access_Table(Str, 0)

        ' Both tables give the HSN report SrNo 89. Here it is the first Stock Status row and
        ' carries the 'Stock Status' caption.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 89, 4, 0,'Stock Status','Stock Status', '', '', '', '', '', '','Stock Status(HSN Code-Wise)','StockStatusHSNCode-Wise')"
        Save_Sql_Access_Table(Str, 0)

        ' In Stock Status, Grp 1 rows fill SubGrp ('Opening Stock'). Grp 2 rows also fill SubGrp1
        ' with the alphabetical or hierarchical variant.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 90, 4, 1,'Stock Status >> Opening Stock','Stock Status','Opening Stock', '', '', '', '', '','Opening Stock - Grouped','OpeningStockGrouped')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 91 repeats the Opening Stock SubGrp of 90 without a caption.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 91, 4, 1, '','Stock Status','Opening Stock', '', '', '', '', '','Opening Stock - Hierarchical','OpeningStockHierarchical')"
        Save_Sql_Access_Table(Str, 0)

        ' Caption is written as NULL here, while every other row without a caption gets an empty
        ' string. Code that reads Caption sees both forms.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 92, 4, 2, NULL,'Stock Status','Opening Stock','Opening Stock - Alphabetical', '', '', '', '','Balances Only','OpeningStockAlphabeticalBalancesOnly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 93 shares SubGrp and SubGrp1 with 92, so the two differ only in Name and tag.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 93, 4, 2, '','Stock Status','Opening Stock','Opening Stock - Alphabetical', '', '', '', '','Detailed','OpeningStockAlphabeticalDetailed')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 94 ends the Opening Stock - Alphabetical run. SrNo then jumps to 103, because 95 to
        ' 102 are written at the end.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 94, 4, 2, '','Stock Status','Opening Stock','Opening Stock - Alphabetical', '', '', '', '','Columnar','OpeningStockAlphabeticalColumnar')"
        Save_Sql_Access_Table(Str, 0)

        ' After 94 the SrNo jumps to 103. SrNo 95 to 102 are the Closing Stock rows, which are
        ' inserted at the very end.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 103, 4, 0,'Inventory Books','Inventory Books', '', '', '', '', '', '','Day Book','InventoryBooksDayBook')"
        Save_Sql_Access_Table(Str, 0)

        ' Stock Ledger rows use Grp 1 with SubGrp 'Stock Ledger'. The first row carries the
        ' Caption, and EditionType differs between this row (1) and the ones after it (4).
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 104, 1, 1,'Inventory Books >> Stock Ledger','Inventory Books','Stock Ledger', '', '', '', '', '','Item - Wise','StockLedgerItemWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Merged Items is SrNo 105 here and 103 in EditionSetting.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 105, 4, 1, '','Inventory Books','Stock Ledger', '', '', '', '', '','Merged Items','MergedItems')"
        Save_Sql_Access_Table(Str, 0)

        ' Bill Sundry Ledger keeps its Name as a spaceless tag.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 106, 4, 1, '','Inventory Books','Stock Ledger', '', '', '', '', '','Bill Sundry Ledger','BillSundryLedger')"
        Save_Sql_Access_Table(Str, 0)

        ' Item Day Book is tagged 'ItemDayBook'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 107, 4, 1, '','Inventory Books','Stock Ledger', '', '', '', '', '','Item Day Book','ItemDayBook')"
        Save_Sql_Access_Table(Str, 0)

        ' Item MC Ledger is tagged 'ItemMCLedger'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 108, 4, 1, '','Inventory Books','Stock Ledger', '', '', '', '', '','Item MC Ledger','ItemMCLedger')"
        Save_Sql_Access_Table(Str, 0)

        ' 'StockLedgerMaterialCentre' carries a prefix, while most Stock Ledger tags are bare
        ' ('MergedItems', 'ItemDayBook').
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 109, 4, 1, '','Inventory Books','Stock Ledger', '', '', '', '', '','Material Centre','StockLedgerMaterialCentre')"
        Save_Sql_Access_Table(Str, 0)

        ' The Standard and Columnar inventory register blocks share the same PrntGrp. They differ
        ' only in SubGrp, and their tags start with 'InvRegStd' or 'InvRegCol'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 110, 4, 1,'Inventory Books >> Inventory Registers (Standard)','Inventory Books','Inventory Registers (Standard)', '', '', '', '', '','Sales Register','InvRegStdSalesRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Purchase Register in the Standard run is tagged 'InvRegStdPurchaseRegister'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 111, 4, 1, '','Inventory Books','Inventory Registers (Standard)', '', '', '', '', '','Purchase Register','InvRegStdPurchaseRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Sales Return Register in the Standard run gets the same 'InvRegStd' prefix.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 112, 4, 1, '','Inventory Books','Inventory Registers (Standard)', '', '', '', '', '','Sales Return Register','InvRegStdSalesReturnRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Purchase Return Register completes the four registers shared with the Columnar run.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 113, 4, 1, '','Inventory Books','Inventory Registers (Standard)', '', '', '', '', '','Purchase Return Register','InvRegStdPurchaseReturnRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Receipt through Credit Note registers (114 to 119) appear only in Setting's Standard
        ' run. EditionSetting's Standard run has stock registers at these positions.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 114, 4, 1, '','Inventory Books','Inventory Registers (Standard)', '', '', '', '', '','Receipt Register','InvRegStdReceiptRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Payment Register is tagged 'InvRegStdPaymentRegister', distinct from the account
        ' 'PaymentRegister' at 70.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 115, 4, 1, '','Inventory Books','Inventory Registers (Standard)', '', '', '', '', '','Payment Register','InvRegStdPaymentRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Journal Register is tagged with the 'InvRegStd' prefix.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 116, 4, 1, '','Inventory Books','Inventory Registers (Standard)', '', '', '', '', '','Journal Register','InvRegStdJournalRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Contra Register is tagged with the 'InvRegStd' prefix.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 117, 4, 1, '','Inventory Books','Inventory Registers (Standard)', '', '', '', '', '','Contra Register','InvRegStdContraRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Debit Note Register is tagged with the 'InvRegStd' prefix.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 118, 4, 1, '','Inventory Books','Inventory Registers (Standard)', '', '', '', '', '','Debit Note Register','InvRegStdDebitNoteRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' The Credit Note tag includes 'Stock' ('InvRegStdStockCreditNoteRegister'), which the
        ' other Standard tags do not. A match must use it as stored.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 119, 4, 1, '','Inventory Books','Inventory Registers (Standard)', '', '', '', '', '','Credit Note Register','InvRegStdStockCreditNoteRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 120 starts the Columnar run with its own caption and SubGrp.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 120, 4, 1,'Inventory Books >> Inventory Registers (Columnar)','Inventory Books','Inventory Registers (Columnar)', '', '', '', '', '','Sales Register','InvRegColSalesRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Purchase Register in the Columnar run is tagged 'InvRegColPurchaseRegister'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 121, 4, 1, '','Inventory Books','Inventory Registers (Columnar)', '', '', '', '', '','Purchase Register','InvRegColPurchaseRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Sales Return Register is tagged with the 'InvRegCol' prefix.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 122, 4, 1, '','Inventory Books','Inventory Registers (Columnar)', '', '', '', '', '','Sales Return Register','InvRegColSalesReturnRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Purchase Return Register is tagged with the 'InvRegCol' prefix.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 123, 4, 1, '','Inventory Books','Inventory Registers (Columnar)', '', '', '', '', '','Purchase Return Register','InvRegColPurchaseReturnRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Material Issue Register appears only in the Columnar run in Setting.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 124, 4, 1, '','Inventory Books','Inventory Registers (Columnar)', '', '', '', '', '','Material Issue Register','InvRegColMaterialIssueRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Material Receipt Register appears only in the Columnar run in Setting.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 125, 4, 1, '','Inventory Books','Inventory Registers (Columnar)', '', '', '', '', '','Material Receipt Register','InvRegColMaterialReceiptRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' Stock Transfer Register at 126 ends the Columnar run.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 126, 4, 1, '','Inventory Books','Inventory Registers (Columnar)', '', '', '', '', '','Stock Transfer Register','InvRegColStockTransferRegister')"
        Save_Sql_Access_Table(Str, 0)

        ' The Inventory Summary Grp 0 rows are followed by Grp 1 subgroups: Monthly, Consolidated,
        ' Critical Level and Vendor Stock.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 127, 1, 0,'Inventory Summary','Inventory Summary', '', '', '', '', '', '','Daily Balances','ItemDailyBalances')"
        Save_Sql_Access_Table(Str, 0)

        ' Daily Summary starts the run of EditionType 4 rows in Inventory Summary. Only row 127,
        ' the first, has 1.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 128, 4, 0, '','Inventory Summary', '', '', '', '', '', '','Daily Summary','DailySummary')"
        Save_Sql_Access_Table(Str, 0)

        ' Transaction Summary keeps EditionType 4.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 129, 4, 0, '','Inventory Summary', '', '', '', '', '', '','Transaction Summary','TransactionSummary')"
        Save_Sql_Access_Table(Str, 0)

        ' Min./Max. Balances is tagged 'MinMaxBalances', without the dots and slash.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 130, 4, 0, '','Inventory Summary', '', '', '', '', '', '','Min./Max. Balances','MinMaxBalances')"
        Save_Sql_Access_Table(Str, 0)

        ' Check Negative Stock is tagged 'CheckNegativeStock'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 131, 4, 0, '','Inventory Summary', '', '', '', '', '', '','Check Negative Stock','CheckNegativeStock')"
        Save_Sql_Access_Table(Str, 0)

        ' Unmoved Items is tagged 'UnmovedItems'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 132, 4, 0, '','Inventory Summary', '', '', '', '', '', '','Unmoved Items','UnmovedItems')"
        Save_Sql_Access_Table(Str, 0)

        ' Item-Wise Discount is tagged 'ItemWiseDiscount', without the hyphen.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 133, 4, 0, '','Inventory Summary', '', '', '', '', '', '','Item-Wise Discount','ItemWiseDiscount')"
        Save_Sql_Access_Table(Str, 0)

        ' Stock Ageing FIFO Basis is the last Grp 0 Inventory Summary row.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 134, 4, 0, '','Inventory Summary', '', '', '', '', '', '','Stock Ageing FIFO Basis','StockAgeingFIFOBasis')"
        Save_Sql_Access_Table(Str, 0)

        ' Monthly Summary is the first Grp 1 subgroup under Inventory Summary.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 135, 4, 1,'Inventory Summary >> Monthly Summary','Inventory Summary','Monthly Summary', '', '', '', '', '','Vertical','InventorySummaryVertical')"
        Save_Sql_Access_Table(Str, 0)

        ' Horizontal's tag starts with 'MonthlySummary', while Vertical's starts with
        ' 'InventorySummary'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 136, 4, 1, '','Inventory Summary','Monthly Summary', '', '', '', '', '','Horizontal','MonthlySummaryHorizontal')"
        Save_Sql_Access_Table(Str, 0)

        ' The Consolidated Summary subgroup starts here with its own caption.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 137, 4, 1,'Inventory Summary >> Consolidated Summary','Inventory Summary','Consolidated Summary', '', '', '', '', '','Item - Wise','ConsolidatedSummaryItemWise')"
        Save_Sql_Access_Table(Str, 0)

        ' 'ItemGroupWise' has no subgroup prefix, unlike 'ConsolidatedSummaryItemWise' before it.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 138, 4, 1, '','Inventory Summary','Consolidated Summary', '', '', '', '', '','Item Group - Wise','ItemGroupWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Item Critical Level is a Grp 1 subgroup here, with SubGrp filled.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 139, 4, 1,'Inventory Summary >> Item Critical Level','Inventory Summary','Item Critical Level', '', '', '', '', '','Minimum Level','ItemCriticalMinimumLevel')"
        Save_Sql_Access_Table(Str, 0)

        ' Maximum Level is tagged 'ItemCriticalMaximumLevel'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 140, 4, 1, '','Inventory Summary','Item Critical Level', '', '', '', '', '','Maximum Level','ItemCriticalMaximumLevel')"
        Save_Sql_Access_Table(Str, 0)

        ' Reorder Level ends the Critical Level subgroup.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 141, 4, 1, '','Inventory Summary','Item Critical Level', '', '', '', '', '','Reorder Level','ItemCriticalReorderLevel')"
        Save_Sql_Access_Table(Str, 0)

        ' Vendor Stock Details is a Grp 1 subgroup holding one row, so its caption and SubGrp are
        ' set on that single row.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 142, 4, 1,'Inventory Summary >> Vendor Stock Details','Inventory Summary','Vendor Stock Details', '', '', '', '', '','Vendor-Item Wise Stock','InventorySummaryVendorItemWiseStock')"
        Save_Sql_Access_Table(Str, 0)

        ' MIS Reports rows carry EditionType 1 throughout, SrNo 143 to 151.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 143, 1, 0,'MIS Reports','MIS Reports', '', '', '', '', '', '','Cash Flow','CashFlow')"
        Save_Sql_Access_Table(Str, 0)

        ' Funds Flow is SrNo 144 here and 142 in EditionSetting.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 144, 1, 0, '','MIS Reports', '', '', '', '', '', '','Funds Flow','FundsFlow')"
        Save_Sql_Access_Table(Str, 0)

        ' Ratio Analysis is SrNo 145 here and 143 in EditionSetting.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 145, 1, 0, '','MIS Reports', '', '', '', '', '', '','Ratio Analysis','RatioAnalysis')"
        Save_Sql_Access_Table(Str, 0)

        ' Multi Company Results is tagged 'MultiCompanyResults'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 146, 1, 0, '','MIS Reports', '', '', '', '', '', '','Multi Company Results','MultiCompanyResults')"
        Save_Sql_Access_Table(Str, 0)

        ' Party Abstract ends the MIS rows without a subgroup.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 147, 1, 0, '','MIS Reports', '', '', '', '', '', '','Party Abstract','PartyAbstract')"
        Save_Sql_Access_Table(Str, 0)

        ' Profitability Report rows are Grp 1 under MIS Reports. The Names 'Item - Wise' and
        ' 'Party - Wise' repeat elsewhere, so only TagName identifies them uniquely here.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 148, 1, 1,'MIS Reports >> Profitability Report','MIS Reports','Profitability Report', '', '', '', '', '','Bill - Wise','ProfitabilityBillWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Party - Wise is tagged 'ProfitabilityPartyWise'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 149, 1, 1, '','MIS Reports','Profitability Report', '', '', '', '', '','Party - Wise','ProfitabilityPartyWise')"
        Save_Sql_Access_Table(Str, 0)

        ' MC - Wise is tagged 'ProfitabilityMCWise'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 150, 1, 1, '','MIS Reports','Profitability Report', '', '', '', '', '','MC - Wise','ProfitabilityMCWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Item - Wise ends the Profitability subgroup at 151.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 151, 1, 1, '','MIS Reports','Profitability Report', '', '', '', '', '','Item - Wise','ProfitabilityItemWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Check List starts with its own caption at 152, and every Check List row has EditionType
        ' 1.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 152, 1, 0,'Check List','Check List', '', '', '', '', '', '','Master Statistic','MasterStatistic')"
        Save_Sql_Access_Table(Str, 0)

        ' Vouchers Statistics is tagged 'VouchersStatistics'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 153, 1, 0, '','Check List', '', '', '', '', '', '','Vouchers Statistics','VouchersStatistics')"
        Save_Sql_Access_Table(Str, 0)

        ' The tag 'ListofBlockedMasters' keeps a lower-case 'of'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 154, 1, 0, '','Check List', '', '', '', '', '', '','List of Blocked Masters','ListofBlockedMasters')"
        Save_Sql_Access_Table(Str, 0)

        ' The tag 'ListofDeActivatedMasters' removes the spaces and hyphen.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 155, 1, 0, '','Check List', '', '', '', '', '', '','List of De - Activated Masters','ListofDeActivatedMasters')"
        Save_Sql_Access_Table(Str, 0)

        ' The Voucher Numbering rows are Grp 1 under Check List, and the first of them carries the
        ' Caption.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 156, 1, 1,'Check List >> Voucher Numbering Reports','Check List','Voucher Numbering Reports', '', '', '', '', '','Blank Voucher Nos.','BlankVoucherNos')"
        Save_Sql_Access_Table(Str, 0)

        ' Duplicate Voucher Nos. is tagged without the dot.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 157, 1, 1, '','Check List','Voucher Numbering Reports', '', '', '', '', '','Duplicate Voucher Nos.','DuplicateVoucherNos')"
        Save_Sql_Access_Table(Str, 0)

        ' Missing Voucher Nos. is tagged without the dot.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 158, 1, 1, '','Check List','Voucher Numbering Reports', '', '', '', '', '','Missing Voucher Nos.','MissingVoucherNos')"
        Save_Sql_Access_Table(Str, 0)

        ' Unsequenced Voucher Nos. is tagged without the dot.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 159, 1, 1, '','Check List','Voucher Numbering Reports', '', '', '', '', '','Unsequenced Voucher Nos.','UnsequencedVoucherNos')"
        Save_Sql_Access_Table(Str, 0)

        ' Cancelled Voucher Nos. ends the Voucher Numbering subgroup at 160.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 160, 1, 1, '','Check List','Voucher Numbering Reports', '', '', '', '', '','Cancelled Voucher Nos.','CancelledVoucherNos')"
        Save_Sql_Access_Table(Str, 0)

        ' Sales Analysis Grp 0 rows come first, then four Grp 1 subgroups of five rows each. The
        ' same layout repeats for Purchase Analysis.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 161, 1, 0,'Sales Analysis','Sales Analysis', '', '', '', '', '', '','Item Wise - Party Wise','SalesItemWisePartyWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Party Wise - Item Wise is tagged 'SalesPartyWiseItemWise'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 162, 1, 0, '','Sales Analysis', '', '', '', '', '', '','Party Wise - Item Wise','SalesPartyWiseItemWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 163 is the last row of the first EditionType 1 stretch in Sales Analysis.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 163, 1, 0, '','Sales Analysis', '', '', '', '', '', '','One Party - All Items','SalesOnePartyAllItems')"
        Save_Sql_Access_Table(Str, 0)

        ' EditionType switches from 1 to 4 at row 164 and back to 1 at 168. The group rows 164 to
        ' 167 and 170 to 172 carry 4.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 164, 4, 0, '','Sales Analysis', '', '', '', '', '', '','One Party - Group of Items','SalesOnePartyGroupofItems')"
        Save_Sql_Access_Table(Str, 0)

        ' One Party - All Item Groups carries EditionType 4.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 165, 4, 0, '','Sales Analysis', '', '', '', '', '', '','One Party - All Item Groups','SalesOnePartyAllItemGroups')"
        Save_Sql_Access_Table(Str, 0)

        ' One Party Group - All Items carries EditionType 4.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 166, 4, 0, '','Sales Analysis', '', '', '', '', '', '','One Party Group - All Items','SalesOnePartyGroupAllItems')"
        Save_Sql_Access_Table(Str, 0)

        ' Rows 167 and 172 are the 'Group - Group' combinations, and neither has an EditionSetting
        ' row.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 167, 4, 0, '','Sales Analysis', '', '', '', '', '', '','One Party Group - Group of Items','SalesOnePartyGroupGroupItems')"
        Save_Sql_Access_Table(Str, 0)

        ' One Item - All Parties returns to EditionType 1.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 168, 1, 0, '','Sales Analysis', '', '', '', '', '', '','One Item - All Parties','SalesOneItemAllParties')"
        Save_Sql_Access_Table(Str, 0)

        ' One Item - Group of Parties keeps EditionType 1.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 169, 1, 0, '','Sales Analysis', '', '', '', '', '', '','One Item - Group of Parties','SalesOneItemGroupofParties')"
        Save_Sql_Access_Table(Str, 0)

        ' One Item - All Party Groups switches back to 4.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 170, 4, 0, '','Sales Analysis', '', '', '', '', '', '','One Item - All Party Groups','SalesOneItemAllPartyGroups')"
        Save_Sql_Access_Table(Str, 0)

        ' One Item Group - All Parties carries 4.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 171, 4, 0, '','Sales Analysis', '', '', '', '', '', '','One Item Group - All Parties','SalesOneItemGroupAllParties')"
        Save_Sql_Access_Table(Str, 0)

        ' One Item Group - Group of Parties ends the Grp 0 Sales rows at 172.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 172, 4, 0, '','Sales Analysis', '', '', '', '', '', '','One Item Group - Group of Parties','SalesOneItemGroupGroupParties')"
        Save_Sql_Access_Table(Str, 0)

        ' Item - Wise starts the first Sales subgroup at 173.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 173, 1, 1,'Sales Analysis >> Item - Wise','Sales Analysis','Item - Wise', '', '', '', '', '','Standard - Date/Voucher - Wise','SalesItemWiseStandardDateVoucherWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Standard - Monthly is tagged 'SalesItemWiseStandardMonthly'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 174, 1, 1, '','Sales Analysis','Item - Wise', '', '', '', '', '','Standard - Monthly','SalesItemWiseStandardMonthly')"
        Save_Sql_Access_Table(Str, 0)

        ' Standard - Quarterly keeps EditionType 1.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 175, 1, 1, '','Sales Analysis','Item - Wise', '', '', '', '', '','Standard - Quarterly','SalesItemWiseStandardQuarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' In the Item - Wise and Party - Wise subgroups, Standard rows get EditionType 1 and
        ' Columnar rows get 4. The Item Group and Party Group runs use 4 for all rows.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 176, 4, 1, '','Sales Analysis','Item - Wise', '', '', '', '', '','Columnar (Self Configured)','SalesItemWiseColumnarSelfConfigured')"
        Save_Sql_Access_Table(Str, 0)

        ' Columnar (Auto Configured) ends the Item - Wise subgroup.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 177, 4, 1, '','Sales Analysis','Item - Wise', '', '', '', '', '','Columnar (Auto Configured)','SalesItemWiseColumnarAutoConfigured')"
        Save_Sql_Access_Table(Str, 0)

        ' Party - Wise starts the second Sales subgroup at 178.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 178, 1, 1,'Sales Analysis >> Party - Wise','Sales Analysis','Party - Wise', '', '', '', '', '','Standard - Date/Voucher - Wise','SalesPartyWiseStandardDateVoucherWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Standard - Monthly is tagged 'SalesPartyWiseStandardMonthly'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 179, 1, 1, '','Sales Analysis','Party - Wise', '', '', '', '', '','Standard - Monthly','SalesPartyWiseStandardMonthly')"
        Save_Sql_Access_Table(Str, 0)

        ' Standard - Quarterly keeps EditionType 1.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 180, 1, 1, '','Sales Analysis','Party - Wise', '', '', '', '', '','Standard - Quarterly','SalesPartyWiseStandardQuarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' Columnar (Self Configured) carries 4.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 181, 4, 1, '','Sales Analysis','Party - Wise', '', '', '', '', '','Columnar (Self Configured)','SalesPartyWiseColumnarSelfConfigured')"
        Save_Sql_Access_Table(Str, 0)

        ' Columnar (Auto Configured) ends Party - Wise at 182.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 182, 4, 1, '','Sales Analysis','Party - Wise', '', '', '', '', '','Columnar (Auto Configured)','SalesPartyWiseColumnarAutoConfigured')"
        Save_Sql_Access_Table(Str, 0)

        ' This TagName contains a space ('Date Range'), unlike most tags in this block. Anything
        ' matching it must use the stored text exactly, space included.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 183, 4, 1,'Sales Analysis >> Item Group - Wise','Sales Analysis','Item Group - Wise', '', '', '', '', '','Standard - Date Range','SalesItemGroupWiseStandardDate Range')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 184 follows the Item Group - Wise caption set on 183.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 184, 4, 1, '','Sales Analysis','Item Group - Wise', '', '', '', '', '','Standard - Monthly','SalesItemGroupWiseStandardMonthly')"
        Save_Sql_Access_Table(Str, 0)

        ' Standard - Quarterly has no space in its tag.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 185, 4, 1, '','Sales Analysis','Item Group - Wise', '', '', '', '', '','Standard - Quarterly','SalesItemGroupWiseStandardQuarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' Like the Date Range tag, this tag keeps a space ('ColumnarSelf Configured'). Rows 187,
        ' 188, 191 and 192 also carry a space in their tags.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 186, 4, 1, '','Sales Analysis','Item Group - Wise', '', '', '', '', '','Columnar (Self Configured)','SalesItemGroupWiseColumnarSelf Configured')"
        Save_Sql_Access_Table(Str, 0)

        ' Columnar (Auto Configured) ends Item Group - Wise at 187.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 187, 4, 1, '','Sales Analysis','Item Group - Wise', '', '', '', '', '','Columnar (Auto Configured)','SalesItemGroupWiseColumnarAuto Configured')"
        Save_Sql_Access_Table(Str, 0)

        ' Party Group - Wise starts the last Sales subgroup at 188.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 188, 4, 1,'Sales Analysis >> Party Group - Wise','Sales Analysis','Party Group - Wise', '', '', '', '', '','Standard - Date Range','SalesPartyGroupWiseStandardDate Range')"
        Save_Sql_Access_Table(Str, 0)

        ' Standard - Monthly has no space in its tag.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 189, 4, 1, '','Sales Analysis','Party Group - Wise', '', '', '', '', '','Standard - Monthly','SalesPartyGroupWiseStandardMonthly')"
        Save_Sql_Access_Table(Str, 0)

        ' Standard - Quarterly has no space in its tag.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 190, 4, 1, '','Sales Analysis','Party Group - Wise', '', '', '', '', '','Standard - Quarterly','SalesPartyGroupWiseStandardQuarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' This Self Configured tag keeps a space, like its Item Group counterpart.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 191, 4, 1, '','Sales Analysis','Party Group - Wise', '', '', '', '', '','Columnar (Self Configured)','SalesPartyGroupWiseColumnarSelf Configured')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 192 ends Sales Analysis.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 192, 4, 1, '','Sales Analysis','Party Group - Wise', '', '', '', '', '','Columnar (Auto Configured)','SalesPartyGroupWiseColumnarAuto Configured')"
        Save_Sql_Access_Table(Str, 0)

        ' Purchase Analysis has eight Grp 0 rows here. Sales Analysis has twelve because of its
        ' extra Group-of-Items and Group-of-Parties rows.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 193, 4, 0,'Purchase Analysis','Purchase Analysis', '', '', '', '', '', '','One Party - All Items','PurchaseOnePartyAllItems')"
        Save_Sql_Access_Table(Str, 0)

        ' Every Purchase Analysis row, 193 to 220, carries EditionType 4.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 194, 4, 0, '','Purchase Analysis', '', '', '', '', '', '','One Party - Group of Items','PurchaseOnePartyGroupofItems')"
        Save_Sql_Access_Table(Str, 0)

        ' One Party - All Item Groups is tagged 'PurchaseOnePartyAllItemGroups'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 195, 4, 0, '','Purchase Analysis', '', '', '', '', '', '','One Party - All Item Groups','PurchaseOnePartyAllItemGroups')"
        Save_Sql_Access_Table(Str, 0)

        ' This TagName keeps spaces and dashes copied from the Name, unlike its neighbours. A
        ' match must use the text exactly as stored.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 196, 4, 0, '','Purchase Analysis', '', '', '', '', '', '','One Party Group - All Items','PurchaseOne Party Group - All Items')"
        Save_Sql_Access_Table(Str, 0)

        ' One Item - All Parties is tagged 'PurchaseOneItemAllParties'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 197, 4, 0, '','Purchase Analysis', '', '', '', '', '', '','One Item - All Parties','PurchaseOneItemAllParties')"
        Save_Sql_Access_Table(Str, 0)

        ' One Item - Group of Parties is tagged 'PurchaseOneItemGroupofParties'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 198, 4, 0, '','Purchase Analysis', '', '', '', '', '', '','One Item - Group of Parties','PurchaseOneItemGroupofParties')"
        Save_Sql_Access_Table(Str, 0)

        ' One Item - All Party Groups is tagged 'PurchaseOneItemAllPartyGroups'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 199, 4, 0, '','Purchase Analysis', '', '', '', '', '', '','One Item - All Party Groups','PurchaseOneItemAllPartyGroups')"
        Save_Sql_Access_Table(Str, 0)

        ' One Item Group - All Parties ends the Grp 0 Purchase rows at 200.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 200, 4, 0, '','Purchase Analysis', '', '', '', '', '', '','One Item Group - All Parties','PurchaseOneItemGroupAllParties')"
        Save_Sql_Access_Table(Str, 0)

        ' Item - Wise starts the first Purchase subgroup at 201.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 201, 4, 1,'Purchase Analysis >> Item - Wise','Purchase Analysis','Item - Wise', '', '', '', '', '','Standard - Date/Voucher - Wise','PurchaseItemWiseStandardDateVoucherWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Standard - Monthly is tagged 'PurchaseItemWiseStandardMonthly'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 202, 4, 1, '','Purchase Analysis','Item - Wise', '', '', '', '', '','Standard - Monthly','PurchaseItemWiseStandardMonthly')"
        Save_Sql_Access_Table(Str, 0)

        ' Standard - Quarterly is tagged 'PurchaseItemWiseStandardQuarterly'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 203, 4, 1, '','Purchase Analysis','Item - Wise', '', '', '', '', '','Standard - Quarterly','PurchaseItemWiseStandardQuarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' Columnar (Self Configured) is tagged without a space.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 204, 4, 1, '','Purchase Analysis','Item - Wise', '', '', '', '', '','Columnar (Self Configured)','PurchaseItemWiseColumnarSelfConfigured')"
        Save_Sql_Access_Table(Str, 0)

        ' Columnar (Auto Configured) ends purchase Item - Wise.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 205, 4, 1, '','Purchase Analysis','Item - Wise', '', '', '', '', '','Columnar (Auto Configured)','PurchaseItemWiseColumnarAutoConfigured')"
        Save_Sql_Access_Table(Str, 0)

        ' Party - Wise starts the second Purchase subgroup at 206.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 206, 4, 1,'Purchase Analysis >> Party - Wise','Purchase Analysis','Party - Wise', '', '', '', '', '','Standard - Date/Voucher - Wise','PurchasePartyWiseStandardDateVoucherWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Standard - Monthly is tagged 'PurchasePartyWiseStandardMonthly'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 207, 4, 1, '','Purchase Analysis','Party - Wise', '', '', '', '', '','Standard - Monthly','PurchasePartyWiseStandardMonthly')"
        Save_Sql_Access_Table(Str, 0)

        ' Standard - Quarterly is tagged 'PurchasePartyWiseStandardQuarterly'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 208, 4, 1, '','Purchase Analysis','Party - Wise', '', '', '', '', '','Standard - Quarterly','PurchasePartyWiseStandardQuarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' Columnar (Self Configured) is tagged without a space.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 209, 4, 1, '','Purchase Analysis','Party - Wise', '', '', '', '', '','Columnar (Self Configured)','PurchasePartyWiseColumnarSelfConfigured')"
        Save_Sql_Access_Table(Str, 0)

        ' Columnar (Auto Configured) ends purchase Party - Wise.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 210, 4, 1, '','Purchase Analysis','Party - Wise', '', '', '', '', '','Columnar (Auto Configured)','PurchasePartyWiseColumnarAutoConfigured')"
        Save_Sql_Access_Table(Str, 0)

        ' Unlike the matching Sales rows, the purchase Date Range and Columnar tags have no space
        ' ('PurchaseItemGroupWiseStandardDateRange').
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 211, 4, 1,'Purchase Analysis >> Item Group - Wise','Purchase Analysis','Item Group - Wise', '', '', '', '', '','Standard - Date Range','PurchaseItemGroupWiseStandardDateRange')"
        Save_Sql_Access_Table(Str, 0)

        ' Standard - Monthly is tagged 'PurchaseItemGroupWiseStandardMonthly'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 212, 4, 1, '','Purchase Analysis','Item Group - Wise', '', '', '', '', '','Standard - Monthly','PurchaseItemGroupWiseStandardMonthly')"
        Save_Sql_Access_Table(Str, 0)

        ' Standard - Quarterly is tagged 'PurchaseItemGroupWiseStandardQuarterly'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 213, 4, 1, '','Purchase Analysis','Item Group - Wise', '', '', '', '', '','Standard - Quarterly','PurchaseItemGroupWiseStandardQuarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' Columnar (Self Configured) is tagged without a space.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 214, 4, 1, '','Purchase Analysis','Item Group - Wise', '', '', '', '', '','Columnar (Self Configured)','PurchaseItemGroupWiseColumnarSelfConfigured')"
        Save_Sql_Access_Table(Str, 0)

        ' Columnar (Auto Configured) ends purchase Item Group - Wise.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 215, 4, 1, '','Purchase Analysis','Item Group - Wise', '', '', '', '', '','Columnar (Auto Configured)','PurchaseItemGroupWiseColumnarAutoConfigured')"
        Save_Sql_Access_Table(Str, 0)

        ' Party Group - Wise starts the last Purchase subgroup at 216.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 216, 4, 1,'Purchase Analysis >> Party Group - Wise','Purchase Analysis','Party Group - Wise', '', '', '', '', '','Standard - Date Range','PurchasePartyGroupWiseStandardDateRange')"
        Save_Sql_Access_Table(Str, 0)

        ' Standard - Monthly is tagged 'PurchasePartyGroupWiseStandardMonthly'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 217, 4, 1, '','Purchase Analysis','Party Group - Wise', '', '', '', '', '','Standard - Monthly','PurchasePartyGroupWiseStandardMonthly')"
        Save_Sql_Access_Table(Str, 0)

        ' Standard - Quarterly is tagged 'PurchasePartyGroupWiseStandardQuarterly'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 218, 4, 1, '','Purchase Analysis','Party Group - Wise', '', '', '', '', '','Standard - Quarterly','PurchasePartyGroupWiseStandardQuarterly')"
        Save_Sql_Access_Table(Str, 0)

        ' Columnar (Self Configured) is tagged without a space.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 219, 4, 1, '','Purchase Analysis','Party Group - Wise', '', '', '', '', '','Columnar (Self Configured)','PurchasePartyGroupWiseColumnarSelfConfigured')"
        Save_Sql_Access_Table(Str, 0)

        ' SrNo 220 ends Purchase Analysis. The NodeID 4 rows continue at 221 and the later NodeID
        ' 3 rows at 229, so SrNo keeps rising across nodes in this stretch.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 220, 4, 1, '','Purchase Analysis','Party Group - Wise', '', '', '', '', '','Columnar (Auto Configured)','PurchasePartyGroupWiseColumnarAutoConfigured')"
        Save_Sql_Access_Table(Str, 0)

        ' In NodeID 4 rows, the group name sits in SubGrp and PrntGrp is empty, which is the
        ' reverse of the NodeID 3 rows. Only the first row of the block carries a Caption.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (4, 221, 1, 0,'Configuration', '','Configuration', '', '', '', '', '','Warning Alarms','WarningAlarams')"
        Save_Sql_Access_Table(Str, 0)

        ' Backup Configuration is tagged 'BackupConfiguration', the same tag as EditionSetting
        ' SrNo 225.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (4, 222, 1, 0, '', '','Configuration', '', '', '', '', '','Backup Configuration','BackupConfiguration')"
        Save_Sql_Access_Table(Str, 0)

        ' Ageing Time Slabs Account is tagged 'AgeSlabsAccount'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (4, 223, 1, 0, '', '','Configuration', '', '', '', '', '','Ageing Time Slabs Account','AgeSlabsAccount')"
        Save_Sql_Access_Table(Str, 0)

        ' Ageing Time Slabs Inventory is tagged 'AgeSlabsInventory'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (4, 224, 1, 0, '', '','Configuration', '', '', '', '', '','Ageing Time Slabs Inventory','AgeSlabsInventory')"
        Save_Sql_Access_Table(Str, 0)

        ' Barcode Config ends the Configuration rows at 225.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (4, 225, 1, 0, '', '','Configuration', '', '', '', '', '','Barcode Config','BarcodeConfig')"
        Save_Sql_Access_Table(Str, 0)

        ' Only this first UserConfig row sets PrntGrp to 'UserConfig'. The Modify and List rows
        ' leave it empty and keep 'UserConfig' in SubGrp.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (4, 226, 1, 0,'Configuration>>UserConfig','UserConfig','UserConfig', '', '', '', '', '','Add','UserAdd')"
        Save_Sql_Access_Table(Str, 0)

        ' Modify under UserConfig is tagged 'UserModify'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (4, 227, 1, 0, '', '','UserConfig', '', '', '', '', '','Modify','UserModify')"
        Save_Sql_Access_Table(Str, 0)

        ' List under UserConfig is tagged 'UserList' and ends the NodeID 4 rows.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (4, 228, 1, 0, '', '','UserConfig', '', '', '', '', '','List','UserList')"
        Save_Sql_Access_Table(Str, 0)

        ' The rows from here on return to NodeID 3 after the NodeID 4 block, so inserts interleave
        ' NodeIDs. SrNo keeps counting from 229 rather than restarting. In the GST and bank
        ' reconciliation rows, SubGrp is filled while Grp stays 0.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 229, 1, 0,'GST Reports >> GST Summeries','GST Reports','GST Summeries', '', '', '', '', '','GST Summary','GSTSummary')"
        Save_Sql_Access_Table(Str, 0)

        ' The GST rows 230 to 233 use their own Name as SubGrp, so each forms a subgroup of a
        ' single row.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 230, 1, 0, '','GST Reports','Item-Wise Sales GST Summary', '', '', '', '', '','Item-Wise Sales GST Summary','ItmWiseSalesGSTSumM')"
        Save_Sql_Access_Table(Str, 0)

        ' Bill-Wise Sales GST Summary is tagged 'BillWiseSalesGSTSumm'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 231, 1, 0, '','GST Reports','Bill-Wise Sales GST Summary', '', '', '', '', '','Bill-Wise Sales GST Summary','BillWiseSalesGSTSumm')"
        Save_Sql_Access_Table(Str, 0)

        ' HSN-Wise Sales GST Summary is tagged 'HSNWiseSalesGSTSumm'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 232, 1, 0, '','GST Reports','HSN-Wise Sales GST Summary', '', '', '', '', '','HSN-Wise Sales GST Summary','HSNWiseSalesGSTSumm')"
        Save_Sql_Access_Table(Str, 0)

        ' Sale Type Summary's tag is the bare Name, without the 'GST' suffix the other three rows
        ' use.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 233, 1, 0, '','GST Reports','Sale Type Summary', '', '', '', '', '','Sale Type Summary','SaleTypeSummary')"
        Save_Sql_Access_Table(Str, 0)

        ' The bank reconciliation rows repeat this pattern: SubGrp equals Name on each of 234 to
        ' 237.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 234, 1, 0,'Bank Reconciliation >> Bank Reconciliation','Bank Reconciliation','Show All Entries', '', '', '', '', '','Show All Entries','BankAllEntries')"
        Save_Sql_Access_Table(Str, 0)

        ' Show Uncleared Entries is tagged 'BankUnclearEntries'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 235, 1, 0, '','Bank Reconciliation','Show Uncleared Entries', '', '', '', '', '','Show Uncleared Entries','BankUnclearEntries')"
        Save_Sql_Access_Table(Str, 0)

        ' Show Cleared Entries is tagged 'BankClearEntries'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 236, 1, 0, '','Bank Reconciliation','Show Cleared Entries', '', '', '', '', '','Show Cleared Entries','BankClearEntries')"
        Save_Sql_Access_Table(Str, 0)

        ' Reconciliation Statement ends the bank rows at 237.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 237, 1, 0, '','Bank Reconciliation','Reconciliation Statement', '', '', '', '', '','Reconciliation Statement','ReconciliationStatement')"
        Save_Sql_Access_Table(Str, 0)

        ' The two 'Salesman Wise' rows that follow share a Name. They differ only by SubGrp
        ' ('Voucher Wise' or 'Item Wise') and by TagName.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 238, 1, 1,'Commission Report >>Voucher Wise','Commission Report','Voucher Wise', '', '', '', '', '','Bill Wise','SalemanBillWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Salesman Wise under Voucher Wise is tagged 'SalemanVoucherWise'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 239, 1, 1, '','Commission Report','Voucher Wise', '', '', '', '', '','Salesman Wise','SalemanVoucherWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 240 has SubGrp and Name both set to 'Item Wise'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 240, 1, 1, '','Commission Report','Item Wise', '', '', '', '', '','Item Wise','SalemanItemWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Salesman Wise under Item Wise is tagged 'SalemanVchItemWise'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 241, 1, 1, '','Commission Report','Item Wise', '', '', '', '', '','Salesman Wise','SalemanVchItemWise')"
        Save_Sql_Access_Table(Str, 0)

        ' The Credit Limit row fills SubGrp while Grp stays 0, like the GST and bank rows above
        ' it.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 242, 1, 0,'Credit Limit >> Credit Limit','Credit Limit','Credit Limit', '', '', '', '', '','Credit Limit','PartyWiseCreditLimit')"
        Save_Sql_Access_Table(Str, 0)

        ' NodeID 3 rows with SrNo 95 to 102 are inserted last and in mixed order (96, 95, 98, 97,
        ' 99, 101, 102, 100). Insertion order therefore does not match SrNo order, and only
        ' sorting on SrNo puts them between 94 and 103.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 96, 1, 1, '','Stock Status','Closing Stock', '', '', '', '', '','Closing Stock - MC Wise','ClosingStockMCWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Only this first Closing Stock row carries the Caption 'Stock Status >> Closing Stock'.
        ' The other SrNo 95 to 102 rows leave it empty.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 95, 1, 1,'Stock Status >> Closing Stock','Stock Status','Closing Stock', '', '', '', '', '','Closing Stock - Group Wise','ClosingStockGroupWise')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 98 (Detailed) is inserted before 97 (Balances Only). The Opening Stock run earlier
        ' puts Balances Only first in both insert order and SrNo (92, then 93).
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 98, 1, 2, '','Stock Status','Closing Stock','Closing Stock - Alphabetical', '', '', '', '','Detailed','ClosingStockAlphabeticalDetailed')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 97 is the Balances Only entry of Closing Stock - Alphabetical.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 97, 1, 2, '','Stock Status','Closing Stock','Closing Stock - Alphabetical', '', '', '', '','Balances Only','ClosingStockAlphabeticalBalancesOnly')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 99 is the Columnar entry of Closing Stock - Alphabetical.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 99, 1, 2, '','Stock Status','Closing Stock','Closing Stock - Alphabetical', '', '', '', '','Columnar','ClosingStockAlphabeticalColumnar')"
        Save_Sql_Access_Table(Str, 0)

        ' The two Hierarchical rows 101 and 102 carry EditionType 4, while 100, the Hierarchical
        ' Balances Only row inserted after them, carries 1.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 101, 4, 2, '','Stock Status','Closing Stock','Closing Stock - Hierarchical', '', '', '', '','Detailed','ClosingStockHierarchicalDetailed')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 102 is the Columnar entry of Closing Stock - Hierarchical.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 102, 4, 2, '','Stock Status','Closing Stock','Closing Stock - Hierarchical', '', '', '', '','Columnar','ClosingStockHierarchicalColumnar')"
        Save_Sql_Access_Table(Str, 0)

        ' Row 100 closes the Closing Stock block. The Grp 2 rows 97 to 102 fill SubGrp1 with
        ' either 'Closing Stock - Alphabetical' or 'Closing Stock - Hierarchical'.
        Str = " INSERT INTO Setting([NodeID],[SrNo],[EditionType],[Grp],[Caption],[PrntGrp],[SubGrp],[SubGrp1],[SubGrp2],[SubGrp3],[SubGrp4],[SubGrp5],[Name],[TagName]) VALUES (3, 100, 1, 2, '','Stock Status','Closing Stock','Closing Stock - Hierarchical', '', '', '', '','Balances Only','ClosingStockHierarchicalBalancesOnly')"
        Save_Sql_Access_Table(Str, 0)

    End Sub

End Class
