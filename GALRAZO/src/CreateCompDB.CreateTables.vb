' Builds the empty schema of a company database by sending one CREATE TABLE or CREATE INDEX
' statement after another from a single private method. Each statement is assembled in the shared
' string stt, sometimes in several pieces or by loops that append numbered columns, and is then
' handed to Save_Sql_Access_Table with a flag of 0 or 1. Two statements skip that helper and go
' straight to GlobalConntion.KP_DBFY_Conn.Execute. A per-user registry value, read once at the
' start, picks between two spellings of the long-text columns in four places. Statements run
' strictly in the order written, so each index is created only after the table it names.
Partial Public Class CreateCompDB

    ''' <summary>
    ''' Takes no parameters and returns nothing; its only effect is the DDL it sends. There is no
    ''' Try block here, so if Save_Sql_Access_Table or Execute throws, the method stops at that
    ''' statement. Tables created before it stay in place, and nothing in this method removes them
    ''' or resumes from the failed point. Running the method again on the same database re-issues
    ''' every CREATE from the top, so the outcome then depends wholly on how the callee treats a
    ''' table or index that already exists.
    ''' </summary>
    Private Sub Create_Sql_Access_Table()
        ' Because Nothing is passed as the default, GetValue yields Nothing both when the key is
        ' missing and when the StringModel value is absent. The Object it returns is narrowed to
        ' String implicitly. The later tests use = Nothing, which VB also treats as true for an
        ' empty string, so a missing, empty or "Acc_Model" value all take the Memo/String
        ' branches. Only some other non-empty value takes the Text branches.
        Dim strModel As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\DollarERP\", "StringModel", Nothing)
        ' Shared buffer for every statement in the method. Each block must start with a plain
        ' assignment (stt = "CREATE ...") before any stt = stt & appends; a block that began with
        ' an append would glue its columns onto the previous, already executed statement and
        ' produce invalid DDL.
        Dim stt As String = ""


        ' Every DateTime column in this method, here FYBegin, BooksFrom and BackupDate, is
        ' declared without a DEFAULT. A row inserted without them therefore holds NULL, while the
        ' varchar, bit and float columns fall back to '' or 0. Code reading these dates has to
        ' allow for NULL even where every other column is filled in. CurrChar is only one
        ' character wide and CurrSymbol five.
        stt = "CREATE TABLE CompanyInfo ([Name] varchar(50) DEFAULT '',[PrintName] varchar(50) DEFAULT '',[ShortName] Varchar(50) DEFAULT '',[LockUser] varchar(50) DEFAULT '',[Country] Varchar(50) DEFAULT '',[State] Varchar(50) DEFAULT '',[FYBegin] DateTime,[BooksFrom] DateTime ,[CurrSymbol] Varchar(5) DEFAULT '',[CurrString] varchar(15)  DEFAULT '',[CurrSubString] varchar(15)  DEFAULT '',[CurrFont]    varchar(50)  DEFAULT '',[CurrChar] varchar(1) DEFAULT '',[Add1] Varchar(50) DEFAULT '',[Add2] Varchar(50) DEFAULT '',[Add3] Varchar(50) DEFAULT '',[Add4] Varchar(50) DEFAULT '' ,[CIN] Varchar(25) DEFAULT '' ,[PAN] varchar (25) DEFAULT '',[TelNo] varchar(50) DEFAULT '',[Email] Varchar (80) DEFAULT '',[Fax] Varchar(50) DEFAULT '',[EnableGST] bit DEFAULT 0,[EnableCess] Bit DEFAULT 0,[EnableACess] Bit DEFAULT 0,[GSTIN] Varchar(25) DEFAULT '',[GSTType]  Varchar(25) DEFAULT '',[CessCaption] Varchar(50) DEFAULT '',[ACessCaption] Varchar(50) DEFAULT '',[TypeDealer] varchar(25) DEFAULT '' ,[TaxRate1] Float DEFAULT 0 ,[TaxRate2]  Float DEFAULT 0 ,[EnableTDS] Bit DEFAULT 0,[EnableTCS] Bit DEFAULT 0,[EnableTANNo] Bit DEFAULT 0,[EnableTTDSTCS] Bit DEFAULT 0 ,[EnableSHE] Bit DEFAULT 0 ,[PayCategory] Varchar(30) DEFAULT '' ,[CurrFormat] Varchar(50) DEFAULT '' ,[TANNo] Varchar(30) DEFAULT '',[TDSCircle] Varchar(30) DEFAULT '',[UTState] Bit DEFAULT 0,[BackupDate] DateTime,[FyNo] Varchar(30) DEFAULT '',[SrNo] float DEFAULT 0,[DateType] Varchar(30) DEFAULT '',[NepaliFyDate] Varchar(30) DEFAULT '',[NepaliBooksDate] Varchar(30) DEFAULT '' ,[TIN] Varchar(30) DEFAULT '')"
        ' The second argument is 0 for the first twelve tables, CompanyInfo through UserApproval,
        ' and 1 for every Save_Sql_Access_Table call from UserDasBoardConfig onward. That flag is
        ' the only difference between the two groups as seen from this method, so moving a table
        ' between groups means changing just this argument.
        Save_Sql_Access_Table(stt, 0)

        ' Unlike the other tables in the first group, no column here has a DEFAULT, so anything
        ' omitted on insert is NULL. The table pairs a text date of at most twelve characters with
        ' a DateTime and three numeric parts; the NepaliDate columns added to later tables are
        ' varchar(50) instead.
        stt = "CREATE TABLE Nepalidate ([NepaliDate] varchar(12), [RomanDate] Datetime, [NepaliDay] float, [NepaliMonth] float, [NepaliYear] float, [NepaliDaysInMonth] float)"
        Save_Sql_Access_Table(stt, 0)

        ' C1 is ntext and ImagePath is Text, both with DEFAULT ''. Each of the seven per-weekday
        ' backup columns is varchar(250). The Thursday column is spelled ThrusdayBackup, and any
        ' query against it has to use that exact spelling. SuperUser, PromptBackup, EnforceBackup
        ' and B1 are bit columns defaulting to 0 (false).
        stt = "CREATE TABLE UserControl ([Name] varchar(50) DEFAULT '',[SuperUser] Bit DEFAULT 0,[Password] Varchar(50) DEFAULT '',[C1]  ntext DEFAULT '',[PromptBackup] Bit DEFAULT 0,[EnforceBackup] Bit DEFAULT 0,[MondayBackup] Varchar(250) DEFAULT '',[TuesdayBackup] Varchar(250) DEFAULT '',[WednesdayBackup] Varchar(250) DEFAULT '',[ThrusdayBackup] Varchar(250) DEFAULT '',[FridayBackup] Varchar(250) DEFAULT '',[SaturdayBackup] Varchar(250) DEFAULT '',[SundayBackup] Varchar(250) DEFAULT '',[PersonName] Varchar(250) DEFAULT '',[ImagePath] Text DEFAULT '',[UT] FLOAT DEFAULT 0,[UnderUser] varchar(50) DEFAULT '',[DefaultSalePrice] varchar(50) DEFAULT '',[DefaultPurPrice] varchar(50) DEFAULT '',[B1] Bit DEFAULT 0,[VchSeriesGrp] float DEFAULT 0,[MasterGrp] float DEFAULT 0,[SrNo] float DEFAULT 0 )"
        Save_Sql_Access_Table(stt, 0)

        ' Compact form of Setting on the next statement: ID, SrNo, Type and Grp are floats, and
        ' PrntGrp, SubGrp and Name are up to 50 characters, while TagName here allows only 30.
        stt = "CREATE TABLE EditionSetting ([ID] float DEFAULT 0,[SrNo] float DEFAULT 0,[Type] float DEFAULT 0,[Grp] float DEFAULT 0,[PrntGrp] Varchar(50) DEFAULT '',[SubGrp] Varchar(50) DEFAULT '',[Name] Varchar(50) DEFAULT '',[TagName] Varchar(30) DEFAULT '')"
        Save_Sql_Access_Table(stt, 0)

        ' Shares SrNo, Grp, PrntGrp, SubGrp, Name and TagName with EditionSetting, but names its
        ' identifier NodeID and its type EditionType. It also adds Caption and SubGrp1 to SubGrp5
        ' and widens TagName to 50 characters. Code that copies rows between the two tables has to
        ' map these names and allow for the different widths.
        stt = "CREATE TABLE Setting ([NodeID] float DEFAULT 0,[SrNo] float DEFAULT 0,[EditionType] float DEFAULT 0,[Grp] float DEFAULT 0,[Caption] Varchar(100) DEFAULT '',[PrntGrp] Varchar(50) DEFAULT '',[SubGrp] Varchar(50) DEFAULT '',[SubGrp1] Varchar(50) DEFAULT '',[SubGrp2] Varchar(50) DEFAULT '',[SubGrp3] Varchar(50) DEFAULT '',[SubGrp4] Varchar(50) DEFAULT '',[SubGrp5] Varchar(50) DEFAULT '',[Name] Varchar(50) DEFAULT '',[TagName] Varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 0)

        ' CompDiscount and CompMarkup are stored as text of up to 100 characters, not as numbers,
        ' and Parameter1 to Parameter5 are 50-character text. ApplyOn is a float here, whereas
        ' LabourChargesStracture below declares a column of the same name as varchar(100), so the
        ' two cannot be compared without conversion.
        stt = "CREATE TABLE PartyPriceStracture ([VchType] float DEFAULT 0,[Type] float DEFAULT 0,[PartyCode] float DEFAULT 0,[PartyGrp] float DEFAULT 0,[ItemCode] float DEFAULT 0,[ItemGrp] float DEFAULT 0,[Dated] DateTime,[MRP] float DEFAULT 0,[SalePrice] float DEFAULT 0,[AltPrice] float DEFAULT 0,[SubPrice] float DEFAULT 0,[CompDiscount] Varchar(100) DEFAULT '',[CompMarkup] Varchar(100) DEFAULT '',[Notional] Float DEFAULT 0 ,[Parameter1] Varchar(50) DEFAULT '',[Parameter2] Varchar(50) DEFAULT '',[Parameter3] Varchar(50) DEFAULT '',[Parameter4] Varchar(50) DEFAULT '',[Parameter5] Varchar(50) DEFAULT '',[ApplyOn] float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 0)

        ' Twenty float slots V1 to V20 follow Type, MasterCode and MasterType. They are written
        ' out literally, not generated by a loop as in the wide tables later on; both styles
        ' produce the same DDL, so either can be used when columns are added.
        stt = "CREATE TABLE PartyWiseDiscInterestSlab ([Type] float DEFAULT 0,[MasterCode] float DEFAULT 0,[MasterType] float DEFAULT 0,[V1] float DEFAULT 0,[V2] float DEFAULT 0,[V3] float DEFAULT 0,[V4] float DEFAULT 0,[V5] float DEFAULT 0,[V6] float DEFAULT 0,[V7] float DEFAULT 0,[V8] Float DEFAULT 0,[V9] Float DEFAULT 0,[V10] Float DEFAULT 0 ,[V11] Float DEFAULT 0,[V12] Float DEFAULT 0,[V13] Float DEFAULT 0,[V14] Float DEFAULT 0,[V15] float DEFAULT 0,[V16] float DEFAULT 0,[V17] float DEFAULT 0,[V18] float DEFAULT 0,[V19] float DEFAULT 0,[V20] float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 0)

        ' Carries the same CompDiscount, CompMarkup, Notional and Parameter1 to Parameter5 columns
        ' as PartyPriceStracture. It adds ten unbracketed float slots v1 to v10 after
        ' PriceListType, plus CompCommission and UBCBatch text columns. The unbracketed names are
        ' accepted because none of them is a reserved word.
        stt = "CREATE TABLE DateWisePriceStracture ([Type] float DEFAULT 0,[ItemCode] float DEFAULT 0,[ItemGrp] float DEFAULT 0,[Dated] DateTime,[VchType] float DEFAULT 0,[PriceListType] float DEFAULT 0 ,v1 float DEFAULT 0,v2 float DEFAULT 0,v3 float DEFAULT 0,v4 float DEFAULT 0,v5 float DEFAULT 0,v6 float DEFAULT 0,v7 float DEFAULT 0,v8 float DEFAULT 0,v9 float DEFAULT 0,v10 float DEFAULT 0,[CompDiscount] Varchar(100) DEFAULT '',[CompMarkup] Varchar(100) DEFAULT '',[Notional] Float DEFAULT 0 ,[Parameter1] Varchar(50) DEFAULT '',[Parameter2] Varchar(50) DEFAULT '',[Parameter3] Varchar(50) DEFAULT '',[Parameter4] Varchar(50) DEFAULT '',[Parameter5] Varchar(50) DEFAULT '',[CompCommission] Varchar(100) DEFAULT '',[UBCBatch] Varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 0)

        ' Four float columns with no key, so nothing in the schema stops the table from holding
        ' several rows. The second column is spelled CurrentMinnor.
        stt = "CREATE TABLE Release ([CurrentMajor] float DEFAULT 0,[CurrentMinnor] float DEFAULT 0,[CurrentBuild] float DEFAULT 0,[CurrentRevision] float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 0)

        ' Dated is the only column without a default. ApplyOn is text here, unlike the numeric
        ' ApplyOn in PartyPriceStracture.
        stt = "CREATE TABLE LabourChargesStracture ([Srno] float DEFAULT 0 ,[Type] float DEFAULT 0,[WorkerCode] float DEFAULT 0,[ItemCode] float DEFAULT 0,[ProcessCode] float DEFAULT 0,[Dated] DateTime,[Price] float DEFAULT 0,[ApplyOn] Varchar(100) DEFAULT '')"
        Save_Sql_Access_Table(stt, 0)


        ' Twenty float slots V1 to V20 and twenty Text slots T1 to T20. UserApproval on the next
        ' statement uses exactly the same column list. A column added to one table reaches the
        ' other only if both strings are edited.
        stt = "CREATE TABLE UserApprovalConfig ([V1] float DEFAULT 0,[V2] float DEFAULT 0,[V3] float DEFAULT 0,[V4] float DEFAULT 0,[V5] float DEFAULT 0,[V6] float DEFAULT 0,[V7] float DEFAULT 0,[V8] float DEFAULT 0,[V9] float DEFAULT 0,[V10] float DEFAULT 0,[V11] float DEFAULT 0,[V12] float DEFAULT 0,[V13] float DEFAULT 0,[V14] float DEFAULT 0,[V15] float DEFAULT 0,[V16] float DEFAULT 0,[V17] float DEFAULT 0,[V18] float DEFAULT 0,[V19] float DEFAULT 0,[V20] float DEFAULT 0,[T1] text DEFAULT '',[T2] text DEFAULT '',[T3] text DEFAULT '',[T4] text DEFAULT '',[T5] text DEFAULT '',[T6] text DEFAULT '',[T7] text DEFAULT '',[T8] text DEFAULT '',[T9] text DEFAULT '',[T10] text DEFAULT '',[T11] text DEFAULT '',[T12] text DEFAULT '',[T13] text DEFAULT '',[T14] text DEFAULT '',[T15] text DEFAULT '',[T16] text DEFAULT '',[T17] text DEFAULT '',[T18] text DEFAULT '',[T19] text DEFAULT '',[T20] text DEFAULT '')"
        Save_Sql_Access_Table(stt, 0)

        stt = "CREATE TABLE UserApproval ([V1] float DEFAULT 0,[V2] float DEFAULT 0,[V3] float DEFAULT 0,[V4] float DEFAULT 0,[V5] float DEFAULT 0,[V6] float DEFAULT 0,[V7] float DEFAULT 0,[V8] float DEFAULT 0,[V9] float DEFAULT 0,[V10] float DEFAULT 0,[V11] float DEFAULT 0,[V12] float DEFAULT 0,[V13] float DEFAULT 0,[V14] float DEFAULT 0,[V15] float DEFAULT 0,[V16] float DEFAULT 0,[V17] float DEFAULT 0,[V18] float DEFAULT 0,[V19] float DEFAULT 0,[V20] float DEFAULT 0,[T1] text DEFAULT '',[T2] text DEFAULT '',[T3] text DEFAULT '',[T4] text DEFAULT '',[T5] text DEFAULT '',[T6] text DEFAULT '',[T7] text DEFAULT '',[T8] text DEFAULT '',[T9] text DEFAULT '',[T10] text DEFAULT '',[T11] text DEFAULT '',[T12] text DEFAULT '',[T13] text DEFAULT '',[T14] text DEFAULT '',[T15] text DEFAULT '',[T16] text DEFAULT '',[T17] text DEFAULT '',[T18] text DEFAULT '',[T19] text DEFAULT '',[T20] text DEFAULT '')"
        Save_Sql_Access_Table(stt, 0)

        ' The opening part leaves the parenthesis open because the loops below append the columns.
        ' Each appended piece begins with " ," so this fixed part must not end in a comma. After
        ' the three loops the table holds 1 + 100 + 50 + 100 = 251 columns.
        stt = "CREATE TABLE UserDasBoardConfig ([UserName] varchar(50) DEFAULT ''"
        For i As Integer = 1 To 100
            ' With i = 1 this appends " ,[V1] FLOAT DEFAULT 0 ". The & operator turns the Integer
            ' into plain decimal text, so the names run V1 to V100 with no zero padding, and V10
            ' sorts before V2 in any name-ordered listing.
            stt = stt & " ,[V" & i & "] FLOAT DEFAULT 0 "
        Next
        For i As Integer = 1 To 50
            stt = stt & " ,[T" & i & "] Varchar(50) DEFAULT '' "
        Next
        For i As Integer = 1 To 100
            ' As in Master1, Master2, SeriesConfig and Config, the B slots here are FLOAT, not
            ' Bit. StandardPrintSetting and several fixed-list tables such as OtherConfig and
            ' LoyalityConfig do declare B columns as Bit, so the letter alone does not tell a
            ' column's type.
            stt = stt & " ,[B" & i & "] FLOAT DEFAULT 0 "
        Next
        ' Closes the column list opened by the fixed part. Without this append the statement would
        ' be sent unterminated.
        stt = stt & " ) "
        ' First call with flag 1. Every later Save_Sql_Access_Table call in this method passes 1
        ' as well.
        Save_Sql_Access_Table(stt, 1)



        ' A yearly Amount is followed by twelve month columns running Apr through March. The month
        ' names vary in form (June, Sept, March), so code that addresses a month by name has to
        ' use these exact spellings.
        stt = "CREATE TABLE AccBudgetTarget ([Mastercode] float DEFAULT 0,[Type] float DEFAULT 0,[Amount] float DEFAULT 0,[Apr] float DEFAULT 0,[May] float DEFAULT 0,[June] float DEFAULT 0,[July] float DEFAULT 0,[Aug] float DEFAULT 0,[Sept] float DEFAULT 0,[Oct] float DEFAULT 0,[Nov] float DEFAULT 0,[Dec] float DEFAULT 0,[Jan] float DEFAULT 0,[Feb] float DEFAULT 0,[March] float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)


        ' From here on most transaction-style tables end with the NepaliDate and NepaliFY pair,
        ' each varchar(50) DEFAULT ''. They sit alongside the DateTime columns and do not replace
        ' them. QCType and V1 to V5 are floats defaulting to 0.
        stt = "CREATE TABLE QCINOUT ([Dated] datetime,[SeriesCode] float DEFAULT 0,[VchType] float DEFAULT 0,[Vchcode] float DEFAULT 0,[SrNo] float DEFAULT 0,[VchNo] varchar(20) DEFAULT '',[Mastercode1] float DEFAULT 0,[Mastercode2] float DEFAULT 0,[Narration1] varchar(80) DEFAULT '',[QCType] float DEFAULT 0,[V1] float DEFAULT 0,[V2] float DEFAULT 0,[V3] float DEFAULT 0,[V4] float DEFAULT 0,[V5] float DEFAULT 0,[CreatedBy] varchar(80) DEFAULT '',[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE CostCenterDetails ([Mastercode] float DEFAULT 0,[SrNo] float DEFAULT 0,[Mastercode2] float DEFAULT 0,[Amount] float DEFAULT 0,[DrCr] float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)


        ' Serial is varchar(255), the widest serial column in this method. SaleDate, InstallDate
        ' and WarrantyTill have no default. City, State and Country are numeric here, unlike the
        ' text Country and State columns in CompanyInfo.
        stt = "CREATE TABLE ItemSrNoInstalDetail ([Serial] varchar(255) DEFAULT '',[SaleDate] datetime,[InstallDate] datetime,[WarrantyTill] datetime,[DealerCode] float DEFAULT 0,[ItemCode] float DEFAULT 0,[UnitCode] float DEFAULT 0,[CustomerName] varchar(100) DEFAULT '',[Add1] varchar(100) DEFAULT '',[Add2] varchar(100) DEFAULT '',[Add3] varchar(100) DEFAULT '',[Add4] varchar(100) DEFAULT '',[City] float DEFAULT 0,[State] float DEFAULT 0,[Country] float DEFAULT 0,[Pincode] varchar(100) DEFAULT '',[MobileNo] varchar(100) DEFAULT '',[WhatsappNo] varchar(100) DEFAULT '',[EmailID] varchar(100) DEFAULT '',[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' AccItemMultiConfig on the next statement has this same shape with one extra Text column,
        ' TagName, between FieldName and List.
        stt = "CREATE TABLE AccItemListConfig ([SrNo] float DEFAULT 0,[FieldName] text DEFAULT '',[List] float DEFAULT 0,[Type] float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE AccItemMultiConfig ([SrNo] float DEFAULT 0,[FieldName] text DEFAULT '',[TagName] text DEFAULT '',[List] float DEFAULT 0,[Type] float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)


        ' Date1 to Date4 have no default and stay NULL until set; only Code and the two Nepali
        ' text columns fall back to a value.
        stt = "CREATE TABLE MasterMiscInfo ([Code] float DEFAULT 0,[Date1] datetime,[Date2] datetime,[Date3] datetime,[Date4] datetime,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '' )"
        Save_Sql_Access_Table(stt, 1)

        ' One varchar(50) column and no key, so the schema itself places no limit on how many rows
        ' it holds.
        stt = "CREATE TABLE LockUser ([UserLock] Varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' The threshold column is spelled ThreasHoldLimit. TDSWithPAN, TDSWithoutPAN and Surcharge
        ' are floats defaulting to 0, and Dated has no default.
        stt = "CREATE TABLE MasterTDSConfig ([MasterCode] float DEFAULT 0,[Dated] DateTime,[SNo] float DEFAULT 0,[PayeeCategory] float DEFAULT 0,[ThreasHoldLimit] float DEFAULT 0, [TDSWithPAN] Float DEFAULT 0,[TDSWithoutPAN] Float DEFAULT 0,[Surcharge] Float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)


        ' Both columns are Text with no DEFAULT, so a row stores NULL in any column it leaves out.
        ' The second column is spelled ErrorDescrption.
        stt = "CREATE TABLE Errors ([SqlQuery] Text ,[ErrorDescrption] Text) "
        Save_Sql_Access_Table(stt, 1)

        ' Uses the Date type rather than DateTime for Dated and Duedate. Only the three Bit
        ' columns carry a DEFAULT, so every float and varchar column here is NULL unless supplied.
        ' That is unlike most tables in this method, where an omitted number reads back as 0.
        stt = "Create Table VchPoints ([VchCode] Float,[VchType] Float,[Dated] Date,[Duedate] date,[RefNo] Varchar(60),[Method] Float,[MasterCode1] Float,[MasterCode2] Float,[Points] Float,[PerPts] Float,[PointsVal] Float,[D1] Float,[D2] Float,[D3] Float,[D4] Float,[D5] Float,[C1] Varchar(40),[C2] Varchar(40),[C3] Varchar(40),[C4] Varchar(40),[B1] Bit DEFAULT 0,[B2] Bit DEFAULT 0,[B3] Bit DEFAULT 0,[OriginalVchCode] Float)"
        Save_Sql_Access_Table(stt, 1)

        ' ColumnConfig stores one width per Type and TagName pair. ParamColumnConfig on the next
        ' statement adds a numeric Code, a GridNo and a Name, and keeps the same 150-character
        ' text widths.
        stt = "CREATE TABLE ColumnConfig ([Type] Varchar(150) DEFAULT '',[Width] float DEFAULT 0,[TagName] Varchar(150) DEFAULT '',[SrNo] float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)


        stt = "CREATE TABLE ParamColumnConfig ([Code] float DEFAULT 0,[SrNo] float DEFAULT 0,[Width] float DEFAULT 0,[GridNo] float DEFAULT 0,[Type] Varchar(150) DEFAULT '',[Name] Varchar(150) DEFAULT '',[TagName] Varchar(150) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)


        ' Three pairs of thresholds, Min, Max and ReOrd, each kept both as a quantity and as a
        ' number of days, keyed by SNo, Code and MCCode. ParamCriticalLevel below instead keys on
        ' ItemCode with five text parameters and holds only three level values.
        stt = "CREATE TABLE ItemCriticalLevel ([SNo] float DEFAULT 0,[Code] float DEFAULT 0,[MCCode] float DEFAULT 0, [MinQty] Float DEFAULT 0,[MinDays] Float DEFAULT 0,[MaxQty] Float DEFAULT 0,[MaxDays] Float DEFAULT 0,[ReOrdQty] Float DEFAULT 0,[ReOrdDays] Float DEFAULT 0  )"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE MultiCurrency ([SNo] float DEFAULT 0,[Code] float DEFAULT 0, [Currency] Float DEFAULT 0,[OpBal] Float DEFAULT 0,[DC] Float DEFAULT 0,[OpBalRs] Float DEFAULT 0 )"
        Save_Sql_Access_Table(stt, 1)


        ' HSNCode is text of up to 100 characters, so leading zeros in a code are kept as entered;
        ' Unit is numeric.
        stt = "CREATE TABLE HSNCodeDesc ([HSNCode] varchar(100) DEFAULT '', [Unit] Float DEFAULT 0,[Description] varchar(255) DEFAULT '' )"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE PartyItemCode ([MasterCode] float DEFAULT 0,[SrNo] float DEFAULT 0,[ItemCode] float DEFAULT 0,[Description] varchar(225) DEFAULT ''  )"
        Save_Sql_Access_Table(stt, 1)


        ' Param1 to Param5 are left unbracketed and sit between bracketed columns. The statement
        ' works because none of those names is reserved.
        stt = "CREATE TABLE ParamCriticalLevel ([ItemCode] float DEFAULT 0, [SrNo] float DEFAULT 0,[MCCode] float DEFAULT 0, Param1 Varchar(100) DEFAULT '', Param2 Varchar(100) DEFAULT '', Param3 Varchar(100) DEFAULT '', Param4 Varchar(100) DEFAULT '', Param5 Varchar(100) DEFAULT '',[MinLevel] float DEFAULT 0,[ReOrderLevel] float DEFAULT 0,[MaxLevel] float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)

        ' Twenty-five Bit flags B1 to B25 keyed only by a float Type. No key is declared, so
        ' nothing here prevents two rows with the same Type.
        stt = "CREATE TABLE OtherConfig ([Type] Float DEFAULT 0,[B1] Bit DEFAULT 0,[B2] Bit DEFAULT 0,[B3] Bit DEFAULT 0,[B4] Bit DEFAULT 0,[B5] Bit DEFAULT 0,[B6] Bit DEFAULT 0,[B7] Bit DEFAULT 0,[B8] Bit DEFAULT 0,[B9] Bit DEFAULT 0,[B10] Bit DEFAULT 0,[B11] Bit DEFAULT 0,[B12] Bit DEFAULT 0,[B13] Bit DEFAULT 0,[B14] Bit DEFAULT 0,[B15] Bit DEFAULT 0,[B16] Bit DEFAULT 0,[B17] Bit DEFAULT 0,[B18] Bit DEFAULT 0,[B19] Bit DEFAULT 0,[B20] Bit DEFAULT 0,[B21] Bit DEFAULT 0,[B22] Bit DEFAULT 0,[B23] Bit DEFAULT 0,[B24] Bit DEFAULT 0,[B25] Bit DEFAULT 0 )"
        Save_Sql_Access_Table(stt, 1)


        ' Single-column table of captions, up to 100 characters each.
        stt = "CREATE TABLE ItemSerialConfigDes ([Captions] varchar(100) DEFAULT '' )"
        Save_Sql_Access_Table(stt, 1)


        ' Padchar holds exactly one character. WidthChr and Aligments are stored as text, whereas
        ' the SerialNumerStructure and BatchStructure tables below store their width as a float
        ' ChrWidth.
        stt = "CREATE TABLE SerialAutoGenrate ([Component]  varchar(50) DEFAULT '', WidthChr varchar(50) DEFAULT '',Padchar Varchar(1) DEFAULT '',Aligments varchar(50)  DEFAULT '' )"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE OtherFunctionInfo ([Title] varchar(100) DEFAULT '', [FieldName] Varchar(100) DEFAULT '',[Type] Float DEFAULT 0 )"
        Save_Sql_Access_Table(stt, 1)

        ' Status is a Bit defaulting to 0. JobCardNo allows 100 characters while VchNo allows 50.
        stt = "CREATE TABLE JobCard ([Vchcode] Float DEFAULT 0, [VchNo] Varchar(50) DEFAULT '',[ItemSrNo] Float DEFAULT 0,[ItemCode] Float DEFAULT 0,[Type] Float DEFAULT 0,[JobCardType] Float DEFAULT 0,[JobCardNo] Varchar(100) DEFAULT '',[Status] Bit DEFAULT 0 ,[JobCardProcess] Float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)

        ' Path and SheetNo allow 255 characters and ExcelField only 25. StartingRow and EndingRow
        ' are floats. T1 to T6 and B1 to B7 are written out literally, and the B columns here are
        ' Bit.
        stt = "CREATE TABLE ImportExcelFormat ([MasterCode] Float DEFAULT 0,[Type] Float DEFAULT 0,[SrNo] Float DEFAULT 0,[Caption] Varchar(100) DEFAULT '',[ExcelField] Varchar(25) DEFAULT '',[Path] Varchar(255) DEFAULT '',[StartingRow] Float DEFAULT 0,[EndingRow] Float DEFAULT 0,[SheetNo] Varchar(255) DEFAULT '',[ParentGroup] Varchar(100) DEFAULT '',[T1] Varchar(100) DEFAULT '',[T2] Varchar(100) DEFAULT '',[T3] Varchar(100) DEFAULT '',[T4] Varchar(100) DEFAULT '',[T5] Varchar(100) DEFAULT '',[T6] Varchar(100) DEFAULT '',[B1] Bit DEFAULT 0,[B2] Bit DEFAULT 0,[B3] Bit DEFAULT 0,[B4] Bit DEFAULT 0,[B5] Bit DEFAULT 0,[B6] Bit DEFAULT 0,[B7] Bit DEFAULT 0 )"
        Save_Sql_Access_Table(stt, 1)

        ' Built the same way as UserDasBoardConfig: the fixed part ends without a comma and each
        ' loop piece starts with " ,". The result is 1 + 50 + 50 = 101 columns, with T1 to T50 as
        ' text and B1 to B50 as FLOAT.
        stt = "CREATE TABLE ImportExcelDefaultValue ([MasterCode] Float DEFAULT 0"
        For i As Integer = 1 To 50
            stt = stt & " ,[T" & i & "] Varchar(50) DEFAULT '' "
        Next
        For i As Integer = 1 To 50
            stt = stt & " ,[B" & i & "] FLOAT DEFAULT 0 "
        Next
        stt = stt & " ) "
        Save_Sql_Access_Table(stt, 1)

        ' Price, MRP, CompDis, CompMark and Notional are all varchar(50) here, not float, so
        ' sorting or summing them needs a conversion first. AppDate has no default.
        stt = "CREATE TABLE MutiPriceList ([GrdID] FLOAT DEFAULT 0,[MasterCode] FLOAT DEFAULT 0, [AppDate] DateTime ,[SalePurType] FLOAT DEFAULT 0, [PriceListCode] Varchar(50) DEFAULT '' ,[Price] Varchar(50) DEFAULT '',[MRP] Varchar(50) DEFAULT '',[CompDis] Varchar(50) DEFAULT '',[CompMark] Varchar(50) DEFAULT '',[Notional] Varchar(50) DEFAULT '',[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '' ) "
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE DailyMassage ([Date] datetime,[ValidUpDate] datetime,[Vchtype] FLOAT DEFAULT 0,[VchSeries] FLOAT DEFAULT 0,[Msg1] Varchar(100) DEFAULT '',[Msg2] Varchar(100) DEFAULT '',[ValidDays] FLOAT DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '') "
        Save_Sql_Access_Table(stt, 1)

        ' Same column list as ClosingStockValue on the next statement. The two tables differ only
        ' in name, so a change to one structure has to be copied to the other.
        stt = "CREATE TABLE ClosingStockValuenew ([Dated] datetime,[Amount] FLOAT DEFAULT 0,[DC] Varchar(1) DEFAULT '',[Freeze] FLOAT DEFAULT 0,[Mastercode] float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '') "
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE ClosingStockValue ([Dated] datetime,[Amount] FLOAT DEFAULT 0,[DC] Varchar(1) DEFAULT '',[Freeze] FLOAT DEFAULT 0,[Mastercode] float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '') "
        Save_Sql_Access_Table(stt, 1)

        ' StdRate, SellRate and BuyRate are kept per MasterCode and srno; Date is bracketed
        ' because it is a reserved word.
        stt = "CREATE TABLE CurrencyConver ([Date] datetime,[MasterCode] Float DEFAULT 0,[srno] float DEFAULT 0,[StdRate] FLOAT DEFAULT 0,[SellRate] FLOAT DEFAULT 0,[BuyRate] FLOAT DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '') "
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE SeriesSideWays ([Code] float DEFAULT 0, [SideWayType] float DEFAULT 0 ,[Srno] float DEFAULT 0 ,[Particular] Varchar(100) DEFAULT '',[Caption] Varchar(100) DEFAULT '' )"
        Save_Sql_Access_Table(stt, 1)

        ' WEF has no default. The Cess, ACess and PriceBaseTax columns are unbracketed floats
        ' defaulting to 0, so a row that sets only the IGST, CGST and SGST rates reads back zero
        ' for all of them.
        stt = "CREATE TABLE TaxCateChangeTax ([MasterCode] Float DEFAULT 0,[SrNo] Float DEFAULT 0,[WEF] Datetime,[IGSTTax] float DEFAULT 0,[CGSTTax] float DEFAULT 0,[SGSTTax] float DEFAULT 0,[TaxType] float DEFAULT 0, CessReq Float DEFAULT 0,CessPer Float DEFAULT 0,CessBasis Float DEFAULT 0,ACessReq Float DEFAULT 0,ACessPer Float DEFAULT 0,ACessBasis Float DEFAULT 0,PriceBaseTaxReq Float DEFAULT 0,PriceBaseTaxBasis Float DEFAULT 0,PriceBaseTaxOperator Float DEFAULT 0, PriceBaseTaxPrice Float DEFAULT 0, PriceBaseTaxIGST Float DEFAULT 0, PriceBaseTaxCGST Float DEFAULT 0,PriceBaseTaxSGST Float DEFAULT 0 ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' Nine Bit flags, Header through Footer, followed by a DefaultValue text and two more Bit
        ' flags, AccFormat and InvFormat, all defaulting to 0.
        stt = "CREATE TABLE PrintCategory ([Title] varchar(100) DEFAULT '', [FieldName] Varchar(100) DEFAULT '',[Header] Bit DEFAULT 0,[SubHeader] Bit DEFAULT 0,[ItemDetails] Bit DEFAULT 0,[SubTotal] Bit DEFAULT 0,[BillSundry] Bit DEFAULT 0,[GrandTotal] Bit DEFAULT 0,[CarryOver] Bit DEFAULT 0,[BroughtDown] Bit DEFAULT 0,[Footer] Bit DEFAULT 0,[DefaultValue] Varchar(100) DEFAULT '',[AccFormat] Bit DEFAULT 0,[InvFormat] Bit DEFAULT 0 )"
        Save_Sql_Access_Table(stt, 1)

        ' StateCode holds exactly two characters at most, while StateName is numeric. AadharNo
        ' allows 25 characters and ITPAN and GSTTIN 20.
        stt = "CREATE TABLE BillSettlement ( [vchcode] float DEFAULT 0,[GSTReport] float DEFAULT 0, [DealerType] Float DEFAULT 0,[PartyName] Varchar(100) DEFAULT '',[Add1] Varchar(100) DEFAULT '',[Add2] Varchar(100) DEFAULT '',[Add3] Varchar(100) DEFAULT '',[Add4] Varchar(100) DEFAULT '',[StateName] float DEFAULT 0,[StateCode] Varchar(2) DEFAULT '',[MobileNo] Varchar(20) DEFAULT '',[EmailID] Varchar(50) DEFAULT '',[ITPAN] Varchar(20) DEFAULT '',[GSTTIN] Varchar(20) DEFAULT '',[AadharNo] Varchar(25) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)


        ' Dated and DueDate have no default. The three Saleman codes each have a matching
        ' EnableSaleman Bit. DC is numeric here, whereas ClosingStockValue stores DC as a
        ' one-character string.
        stt = "CREATE TABLE MasterOpening ([MasterCode] float DEFAULT 0,[Method] Varchar(15) DEFAULT '',[MasterType] float DEFAULT 0,[VchCode] float DEFAULT 0,[RefCode] float DEFAULT 0,[VchType] float DEFAULT 0,[SrNo] float DEFAULT 0,[ItemSrNo] Float DEFAULT 0,[Refno] Varchar(50) DEFAULT '',[Dated] DateTime,[DebitAmt] float DEFAULT 0,[CreditAmount] float DEFAULT 0,[Amount] float DEFAULT 0,[DC] float DEFAULT 0,[DueDate] DateTime,[MultiAmount] float DEFAULT 0,[Narration]  Varchar(100) DEFAULT '' ,[RefGrp] float DEFAULT 0 ,[Saleman1] float DEFAULT 0,[Saleman2] float DEFAULT 0,[Saleman3] float DEFAULT 0 ,[MultiCurSymbol] float DEFAULT 0,[OrginalBillAmt] float DEFAULT 0,[EnableSaleman1] Bit DEFAULT 0,[EnableSaleman2] Bit DEFAULT 0,[EnableSaleman3] Bit DEFAULT 0,[DefCurrAmt] float DEFAULT 0,[CurrCode] float DEFAULT 0,[CurrRate] float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE MasterOpnItem ([SrNo] float DEFAULT 0,[MasterCode1] float DEFAULT 0,[MasterCode2] float DEFAULT 0,[V1] float DEFAULT 0,[V2] float DEFAULT 0,[V3] float DEFAULT 0,[V4] float DEFAULT 0,[BranchCode] float DEFAULT 0,[Rectype] float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)


        ' TargetBin and V1 to V6 are floats. Dated has no default, and both VchType and VchNo are
        ' left unbracketed.
        stt = "CREATE TABLE MasterBinItem ([VchCode] float DEFAULT 0, VchType float DEFAULT 0, VchNo Varchar(50) DEFAULT '',[Dated] datetime,[MasterCode] float DEFAULT 0,[MCSrNo] float DEFAULT 0,[SrNo] float DEFAULT 0,[MasterCode1] float DEFAULT 0,[MasterCode2] float DEFAULT 0,[TargetBin] float DEFAULT 0,[V1] float DEFAULT 0,[V2] float DEFAULT 0,[V3] float DEFAULT 0,[V4] float DEFAULT 0,[V5] float DEFAULT 0,[V6] float DEFAULT 0,[BranchCode] float DEFAULT 0,[Rectype] float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' The TDS table keeps cess and SHE cess columns that the TCS table below lacks. Several
        ' shared fields are spelled differently between the two: DateOfCr versus DateOfCredit,
        ' ChalanNo versus ChallanNo, Quater versus Quarter. RefNo and Reason allow 80 characters
        ' here against 25 and 20 in TCS.
        stt = "CREATE TABLE TDS ([Method] float DEFAULT 0,[RefNo] varchar(80) DEFAULT '',[RefCode] float DEFAULT 0,[SrNo] float DEFAULT 0,[VchCode] float DEFAULT 0,[VchType] float DEFAULT 0,[MasterCode1] float DEFAULT 0,[Mastercode2] float DEFAULT 0,[EntryDate] datetime,[DateOfCr] datetime,[VchAmt] float DEFAULT 0,[TDSRate] float DEFAULT 0,[TDSAmt] float DEFAULT 0,[SurRate] float DEFAULT 0,[SurAmt] float DEFAULT 0,[CessRate] float DEFAULT 0,[CessAmt] float DEFAULT 0,[SHECessRate] float DEFAULT 0,[SHECessAmt] float DEFAULT 0,[Interest] float DEFAULT 0,[OtherAmt] float DEFAULT 0,[LowerRate] Bit DEFAULT 0,[Reason] varchar(80) DEFAULT '',[CertificateNo] varchar(80) DEFAULT '',[ChalanNo] varchar(80) DEFAULT '',[ChequeNo] varchar(80) DEFAULT '',[ChequeDate] datetime,[Quater] float DEFAULT 0,[Rectype] float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE  WorkOrderMultiBom  ([VchCode] Float DEFAULT 0,[Srno] Float DEFAULT 0,[ItemCode] Float DEFAULT 0,[ProcessBomCode] Float DEFAULT 0,[UnitCode] Float DEFAULT 0,[Qty] Float DEFAULT 0,[QtyAlt] Float DEFAULT 0,[QtySub] Float DEFAULT 0,[TrackingID] Varchar(40)  DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' Has no NepaliDate or NepaliFY columns, unlike TDS above. It adds CategoryCode,
        ' SubCategoryCode and a 255-character BSRCode.
        stt = "CREATE TABLE TCS ([Method] float DEFAULT 0,[RefNo] Varchar (25) DEFAULT '' ,[RefCode] float DEFAULT 0,[SrNo] float DEFAULT 0, [VchCode] float DEFAULT 0,[VchType] float DEFAULT 0,[MasterCode1] float DEFAULT 0,[MasterCode2] float DEFAULT 0,[EntryDate] datetime ,[DateOfCredit] datetime,[VchAmt] float DEFAULT 0 ,[TCSRate] float DEFAULT 0,[TCSAmt] float DEFAULT 0 ,[SurchargeRate] float DEFAULT 0 ,[SurchargeAmt] float DEFAULT 0 ,[Interest] float DEFAULT 0,[OtherAmt] float DEFAULT 0,[LowerRate] Bit DEFAULT 0 ,[Reason] varchar(20) DEFAULT '' ,[ChallanNo] varchar(20)  DEFAULT '',[ChequeNo] varchar(20) DEFAULT '' ,[ChequeDate] datetime,[Quarter] float DEFAULT 0,[RecType] float DEFAULT 0 ,[CategoryCode] varchar(20)  DEFAULT '', [SubCategoryCode] varchar(20) DEFAULT '' , [BSRCode] varchar (255) DEFAULT '' )"
        Save_Sql_Access_Table(stt, 1)

        ' EntryDate is text of up to 100 characters, while EntryDate1 is a real datetime with no
        ' default.
        stt = "CREATE TABLE CheckList ([Type] float DEFAULT 0,[TranMastType] float DEFAULT 0,[Vchcode] float DEFAULT 0,[Vchno] Varchar (50) DEFAULT '',[Method] float DEFAULT 0,[VchDate] datetime,[EntryDate] Varchar (100) DEFAULT '',[UserName] varchar(50) DEFAULT '',[ComputerName] varchar(250) DEFAULT '',[VchAmount] float DEFAULT 0,EntryDate1 datetime,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' The Track flags are Bit and the remaining columns are floats, all defaulting to 0.
        ' MasterBatch on the next statement repeats five of these names without any DEFAULT.
        stt = "CREATE TABLE MasterSerialNumer (ItemCode float DEFAULT 0, ItemSerialType float DEFAULT 0 , startingNumber float DEFAULT 0,RenumberFrequency float DEFAULT 0, structureName float DEFAULT 0, PurchaseMonth float DEFAULT 0,SaleMonth float DEFAULT 0,InstallationMonth float DEFAULT 0, TrackPurchase Bit DEFAULT 0, TrackSale Bit DEFAULT 0,TrackInstallation Bit DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)

        ' None of the five float columns carries a DEFAULT, so an omitted value stays NULL rather
        ' than 0. That differs from the matching columns in MasterSerialNumer.
        stt = "CREATE TABLE MasterBatch (ItemCode float, ItemBatchType float , startingNumber float,RenumberFrequency float, structureName float)"
        Save_Sql_Access_Table(stt, 1)

        ' BatchStructure on the next statement uses exactly this column list. PadChr holds one
        ' character, and Alignment allows ten.
        stt = "CREATE TABLE SerialNumerStructure (ItemCode float DEFAULT 0,Srno float DEFAULT 0, Component Varchar(50) DEFAULT '' , ChrWidth float DEFAULT 0,PadChr Varchar(1) DEFAULT '', Alignment Varchar(10) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE BatchStructure (ItemCode float DEFAULT 0,Srno float DEFAULT 0, Component Varchar(50) DEFAULT '' , ChrWidth float DEFAULT 0,PadChr Varchar(1) DEFAULT '', Alignment Varchar(10) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' Differs from VchItemSerialNumer below by the extra MainPrice, AltPrice, SubPrice, v5 and
        ' Supplier columns. Copying rows from the Vch table into this one leaves those five at
        ' their defaults.
        stt = "CREATE TABLE ItemSerialNumer (VchCode float DEFAULT 0, VchType float DEFAULT 0, VchNo Varchar(50) DEFAULT '',VchItemSN float DEFAULT 0 ,[Dated] datetime , ItemCode float DEFAULT 0,MCCode float DEFAULT 0,BinCode float DEFAULT 0, GridSN float DEFAULT 0, SerialNo Varchar(50) DEFAULT '', AutoSrNo float DEFAULT 0, MonthVal float DEFAULT 0,WarrantyMonth float DEFAULT 0, MainQty float DEFAULT 0 ,MainPrice Float DEFAULT 0 , AltQty float DEFAULT 0,AltPrice Float DEFAULT 0  ,SubQty float DEFAULT 0,SubPrice float DEFAULT 0, MRP float DEFAULT 0, SalePrice1 float DEFAULT 0, SalePrice2 float DEFAULT 0,SalePrice3 float DEFAULT 0, Des1 Varchar(50) DEFAULT '', Des2 Varchar(50) DEFAULT '', Des3 Varchar(50) DEFAULT '', Des4 Varchar(50) DEFAULT '', Des5 Varchar(50) DEFAULT '', Des6 Varchar(50) DEFAULT '', Des7 Varchar(50) DEFAULT '', Des8 Varchar(50) DEFAULT '', Des9 Varchar(50) DEFAULT '', Des10 Varchar(50) DEFAULT '', Des11 Varchar(50) DEFAULT '', Des12 Varchar(50) DEFAULT '', Des13 Varchar(50) DEFAULT '', Des14 Varchar(50) DEFAULT '', Des15 Varchar(50) DEFAULT '', Des16 Varchar(50) DEFAULT '', Des17 Varchar(50) DEFAULT '', Des18 Varchar(50) DEFAULT '', Des19 Varchar(50) DEFAULT '', Des20 Varchar(50) DEFAULT '', V1 float DEFAULT 0, V2 float DEFAULT 0, V3 float DEFAULT 0, v4 float DEFAULT 0, v5 float DEFAULT 0,[Supplier] float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE VchItemSerialNumer (VchCode float DEFAULT 0, VchType float DEFAULT 0, VchNo Varchar(50) DEFAULT '',VchItemSN float DEFAULT 0 ,[Dated] datetime , ItemCode float DEFAULT 0,MCCode float DEFAULT 0,BinCode float DEFAULT 0, GridSN float DEFAULT 0, SerialNo Varchar(50) DEFAULT '', AutoSrNo float DEFAULT 0, MonthVal float DEFAULT 0,WarrantyMonth float DEFAULT 0, MainQty float DEFAULT 0, AltQty float DEFAULT 0 ,SubQty float DEFAULT 0, MRP float DEFAULT 0, SalePrice1 float DEFAULT 0, SalePrice2 float DEFAULT 0,SalePrice3 float DEFAULT 0, Des1 Varchar(50) DEFAULT '', Des2 Varchar(50) DEFAULT '', Des3 Varchar(50) DEFAULT '', Des4 Varchar(50) DEFAULT '', Des5 Varchar(50) DEFAULT '', Des6 Varchar(50) DEFAULT '', Des7 Varchar(50) DEFAULT '', Des8 Varchar(50) DEFAULT '', Des9 Varchar(50) DEFAULT '', Des10 Varchar(50) DEFAULT '', Des11 Varchar(50) DEFAULT '', Des12 Varchar(50) DEFAULT '', Des13 Varchar(50) DEFAULT '', Des14 Varchar(50) DEFAULT '', Des15 Varchar(50) DEFAULT '', Des16 Varchar(50) DEFAULT '', Des17 Varchar(50) DEFAULT '', Des18 Varchar(50) DEFAULT '', Des19 Varchar(50) DEFAULT '', Des20 Varchar(50) DEFAULT '', V1 float DEFAULT 0, V2 float DEFAULT 0, V3 float DEFAULT 0, v4 float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' Four-column working table keyed by SerialNo, GridSN, ItemCode and ItemGrdSrno; every
        ' column has a default.
        stt = "CREATE TABLE TmpCheckItemSerialNumer ( SerialNo Varchar(50) DEFAULT '', GridSN float DEFAULT 0, ItemCode float DEFAULT 0, ItemGrdSrno float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)


        ' Stores three units with their conversion factors (ConFAU, ConFSU and their types) and
        ' three list prices. LotUID is text.
        stt = "CREATE TABLE MasterBundle (VchCode float DEFAULT 0, VchType float DEFAULT 0, VchNo Varchar(50) DEFAULT '',VchItemSrno float DEFAULT 0,GridSN float DEFAULT 0 ,[Dated] datetime , ItemCode float DEFAULT 0,MCCode float DEFAULT 0,BinCode float DEFAULT 0, SrNo float DEFAULT 0,GridItemCode float DEFAULT 0,GrdTag_MRP float DEFAULT 0, MainQty float DEFAULT 0, AltQty float DEFAULT 0 ,SubQty float DEFAULT 0, MainUnit float DEFAULT 0, AltUnit float DEFAULT 0, SubUnit float DEFAULT 0, MainPrice float DEFAULT 0,AltPrice float DEFAULT 0,SubPrice float DEFAULT 0, ConFAU float DEFAULT 0, ConFSU float DEFAULT 0, ConFTypeAU float DEFAULT 0, ConFTypeSU float DEFAULT 0, ListPriceMU float DEFAULT 0, ListPriceAU float DEFAULT 0, ListPriceSU float DEFAULT 0 , Discount float DEFAULT 0 , Markup float DEFAULT 0 , LotUID Varchar(50)  DEFAULT '', NotionalPer float DEFAULT 0 , NotionalAmt float DEFAULT 0 , GrdTag_GrdPrice float DEFAULT 0 , GrdTag_GrdAmount float DEFAULT 0 , v1 float DEFAULT 0, V2 float DEFAULT 0, V3 float DEFAULT 0,  GrdTag_Narration Varchar(50) DEFAULT '',[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' HSNCode has no DEFAULT, unlike the other text columns here, so it reads NULL until set.
        ' Alias is bracketed; Name is not.
        stt = "CREATE TABLE PreDefineParameter (MasterCode float DEFAULT 0, ParameterSrno float DEFAULT 0, ItemGrpCode float DEFAULT 0,Name Varchar(50) DEFAULT '' ,[Alias] Varchar(50) DEFAULT '' , SpcAltConFac Bit DEFAULT 0,AltConFac float DEFAULT 0, SpcSubConFac Bit DEFAULT 0, SubConFac float DEFAULT 0,[HSNCode] Varchar(50))"
        Save_Sql_Access_Table(stt, 1)

        ' P1 to P5 are text, V1 to V15 are floats and B1 to B15 are Bit, all written out
        ' literally.
        stt = "CREATE TABLE ParameterConfig (ItemGrpCode float DEFAULT 0, NumberOfParameter float DEFAULT 0, P1 Varchar(50) DEFAULT '', P2 Varchar(50) DEFAULT '', P3 Varchar(50) DEFAULT '', P4 Varchar(50) DEFAULT '', P5 Varchar(50) DEFAULT '' ,V1 float DEFAULT 0,V2 float DEFAULT 0,V3 float DEFAULT 0,V4 float DEFAULT 0,V5 float DEFAULT 0 ,V6 float DEFAULT 0,V7 float DEFAULT 0,V8 float DEFAULT 0,V9 float DEFAULT 0,V10 float DEFAULT 0,V11 float DEFAULT 0,V12 float DEFAULT 0,V13 float DEFAULT 0,V14 float DEFAULT 0,V15 float DEFAULT 0,B1 Bit DEFAULT 0,B2 Bit DEFAULT 0,B3 Bit DEFAULT 0,B4 Bit DEFAULT 0,B5 Bit DEFAULT 0,B6 Bit DEFAULT 0,B7 Bit DEFAULT 0,B8 Bit DEFAULT 0,B9 Bit DEFAULT 0,B10 Bit DEFAULT 0,B11 Bit DEFAULT 0,B12 Bit DEFAULT 0,B13 Bit DEFAULT 0,B14 Bit DEFAULT 0,B15 Bit DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)


        ' Same columns as VchBatchDetails below plus a trailing AutoNo float. ExpDated, MfgDated
        ' and Dated have no defaults.
        stt = "CREATE TABLE BatchDetails (Vchcode float DEFAULT 0, Vchtype float DEFAULT 0, Method Varchar(30) DEFAULT '',VchNo Varchar(30) DEFAULT '', Dated  Datetime , ExpDated  Datetime, MfgDated Datetime , BatchNo Varchar(30) DEFAULT '',MasterCode1 float DEFAULT 0,MasterCode2 float DEFAULT 0,BinCode float DEFAULT 0,ItemSrno float DEFAULT 0,Srno float DEFAULT 0, MainQty float DEFAULT 0,MainPrice float DEFAULT 0,AltQty float DEFAULT 0,AltPrice float DEFAULT 0,SubQty float DEFAULT 0,SubPrice float DEFAULT 0,MRP float DEFAULT 0, SalePrice1 float DEFAULT 0, SalePrice2 float DEFAULT 0, SalePrice3 float DEFAULT 0, Narration Varchar(30) DEFAULT '', DrugLic1  Varchar(30) DEFAULT '', DrugLic2  Varchar(30) DEFAULT '',ManufactureName float DEFAULT 0,SupplierName Float DEFAULT 0 , Desc1  Varchar(50) DEFAULT '', Desc2  Varchar(50) DEFAULT '', Desc3  Varchar(50) DEFAULT '', Desc4  Varchar(50) DEFAULT '', Desc5  Varchar(50) DEFAULT '', Desc6  Varchar(50) DEFAULT '', Desc7  Varchar(50) DEFAULT '', Desc8  Varchar(50) DEFAULT '', Desc9  Varchar(50) DEFAULT '', Desc10  Varchar(50) DEFAULT '', Desc11  Varchar(50) DEFAULT '', Desc12  Varchar(50) DEFAULT '', Desc13  Varchar(50) DEFAULT '', Desc14  Varchar(50) DEFAULT '', Desc15  Varchar(50) DEFAULT '', Desc16  Varchar(50) DEFAULT '', Desc17  Varchar(50) DEFAULT '', Desc18  Varchar(50) DEFAULT '', Desc19  Varchar(50) DEFAULT '', Desc20  Varchar(50) DEFAULT '' ,V1 float DEFAULT 0,V2 float DEFAULT 0,V3 float DEFAULT 0,V4 float DEFAULT 0,V5 float DEFAULT 0,ListPrice float DEFAULT 0,Discount float DEFAULT 0,Markup float DEFAULT 0,GrdPrice float DEFAULT 0,GrdAmount float DEFAULT 0 ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '' ,AutoNo float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE BlendMaster (Code float DEFAULT 0, Type float DEFAULT 0, Name Varchar(50) DEFAULT '',Alias Varchar(50) DEFAULT '',V1 float DEFAULT 0,V2 float DEFAULT 0,V3 float DEFAULT 0,V4 float DEFAULT 0,V5 float DEFAULT 0,V6 float DEFAULT 0,V7 float DEFAULT 0,V8 float DEFAULT 0,V9 float DEFAULT 0,V10 float DEFAULT 0, T1 Varchar(50) DEFAULT '', T2 Varchar(50) DEFAULT '', T3 Varchar(50) DEFAULT '', T4 Varchar(50) DEFAULT '', T5 Varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)


        stt = "CREATE TABLE VchBatchDetails (Vchcode float DEFAULT 0, Vchtype float DEFAULT 0, Method Varchar(30) DEFAULT '',VchNo Varchar(30) DEFAULT '', Dated  Datetime , ExpDated  Datetime, MfgDated Datetime , BatchNo Varchar(30) DEFAULT '',MasterCode1 float DEFAULT 0,MasterCode2 float DEFAULT 0,BinCode float DEFAULT 0,ItemSrno float DEFAULT 0,Srno float DEFAULT 0, MainQty float DEFAULT 0,MainPrice float DEFAULT 0,AltQty float DEFAULT 0,AltPrice float DEFAULT 0,SubQty float DEFAULT 0,SubPrice float DEFAULT 0,MRP float DEFAULT 0, SalePrice1 float DEFAULT 0, SalePrice2 float DEFAULT 0, SalePrice3 float DEFAULT 0, Narration Varchar(30) DEFAULT '', DrugLic1  Varchar(30) DEFAULT '', DrugLic2  Varchar(30) DEFAULT '',ManufactureName float DEFAULT 0,SupplierName Float DEFAULT 0 , Desc1  Varchar(50) DEFAULT '', Desc2  Varchar(50) DEFAULT '', Desc3  Varchar(50) DEFAULT '', Desc4  Varchar(50) DEFAULT '', Desc5  Varchar(50) DEFAULT '', Desc6  Varchar(50) DEFAULT '', Desc7  Varchar(50) DEFAULT '', Desc8  Varchar(50) DEFAULT '', Desc9  Varchar(50) DEFAULT '', Desc10  Varchar(50) DEFAULT '', Desc11  Varchar(50) DEFAULT '', Desc12  Varchar(50) DEFAULT '', Desc13  Varchar(50) DEFAULT '', Desc14  Varchar(50) DEFAULT '', Desc15  Varchar(50) DEFAULT '', Desc16  Varchar(50) DEFAULT '', Desc17  Varchar(50) DEFAULT '', Desc18  Varchar(50) DEFAULT '', Desc19  Varchar(50) DEFAULT '', Desc20  Varchar(50) DEFAULT '' ,V1 float DEFAULT 0,V2 float DEFAULT 0,V3 float DEFAULT 0,V4 float DEFAULT 0,V5 float DEFAULT 0,ListPrice float DEFAULT 0,Discount float DEFAULT 0,Markup float DEFAULT 0,GrdPrice float DEFAULT 0,GrdAmount float DEFAULT 0 ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '' )"
        Save_Sql_Access_Table(stt, 1)

        ' Differs from VchItemParameterDetails below only by a TrackingID column placed before
        ' NepaliDate; both end with HSNNo.
        stt = "CREATE TABLE ItemParameterDetails (Vchcode float DEFAULT 0, Vchtype float DEFAULT 0,Rectype float DEFAULT 0,AdjRecType float DEFAULT 0,VchNo Varchar(30) DEFAULT '',VchDate Datetime , Dated  Datetime , ItemCode float DEFAULT 0 , MasterCode1 float DEFAULT 0,MasterCode2 float DEFAULT 0 ,BinCode float DEFAULT 0,ItemSrno float DEFAULT 0,Srno float DEFAULT 0, MainQty float DEFAULT 0,MainPrice float DEFAULT 0,AltQty float DEFAULT 0,AltPrice float DEFAULT 0,SubQty float DEFAULT 0,SubPrice float DEFAULT 0,MRP float DEFAULT 0, SalePrice1 float DEFAULT 0, SalePrice2 float DEFAULT 0, SalePrice3 float DEFAULT 0, Narration Varchar(30) DEFAULT '', Para1  Varchar(30) DEFAULT '',  Para2  Varchar(30) DEFAULT '', Para3  Varchar(30) DEFAULT '', Para4  Varchar(30)  DEFAULT '' , Para5  Varchar(30) DEFAULT '', ListPrice  float DEFAULT 0, Discount  Float DEFAULT 0, Markup  Float DEFAULT 0, Amount float DEFAULT 0, BCN  Varchar(50) DEFAULT '', AutoBCN float DEFAULT 0 , LotNo Varchar(50) DEFAULT '' , Supplier float DEFAULT 0,V1 float DEFAULT 0,V2 float DEFAULT 0,V3 float DEFAULT 0,V4 float DEFAULT 0,V5 float DEFAULT 0, ExpDated  Datetime, MfgDated Datetime , BatchNo Varchar(30) DEFAULT '',[ProcessCode] float DEFAULT 0  ,[WorkingArea] float DEFAULT 0 ,[ModeType] float DEFAULT 0 ,[TargetMC] float DEFAULT 0 ,[TargetBin] float DEFAULT 0, [TrackingID] Varchar(50) DEFAULT '',[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '',HSNNo Varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE FGParameterDetails (Vchcode float DEFAULT 0,Vchtype float DEFAULT 0,ItemCode float DEFAULT 0 ,ItemSrno float DEFAULT 0,Srno float DEFAULT 0,MainQty float DEFAULT 0,AltQty float DEFAULT 0,SubQty float DEFAULT 0,MRP float DEFAULT 0,SalePrice1 float DEFAULT 0, SalePrice2 float DEFAULT 0,SalePrice3 float DEFAULT 0,Narration Varchar(30) DEFAULT '',Para1  Varchar(30) DEFAULT '',Para2  Varchar(30) DEFAULT '',Para3  Varchar(30) DEFAULT '',Para4  Varchar(30)  DEFAULT '' ,Para5  Varchar(30) DEFAULT '',TrackingID  Varchar(50) DEFAULT '',LotNo Varchar(50) DEFAULT '' , Supplier float DEFAULT 0, AutoNo float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE VchItemParameterDetails (Vchcode float DEFAULT 0, Vchtype float DEFAULT 0,Rectype float DEFAULT 0,AdjRecType float DEFAULT 0,VchNo Varchar(30) DEFAULT '',VchDate Datetime , Dated  Datetime , ItemCode float DEFAULT 0 , MasterCode1 float DEFAULT 0,MasterCode2 float DEFAULT 0 ,BinCode float DEFAULT 0,ItemSrno float DEFAULT 0,Srno float DEFAULT 0, MainQty float DEFAULT 0,MainPrice float DEFAULT 0,AltQty float DEFAULT 0,AltPrice float DEFAULT 0,SubQty float DEFAULT 0,SubPrice float DEFAULT 0,MRP float DEFAULT 0, SalePrice1 float DEFAULT 0, SalePrice2 float DEFAULT 0, SalePrice3 float DEFAULT 0, Narration Varchar(30) DEFAULT '', Para1  Varchar(30) DEFAULT '',  Para2  Varchar(30) DEFAULT '', Para3  Varchar(30) DEFAULT '', Para4  Varchar(30) DEFAULT ''  , Para5  Varchar(30) DEFAULT '', ListPrice  float DEFAULT 0, Discount  Float DEFAULT 0, Markup  Float DEFAULT 0, Amount float DEFAULT 0, BCN  Varchar(50) DEFAULT '', AutoBCN float DEFAULT 0 , LotNo Varchar(50)  DEFAULT '', Supplier float DEFAULT 0,V1 float DEFAULT 0,V2 float DEFAULT 0,V3 float DEFAULT 0,V4 float DEFAULT 0,V5 float DEFAULT 0, ExpDated  Datetime, MfgDated Datetime , BatchNo Varchar(30) DEFAULT '',[ProcessCode] float DEFAULT 0  ,[WorkingArea] float DEFAULT 0 ,[ModeType] float DEFAULT 0,[TargetMC] float DEFAULT 0 ,[TargetBin] float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '',HSNNo Varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' Omits AdjRecType, the ProcessCode-to-TargetBin group and HSNNo found in
        ' VchItemParameterDetails, and adds a LotGridSrno float.
        stt = "CREATE TABLE VchBundleParameterDetails (Vchcode float DEFAULT 0, Vchtype float DEFAULT 0,Rectype float DEFAULT 0,VchNo Varchar(30) DEFAULT '',VchDate Datetime , Dated  Datetime , ItemCode float DEFAULT 0 , MasterCode1 float DEFAULT 0,MasterCode2 float DEFAULT 0 ,BinCode float DEFAULT 0,ItemSrno float DEFAULT 0,Srno float DEFAULT 0, MainQty float DEFAULT 0,MainPrice float DEFAULT 0,AltQty float DEFAULT 0,AltPrice float DEFAULT 0,SubQty float DEFAULT 0,SubPrice float DEFAULT 0,MRP float DEFAULT 0, SalePrice1 float DEFAULT 0, SalePrice2 float DEFAULT 0, SalePrice3 float DEFAULT 0, Narration Varchar(30) DEFAULT '', Para1  Varchar(30) DEFAULT '',  Para2  Varchar(30) DEFAULT '', Para3  Varchar(30) DEFAULT '', Para4  Varchar(30) DEFAULT ''  , Para5  Varchar(30) DEFAULT '', ListPrice  float DEFAULT 0, Discount  Float DEFAULT 0, Markup  Float DEFAULT 0, Amount float DEFAULT 0, BCN  Varchar(50) DEFAULT '', AutoBCN float DEFAULT 0 , LotNo Varchar(50) DEFAULT '' , Supplier float DEFAULT 0,V1 float DEFAULT 0,V2 float DEFAULT 0,V3 float DEFAULT 0,V4 float DEFAULT 0,V5 float DEFAULT 0, ExpDated  Datetime, MfgDated Datetime , BatchNo Varchar(30) DEFAULT '', LotGridSrno float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' V1 to V20 are floats. JobID, TrackingID and OpnJobID are text. EnableParaBom is a Bit,
        ' and Para1 to Para5 hold up to 30 characters each.
        stt = "CREATE TABLE VchJobDetails ([RefCode] float DEFAULT 0,[VchCode] float DEFAULT 0,VchType float DEFAULT 0, VchNo Varchar(50) DEFAULT '',[Dated] datetime,[DueDated] datetime,[ProcessID] float DEFAULT 0,[MasterCode] float DEFAULT 0,[ItemSrNo] float DEFAULT 0 ,[Method] float DEFAULT 0, [JobID] Varchar(50) DEFAULT '',[SrNo] float DEFAULT 0,[MasterCode1] float DEFAULT 0,[MasterCode2] float DEFAULT 0,[MasterCode3] float DEFAULT 0,[V1] float DEFAULT 0,[V2] float DEFAULT 0,[V3] float DEFAULT 0,[V4] float DEFAULT 0,[V5] float DEFAULT 0,[V6] float DEFAULT 0,[V7] float DEFAULT 0,[V8] float DEFAULT 0,[V9] float DEFAULT 0,[V10] float DEFAULT 0,[V11] float DEFAULT 0,[V12] float DEFAULT 0,[V13] float DEFAULT 0,[V14] float DEFAULT 0,[V15] float DEFAULT 0,[V16] float DEFAULT 0,[V17] float DEFAULT 0,[V18] float DEFAULT 0,[V19] float DEFAULT 0,[V20] float DEFAULT 0, Remarks Varchar(80) DEFAULT '', RecType float DEFAULT 0, EnableParaBom Bit DEFAULT 0,Para1 Varchar(30) DEFAULT '',Para2 Varchar(30) DEFAULT '',Para3 Varchar(30) DEFAULT '',Para4 Varchar(30) DEFAULT '',Para5 Varchar(30) DEFAULT '',[GridSrNo] float DEFAULT 0,TrackingID varchar(50) DEFAULT '' ,OpnJobID varchar(50) DEFAULT '',[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' V4 and V5 are the only floats in this table without DEFAULT 0, so they read NULL when
        ' omitted. VchItemMRPWiseDetails below lacks the three price columns, V4, V5 and the
        ' Nepali pair.
        stt = "CREATE TABLE ItemMRPWiseDetails (Vchcode float DEFAULT 0, Vchtype float DEFAULT 0,Rectype float DEFAULT 0,VchNo Varchar(30) DEFAULT '',VchDate Datetime , Dated  Datetime , ItemCode float DEFAULT 0 , MasterCode1 float DEFAULT 0,BinCode float DEFAULT 0,ItemSrno float DEFAULT 0,Srno float DEFAULT 0, MainQty float DEFAULT 0, MainPrice float DEFAULT 0,AltQty float DEFAULT 0, AltPrice float DEFAULT 0,SubQty float DEFAULT 0, SubPrice float DEFAULT 0,MRP float DEFAULT 0, SalePrice1 float DEFAULT 0, SalePrice2 float DEFAULT 0, SalePrice3 float DEFAULT 0 , V1 float DEFAULT 0 ,V2 float DEFAULT 0 , V3 float DEFAULT 0, V4 float, V5 float,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE VchItemMRPWiseDetails (Vchcode float DEFAULT 0, Vchtype float DEFAULT 0,Rectype float DEFAULT 0,VchNo Varchar(30) DEFAULT '',VchDate Datetime , Dated  Datetime , ItemCode float DEFAULT 0 , MasterCode1 float DEFAULT 0,BinCode float DEFAULT 0,ItemSrno float DEFAULT 0,Srno float DEFAULT 0, MainQty float DEFAULT 0,AltQty float DEFAULT 0,SubQty float DEFAULT 0,MRP float DEFAULT 0, SalePrice1 float DEFAULT 0, SalePrice2 float DEFAULT 0, SalePrice3 float DEFAULT 0 , V1 float DEFAULT 0 ,V2 float DEFAULT 0 , V3 float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)


        stt = "CREATE TABLE MasterProcess ([MasterCode] float DEFAULT 0,[SNo] float DEFAULT 0,[ProcessCode] float DEFAULT 0)  "
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE MasterCategory ([MasterCode] float DEFAULT 0,[SNo] float DEFAULT 0,[CateCode] float DEFAULT 0)  "
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE BundleUID (Vchcode float DEFAULT 0, Vchtype float DEFAULT 0, Method Varchar(30) DEFAULT '',VchNo Varchar(30) DEFAULT '', Dated  Datetime ,MasterCode1 float DEFAULT 0,MasterCode2 float DEFAULT 0,BinCode float DEFAULT 0,ItemSrno float DEFAULT 0,Srno float DEFAULT 0, MainQty float DEFAULT 0,AltQty float DEFAULT 0,SubQty float DEFAULT 0,MRP float DEFAULT 0, SalePrice1 float DEFAULT 0, SalePrice2 float DEFAULT 0, SalePrice3 float DEFAULT 0, Narration Varchar(30) DEFAULT '', LotUID  Varchar(30) DEFAULT '', LotAutoNo  float DEFAULT 0 ,ConFAU float DEFAULT 0 ,ConFSU float DEFAULT 0,ConFTypeAU float DEFAULT 0 ,ConFTypeSU float DEFAULT 0,ListPriceMU float DEFAULT 0, ListPriceAU float DEFAULT 0,ListPriceSU float DEFAULT 0,AmountMU float DEFAULT 0, AmountAU float DEFAULT 0,AmountSU float DEFAULT 0 ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE VchMasterCaption (Vchtype float DEFAULT 0, MasterType float DEFAULT 0,SrNo float DEFAULT 0, DefaultName Varchar(80) DEFAULT '',B1 float DEFAULT 0,FullName Varchar(80) DEFAULT '', ShortName Varchar(80) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE ConfigDescription (ConfigDesType float DEFAULT 0,Srno float DEFAULT 0 ,Caption Varchar(50) DEFAULT '', DesType float DEFAULT 0 ,DecimalPlaces Float DEFAULT 0 ,MaintainDatabase Bit DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)

        ' MC1 is Text. BlockVchType allows 255 characters, and BlockMaster and DeactivateMaster
        ' are floats, not bits.
        stt = "CREATE TABLE MasterHelp ([Mastercode] float DEFAULT 0,[Mastertype] float DEFAULT 0,[MC1] Text DEFAULT '',[BlockMaster] float DEFAULT 0,[BlockNotes] Varchar(255) DEFAULT '',[BlockVchType] Varchar(255) DEFAULT '',[DeactivateMaster] float DEFAULT 0,[DeactivateNotes] Varchar(255) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' V1 to V10 are floats and T1 to T10 are Text, all with defaults; Dated has none.
        stt = "CREATE TABLE MasterVchApproval ([Code] float DEFAULT 0,[Dated] datetime,[V1] float DEFAULT 0,[V2] float DEFAULT 0,[V3] float DEFAULT 0,[V4] float DEFAULT 0,[V5] float DEFAULT 0,[V6] float DEFAULT 0,[V7] float DEFAULT 0,[V8] float DEFAULT 0,[V9] float DEFAULT 0,[V10] float DEFAULT 0,[T1] Text DEFAULT '',[T2] Text DEFAULT '',[T3] Text DEFAULT '',[T4] Text DEFAULT '',[T5] Text DEFAULT '',[T6] Text DEFAULT '',[T7] Text DEFAULT '',[T8] Text DEFAULT '',[T9] Text DEFAULT '',[T10] Text DEFAULT '',[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE ProcessBomParameter (Mastercode float DEFAULT 0,GridSrNo float DEFAULT 0,ProcessCode float DEFAULT 0,ItemCode float DEFAULT 0,MCCode float DEFAULT 0,BinCode float DEFAULT 0,SrNo float DEFAULT 0,P1 Varchar(50) DEFAULT '', P2 Varchar(50) DEFAULT '', P3 Varchar(50) DEFAULT '', P4 Varchar(50) DEFAULT '', P5 Varchar(50) DEFAULT '' ,V1 float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE WorkOrderProcessParameter (Vchcode float DEFAULT 0 ,Mastercode float DEFAULT 0,GridSrNo float DEFAULT 0,ProcessCode float DEFAULT 0,ItemCode float DEFAULT 0,MCCode float DEFAULT 0,BinCode float DEFAULT 0,SrNo float DEFAULT 0,P1 Varchar(50) DEFAULT '', P2 Varchar(50) DEFAULT '', P3 Varchar(50) DEFAULT '', P4 Varchar(50) DEFAULT '', P5 Varchar(50) DEFAULT '' ,V1 float DEFAULT 0,V2 float DEFAULT 0,LotNo  Varchar(50) DEFAULT '',TrackingID varchar(50) DEFAULT '' )"
        Save_Sql_Access_Table(stt, 1)


        ' Five numeric D slots and five 20-character C slots keyed by FCode. atEvents and RepRcd
        ' below follow the same D/C naming with different counts and widths.
        stt = "Create Table atComposite ( [FCode] Float DEFAULT 0,[D1] Float DEFAULT 0,[D2] Float DEFAULT 0,[D3] Float DEFAULT 0,[D4] Float DEFAULT 0,[D5] Float DEFAULT 0,[C1] Varchar(20) DEFAULT '',[C2] Varchar(20) DEFAULT '',[C3] Varchar(20) DEFAULT '',[C4] Varchar(20) DEFAULT '',[C5] Varchar(20) DEFAULT '' )"
        Save_Sql_Access_Table(stt, 1)

        stt = "Create Table atEvents ([EventID] Float DEFAULT 0,[Name] Varchar(80) DEFAULT '',[Date1] datetime,[Date2] datetime,[Date3] datetime,[D1] Float DEFAULT 0,[D2] Float DEFAULT 0,[C1] Varchar(10) DEFAULT '',[C2] Varchar(10) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        stt = "Create Table RepRcd ( [RepID] Varchar(255) DEFAULT '',[RecType] Float DEFAULT 0,[SrNo] Float DEFAULT 0,[D1] Float DEFAULT 0,[D2] Float DEFAULT 0,[D3] Float DEFAULT 0,[D4] Float DEFAULT 0,[D5] Float DEFAULT 0,[C1] Varchar(80) DEFAULT '' ,[C2] Varchar(80) DEFAULT '',[C3] Varchar(80) DEFAULT '',[C4] Varchar(80) DEFAULT '',[C5] Varchar(80) DEFAULT '',[C6] Varchar(80) DEFAULT '',[C7] Varchar(80) DEFAULT '',[C8] Varchar(80) DEFAULT '',[C9] Varchar(80) DEFAULT '',[C10] Varchar(80) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' Transport metadata keyed by Vchcode. EWayBillDate, EInvAckDate and Dated have no
        ' default. EInvIRN allows 70 characters here, while VchEwayEInvoice below allows 100 for
        ' the same name.
        stt = "CREATE TABLE VchTransport ([Vchcode] float DEFAULT 0 ,[VchType] float DEFAULT 0,[VchNo] varchar(40) DEFAULT '',Transport varchar(40) DEFAULT '',TransportCode float DEFAULT 0,TransportID varchar(40) DEFAULT '',GRNo varchar(40) DEFAULT '',Station varchar(40) DEFAULT '',Dated datetime,Vechile varchar(40) DEFAULT '',PinNo varchar(40) DEFAULT '',EwayRequire Bit DEFAULT 0,EwayInvRequire Bit DEFAULT 0,GenEWayEInv Bit DEFAULT 0,DisInKm float DEFAULT 0,ModeTransport varchar(40) DEFAULT '',SubWayType float DEFAULT 0,TransactionType float DEFAULT 0,DispatchReq Bit DEFAULT 0,T1 varchar(40) DEFAULT '',T2 varchar(40) DEFAULT '',T3 varchar(40) DEFAULT '',T4 varchar(40) DEFAULT '',T5 varchar(40) DEFAULT '',T6 varchar(40) DEFAULT '',T7 varchar(40) DEFAULT '',T8 varchar(40) DEFAULT '',DispatchState float DEFAULT 0,EWayBillNo varchar(40) DEFAULT '',EWayBillDate datetime,EInvAckNo varchar(40) DEFAULT '',EInvAckDate datetime,EInvIRN varchar(70) DEFAULT '' ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' Memo is the Microsoft Access name for a long-text type, so this branch writes
        ' SignInvoice and SignQR in Access's DDL dialect. Any other StringModel value takes the
        ' Else branch, which declares them as Text; all other columns are identical in both
        ' branches.
        If strModel = Nothing Or strModel = "Acc_Model" Then
            stt = "CREATE TABLE VchEwayEInvoice ([Vchcode] float DEFAULT 0 ,EWayBillNo varchar(100) DEFAULT '',EWayBillDate datetime,EInvAckNo varchar(100) DEFAULT '',EInvAckDate datetime,EInvIRN varchar(100) DEFAULT '',SignInvoice Memo DEFAULT '',SignQR Memo DEFAULT '' ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '' )"
            Save_Sql_Access_Table(stt, 1)
        Else
            stt = "CREATE TABLE VchEwayEInvoice ([Vchcode] float DEFAULT 0 ,EWayBillNo varchar(100) DEFAULT '',EWayBillDate datetime,EInvAckNo varchar(100) DEFAULT '',EInvAckDate datetime,EInvIRN varchar(100) DEFAULT '',SignInvoice Text DEFAULT '',SignQR Text DEFAULT '' ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '' )"
            Save_Sql_Access_Table(stt, 1)
        End If

        ' Twenty unbracketed text columns Op1 to Op20, each up to 40 characters and defaulting to
        ' ''.
        stt = "CREATE TABLE VchOtherInfo ([Vchcode] float DEFAULT 0 ,Op1 varchar(40) DEFAULT '',Op2 varchar(40) DEFAULT '',Op3 varchar(40) DEFAULT '',Op4 varchar(40) DEFAULT '',Op5 varchar(40) DEFAULT '',Op6 varchar(40) DEFAULT '',Op7 varchar(40) DEFAULT '',Op8 varchar(40) DEFAULT '',Op9 varchar(40) DEFAULT '',Op10 varchar(40) DEFAULT '',Op11 varchar(40) DEFAULT '',Op12 varchar(40) DEFAULT '',Op13 varchar(40) DEFAULT '',Op14 varchar(40) DEFAULT '',Op15 varchar(40) DEFAULT '',Op16 varchar(40) DEFAULT '',Op17 varchar(40) DEFAULT '',Op18 varchar(40) DEFAULT '',Op19 varchar(40) DEFAULT '',Op20 varchar(40) DEFAULT '' )"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE DisStructure ([Srno] float DEFAULT 0 ,MasterCode float DEFAULT 0,[DisCaption] varchar(40) DEFAULT '' ,[NatureDisc] float DEFAULT 0,[ValueCalOn] float DEFAULT 0 ,AccPost float DEFAULT 0,AccHeadPost float DEFAULT 0,AffectCostGoods float DEFAULT 0 )"
        Save_Sql_Access_Table(stt, 1)

        ' GridID is text and SeriesCode numeric. Visible and DefaultValue are Bit, and width and
        ' Defwidth are separate floats.
        stt = "CREATE TABLE GridSetting ([SrNo] float DEFAULT 0,[Caption] Varchar(50) DEFAULT '',[width] float DEFAULT 0,[GridID] Varchar(50) DEFAULT '',[SeriesCode] float DEFAULT 0,[Visible] Bit DEFAULT 0 ,[DefaultValue] Bit DEFAULT 0,[Defwidth] float DEFAULT 0,[FldType] float DEFAULT 0,[DefSeq] float DEFAULT 0 )"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE TranCostCenter ([VchCode] float DEFAULT 0,[MasterCode1] float DEFAULT 0,[MasterCode2] float DEFAULT 0,[SrNo] float DEFAULT 0, [VchType] float DEFAULT 0,[Vchno] Varchar(20) DEFAULT '',[Dated] DateTime,[SeriesCode] float DEFAULT 0,[Value1] float DEFAULT 0,[Narration] varchar(40) DEFAULT '' ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '' )"
        Save_Sql_Access_Table(stt, 1)


        stt = "CREATE TABLE GSTUnit ([Code] float DEFAULT 0,[Name] varchar(50) DEFAULT '' )"
        Save_Sql_Access_Table(stt, 1)

        ' EntryDate and ClearDate have no default. InstType and InstNo are text, and Status is a
        ' float.
        stt = "CREATE TABLE BankRCOpn ([SrNo] float DEFAULT 0,[MasterCode1] float DEFAULT 0,[MasterCode2] float DEFAULT 0,[V1] float DEFAULT 0,[Type] float DEFAULT 0,[Narration] Varchar(80) DEFAULT '',[Vchcode] float DEFAULT 0,[Vchno] Varchar(30) DEFAULT '',[EntryDate] DateTime,[ClearDate] DateTime,InstType Varchar(30) DEFAULT '' ,InstNo Varchar(30) DEFAULT '',Status float DEFAULT 0 ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE MasterSTPTMultiTax ([MasterCode] float DEFAULT 0,[SrNo] float DEFAULT 0,[Taxtype] float DEFAULT 0,[TaxPer] float DEFAULT 0,[CGSTPer] float DEFAULT 0,[SGSTPer] float DEFAULT 0,[IGSTPer] float DEFAULT 0,[Type] float DEFAULT 0,[SaleAcc] float DEFAULT 0,[CGSTAcc] float DEFAULT 0,[SGSTAcc] float DEFAULT 0,[IGSTAcc] float DEFAULT 0,[CessPer] float DEFAULT 0,[ACessPer] float DEFAULT 0,[CessAcc] float DEFAULT 0,[AcessAcc] float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)

        ' Caption allows 25 characters and Decimal is two-character text. Decimal is bracketed
        ' because it is a reserved word.
        stt = "CREATE TABLE MasterOptional ([MasterCode] float DEFAULT 0,[SrNo] float DEFAULT 0,[Caption] Varchar(25) DEFAULT '',[Type] float DEFAULT 0,[Decimal] Varchar(2) DEFAULT '',[MaintainData] float DEFAULT 0,[MasterTypeCode] float DEFAULT 0)"
        Save_Sql_Access_Table(stt, 1)

        ' GSTInfoOther below uses exactly this column list, so the two tables stay interchangeable
        ' only while both strings are edited together. Date, ChallanDate and ChequeDate have no
        ' default.
        stt = "CREATE TABLE [GSTInfo] ([Date] datetime ,[Amount] Float DEFAULT 0 ,[RecType] Float DEFAULT 0 ,[Type] Float DEFAULT 0 ,[SrNo] Float DEFAULT 0 ,[Description] varchar(255) DEFAULT '' ,[VchCode] Float DEFAULT 0 ,[I1] Float DEFAULT 0 ,[ChallanNo] varchar(255) DEFAULT '' ,[ChallanDate] datetime ,[ChequeNo]  varchar(255) DEFAULT '' ,[ChequeDate] datetime ,[BankName]  varchar(255) DEFAULT '' ,[BankCode] varchar(255) DEFAULT '' ,[Interest] Float DEFAULT 0 ,[Penalty] Float DEFAULT 0 ,[BankAcType] varchar(255) DEFAULT '' ,[BankAcNo] varchar(255) DEFAULT '' ,[CGSTPercent] Float DEFAULT 0 ,[SGSTPercent] Float DEFAULT 0 ,[IGSTPercent] Float DEFAULT 0 ,[CessPercent] Float DEFAULT 0 ,[ACessPercent] Float DEFAULT 0 ,[CGSTAmt] Float DEFAULT 0 ,[SGSTAmt] Float DEFAULT 0 ,[IGSTAmt] Float DEFAULT 0 ,[CessAmt] Float DEFAULT 0 ,[ACessAmt] Float DEFAULT 0 ,[D1] Float DEFAULT 0 ,[D2] Float DEFAULT 0 ,[D3] Float DEFAULT 0 ,[D4] Float DEFAULT 0 ,[D5] Float DEFAULT 0 ,[D6] Float DEFAULT 0 ,[D7] Float DEFAULT 0 ,[D8] Float DEFAULT 0 ,[D9] Float DEFAULT 0 ,[D10] Float DEFAULT 0 ,[D11] Float DEFAULT 0 ,[D12] Float DEFAULT 0 ,[D13] Float DEFAULT 0 ,[D14] Float DEFAULT 0 ,[D15] Float DEFAULT 0 ,[LateFee] Float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)


        stt = "CREATE TABLE [GSTInfoOther] ([Date] datetime ,[Amount] Float DEFAULT 0 ,[RecType] Float DEFAULT 0 ,[Type] Float DEFAULT 0 ,[SrNo] Float DEFAULT 0 ,[Description] varchar(255) DEFAULT '' ,[VchCode] Float DEFAULT 0 ,[I1] Float DEFAULT 0 ,[ChallanNo] varchar(255) DEFAULT '' ,[ChallanDate] datetime ,[ChequeNo]  varchar(255) DEFAULT '' ,[ChequeDate] datetime ,[BankName]  varchar(255) DEFAULT '' ,[BankCode] varchar(255) DEFAULT '' ,[Interest] Float DEFAULT 0 ,[Penalty] Float DEFAULT 0 ,[BankAcType] varchar(255) DEFAULT '' ,[BankAcNo] varchar(255) DEFAULT '' ,[CGSTPercent] Float DEFAULT 0 ,[SGSTPercent] Float DEFAULT 0 ,[IGSTPercent] Float DEFAULT 0 ,[CessPercent] Float DEFAULT 0 ,[ACessPercent] Float DEFAULT 0 ,[CGSTAmt] Float DEFAULT 0 ,[SGSTAmt] Float DEFAULT 0 ,[IGSTAmt] Float DEFAULT 0 ,[CessAmt] Float DEFAULT 0 ,[ACessAmt] Float DEFAULT 0 ,[D1] Float DEFAULT 0 ,[D2] Float DEFAULT 0 ,[D3] Float DEFAULT 0 ,[D4] Float DEFAULT 0 ,[D5] Float DEFAULT 0 ,[D6] Float DEFAULT 0 ,[D7] Float DEFAULT 0 ,[D8] Float DEFAULT 0 ,[D9] Float DEFAULT 0 ,[D10] Float DEFAULT 0 ,[D11] Float DEFAULT 0 ,[D12] Float DEFAULT 0 ,[D13] Float DEFAULT 0 ,[D14] Float DEFAULT 0 ,[D15] Float DEFAULT 0 ,[LateFee] Float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE VchMatIssRecRef ([Vchcode] Float DEFAULT 0,[VchType] Float DEFAULT 0,[SeriesCode] Float DEFAULT 0,[MIRecType] Float DEFAULT 0,[VchNo] varchar(50) DEFAULT '',[Dated] DateTime, [RefNo] varchar(50) DEFAULT '', [Srno] float DEFAULT 0 ,[PartyCode] float DEFAULT 0, [ItemCode] float DEFAULT 0 , [MCCode] float DEFAULT 0, [BinCode] float DEFAULT 0,MainQty float DEFAULT 0,AltQty float DEFAULT 0,[SubQty]  float DEFAULT 0,[Para1] varchar(50) DEFAULT ''  ,[Para2] varchar(50) DEFAULT '' ,[Para3] varchar(50) DEFAULT '' ,[Para4] varchar(50) DEFAULT '' ,[Para5] varchar(50) DEFAULT '' ,[Price] Float DEFAULT 0,[Amount] Float DEFAULT 0 ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE BomMaster ([BomCode] float DEFAULT 0,[ItemProduce] Float DEFAULT 0,[Srno] Float DEFAULT 0,[Type] Float DEFAULT 0,[MasterCode] Float DEFAULT 0,[Qty] float DEFAULT 0,[unit] float DEFAULT 0, [B1] Bit DEFAULT 0, [SubBom] float DEFAULT 0, [BSFedOn] varchar(50) DEFAULT '', [B2] Bit DEFAULT 0, [Param1] varchar(50) DEFAULT '', [Param2] varchar(50) DEFAULT '', [Param3] varchar(50) DEFAULT '', [Param4] varchar(50) DEFAULT '', [Param5] varchar(50) DEFAULT '', [BomType] float DEFAULT 0,[WastageQty] float DEFAULT 0, [WastageUnit] float DEFAULT 0 )"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE ProcessBomMaster ([MasterCode] float DEFAULT 0,[Srno] Float DEFAULT 0,[ProcessCode] Float DEFAULT 0,[WorkArea] varchar(255) DEFAULT '',[ModeType] varchar(255) DEFAULT '',[ItemCode] float DEFAULT 0,[MC] float DEFAULT 0,[Bin] float DEFAULT 0,[Unit] float DEFAULT 0,[Qty] float DEFAULT 0,[AltQty] float DEFAULT 0,[SubQty] float DEFAULT 0,[ParamYesNo] Bit DEFAULT 0,[Worker] float DEFAULT 0,[Machine] float DEFAULT 0,[WastageUnit] float DEFAULT 0,[Wastage] float DEFAULT 0,[ProcessMC] float DEFAULT 0,[V1] float DEFAULT 0,[Price] float DEFAULT 0,[Amount] float DEFAULT 0,[ItemType] float DEFAULT 0,[BaseItem] Bit DEFAULT 0,[WastageType] float DEFAULT 0,[CostCal] float DEFAULT 0 ,[Remark] varchar(255) DEFAULT '',[Remark1] varchar(255) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' The widest fixed-list reference table here, with min/max quantity and price limits for
        ' each unit, Open* selectors, V1 to v6 and T1 to T5. The literal contains tab characters
        ' between some columns, which the database treats as whitespace.
        stt = "CREATE TABLE VchItemRef ([RefCode] float DEFAULT 0,[RecType] float DEFAULT 0 ,[AdjRecType] float DEFAULT 0,	ItemSrNo float DEFAULT 0,	[Method] float DEFAULT 0,	[VchCode] float DEFAULT 0,[VchNo] varchar(50) DEFAULT '',	[VchType] float DEFAULT 0 ,[PartyCode] float DEFAULT 0, [ItemCode] float DEFAULT 0 , [MCCode] float DEFAULT 0, [BinCode] float DEFAULT 0,	[RefGrp] float DEFAULT 0,	[SrNo] float DEFAULT 0,	[Dated] DateTime,	[DueDate] DateTime, 	[RefNo] varchar(50) DEFAULT '' ,[Para1] varchar(50) DEFAULT ''  ,[Para2] varchar(50) DEFAULT '' ,[Para3] varchar(50) DEFAULT '' ,[Para4] varchar(50) DEFAULT '' ,[Para5] varchar(50) DEFAULT '', MainQty float DEFAULT 0, AltQty float DEFAULT 0, SubQty float DEFAULT 0, [Amount] float DEFAULT 0,	MfgDate	datetime ,	Narration varchar(50) DEFAULT '' , OpenVch float DEFAULT 0  , MinMainQty float DEFAULT 0, MaxMainQty float DEFAULT 0, MinAltQty float DEFAULT 0, MaxAltQty float DEFAULT 0, MinSubQty float DEFAULT 0, MaxSubQty float DEFAULT 0 , OpenPartyType float DEFAULT 0, OpenPartyAppOn float DEFAULT 0, OpenPartyGrp float DEFAULT 0, OpenItemType float DEFAULT 0, OpenItemAppOn float DEFAULT 0, OpenItemGrp float DEFAULT 0, MinMainPrice float DEFAULT 0, MaxMainPrice float DEFAULT 0, MinAltPrice float DEFAULT 0, MaxAltPrice float DEFAULT 0, MinSubPrice float DEFAULT 0, MaxSubPrice float DEFAULT 0,[OpnDated] DateTime ,ParaItemSrno float DEFAULT 0,MarkupPrice float DEFAULT 0,QtyType float DEFAULT 0,AppliedOn float DEFAULT 0,PercentValue float DEFAULT 0,V1 float DEFAULT 0,v2 float DEFAULT 0,v3 float DEFAULT 0,v4 float DEFAULT 0, v5 float DEFAULT 0, v6 float DEFAULT 0,	T1 varchar(150) DEFAULT '',T2 varchar(150) DEFAULT '',T3 varchar(150) DEFAULT '',T4 varchar(150) DEFAULT '',T5 varchar(150) DEFAULT '',[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' The literal starts with a space before CREATE, which is harmless whitespace.
        ' PartyDocDate and Dated have no default.
        stt = " CREATE TABLE VchGatePassRef ([Vchcode] float DEFAULT 0,[RefCode] float DEFAULT 0,[RefNo] varchar(50) DEFAULT '',[VchNo] varchar(50) DEFAULT '',[VchType] float DEFAULT 0	,[RecType] float DEFAULT 0 ,[AdjRecType] float DEFAULT 0,	ItemSrNo float DEFAULT 0,	[Method] float DEFAULT 0,[PartyCode] float DEFAULT 0, [MCCode] float DEFAULT 0, [Dated] DateTime,	[PartyDocDate] DateTime,[PartyDocNo] varchar(50) DEFAULT '',	Narration1 varchar(80) DEFAULT '' ,	Narration2 varchar(80) DEFAULT '' , ItemDesc varchar(80) DEFAULT '',[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' A pending-reference working table with one PendingQty per RefCode, ItemCode and
        ' parameter set.
        stt = "CREATE TABLE tempPendingRefDet ([Dated] DateTime, [RefNo] varchar(50) DEFAULT '',[RefCode] float DEFAULT 0, [ItemCode] float DEFAULT 0,[RecType] float  DEFAULT 0,[VchCode] float DEFAULT 0,[Para1] varchar(50) DEFAULT '' ,[Para2] varchar(50) DEFAULT '' ,[Para3] varchar(50) DEFAULT '' ,[Para4] varchar(50) DEFAULT '' ,[Para5] varchar(50) DEFAULT '', PendingQty float DEFAULT 0,[DueDate] DateTime,[ItemName] Varchar(50) DEFAULT '',ItemSrNo float  DEFAULT 0,[SrNo] float DEFAULT 0 , [v6] float DEFAULT 0,[t1] varchar(50) DEFAULT '',[mccode] float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE VchOpenRefSetting ([Vchcode] float	 DEFAULT 0,[Particular] float DEFAULT 0 ,Type float DEFAULT 0,[Appliedon] float DEFAULT 0,	[ValueOn] float DEFAULT 0,	[UnitApplied] float DEFAULT 0 )"
        Save_Sql_Access_Table(stt, 1)


        ' v1 to v12 are floats, Par1 to Par5 are text and TrackJobCard allows 100 characters. Both
        ' dates have no default.
        stt = "Create table TrackFinishGoods ([Srno] float DEFAULT 0,[vchcode] float DEFAULT 0,[JobId] varchar(50) DEFAULT '',[Method] float DEFAULT 0,[DueDated] DateTime,[Dated] DateTime,[RecType] float DEFAULT 0,[AdjRecType] float DEFAULT 0,[SeriesCode] float DEFAULT 0,[vchtype] float DEFAULT 0,[PartyCode] float DEFAULT 0,[ItemCode] float DEFAULT 0,[ProcessCode] float DEFAULT 0,v1 float DEFAULT 0,v2 float DEFAULT 0, v3 float DEFAULT 0, v4 float DEFAULT 0, v5 float DEFAULT 0, v6 float DEFAULT 0, v7 float DEFAULT 0, v8 float DEFAULT 0, v9 float DEFAULT 0, v10 float DEFAULT 0 , v11 float DEFAULT 0, v12 float DEFAULT 0 ,[Par1] varchar(50) DEFAULT '',[Par2] varchar(50) DEFAULT '',[Par3] varchar(50) DEFAULT '',[Par4] varchar(50) DEFAULT '',[Par5] varchar(50) DEFAULT '', RefCode float DEFAULT 0,[LotNo] varchar(50) DEFAULT '',[TrackID] varchar(50) DEFAULT '',[MCCode] Float DEFAULT 0,[TrackJobCard] varchar(100) DEFAULT '',[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' The two unique indexes created just after this table mean each VchCode and each Srno can
        ' appear only once. Both default to 0, so a second row inserted without either value is
        ' rejected as a duplicate.
        stt = "CREATE TABLE ActiveVch ([VchCode] float DEFAULT 0,[BreakUpTo] DateTime,[Srno] float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '') "
        Save_Sql_Access_Table(stt, 1)

        ' V1 to V15 floats, T1 to T15 text, B1 to B10 Bit and two DateTime columns, written out
        ' literally.
        stt = "CREATE TABLE LoyalityConfig ([V1] float DEFAULT 0,[V2] float DEFAULT 0,[V3] float DEFAULT 0,[V4] float DEFAULT 0,[V5] float DEFAULT 0,[V6] float DEFAULT 0,[V7] float DEFAULT 0,[V8] float DEFAULT 0,[V9] float DEFAULT 0,[V10] float DEFAULT 0,[V11] float DEFAULT 0,[V12] float DEFAULT 0,[V13] float DEFAULT 0,[V14] float DEFAULT 0,[V15] float DEFAULT 0,[T1] varchar(50) DEFAULT '',[T2] varchar(50) DEFAULT '',[T3] varchar(50) DEFAULT '',[T4] varchar(50) DEFAULT '',[T5] varchar(50) DEFAULT '',[T6] varchar(50) DEFAULT '',[T7] varchar(50) DEFAULT '',[T8] varchar(50) DEFAULT '',[T9] varchar(50) DEFAULT '',[T10] varchar(50) DEFAULT '',[T11] varchar(50) DEFAULT '',[T12] varchar(50) DEFAULT '',[T13] varchar(50) DEFAULT '',[T14] varchar(50) DEFAULT '',[T15] varchar(50) DEFAULT '',[B1] Bit DEFAULT 0,[B2] Bit DEFAULT 0,[B3] Bit DEFAULT 0,[B4] Bit DEFAULT 0,[B5] Bit DEFAULT 0,[B6] Bit DEFAULT 0,[B7] Bit DEFAULT 0,[B8] Bit DEFAULT 0,[B9] Bit DEFAULT 0,[B10] Bit DEFAULT 0,[Date1] DateTime,[Date2] DateTime) "
        Save_Sql_Access_Table(stt, 1)

        ' Has to follow the CREATE TABLE for ActiveVch. The name vchcode is reused for the unique
        ' index on Tran1 and the plain index on tran2 further down; each name is unique only
        ' within its own table.
        stt = "create unique index vchcode on ActiveVch (vchcode)"
        Save_Sql_Access_Table(stt, 1)

        stt = "create unique index Srno on ActiveVch (Srno)"
        Save_Sql_Access_Table(stt, 1)

        ' The table is named here in lower case (vchitemref) although it was created as
        ' VchItemRef. This relies on identifier matching being case-insensitive in the target
        ' database, and the same holds for tran2 and master1 below.
        stt = "create index refcode on vchitemref (refcode)"
        Save_Sql_Access_Table(stt, 1)
        ' A second index also called refcode, on a different table. These indexes are not unique,
        ' so many rows may share a RefCode.
        stt = "create index refcode on VchJobDetails (refcode)"
        Save_Sql_Access_Table(stt, 1)


        ' v1 to v15 are floats, written out literally. TrackingID and Remarks are text, and Dated
        ' has no default.
        stt = "CREATE TABLE LabourCharges ([VchCode] float DEFAULT 0,[VchType] float DEFAULT 0,[VchNo] varchar(20) DEFAULT '',[RecType] float DEFAULT 0,[AdjRecType] float DEFAULT 0,[ItemSrno] FLOAT DEFAULT 0,[SrNo] FLOAT DEFAULT 0,[MasterCode] FLOAT DEFAULT 0, [Dated] DateTime ,[v1] FLOAT DEFAULT 0, [v2] FLOAT DEFAULT 0 ,[v3] FLOAT DEFAULT 0,[v4] FLOAT DEFAULT 0,[v5] FLOAT DEFAULT 0,[v6] FLOAT DEFAULT 0,[v7] FLOAT DEFAULT 0,[v8] FLOAT DEFAULT 0,[v9] FLOAT DEFAULT 0,[v10] FLOAT DEFAULT 0,[v11] FLOAT DEFAULT 0,[v12] FLOAT DEFAULT 0,[v13] FLOAT DEFAULT 0,[v14] FLOAT DEFAULT 0,[v15] FLOAT DEFAULT 0 ,TrackingID varchar(50) DEFAULT '',Remarks varchar(100) DEFAULT '',[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '') "
        Save_Sql_Access_Table(stt, 1)

        ' Four D, four C and five DC slots are all floats; only dated has no default.
        stt = "create table dailysummary (dated datetime ,Mastercode1 float DEFAULT 0,Mastercode2 float DEFAULT 0,Mastertype float DEFAULT 0,D1 float DEFAULT 0,D2 float DEFAULT 0,D3 float DEFAULT 0,D4 float DEFAULT 0,C1 float DEFAULT 0,C2 float DEFAULT 0,C3 float DEFAULT 0,C4 float DEFAULT 0,DC1 float DEFAULT 0,DC2 float DEFAULT 0,DC3 float DEFAULT 0,DC4 float DEFAULT 0,DC5 float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' UserName is a float here, not text as in most other tables, so it holds a numeric code
        ' rather than a name.
        stt = "Create table Notification ([Dated] DateTime,[UserName] float DEFAULT 0,[Message] varchar(100) DEFAULT '',[Pending] float DEFAULT 0,[v1] float DEFAULT 0,[v2] float DEFAULT 0,[v3] float DEFAULT 0,[v4] float DEFAULT 0,v5 float DEFAULT 0,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' Same model switch as VchEwayEInvoice: M1 is declared as Memo when StringModel is absent,
        ' empty or "Acc_Model", and as Text otherwise. D1 to D12 and C1 to C10 are identical in
        ' both branches.
        If strModel = Nothing Or strModel = "Acc_Model" Then
            stt = "Create Table  atBarcodeDesign   ([FCode] Float DEFAULT 0,[D1] Float DEFAULT 0,[D2] Float DEFAULT 0,[D3] Float DEFAULT 0,[D4] Float DEFAULT 0,[D5] Float DEFAULT 0,[D6] Float DEFAULT 0,[D7] Float DEFAULT 0,[D8] Float DEFAULT 0,[D9] Float DEFAULT 0,[D10] Float DEFAULT 0,[D11] Float DEFAULT 0,[D12] Float DEFAULT 0,[C1] Varchar(40) DEFAULT '',[C2] Varchar(40) DEFAULT '',[C3] Varchar(40) DEFAULT '',[C4] Varchar(40) DEFAULT '',[C5] Varchar(40) DEFAULT '',[C6] Varchar(40) DEFAULT '',[C7] Varchar(40) DEFAULT '',[C8] Varchar(40) DEFAULT '',[C9] Varchar(40) DEFAULT '',[C10] Varchar(40) DEFAULT '',[M1] Memo DEFAULT '')"
            Save_Sql_Access_Table(stt, 1)
        Else
            stt = "Create Table  atBarcodeDesign   ([FCode] Float DEFAULT 0,[D1] Float DEFAULT 0,[D2] Float DEFAULT 0,[D3] Float DEFAULT 0,[D4] Float DEFAULT 0,[D5] Float DEFAULT 0,[D6] Float DEFAULT 0,[D7] Float DEFAULT 0,[D8] Float DEFAULT 0,[D9] Float DEFAULT 0,[D10] Float DEFAULT 0,[D11] Float DEFAULT 0,[D12] Float DEFAULT 0,[C1] Varchar(40) DEFAULT '',[C2] Varchar(40) DEFAULT '',[C3] Varchar(40) DEFAULT '',[C4] Varchar(40) DEFAULT '',[C5] Varchar(40) DEFAULT '',[C6] Varchar(40) DEFAULT '',[C7] Varchar(40) DEFAULT '',[C8] Varchar(40) DEFAULT '',[C9] Varchar(40) DEFAULT '',[C10] Varchar(40) DEFAULT '',[M1] Text DEFAULT '')"
            Save_Sql_Access_Table(stt, 1)

        End If


        ' The statement is built in three pieces. Unlike the loops elsewhere, this first piece
        ' ends with a trailing comma and the second begins directly with a column, so the comma
        ' sits at the end of a piece here. The third piece then goes back to starting with " ,".
        stt = "CREATE TABLE GSTSummary ([VchCode] float DEFAULT 0 ,[Dated] DateTime,[SeriesCode] float DEFAULT 0,[VchType] float DEFAULT 0,[RecType] float DEFAULT 0,[SrNo] float DEFAULT 0,[VchNo] varchar(20) DEFAULT '',[ItemCode] float DEFAULT 0,[HSNCode] varchar(20) DEFAULT '',[SENo] varchar(20) DEFAULT '',[TaxCat] float DEFAULT 0,[STPTCode] float DEFAULT 0,[TaxOnMrp] float DEFAULT 0,[ItmMainQty] float DEFAULT 0,[ItmAltQty] float DEFAULT 0,[ItmSubQty] float DEFAULT 0,"
        stt = stt & " [PartyCode] float DEFAULT 0 ,[PartyState] float DEFAULT 0 ,[PartyStateCode] float DEFAULT 0 ,[LocalInterstate] float DEFAULT 0 ,[ZeroTaxType] float DEFAULT 0  ,[CompState] float DEFAULT 0 ,[CompStateCode] float DEFAULT 0 ,[GSTRepBasis] float DEFAULT 0 ,[TypeOfDealear] float DEFAULT 0 ,[ActualAmt] float DEFAULT 0 ,[TaxAmt] float DEFAULT 0 ,[TaxRate] float DEFAULT 0 ,[RefNo] Varchar(50) DEFAULT '' ,[IGSTPer] float DEFAULT 0 ,[CGSTPer] float DEFAULT 0 ,[SGSTPer] float DEFAULT 0 ,[IGSTAmt] float DEFAULT 0 ,[CGSTAmt] float DEFAULT 0 ,[SGSTAmt] float DEFAULT 0 ,[Surcharge] float DEFAULT 0 ,[SurchargeAmt] float DEFAULT 0 ,[ACessRate] float DEFAULT 0 ,[ACessAmt] float DEFAULT 0 ,[CM1] Float DEFAULT 0,[CM2] Float DEFAULT 0,[CM3] Float DEFAULT 0,[TaxationType] float DEFAULT 0,[TransactionType] float DEFAULT 0"
        stt = stt & " ,[orgvchno] varchar(100) DEFAULT '',[orgvchDate] DateTime,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '') "
        Save_Sql_Access_Table(stt, 1)



        ' Same three-piece column list as GSTSummary, with only the table name changed. The two
        ' are kept in step only by editing both.
        stt = "CREATE TABLE GSTSummaryOtherVch ([VchCode] float DEFAULT 0 ,[Dated] DateTime,[SeriesCode] float DEFAULT 0,[VchType] float DEFAULT 0,[RecType] float DEFAULT 0,[SrNo] float DEFAULT 0,[VchNo] varchar(20) DEFAULT '',[ItemCode] float DEFAULT 0,[HSNCode] varchar(20) DEFAULT '',[SENo] varchar(20) DEFAULT '',[TaxCat] float DEFAULT 0,[STPTCode] float DEFAULT 0,[TaxOnMrp] float DEFAULT 0,[ItmMainQty] float DEFAULT 0,[ItmAltQty] float DEFAULT 0,[ItmSubQty] float DEFAULT 0,"
        stt = stt & " [PartyCode] float DEFAULT 0 ,[PartyState] float DEFAULT 0 ,[PartyStateCode] float DEFAULT 0 ,[LocalInterstate] float DEFAULT 0 ,[ZeroTaxType] float DEFAULT 0  ,[CompState] float DEFAULT 0 ,[CompStateCode] float DEFAULT 0 ,[GSTRepBasis] float DEFAULT 0 ,[TypeOfDealear] float DEFAULT 0 ,[ActualAmt] float DEFAULT 0 ,[TaxAmt] float DEFAULT 0 ,[TaxRate] float DEFAULT 0 ,[RefNo] Varchar(50) DEFAULT '' ,[IGSTPer] float DEFAULT 0 ,[CGSTPer] float DEFAULT 0 ,[SGSTPer] float DEFAULT 0 ,[IGSTAmt] float DEFAULT 0 ,[CGSTAmt] float DEFAULT 0 ,[SGSTAmt] float DEFAULT 0 ,[Surcharge] float DEFAULT 0 ,[SurchargeAmt] float DEFAULT 0 ,[ACessRate] float DEFAULT 0 ,[ACessAmt] float DEFAULT 0 ,[CM1] Float DEFAULT 0,[CM2] Float DEFAULT 0,[CM3] Float DEFAULT 0,[TaxationType] float DEFAULT 0,[TransactionType] float DEFAULT 0"
        stt = stt & " ,[orgvchno] varchar(100) DEFAULT '',[orgvchDate] DateTime,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '') "
        Save_Sql_Access_Table(stt, 1)

        ' The fixed part ends without a comma and each following piece starts with " ,". Cash,
        ' Card1 to Card10, Cheque and Party each get an Acc, an Amt and a Narr column, 13 of each,
        ' for 4 + 39 + 2 = 45 columns in all.
        stt = "CREATE TABLE Settlement ([SeriesCode] float DEFAULT 0,[Dated] DateTime,[VchType] float DEFAULT 0,[vchcode] float DEFAULT 0 "
        stt = stt & " ,[CashAcc] float DEFAULT 0 ,[Card1Acc] float DEFAULT 0 ,[Card2Acc] float DEFAULT 0 ,[Card3Acc] float DEFAULT 0,[Card4Acc] float DEFAULT 0,[Card5Acc] float DEFAULT 0,[Card6Acc] float DEFAULT 0,[Card7Acc] float DEFAULT 0,[Card8Acc] float DEFAULT 0,[Card9Acc] float DEFAULT 0,[Card10Acc] float DEFAULT 0 ,[ChequeAcc] float DEFAULT 0 ,[PartyAcc] float DEFAULT 0"
        stt = stt & " ,[CashAmt] float DEFAULT 0 ,[Card1Amt] float DEFAULT 0 ,[Card2Amt] float DEFAULT 0 ,[Card3Amt] float DEFAULT 0,[Card4Amt] float DEFAULT 0,[Card5Amt] float DEFAULT 0,[Card6Amt] float DEFAULT 0,[Card7Amt] float DEFAULT 0,[Card8Amt] float DEFAULT 0,[Card9Amt] float DEFAULT 0,[Card10Amt] float DEFAULT 0 ,[ChequeAmt] float DEFAULT 0 ,[PartyAmt] float DEFAULT 0"
        stt = stt & " ,[CashNarr]  Varchar(50) DEFAULT '' ,[Card1Narr]  Varchar(50) DEFAULT '' ,[Card2Narr]  Varchar(50) DEFAULT '' ,[Card3Narr]  Varchar(50) DEFAULT '',[Card4Narr]  Varchar(50) DEFAULT '',[Card5Narr]  Varchar(50) DEFAULT '',[Card6Narr]  Varchar(50) DEFAULT '',[Card7Narr]  Varchar(50) DEFAULT '',[Card8Narr]  Varchar(50) DEFAULT '',[Card9Narr]  Varchar(50) DEFAULT '',[Card10Narr]  Varchar(50) DEFAULT '' ,[ChequeNarr]  Varchar(50) DEFAULT '' ,[PartyNarr]  Varchar(50) DEFAULT ''"
        stt = stt & " ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '') "
        Save_Sql_Access_Table(stt, 1)

        ' In the Access branch NatureValue, MapWith and ValueThrough use the type name String with
        ' no DEFAULT, so they read NULL when omitted. The Else branch declares them as Text
        ' DEFAULT ''.
        If strModel = Nothing Or strModel = "Acc_Model" Then
            stt = "CREATE TABLE MasterAddFldDesc ([MasterCode] float DEFAULT 0,[SrNo] float DEFAULT 0,[Caption] Varchar(25) DEFAULT '',[ChrSize] float DEFAULT 0,[PickItemInfo] Bit DEFAULT 0,[AddDesType] float DEFAULT 0,[NatureValue] String,[MapWith] String,[ValueThrough] String)"
            Save_Sql_Access_Table(stt, 1)
        Else
            stt = "CREATE TABLE MasterAddFldDesc ([MasterCode] float DEFAULT 0,[SrNo] float DEFAULT 0,[Caption] Varchar(25) DEFAULT '',[ChrSize] float DEFAULT 0,[PickItemInfo] Bit DEFAULT 0,[AddDesType] float DEFAULT 0,[NatureValue] Text DEFAULT '',[MapWith] Text DEFAULT '',[ValueThrough] Text DEFAULT '')"
            Save_Sql_Access_Table(stt, 1)

        End If

        ' Holds only the two VchQCItems statements further down; every other statement goes
        ' through stt.
        Dim tt As String
        ' After the loops Master1 has 7 + 70 + 100 + 2 + 45 + 20 + 10 = 254 columns. If the target
        ' is Access, whose tables allow at most 255 fields, only one more column fits.
        stt = "CREATE TABLE Master1 ([Code] float DEFAULT 0,[MasterType] float DEFAULT 0,[Name] varchar(50) DEFAULT '',[Alias] varchar(50) DEFAULT '',[PrintName] varchar(150) DEFAULT '',[ParentGrp] float DEFAULT 0 ,[DefGrp] float DEFAULT 0 "
        For i As Integer = 1 To 70
            stt = stt & " ,[V" & i & "] FLOAT DEFAULT 0 "
        Next
        For i As Integer = 1 To 36
            stt = stt & " ,[T" & i & "] Varchar(50) DEFAULT '' "
        Next
        ' T37 is widened to 150 characters between the 50-character T1 to T36 and the 40-character
        ' T38 to T43. The numbering stays continuous from T1 to T100 while the widths change in
        ' steps.
        stt = stt & " ,[T37] Varchar(150) DEFAULT '' "
        For i As Integer = 38 To 43
            stt = stt & " ,[T" & i & "] Varchar(40) DEFAULT '' "
        Next
        stt = stt & " ,[T44] Varchar(150) DEFAULT '' "
        stt = stt & " ,[T45] Varchar(150) DEFAULT '' "
        ' Widths for the T slots in this table are 50 up to T36, 150 for T37, 40 for T38 to T43,
        ' 150 for T44 and T45, and 100 for T46 to T100.
        For i As Integer = 46 To 100
            stt = stt & " ,[T" & i & "] Varchar(100) DEFAULT '' "
        Next
        For i As Integer = 1 To 2
            stt = stt & " ,[D" & i & "] FLOAT DEFAULT 0 "
        Next
        For i As Integer = 1 To 45
            stt = stt & " ,[B" & i & "] FLOAT DEFAULT 0 "
        Next
        For i As Integer = 1 To 20
            stt = stt & " ,[G" & i & "] FLOAT DEFAULT 0 "
        Next
        For i As Integer = 1 To 10
            ' The model test runs inside the loop, so all ten P columns take the same branch: MEMO
            ' DEFAULT '' when StringModel is absent, empty or "Acc_Model", and Text DEFAULT ''
            ' otherwise.
            If strModel = Nothing Or strModel = "Acc_Model" Then
                stt = stt & " ,[P" & i & "] MEMO DEFAULT '' "
            Else
                stt = stt & " ,[P" & i & "] Text DEFAULT '' "

            End If
        Next
        stt = stt & " ) "
        Save_Sql_Access_Table(stt, 1)
        ' A unique index on Code. Since Code defaults to 0, only one row may leave Code unset; a
        ' second such insert fails on the index.
        stt = "create unique index code on master1 (code)"
        Save_Sql_Access_Table(stt, 1)

        ' Master2 has 2 + 100 + 100 + 50 = 252 columns. All its T slots are a uniform 150
        ' characters, unlike Master1's mixed widths.
        stt = "CREATE TABLE Master2 ([Code] float DEFAULT 0,[MasterType] float DEFAULT 0"
        For i As Integer = 1 To 100
            stt = stt & " ,[V" & i & "] FLOAT DEFAULT 0 "
        Next
        For i As Integer = 1 To 100
            stt = stt & " ,[T" & i & "] Varchar(150) DEFAULT '' "
        Next
        For i As Integer = 1 To 50
            stt = stt & " ,[B" & i & "] FLOAT DEFAULT 0 "
        Next
        stt = stt & " ) "
        Save_Sql_Access_Table(stt, 1)

        ' MasterCode, AliasCode, MasterType and Name, then V1 to V10, for 14 columns.
        stt = "CREATE TABLE MasterMultiAlias ([MasterCode] float DEFAULT 0,[AliasCode] float DEFAULT 0,[MasterType] float DEFAULT 0,[Name] varchar(50) DEFAULT ''  "
        For i As Integer = 1 To 10
            stt = stt & " ,[V" & i & "] FLOAT DEFAULT 0 "
        Next
        stt = stt & " ) "
        Save_Sql_Access_Table(stt, 1)

        ' StandardPrintSetting has 3 + 80 + 80 + 80 = 243 columns. Its B slots are bit here, not
        ' FLOAT.
        stt = "CREATE TABLE StandardPrintSetting ([Code] float DEFAULT 0,[Vchtype] float DEFAULT 0,[Type] float DEFAULT 0  "
        For i As Integer = 1 To 80
            stt = stt & " ,[V" & i & "] FLOAT DEFAULT 0 "
        Next
        For i As Integer = 1 To 80
            stt = stt & " ,[T" & i & "] Varchar(150) DEFAULT '' "
        Next
        For i As Integer = 1 To 80
            ' This piece has no trailing space after DEFAULT 0. The next piece, and the closing "
            ' ) ", both start with a space, so the DDL stays well formed.
            stt = stt & " ,[B" & i & "] bit  DEFAULT 0"
        Next
        stt = stt & " ) "
        Save_Sql_Access_Table(stt, 1)

        ' Three key columns and T1 to T10 of 50 characters each, 13 columns in all.
        stt = "CREATE TABLE MultiVchOtherInfo ([VchCode] FLOAT DEFAULT 0,[ItemSrno] FLOAT DEFAULT 0,[Srno] float DEFAULT 0 "
        For i As Integer = 1 To 10
            stt = stt & " ,[T" & i & "] Varchar(50) DEFAULT '' "
        Next
        stt = stt & " )"
        Save_Sql_Access_Table(stt, 1)

        ' SeriesConfig has 1 + 75 + 60 + 90 = 226 columns. SeriesConfig2 on the next statement is
        ' generated by identical loops.
        stt = "CREATE TABLE SeriesConfig ([Code] float DEFAULT 0  "
        For i As Integer = 1 To 75
            stt = stt & " ,[V" & i & "] FLOAT DEFAULT 0 "
        Next
        For i As Integer = 1 To 60
            stt = stt & " ,[T" & i & "] Varchar(50) DEFAULT '' "
        Next
        For i As Integer = 1 To 90
            stt = stt & " ,[B" & i & "] FLOAT DEFAULT 0 "
        Next
        stt = stt & " ) "
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE SeriesConfig2 ([Code] float DEFAULT 0  "
        For i As Integer = 1 To 75
            stt = stt & " ,[V" & i & "] FLOAT DEFAULT 0 "
        Next
        For i As Integer = 1 To 60
            stt = stt & " ,[T" & i & "] Varchar(50) DEFAULT '' "
        Next
        For i As Integer = 1 To 90
            stt = stt & " ,[B" & i & "] FLOAT DEFAULT 0 "
        Next
        stt = stt & " ) "
        Save_Sql_Access_Table(stt, 1)

        ' Config has 3 + 99 + 50 + 101 = 253 columns. V runs to 99 while B runs to 101.
        stt = "CREATE TABLE Config ([MasterCode] float DEFAULT 0,[MasterType] float DEFAULT 0,[Name] varchar(50) DEFAULT '' "
        For i As Integer = 1 To 99
            stt = stt & " ,[V" & i & "] FLOAT DEFAULT 0 "
        Next
        For i As Integer = 1 To 50
            stt = stt & " ,[T" & i & "] Varchar(50) DEFAULT '' "
        Next
        For i As Integer = 1 To 101
            stt = stt & " ,[B" & i & "] FLOAT DEFAULT 0 "
        Next
        stt = stt & " ) "
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE Configuration2 ([MasterCode] float DEFAULT 0,[MasterType] float DEFAULT 0,[Name] varchar(50) DEFAULT '' "
        For i As Integer = 1 To 99
            stt = stt & " ,[V" & i & "] FLOAT DEFAULT 0 "
        Next
        For i As Integer = 1 To 50
            stt = stt & " ,[T" & i & "] Varchar(50) DEFAULT '' "
        Next
        For i As Integer = 1 To 101
            stt = stt & " ,[B" & i & "] FLOAT DEFAULT 0 "
        Next
        ' Configuration2 matches Config apart from this ListFormat Text column. That brings it to
        ' 254 columns, one short of Access's 255-field ceiling if Access is the target.
        stt = stt & " ,[ListFormat] Text DEFAULT '' "
        stt = stt & " ) "
        Save_Sql_Access_Table(stt, 1)


        ' Here each continuation piece starts with a bare "," and the piece before it ends without
        ' one. MainUnit, AltUnit and SubUnit sit next to their quantities; Dated has no default.
        stt = "CREATE TABLE  OpenJobCardOpn  ([Dated] DateTime,[VchType] Float DEFAULT 0,[VchCode] Float DEFAULT 0,[TranType] Float DEFAULT 0,[Srno] Float DEFAULT 0"
        stt = stt & ",[VchNo] Varchar(40)  DEFAULT '',[MasterCode1] Float DEFAULT 0,[MasterCode2] Float DEFAULT 0,[MasterCode3] Float DEFAULT 0,[MasterCode4] Float DEFAULT 0"
        stt = stt & ",[MasterCode5] Float DEFAULT 0,[RecType] Float DEFAULT 0,[AdjRectype] Float DEFAULT 0,[MainQty] Float DEFAULT 0,[MainUnit] Float DEFAULT 0"
        stt = stt & ",[AltQty] Float DEFAULT 0,[AltUnit] Float DEFAULT 0,[SubQty] Float DEFAULT 0,[SubUnit] Float DEFAULT 0,[V1] Float DEFAULT 0,[V2] Float DEFAULT 0"
        stt = stt & ",[V3] Float DEFAULT 0,[V4] Float DEFAULT 0,[V5] Float DEFAULT 0,[T1] Varchar(100)  DEFAULT '',[T2] Varchar(100)  DEFAULT '',[T3] Varchar(100)  DEFAULT ''"
        stt = stt & ",[T4] Varchar(100)  DEFAULT '',[T5] Varchar(100)  DEFAULT '',[B1] Bit DEFAULT 0,[B2] Bit DEFAULT 0,[B3] Bit DEFAULT 0,[B4] Bit DEFAULT 0,[B5] Bit DEFAULT 0"
        stt = stt & ",[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' Status1 and Status2 are Bit. StatusDate has no default and StatusType is a float, added
        ' after the Nepali pair.
        stt = "CREATE TABLE  OpenJobCardRef  ([Dated] DateTime,[RefCode] Float DEFAULT 0,[VchNo] Varchar(40) DEFAULT '',[VchCode] Float DEFAULT 0,[VchType] Float DEFAULT 0,[TranType] Float DEFAULT 0,[Srno] Float DEFAULT 0"
        stt = stt & ",[RecType] Float DEFAULT 0,[AdjRectype] Float DEFAULT 0,[ItemCode] Float DEFAULT 0,[PartyCode] Float DEFAULT 0,[BOMCode] Float DEFAULT 0,[ProcessBOMCode] Float DEFAULT 0"
        stt = stt & ",[ProcessCode] Float DEFAULT 0,[MainQty] Float DEFAULT 0,[MainUnit] Float DEFAULT 0,[AltQty] Float DEFAULT 0,[AltUnit] Float DEFAULT 0,[SubQty] Float DEFAULT 0,[SubUnit] Float DEFAULT 0"
        stt = stt & ",[TrackingID] Varchar(100)  DEFAULT '',[Status1] Bit DEFAULT 0,[Status2] Bit DEFAULT 0"
        stt = stt & ",[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '',[StatusDate] DateTime,[StatusType] Float DEFAULT 0,[Remarks] Varchar(100) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' Para1 to Para5, BCN, LotNo, TrackId and HSNNo all allow 100 characters each in this
        ' table.
        stt = "CREATE TABLE  OpenJobCardOpnParam  ([Dated] DateTime,[VchType] Float DEFAULT 0,[VchCode] Float DEFAULT 0,[ItemSrno] Float DEFAULT 0,[Srno] Float DEFAULT 0"
        stt = stt & ",[VchNo] Varchar(40)  DEFAULT '',[ItemCode] Float DEFAULT 0,[MCCode] Float DEFAULT 0,[PartyCode] Float DEFAULT 0,[Bincode] Float DEFAULT 0"
        stt = stt & ",[RecType] Float DEFAULT 0,[AdjRectype] Float DEFAULT 0,[MainQty] Float DEFAULT 0,[MainUnit] Float DEFAULT 0"
        stt = stt & ",[AltQty] Float DEFAULT 0,[AltUnit] Float DEFAULT 0,[SubQty] Float DEFAULT 0,[SubUnit] Float DEFAULT 0,[MRP] Float DEFAULT 0,[SP1] Float DEFAULT 0"
        stt = stt & ",[SP2] Float DEFAULT 0,[SP3] Float DEFAULT 0,[Price] Float DEFAULT 0,[Amount] Float DEFAULT 0,[Narr] Varchar(100)  DEFAULT '',[Para1] Varchar(100)  DEFAULT '',[Para2] Varchar(100)  DEFAULT ''"
        stt = stt & ",[Para3] Varchar(100)  DEFAULT '',[Para4] Varchar(100)  DEFAULT '',[Para5] Varchar(100)  DEFAULT '',[BCN] Varchar(100)  DEFAULT '',[LotNo] Varchar(100)  DEFAULT '',[TrackId] Varchar(100)  DEFAULT '',[HSNNo] Varchar(100)  DEFAULT ''"
        stt = stt & ",[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        Save_Sql_Access_Table(stt, 1)

        ' Tran1 reaches 12 + 50 + 25 = 87 columns after the two loops and 169 after the four fixed
        ' pieces that follow. Dated, StkUpdateDated and Dated2 have no default.
        stt = "CREATE TABLE Tran1 ([SeriesCode] float DEFAULT 0,[Dated] DateTime,[StkUpdateDated] DateTime,[Dated2] DateTime,[VchType] float DEFAULT 0,[vchcode] float DEFAULT 0,[AutoVchNo] float DEFAULT 0,[VchNo] varchar(20) DEFAULT '',Narration1 varchar(80) DEFAULT '',Narration2 varchar(80) DEFAULT '',QCApproval float DEFAULT 0,[Amount] float DEFAULT 0 "
        For i As Integer = 1 To 50
            stt = stt & " ,[V" & i & "] FLOAT DEFAULT 0 "
        Next
        For i As Integer = 1 To 25
            stt = stt & " ,[T" & i & "] Varchar(50) DEFAULT '' "
        Next
        ' Creation Time, Printing Time, Creation Date, Printing Date, Approved By and Audit By
        ' contain spaces, so they work only in brackets, here and in every query that names them.
        stt = stt & " ,[UserName] Varchar(50) DEFAULT '',[Creation Time] Varchar(50) DEFAULT '',[Printing Time] Varchar(50) DEFAULT '',[Creation Date] datetime,[Printing Date]  datetime,[Approved By] varchar(50) DEFAULT '',[Audit By] varchar(50) DEFAULT '',[Currency] float DEFAULT 0,[CurrencyFact]  float DEFAULT 0,[CurrencySymbol] float DEFAULT 0 "
        stt = stt & ", [TEApplicable] Bit DEFAULT 0,[TDSApplicable] Bit DEFAULT 0,[ChallanStatus] float DEFAULT 0,[STApplicable] Bit DEFAULT 0,[STType] float DEFAULT 0,[DocPrinted] Bit DEFAULT 0,[External] Bit DEFAULT 0,[ModifiedBy] varchar(20) DEFAULT '',[ModificationTime] datetime,[PriceCategory] float DEFAULT 0,[POSEnabled] Bit DEFAULT 0,[AutoGeneratedType] float DEFAULT 0,[VchCancelled] Bit DEFAULT 0,[BrokerageMode] float DEFAULT 0,[Brokerage] float DEFAULT 0,[BrokerageAmt] float DEFAULT 0,[Cancelled] Bit DEFAULT 0,[ApprovalStatus] float DEFAULT 0,[SyncStatus] Bit DEFAULT 0,[Source] float DEFAULT 0,[AuditStatus] float DEFAULT 0,[ExtraExpense] float DEFAULT 0,[ExtraExpenseNar1] varchar(40) DEFAULT '',[ExtraExpenseNar2] varchar(40) DEFAULT '',[RejectionStatus] float DEFAULT 0,[SourceDet] varchar(255) DEFAULT '',[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '',[TCSApplicable] Bit DEFAULT 0,[ReturnStatus] float DEFAULT 0,[ReturnStatusAnnual] float DEFAULT 0,[GSTInfo] Bit DEFAULT 0,[GSTRectype] float DEFAULT 0,[InputType] float DEFAULT 0,[GSTRepBasis] float DEFAULT 0,[GSTR2Status] float DEFAULT 0,[CheckSum] varchar(255) DEFAULT '',[SyncWithIRD] Bit DEFAULT 0,[IsRealtime] Bit DEFAULT 0,[ConsignmentType] float DEFAULT 0,[AppSync] Bit DEFAULT 0,[OldIdentity] varchar(255) DEFAULT ''"

        ' Each fixed piece begins with "," and the one before it ends without a comma.
        ' PurcBillDate has no default.
        stt = stt & ", [PurcBillNo] Varchar(50) DEFAULT '', [PurcBillDate] DateTime, [PurcDesofGoods] Varchar(50) DEFAULT ''"
        stt = stt & ", [VchWiseMC] Bit DEFAULT 0, [OrginalPurVchNo] Varchar(50) DEFAULT '', [OrginalPurVchDate] DateTime, [OrginalPurVchAmt] float DEFAULT 0, [OrginalPurIGSTAmt] float DEFAULT 0, [OrginalPurCGSTAmt] float DEFAULT 0, [OrginalPurSGSTAmt] float DEFAULT 0 ,[OrginalPurPickInvDet] Bit DEFAULT 0, [OrginalPickLastPurPrice] Bit DEFAULT 0,[MatIssRecType] float DEFAULT 0,[Type] float DEFAULT 0,[RecType] float DEFAULT 0,[AdjRecType] float DEFAULT 0,[VchID] float DEFAULT 0 ,[JCrdVchcode] float DEFAULT 0,[JCrdStatus] float DEFAULT 0,[JCrdRequire] float DEFAULT 0,[JCrdNo] Varchar(50) DEFAULT '',Stamp float DEFAULT 0"
        ' ShippingBillNo has no DEFAULT, unlike the other text columns of Tran1, and
        ' ShippingBillDate is a datetime with none either.
        stt = stt & ", ShippingBillNo varchar(25),ShippingBillDate datetime,PortCode float  DEFAULT 0,ExternalVchCode float  DEFAULT 0,[QCType] float DEFAULT 0,[PackStatus] float  DEFAULT 0,[ContactCode] float  DEFAULT 0,[VchPrintNo] float  DEFAULT 0"
        stt = stt & " ) "
        Save_Sql_Access_Table(stt, 1)
        ' A unique index on vchcode: each voucher code appears in Tran1 at most once. Because the
        ' column defaults to 0, a second row inserted without one is rejected.
        stt = "create unique index vchcode on Tran1 (vchcode)"
        Save_Sql_Access_Table(stt, 1)

        ' No column in this table declares a DEFAULT, so every value left out of an insert is
        ' NULL. V1 to V22 are floats and the ten text columns are 100 characters each.
        tt = "CREATE TABLE VchQCItems([SrNo] float , ItemCode Float ,[MCCode] float ,[Vchcode] float,V1 float,V2 float,V3 float,V4 float,V5 float,V6 float,[V7] float,[V8] float,[V9] float ,[V10] float,[V11] float,[V12] float,[V13] float,[V14] float,[V15] float,[V16] float,[V17] float,[V18] float,[V19] float,[V20] float,[V21] float,[V22] float,[Narration1] varchar(100),[Narration2] varchar(100),[DesShort1] varchar(100),[DesShort2] varchar(100),[DesReject1] varchar(100),[DesReject2] varchar(100),[DesRework1] varchar(100),[DesRework2] varchar(100),[DesAccMat1] varchar(100),[DesAccMat2] varchar(100))"
        ' Runs directly on GlobalConntion.KP_DBFY_Conn instead of through Save_Sql_Access_Table.
        ' Whatever the helper does around a statement, including its 0/1 flag, does not apply to
        ' this table or the next.
        GlobalConntion.KP_DBFY_Conn.Execute(tt)

        ' Same direct-execute path as VchQCItems. V1 to V19 are floats and Para1 to Para5 and BCN
        ' are text, none with a default.
        tt = "CREATE TABLE VchQCItems_Parameter([ItemSrno] float,[SrNo] float , ItemCode Float ,[MCCode] float ,[Vchcode] float,V1 float,V2 float,V3 float,V4 float,V5 float,V6 float,[V7] float,[V8] float,[V9] float ,[V10] float,[V11] float,[V12] float,[V13] float,[V14] float,[V15] float,[V16] float,[V17] float,[V18] float,[V19] float,[Para1] varchar(100),[Para2] varchar(100),[Para3] varchar(100),[Para4] varchar(100),[Para5] varchar(100),[BCN] varchar(100))"
        GlobalConntion.KP_DBFY_Conn.Execute(tt)


        ' Tran2 reaches 13 + 170 + 50 + 9 = 242 columns. Its T slots are 80 characters, wider than
        ' Tran1's 50.
        stt = "CREATE TABLE Tran2 ([SeriesCode] float DEFAULT 0,[Dated] DateTime,[StkUpdateDated] DateTime,[ClrVch] Bit DEFAULT 0, [ClrDated] DateTime,[VchType] float DEFAULT 0,[vchcode] float DEFAULT 0,[TranType] float DEFAULT 0,[SrNo] float DEFAULT 0,[VchNo] varchar(20) DEFAULT '',[Mastercode1] float DEFAULT 0,[Mastercode2] float DEFAULT 0,Narration1 varchar(80) DEFAULT '' "
        For i As Integer = 1 To 170
            stt = stt & " ,[V" & i & "] FLOAT DEFAULT 0 "
        Next
        For i As Integer = 1 To 50
            stt = stt & " ,[T" & i & "] Varchar(80) DEFAULT '' "
        Next
        stt = stt & ",[MatIssRecType] float DEFAULT 0,[Type] float DEFAULT 0,[RecType] float DEFAULT 0,[AdjRecType] float DEFAULT 0,[JCrdVchcode] float DEFAULT 0,[JCrdStatus] float DEFAULT 0 , [TrackID] varchar(60) DEFAULT '' ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '') "
        Save_Sql_Access_Table(stt, 1)

        ' A plain index, not unique, so a voucher may own many Tran2 rows, unlike the single row
        ' per vchcode that the unique index enforces on Tran1.
        stt = "create index [vchcode] on tran2 ([vchcode])"
        Save_Sql_Access_Table(stt, 1)


        ' Mastercode1 and Mastercode2 each get their own index. A query filtering on both columns
        ' can use either index, but not one combined index.
        stt = "create index [Mastercode1] on tran2 ([Mastercode1])"
        Save_Sql_Access_Table(stt, 1)


        stt = "create index [Mastercode2] on tran2 ([Mastercode2])"
        Save_Sql_Access_Table(stt, 1)

        ' Filter-Size contains a hyphen and needs brackets. V1 to V60 are varchar(40) in this
        ' table, not floats as elsewhere, and B1 to B60 are floats. The total is 2 + 60 + 60 + 4 =
        ' 126 columns.
        stt = "CREATE TABLE ReportConfig ([ReportCode] varchar(40) DEFAULT '' ,[Filter-Size] varchar(40) DEFAULT '' "
        For i As Integer = 1 To 60
            stt = stt & " ,[V" & i & "] varchar(40) DEFAULT '' "
        Next
        For i As Integer = 1 To 60
            stt = stt & " ,[B" & i & "] float DEFAULT 0 "
        Next
        ' User is a reserved word and stays bracketed. M1 and M2 are ntext, and SuperUser is a
        ' float, not a bit.
        stt = stt & " ,[M1] ntext DEFAULT '',[User] varchar(40) DEFAULT '',[SuperUser] float DEFAULT 0,[M2] ntext DEFAULT '') "
        Save_Sql_Access_Table(stt, 1)

        ' GST2BSummary on the next statement is built from an identical column list. Dated,
        ' OrgDated, Dated1, Dated2, NoteDated and SupplierFilDate have no default. POS is a float
        ' in this table.
        stt = "CREATE TABLE GST2ASummary ([RecType] float DEFAULT 0,[TranType] float DEFAULT 0,[Month] float DEFAULT 0,[Year] varchar(255) DEFAULT '' "
        stt = stt & ",[SrNo] float DEFAULT 0,[GSTIN] varchar(255) DEFAULT '',[CompGSTIN] varchar(255) DEFAULT '',[Dated] DateTime,[VchNo] varchar(25) DEFAULT '' "
        stt = stt & ",[OrgDated] DateTime,[OrgVchNo] varchar(25) DEFAULT '',[InvType] varchar(255) DEFAULT '',[UpdBy] varchar(255) DEFAULT '',[CheckSum] varchar(255) DEFAULT '' "
        stt = stt & ",[TotalAmt] float DEFAULT 0,[TaxableAmt] float DEFAULT 0,[TaxRate] float DEFAULT 0,[CGST] float DEFAULT 0,[SGST] float DEFAULT 0,[IGST] float DEFAULT 0,[Cess] float DEFAULT 0"
        stt = stt & ",[ITCCGST] float DEFAULT 0,[ITCSGST] float DEFAULT 0,[ITCIGST] float DEFAULT 0,[ITCCess] float DEFAULT 0,[ITCElg] varchar(25) DEFAULT '',[I1] float DEFAULT 0,[I2] float DEFAULT 0,[POS] float DEFAULT 0"
        stt = stt & ",[B1] Bit DEFAULT 0,[B2] Bit DEFAULT 0,[B3] Bit DEFAULT 0,[B4] Bit DEFAULT 0,[B5] Bit DEFAULT 0,[CFS] Bit DEFAULT 0"
        stt = stt & ",[CM1] float DEFAULT 0,[CM2] float DEFAULT 0,[CM3] float DEFAULT 0,[CM4] float DEFAULT 0,[CM5] float DEFAULT 0"
        stt = stt & ",[Dated1] DateTime,[Dated2] DateTime,[C1] varchar(255) DEFAULT '',[C2] varchar(255) DEFAULT '',[Reason] varchar(255) DEFAULT '',[Type] varchar(25) DEFAULT '',[NoteNo] varchar(255) DEFAULT '' "
        stt = stt & ",[NoteDated] DateTime,[DiffPer] float DEFAULT 0,[ITCAvl] Bit DEFAULT 0,[TradeName] varchar(255) DEFAULT '',[SupplierFilDate] DateTime,[SupplierPrd] varchar(25) DEFAULT '',[M1] ntext DEFAULT ''"
        stt = stt & ") "
        Save_Sql_Access_Table(stt, 1)

        stt = "CREATE TABLE GST2BSummary ([RecType] float DEFAULT 0,[TranType] float DEFAULT 0,[Month] float DEFAULT 0,[Year] varchar(255) DEFAULT '' "
        stt = stt & ",[SrNo] float DEFAULT 0,[GSTIN] varchar(255) DEFAULT '',[CompGSTIN] varchar(255) DEFAULT '',[Dated] DateTime,[VchNo] varchar(25) DEFAULT '' "
        stt = stt & ",[OrgDated] DateTime,[OrgVchNo] varchar(25) DEFAULT '',[InvType] varchar(255) DEFAULT '',[UpdBy] varchar(255) DEFAULT '',[CheckSum] varchar(255) DEFAULT '' "
        stt = stt & ",[TotalAmt] float DEFAULT 0,[TaxableAmt] float DEFAULT 0,[TaxRate] float DEFAULT 0,[CGST] float DEFAULT 0,[SGST] float DEFAULT 0,[IGST] float DEFAULT 0,[Cess] float DEFAULT 0"
        stt = stt & ",[ITCCGST] float DEFAULT 0,[ITCSGST] float DEFAULT 0,[ITCIGST] float DEFAULT 0,[ITCCess] float DEFAULT 0,[ITCElg] varchar(25) DEFAULT '',[I1] float DEFAULT 0,[I2] float DEFAULT 0,[POS] float DEFAULT 0"
        stt = stt & ",[B1] Bit DEFAULT 0,[B2] Bit DEFAULT 0,[B3] Bit DEFAULT 0,[B4] Bit DEFAULT 0,[B5] Bit DEFAULT 0,[CFS] Bit DEFAULT 0"
        stt = stt & ",[CM1] float DEFAULT 0,[CM2] float DEFAULT 0,[CM3] float DEFAULT 0,[CM4] float DEFAULT 0,[CM5] float DEFAULT 0"
        stt = stt & ",[Dated1] DateTime,[Dated2] DateTime,[C1] varchar(255) DEFAULT '',[C2] varchar(255) DEFAULT '',[Reason] varchar(255) DEFAULT '',[Type] varchar(25) DEFAULT '',[NoteNo] varchar(255) DEFAULT '' "
        stt = stt & ",[NoteDated] DateTime,[DiffPer] float DEFAULT 0,[ITCAvl] Bit DEFAULT 0,[TradeName] varchar(255) DEFAULT '',[SupplierFilDate] DateTime,[SupplierPrd] varchar(25) DEFAULT '',[M1] ntext DEFAULT ''"
        stt = stt & ") "
        Save_Sql_Access_Table(stt, 1)

        ' A smaller summary with no SrNo or document fields. Here POS is varchar(255), whereas
        ' GST2ASummary and GST2BSummary store POS as a float.
        stt = "CREATE TABLE GST3BSummary ([RecType] float DEFAULT 0,[TranType] float DEFAULT 0,[Month] float DEFAULT 0,[Year] varchar(255) DEFAULT '' "
        stt = stt & ",[GSTIN] varchar(255) DEFAULT '',[Type] varchar(25) DEFAULT ''"
        stt = stt & ",[TaxableAmt] float DEFAULT 0,[TaxRate] float DEFAULT 0,[CGST] float DEFAULT 0,[SGST] float DEFAULT 0,[IGST] float DEFAULT 0,[Cess] float DEFAULT 0"
        stt = stt & ",[Fee] float DEFAULT 0,[Inter] float DEFAULT 0,[Intera] float DEFAULT 0,[I1] float DEFAULT 0,[I2] float DEFAULT 0,[POS] varchar(255) DEFAULT ''"
        stt = stt & ",[B1] Bit DEFAULT 0,[B2] Bit DEFAULT 0,[B3] Bit DEFAULT 0,[B4] Bit DEFAULT 0,[B5] Bit DEFAULT 0"
        stt = stt & ",[ldgID] float DEFAULT 0,[CM1] float DEFAULT 0,[CM2] float DEFAULT 0,[CM3] float DEFAULT 0,[CM4] float DEFAULT 0,[CM5] float DEFAULT 0"
        stt = stt & ",[C1] varchar(255) DEFAULT '',[C2] varchar(255) DEFAULT ''"
        stt = stt & ",[Dated1] DateTime,[M1] ntext DEFAULT ''"
        stt = stt & ") "
        Save_Sql_Access_Table(stt, 1)


        ' Desc is a reserved word and is bracketed. CrDated, FillDate, Dated1 and Dated2 have no
        ' default, and Cancel, Num, TotalNum, NetIssue and DocNum are floats.
        stt = "CREATE TABLE GSTR1Summary ([RecType] float DEFAULT 0,[TranType] float DEFAULT 0,[Month] float DEFAULT 0,[Year] varchar(255) DEFAULT '' "
        stt = stt & ",[SrNo] float DEFAULT 0,[GSTIN] varchar(255) DEFAULT '',[CompGSTIN] varchar(255) DEFAULT '',[Dated] DateTime,[VchNo] varchar(25) DEFAULT '' "
        stt = stt & ",[CrDated] DateTime,[CrVchNo] varchar(25) DEFAULT '',[InvType] varchar(255) DEFAULT '',[UpdBy] varchar(255) DEFAULT '',[CheckSum] varchar(255) DEFAULT '' "
        stt = stt & ",[TotalAmt] float DEFAULT 0,[TaxableAmt] float DEFAULT 0,[TaxRate] float DEFAULT 0,[CGST] float DEFAULT 0,[SGST] float DEFAULT 0,[IGST] float DEFAULT 0,[Cess] float DEFAULT 0"
        stt = stt & ",[POS] varchar(255) DEFAULT '',[CFS] Bit DEFAULT 0,[CName] varchar(255) DEFAULT '',[Flag] varchar(255) DEFAULT '',[RChrg] Bit DEFAULT 0,[CFlag] Bit DEFAULT 0,[UQC] varchar(255) DEFAULT ''"
        stt = stt & ",[Qty] float DEFAULT 0,[HSNSAC] varchar(255) DEFAULT '',[Desc] varchar(255) DEFAULT '',[PGST] Bit DEFAULT 0,[SupplyType] varchar(255) DEFAULT '',[Type] varchar(255) DEFAULT '',[Cancel] float DEFAULT 0"
        stt = stt & ",[Num] float DEFAULT 0,[TotalNum] float DEFAULT 0,[DocFrom] varchar(255) DEFAULT '',[DocTo] varchar(255) DEFAULT '',[NetIssue] float DEFAULT 0,[DocNum] float DEFAULT 0,[FillDate] DateTime,[FillType] varchar(255) DEFAULT ''"
        stt = stt & ",[I1] float DEFAULT 0,[I2] float DEFAULT 0"
        stt = stt & ",[B1] Bit DEFAULT 0,[B2] Bit DEFAULT 0,[B3] Bit DEFAULT 0,[B4] Bit DEFAULT 0,[B5] Bit DEFAULT 0"
        stt = stt & ",[CM1] float DEFAULT 0,[CM2] float DEFAULT 0,[CM3] float DEFAULT 0,[CM4] float DEFAULT 0,[CM5] float DEFAULT 0"
        stt = stt & ",[Dated1] DateTime,[Dated2] DateTime,[C1] varchar(255) DEFAULT '',[C2] varchar(255) DEFAULT '',[M1] ntext DEFAULT ''"
        stt = stt & ") "
        Save_Sql_Access_Table(stt, 1)


    End Sub
End Class
