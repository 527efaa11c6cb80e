Option Strict Off
Option Explicit On

Partial Public Class CreateCompDB

    ''' <summary>
    ''' Creates TmpDatabaseName.dds in the application folder and builds every scratch table in
    ''' it. It also reopens KP_DB_NepaliConn on NepaliDate.dds and KP_DB_TmpConn on the new
    ''' file, and leaves both open for the caller. The name is only read, never assigned.
    ''' Preconditions: the file must not exist yet, NepaliDate.dds must already be in that
    ''' folder, and the folder must be writable. Nothing here catches errors. The first Create,
    ''' Open or Execute that fails raises straight to the caller, and the file stays on disk
    ''' holding only the tables made before that point. A later call with the same name then
    ''' stops at Create.
    ''' </summary>
    Public Sub TmpDatabase(ByRef TmpDatabaseName As String)

        ' The catalog is used only to write the empty database file. Its reference is dropped once
        ' Create has run. Every table below is made with SQL sent through KP_DB_TmpConn, not
        ' through ADOX objects, so a column added to any table only needs a change to the matching
        ' CREATE TABLE text.
        Dim myCat As ADOX.Catalog
        ' A new catalog has no connection of its own. Create writes the file and also opens
        ' ActiveConnection on it, which is why that connection can be closed right after Create.
        ' Calling ActiveConnection before Create would have nothing to close.
        myCat = New ADOX.Catalog
        ' DBNameUser holds the string given to Create only. The string that reopens the file
        ' through KP_DB_TmpConn is built again further down, so a change to the path, extension or
        ' password must be made in both places.
        Dim DBNameUser As String

        ' The path is the application folder, a backslash, TmpDatabaseName and ".dds". For
        ' example, a name of Tmp5 gives Tmp5.dds beside the executable. TmpDatabaseName is joined
        ' in as it stands, so it must be given without an extension.
        DBNameUser = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & My.Application.Info.DirectoryPath & "\" & TmpDatabaseName & ".dds"
        ' Catalog.Create writes a Jet 4.0 database whatever the file extension, and it fails
        ' if a file already exists at that path. The password in this string becomes the
        ' database password. The string that reopens the file below must carry the same
        ' password, or Jet refuses the connection.
        myCat.Create(DBNameUser)

        ''close the Connection Object
        myCat.ActiveConnection.Close()

        ' The catalog's connection is already closed when the reference is dropped. From here on,
        ' only KP_DB_TmpConn, opened below, works on the new file.
        myCat = Nothing

        ' State 1 is adStateOpen. ADODB does not allow ConnectionString to change while the
        ' connection is open, so a connection left open by an earlier call is closed first. On
        ' the first call it is already closed and Close is skipped.
        If KP_DB_NepaliConn.State = 1 Then
            ' Closing an ADODB connection also closes any recordset still open on it, so a caller
            ' must not still be reading NepaliDate.dds through this connection when TmpDatabase
            ' runs.
            KP_DB_NepaliConn.Close()
        End If
        ' NepaliDate.dds is opened here, not created, so it must already be present. If it is
        ' absent, Open raises after the temporary file has been created, and that file then
        ' has no tables.
        KP_DB_NepaliConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & My.Application.Info.DirectoryPath & "\" & "NepaliDate.dds"
        ' No statement in this method uses this connection after it opens. It is reopened so that
        ' callers get it back open. A missing NepaliDate.dds or a password mismatch makes Open
        ' raise here, before any table exists in the new file.
        KP_DB_NepaliConn.Open()

        ' Same close-before-reassign rule as above. It also drops a connection that still
        ' points at an earlier temporary file.
        If KP_DB_TmpConn.State = 1 Then
            ' As with KP_DB_NepaliConn, any recordset still open on this connection is closed with
            ' it, including one over a table in an earlier temporary file.
            KP_DB_TmpConn.Close()
        End If
        ' Must name the same file and password given to Catalog.Create above. Every CREATE
        ' TABLE below runs on this connection, so it must be open before them.
        KP_DB_TmpConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & My.Application.Info.DirectoryPath & "\" & TmpDatabaseName & ".dds"
        ' From this Open on, each Execute goes straight to the new file as a separate statement,
        ' with no transaction around them. A table already made stays in the file even if a later
        ' statement fails.
        KP_DB_TmpConn.Open()


        ' Jet takes DEFAULT in CREATE TABLE only in ANSI-92 mode, which the OLE DB provider
        ' uses, so this DDL has to keep running through ADODB. With the defaults, any of
        ' V1..V20 or T1..T20 that an insert leaves out holds 0 or '' instead of Null.
        ' Arithmetic or string joins over these columns then don't turn Null.
        KP_DB_TmpConn.Execute("CREATE TABLE UserApproval ([V1] float DEFAULT 0,[V2] float DEFAULT 0,[V3] float DEFAULT 0,[V4] float DEFAULT 0,[V5] float DEFAULT 0,[V6] float DEFAULT 0,[V7] float DEFAULT 0,[V8] float DEFAULT 0,[V9] float DEFAULT 0,[V10] float DEFAULT 0,[V11] float DEFAULT 0,[V12] float DEFAULT 0,[V13] float DEFAULT 0,[V14] float DEFAULT 0,[V15] float DEFAULT 0,[V16] float DEFAULT 0,[V17] float DEFAULT 0,[V18] float DEFAULT 0,[V19] float DEFAULT 0,[V20] float DEFAULT 0,[T1] text DEFAULT '',[T2] text DEFAULT '',[T3] text DEFAULT '',[T4] text DEFAULT '',[T5] text DEFAULT '',[T6] text DEFAULT '',[T7] text DEFAULT '',[T8] text DEFAULT '',[T9] text DEFAULT '',[T10] text DEFAULT '',[T11] text DEFAULT '',[T12] text DEFAULT '',[T13] text DEFAULT '',[T14] text DEFAULT '',[T15] text DEFAULT '',[T16] text DEFAULT '',[T17] text DEFAULT '',[T18] text DEFAULT '',[T19] text DEFAULT '',[T20] text DEFAULT '')")

        ' None of the tables in this method declares a primary key, unique index or reference to
        ' another table. Duplicate rows are therefore accepted, and the CREATE TABLE calls can be
        ' reordered as long as all of them stay after the Open above. ActiveConn has one text
        ' column with no default, so an insert that leaves Name out stores Null.
        KP_DB_TmpConn.Execute("CREATE TABLE ActiveConn ([Name] varchar(50))")

        ' FormID is NOT NULL in this and most tables below, so every insert must supply it, up
        ' to 20 characters. Tables made without FormID (BomMaster, Grid1, ParamLotNoDetails,
        ' DispatchPlanning and others) cannot be filtered or cleared per form. Float is Jet's
        ' Double type: code values held in it stay exact only while they are whole numbers no
        ' larger than 9,007,199,254,740,992 (2^53).
        KP_DB_TmpConn.Execute(" CREATE TABLE MatIssRecRef (FormID varchar(20) NOT NULL,[Vchcode] Float,[VchType] Float,[SeriesCode] Float,[MIRecType] Float,[VchNo] varchar(50),[Dated] DateTime, [RefNo] varchar(50), [Srno] float ,[PartyCode] float, [ItemCode] float , [MCCode] float, [BinCode] float,MainQty float,AltQty float,[SubQty]  float,[Para1] varchar(50)  ,[Para2] varchar(50) ,[Para3] varchar(50) ,[Para4] varchar(50) ,[Para5] varchar(50) ,[Price] Float,[Amount] Float )")

        ' Same columns as MatIssRecRef plus NepaliDate and NepaliFY. These two default to '',
        ' not Null, when an insert leaves them out, as they do in every table below that
        ' declares them.
        KP_DB_TmpConn.Execute(" CREATE TABLE VchMatIssRecRef (FormID varchar(20) NOT NULL,[Vchcode] Float,[VchType] Float,[SeriesCode] Float,[MIRecType] Float,[VchNo] varchar(50),[Dated] DateTime, [RefNo] varchar(50), [Srno] float,[PartyCode] float, [ItemCode] float , [MCCode] float, [BinCode] float,MainQty float,AltQty float,[SubQty]  float,[Para1] varchar(50)  ,[Para2] varchar(50) ,[Para3] varchar(50) ,[Para4] varchar(50) ,[Para5] varchar(50) ,[Price] Float,[Amount] Float ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        ' B1 and B2 are Jet Yes/No fields. They never hold Null, and True reads back as -1,
        ' not 1.
        KP_DB_TmpConn.Execute(" CREATE TABLE BomMaster ([BomCode] float,[ItemProduce] Float,[Srno] Float,[Type] Float,[MasterCode] Float,[Qty] float,[unit] float, [B1] bit, [SubBom] float, [BSFedOn] varchar(50), [B2] bit, [Param1] varchar(50), [Param2] varchar(50), [Param3] varchar(50), [Param4] varchar(50), [Param5] varchar(50), [BomType] float,[WastageQty] float, [WastageUnit] float )")

        ' Grid1 holds only Srno, with no FormID and no default. Rows written by different callers
        ' share it and cannot be told apart by any column.
        KP_DB_TmpConn.Execute(" CREATE TABLE Grid1 ([Srno] Float )")

        ' Grid1Saleman and Grid1Saleman_Consumed have identical columns, so rows can be copied
        ' between them with SELECT *.
        KP_DB_TmpConn.Execute(" CREATE TABLE Grid1Saleman (FormID varchar(20) NOT NULL,[Srno] Float )")

        ' FormID is NOT NULL here, as in Grid1Saleman. A copy from Grid1, which has no FormID,
        ' must supply a FormID value, or Jet rejects the row.
        KP_DB_TmpConn.Execute(" CREATE TABLE Grid1Saleman_Consumed (FormID varchar(20) NOT NULL,[Srno] Float )")

        ' ParamLotNoDetails has no FormID, and every text column in it is 100 wide. That is wider
        ' than the 50 used for LotNo and TrackingID in VchItemParameterDetails, so values copied
        ' there from here may not fit. Its quantity columns run MQty, AQty, SQty.
        KP_DB_TmpConn.Execute(" CREATE TABLE ParamLotNoDetails (ItemCode Float,LotNo varchar(100),Para1 varchar(100),Para2 varchar(100),Para3 varchar(100),Para4 varchar(100),Para5 varchar(100),[MQty] Float,[AQty] Float,[SQty] Float,[Mrp] Float,[SalePrice1] Float,[SalePrice2] Float,[SalePrice3] Float,[amt] Float,BCN varchar(100),BatchNo varchar(100),ExpDated DateTime,MfgDated DateTime,TrackingID varchar(100),HSNNo varchar(100))")

        ' VchItemRef, VchItemRef2, VchItemRef3 and F7_VchItemRef share one column list in one
        ' order, so rows can move between them with INSERT ... SELECT *. A column added to one
        ' must be added to all four, and to VchItemRef4, which is the same list without
        ' FormID.
        KP_DB_TmpConn.Execute(" CREATE TABLE VchItemRef (FormID varchar(20) NOT NULL,[RefCode] float	,[RecType] float ,[AdjRecType] float,	ItemSrNo float,	[Method] float,	[VchCode] float,[VchNo] varchar(50),	[VchType] float, [PartyCode] float , [ItemCode] float , [MCCode] float, [BinCode] float,	[RefGrp] float,	[SrNo] float,	[Dated] DateTime,	[DueDate] DateTime, 	[RefNo] varchar(50) ,[Para1] varchar(50)  ,[Para2] varchar(50) ,[Para3] varchar(50) ,[Para4] varchar(50) ,[Para5] varchar(50), MainQty float, AltQty float, SubQty float, [Amount] float,	MfgDate	datetime ,	Narration varchar(50) , OpenVch float  , MinMainQty float, MaxMainQty float, MinAltQty float, MaxAltQty float, MinSubQty float, MaxSubQty float, OpenPartyType float, OpenPartyAppOn float, OpenPartyGrp float, OpenItemType float, OpenItemAppOn float, OpenItemGrp float, MinMainPrice float, MaxMainPrice float, MinAltPrice float, MaxAltPrice float, MinSubPrice float, MaxSubPrice float,[OpnDated] DateTime,ParaItemSrno float,MarkupPrice float,QtyType float,AppliedOn float,PercentValue float,V1 float,v2 float,v3 float,v4 float, v5 float, v6 float,	T1 varchar(150),T2 varchar(150),T3 varchar(150),T4 varchar(150),T5 varchar(150),[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        ' VchItemRef2 repeats the VchItemRef statement exactly. Jet column names are not
        ' case-sensitive, so the lower-case v2 to v6 are the same columns whether a query writes
        ' them as v2 or V2.
        KP_DB_TmpConn.Execute(" CREATE TABLE VchItemRef2 (FormID varchar(20) NOT NULL,[RefCode] float	,[RecType] float ,[AdjRecType] float,	ItemSrNo float,	[Method] float,	[VchCode] float,[VchNo] varchar(50),	[VchType] float, [PartyCode] float , [ItemCode] float , [MCCode] float, [BinCode] float,	[RefGrp] float,	[SrNo] float,	[Dated] DateTime,	[DueDate] DateTime, 	[RefNo] varchar(50) ,[Para1] varchar(50)  ,[Para2] varchar(50) ,[Para3] varchar(50) ,[Para4] varchar(50) ,[Para5] varchar(50), MainQty float, AltQty float, SubQty float, [Amount] float,	MfgDate	datetime ,	Narration varchar(50) , OpenVch float  , MinMainQty float, MaxMainQty float, MinAltQty float, MaxAltQty float, MinSubQty float, MaxSubQty float, OpenPartyType float, OpenPartyAppOn float, OpenPartyGrp float, OpenItemType float, OpenItemAppOn float, OpenItemGrp float, MinMainPrice float, MaxMainPrice float, MinAltPrice float, MaxAltPrice float, MinSubPrice float, MaxSubPrice float,[OpnDated] DateTime,ParaItemSrno float,MarkupPrice float,QtyType float,AppliedOn float,PercentValue float,V1 float,v2 float,v3 float,v4 float, v5 float, v6 float,	T1 varchar(150),T2 varchar(150),T3 varchar(150),T4 varchar(150),T5 varchar(150),[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        ' Para1 to Para5 are 50 wide in the VchItemRef tables, half the 100 used for the Para
        ' columns in Tran2. A Para value longer than 50 characters copied from Tran2 does not fit
        ' here. T1 to T5 are 150 wide, wider than T1 to T5 in Tran2.
        KP_DB_TmpConn.Execute(" CREATE TABLE VchItemRef3 (FormID varchar(20) NOT NULL,[RefCode] float	,[RecType] float ,[AdjRecType] float,	ItemSrNo float,	[Method] float,	[VchCode] float,[VchNo] varchar(50),	[VchType] float, [PartyCode] float , [ItemCode] float , [MCCode] float, [BinCode] float,	[RefGrp] float,	[SrNo] float,	[Dated] DateTime,	[DueDate] DateTime, 	[RefNo] varchar(50) ,[Para1] varchar(50)  ,[Para2] varchar(50) ,[Para3] varchar(50) ,[Para4] varchar(50) ,[Para5] varchar(50), MainQty float, AltQty float, SubQty float, [Amount] float,	MfgDate	datetime ,	Narration varchar(50) , OpenVch float  , MinMainQty float, MaxMainQty float, MinAltQty float, MaxAltQty float, MinSubQty float, MaxSubQty float, OpenPartyType float, OpenPartyAppOn float, OpenPartyGrp float, OpenItemType float, OpenItemAppOn float, OpenItemGrp float, MinMainPrice float, MaxMainPrice float, MinAltPrice float, MaxAltPrice float, MinSubPrice float, MaxSubPrice float,[OpnDated] DateTime,ParaItemSrno float,MarkupPrice float,QtyType float,AppliedOn float,PercentValue float,V1 float,v2 float,v3 float,v4 float, v5 float, v6 float,	T1 varchar(150),T2 varchar(150),T3 varchar(150),T4 varchar(150),T5 varchar(150),[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        ' This table has no FormID, unlike VchItemRef to VchItemRef3. Copies from those tables
        ' must name their columns, because by position every column is off by one.
        KP_DB_TmpConn.Execute(" CREATE TABLE VchItemRef4 ([RefCode] float	,[RecType] float ,[AdjRecType] float,	ItemSrNo float,	[Method] float,	[VchCode] float,[VchNo] varchar(50),	[VchType] float, [PartyCode] float , [ItemCode] float , [MCCode] float, [BinCode] float,	[RefGrp] float,	[SrNo] float,	[Dated] DateTime,	[DueDate] DateTime, 	[RefNo] varchar(50) ,[Para1] varchar(50)  ,[Para2] varchar(50) ,[Para3] varchar(50) ,[Para4] varchar(50) ,[Para5] varchar(50), MainQty float, AltQty float, SubQty float, [Amount] float,	MfgDate	datetime ,	Narration varchar(50) , OpenVch float  , MinMainQty float, MaxMainQty float, MinAltQty float, MaxAltQty float, MinSubQty float, MaxSubQty float, OpenPartyType float, OpenPartyAppOn float, OpenPartyGrp float, OpenItemType float, OpenItemAppOn float, OpenItemGrp float, MinMainPrice float, MaxMainPrice float, MinAltPrice float, MaxAltPrice float, MinSubPrice float, MaxSubPrice float,[OpnDated] DateTime,ParaItemSrno float,MarkupPrice float,QtyType float,AppliedOn float,PercentValue float,V1 float,v2 float,v3 float,v4 float, v5 float, v6 float,	T1 varchar(150),T2 varchar(150),T3 varchar(150),T4 varchar(150),T5 varchar(150),[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        ' Every column after FormID is float with no default, so any column an insert leaves out
        ' reads back as Null, not 0.
        KP_DB_TmpConn.Execute(" CREATE TABLE VchOpenRefSetting (FormID varchar(20) NOT NULL,[Vchcode] float	,[Particular] float ,Type float,[Appliedon] float,	[ValueOn] float,	[UnitApplied] float )")

        ' v4 is varchar(100) here, while V4 is float in the VchItemRef tables. A value copied
        ' across becomes text and then compares and sorts as text.
        KP_DB_TmpConn.Execute(" CREATE TABLE tempPendingRefDet ([Dated] DateTime, [RefNo] varchar(50),[RefCode] float, [ItemCode] float,[RecType] float ,[VchCode] float,[Para1] varchar(50) ,[Para2] varchar(50) ,[Para3] varchar(50) ,[Para4] varchar(50) ,[Para5] varchar(50), PendingQty float,[DueDate] DateTime,[ItemName] Varchar(50),[PartyName] Varchar(50),ItemSrNo float ,[SrNo] float , [v6] float,[t1] varchar(100),[mccode] float,[v4] varchar(100),[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")


        ' Here the quantity columns run MQty, SQty, AQty, with the sub quantity before the
        ' alternate one. ParamLotNoDetails orders them MQty, AQty, SQty, so a copy between the two
        ' by position would swap AQty and SQty. RefNo, ItemName, ProcessName and TrackingID are
        ' 100 wide.
        KP_DB_TmpConn.Execute(" CREATE TABLE tempTrackFinishGood (FormID varchar(20) NOT NULL,[Dated] DateTime,RefCode float, [RefNo] varchar(100),[ItemName] varchar(100),[ProcessName] varchar(100),[TrackingID] varchar(100),[Para1] varchar(50),[Para2] varchar(50),[Para3] varchar(50),[Para4] varchar(50),[Para5] varchar(50), MQty float,SQty float,AQty float)")

        ' DispatchPlanning has no FormID and no defaults. ItemName is text up to 100 characters,
        ' and ItemGrp and ItemParty are float, so they hold numbers, not names.
        KP_DB_TmpConn.Execute(" CREATE TABLE DispatchPlanning ([Dated] DateTime,RefCode float,[RefNo] varchar(100),[ItemCode] float,[PartyCode] float,[McCode] float,[Para1] varchar(50),[Para2] varchar(50),[Para3] varchar(50),[Para4] varchar(50),[Para5] varchar(50),V1 float,V2 float,V3 float,V4 float,V5 float,ItemName varchar(100),Vchcode float,ItemSrno float,ParamSrNo float,ItemGrp float,ItemParty float,BinCode float)")

        ' In PST, ExpDate, MfgDate and RowNo have no DEFAULT. Unlike the other columns, they
        ' are Null when an insert leaves them out.
        Dim TmpString As String
        ' The PST statement is built in pieces. It opens with the table name and an open
        ' parenthesis, and the column list starts in the next piece.
        TmpString = " CREATE TABLE PST ( "
        ' This piece has no leading comma because it opens the column list. Each later piece
        ' starts with a comma, so pieces can be moved only together with that comma, or two
        ' columns run together and Jet rejects the statement.
        TmpString = TmpString & "ItemCode float DEFAULT 0,ItemGrp float DEFAULT 0,MCCode float DEFAULT 0,MainQty float DEFAULT 0,MainUnit float DEFAULT 0,AltQty float DEFAULT 0,AltUnit float DEFAULT 0,SubQty float DEFAULT 0,SubUnit float DEFAULT 0 "
        TmpString = TmpString & ",MRP float DEFAULT 0,SP1 float DEFAULT 0,SP2 float DEFAULT 0,SP3 float DEFAULT 0"
        TmpString = TmpString & ",[BCN] varchar(150) DEFAULT '',[Para1] varchar(150) DEFAULT '',[Para2] varchar(150) DEFAULT '',[Para3] varchar(150) DEFAULT '',[Para4] varchar(150) DEFAULT '',[Para5] varchar(150) DEFAULT ''"
        ' This piece carries the closing parenthesis, so it must stay the last one appended.
        ' BatchNo and SerialNo, like BCN and the Para columns, are 150 wide.
        TmpString = TmpString & ",[BatchNo] varchar(150) DEFAULT '',[ExpDate] DateTime,[MfgDate] DateTime,[SerialNo] varchar(150) DEFAULT '',[RowNo] float)"

        ' The joined PST text goes to Jet as one statement. A missing comma or parenthesis in any
        ' piece fails the whole CREATE TABLE, and PST and every table after it are left unmade.
        KP_DB_TmpConn.Execute(TmpString)

        ' VchGatePassRef starts with Vchcode, then RefCode, while VchItemRef starts with RefCode.
        ' Copies between them must name their columns. Narration1, Narration2 and ItemDesc are 80
        ' wide, and PartyDocNo is 50.
        KP_DB_TmpConn.Execute(" CREATE TABLE VchGatePassRef (FormID varchar(20) NOT NULL,[Vchcode] float,[RefCode] float,[RefNo] varchar(50),[VchNo] varchar(50),[VchType] float	,[RecType] float ,[AdjRecType] float,	ItemSrNo float,	[Method] float,[PartyCode] float, [MCCode] float, [Dated] DateTime,	[PartyDocDate] DateTime,[PartyDocNo] varchar(50),	Narration1 varchar(80) ,	Narration2 varchar(80), ItemDesc varchar(80)  ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        ' Column count: 24 fixed columns + 160 V + 50 T + RecType = 235. Jet allows at most
        ' 255 fields per table, so only 20 more can go here. V1..V160 and T1..T50 are
        ' generated by the loops below, so code that reads them by name must stay inside those
        ' ranges.
        TmpString = "CREATE TABLE PendingConsolidateItem ( FormID varchar(20) NOT NULL,[SrNo] float,[SeriesCode] float,[VchType] float,[Dated] DateTime,[VchCode] float,[VchNo] varchar(20),[Mastercode1] float,[Mastercode2] float,[ItemName] varchar(50), [MatCentName] varchar(50),[GrdTag_UnitName] varchar(50),[FreeUnitName] varchar(50),[PerUnitSelectionName] varchar(50),[AccPostName_name] varchar(50),[MainUnitName] varchar(50),[AltUnitName] varchar(50),[SubUnitName] varchar(50),[MainQty] float,[AltQty] float,[SubQty] float,[FreeMU] float,[FreeAU] float,[FreeSU] float"
        ' Each pass adds one column: for example, loopkp = 3 appends " ,[V3] FLOAT ".
        For loopkp As Integer = 1 To 160
            ' The & joins the Integer as its plain digits, with no zero padding, so the names run
            ' V1, V2 up to V160. For example, after V9 comes V10. Code that reads these columns by
            ' building the name from a number must build it the same way.
            TmpString = TmpString & " ,[V" & loopkp & "] FLOAT "
        Next
        ' The 50 text columns follow all 160 numeric ones, so T1 comes right after V160 in column
        ' order.
        For loopkp As Integer = 1 To 50
            ' For example, loopkp = 50 appends " ,[T50] Varchar(80) ", the last text column. Each
            ' of T1 to T50 is 80 wide, narrower than the 100 used for T1 to T5 in Tran2.
            TmpString = TmpString & " ,[T" & loopkp & "] Varchar(80) "
        Next
        ' RecType is appended after the loops, so it is the last column, after T50.
        TmpString = TmpString & ",[RecType] float ) "
        ' The assembled text runs as one statement. If it fails, PendingConsolidateItem and every
        ' table after it in this method are missing, while the tables made above remain in the
        ' file.
        KP_DB_TmpConn.Execute(TmpString)

        ' DeficiencyLevel has no FormID and a single Qty column, with no main, alternate and sub
        ' split as in most tables here.
        KP_DB_TmpConn.Execute(" CREATE TABLE DeficiencyLevel ([Dated] DateTime,[PartyCode] float, [ItemCode] float , [MCCode] float,[bincode] float,Qty float)")

        ' TmpStringKP is reused for every table below that is built in pieces. Each new table
        ' starts it with a plain assignment, which drops the previous statement. Starting a new
        ' table with & instead would glue its text onto the last CREATE TABLE, and Jet would
        ' reject the combined text.
        Dim TmpStringKP As String
        ' SeriesCode and TranType are Long. A value outside the Long range raises an error on
        ' insert instead of being stored.
        TmpStringKP = "CREATE TABLE WorkorderVch (FormID varchar(20) NOT NULL,[ItemName] varchar(60), [ItemGrpName] varchar(60), [MCName] varchar(60),[SrNo] float ,[SeriesCode] Long,[TranType] Long,[ItemCode] float,[TagQty] float,[MainQty] float,[VchType] float ,[VchDate] Datetime,[VchDualDate] datetime,[VchCode] float,[FreeMU] float,[ListPriceMU] float,[ConFAU] float,[ConFTypeAU] float,[FreeAU] float,[ListPriceAU] float,"
        ' This piece begins directly with a column because the first piece ends with a comma after
        ' ListPriceAU. Removing that comma, or adding one at the start here, breaks the column
        ' list.
        TmpStringKP = TmpStringKP & " [ConFSU] float ,[ConFTypeSU] float ,[FreeSU] float ,[ListPriceSU] float ,[ProcessCode] float  ,[WorkingArea] float ,[ModeType] float ,[BCN] varchar(100) ,[Vchno] varchar(100) ,[MatCentCode] float,[StkMCode] float ,[Bincode] float,[TagUnit] float,[MainUnit] float ,[AltUnit] float ,[SubUnit] float  ,[AltQty] float ,[SubQty] float ,[WastageMainQty] float,[WastageAltQty] float,[WastageSubQty] float,[WastageMainUnit] float,[WastageAltUnit] float ,[WastageSubUnit] float ,[Worker] Float,[Machine] Float,[LabourCharges] Float,WastageType float"
        ' The closing parenthesis is appended alone, so WastageType, the last column, ends the
        ' list with no comma after it.
        TmpStringKP = TmpStringKP & " ) "
        ' WorkorderVch starts like Tran2 but has TagQty where Tran2 has ItemAlias, and it swaps in
        ' process, worker, machine and wastage columns later on. The two tables do not line up by
        ' position.
        KP_DB_TmpConn.Execute(TmpStringKP)

        ' Both columns are MEMO because SQL text and error messages can exceed 255 characters,
        ' Jet's limit for a Text column. ErrorDescrption is the real column name, so queries
        ' must use that spelling.
        KP_DB_TmpConn.Execute("CREATE TABLE Errors ([SqlQuery] MEMO ,[ErrorDescrption] MEMO) ")

        ' VchNo is only 20 wide here, against 100 in Tran2, so a longer voucher number from there
        ' does not fit. CreatedBy is text up to 80 characters.
        KP_DB_TmpConn.Execute("CREATE TABLE QCINOUT ([Dated] datetime,[SeriesCode] float,[VchType] float,[Vchcode] float,[SrNo] float,[VchNo] varchar(20),[Mastercode1] float,[Mastercode2] float,[Narration1] varchar(80),[QCType] float,[V1] float,[V2] float,[V3] float,[V4] float,[V5] float,[V6] float,[CreatedBy] varchar(80),[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        ' TrackingID is only 40 wide here, narrower than the 50 or 100 used for TrackingID in
        ' other tables. Values longer than 40 characters from those tables do not fit.
        KP_DB_TmpConn.Execute("CREATE TABLE  WorkOrderMultiBom  (FormID varchar(20) NOT NULL,[Srno] Float,[ItemCode] Float,[ProcessBomCode] Float,[UnitCode] Float,[Qty] Float,[QtyAlt] Float,[QtySub] Float,[TrackingID] Varchar(40) )")


        ' The text columns here are Param1 to Param5, not Para1 to Para5 as in most tables. Copies
        ' from other tables must map them by name.
        KP_DB_TmpConn.Execute("CREATE TABLE tmpMinMaxLevel (FormID varchar(20) NOT NULL,ItemCode float,ItemGrpCode float,PartyCode float,MCCode float,Qty float,Param1 varchar(50),Param2 varchar(50),Param3 varchar(50),Param4 varchar(50),Param5 varchar(50),Vchtype float)")

        ' ShippingBillNo holds at most 25 characters. PortCode is float, so it stores a number,
        ' not port text.
        KP_DB_TmpConn.Execute("CREATE TABLE ExportBilling (FormID varchar(20) NOT NULL,ShippingBillNo varchar(25),ShippingBillDate datetime,PortCode float)")

        ' PhysicalStkTrack keeps SeriesCode and TranType as Long, as Tran2 does. ItemName is 50
        ' wide here against 60 in Tran2, and Para1 to Para5 are 50 against 100, so longer values
        ' from Tran2 do not fit.
        KP_DB_TmpConn.Execute("CREATE TABLE PhysicalStkTrack (FormID varchar(20) NOT NULL,ItemCode Float,[SrNo] float ,[MCCode] float ,[SeriesCode] Long,[TranType] Long,ItemName varchar(50),ParaBCN varchar(50),Para1 varchar(50),Para2 varchar(50),Para3 varchar(50),Para4 varchar(50),Para5 varchar(50),Batch varchar(50),SerialNo varchar(50),MRP float,BIN float,MainQty float,MainUnit float,AltQty float,AltUnit float,SubQty float,SubUnit float,[ConFAU] float,[ConFTypeAU] float,[ConFSU] float ,[ConFTypeSU] float,[AddFld1] varchar(100) ,[AddFld2] varchar(100),[AddFld3] varchar(100) ,[Desc1] varchar(100),[Desc2] varchar(100),[Desc3] varchar(100),[Desc4] varchar(100),[Desc5] varchar(100),[Desc6] varchar(100),[Desc7] varchar(100),[Desc8] varchar(100),[Desc9] varchar(100),[Desc10] varchar(100)  ,[Desc11] varchar(100),[Desc12] varchar(100),[Desc13] varchar(100),[Desc14] varchar(100),[Desc15] varchar(100),[Desc16] varchar(100),[Desc17] varchar(100),[Desc18] varchar(100),[Desc19] varchar(100),[Desc20] varchar(100))")

        ' Short, Rejected, Received and ReWork each come as a Main, Alt and Sub column. The ten
        ' text columns after them, from Narration1 to DesAccMat2, are each 100 wide.
        KP_DB_TmpConn.Execute("CREATE TABLE VchQCItems(FormID varchar(20) NOT NULL,ItemCode Float,[SrNo] float ,[MCCode] float ,[Vchcode] float,MainQty float,MainUnit float,AltQty float,AltUnit float,SubQty float,SubUnit float,[ConFAU] float,[ConFTypeAU] float,[ConFSU] float ,[ConFTypeSU] float,[MainShort] float,[AltShort] float,[SubShort] float,[MainRejected] float,[AltRejected] float,[SubRejected] float,[MainReceived] float,[AltReceived] float,[SubReceived] float,[MainReWork] float,[AltReWork] float,[SubReWork] float,[Narration1] varchar(100),[Narration2] varchar(100),[DesShort1] varchar(100),[DesShort2] varchar(100),[DesReject1] varchar(100),[DesReject2] varchar(100),[DesRework1] varchar(100),[DesRework2] varchar(100),[DesAccMat1] varchar(100),[DesAccMat2] varchar(100))")

        ' Compared with VchQCItems, this table adds ItemSrno after ItemCode and ends with Para1 to
        ' Para5 and BCN. It has no ReWork or description columns, so the two tables cannot be
        ' copied into each other by position.
        KP_DB_TmpConn.Execute("CREATE TABLE VchQCItems_Parameter(FormID varchar(20) NOT NULL,ItemCode Float,[ItemSrno] float,[SrNo] float ,[MCCode] float ,[Vchcode] float,MainQty float,MainUnit float,AltQty float,AltUnit float,SubQty float,SubUnit float,[ConFAU] float,[ConFTypeAU] float,[ConFSU] float ,[ConFTypeSU] float,[MainShort] float,[AltShort] float,[SubShort] float,[MainRejected] float,[AltRejected] float,[SubRejected] float,[MainReceived] float,[AltReceived] float,[SubReceived] float ,[Para1] varchar(100),[Para2] varchar(100),[Para3] varchar(100),[Para4] varchar(100),[Para5] varchar(100),[BCN] varchar(100))")

        ' The column is TackID here, not TrackID as in the Tran2 tables. Queries on this table
        ' must use this spelling.
        KP_DB_TmpConn.Execute("CREATE TABLE MRPProduction([SrNo] Float ,[ItemCode] Float,[ProcessBomCode] Float,[Qty] Float,[TackID] varchar(100) )")

        ' Tran2 has 225 columns, leaving 30 below Jet's 255-field limit. F7_Tran2 is built
        ' from the same text, and Tran2Pack from nearly the same. A column added to or removed
        ' from one has to be repeated in the others to keep them matching.
        TmpStringKP = "CREATE TABLE Tran2 (FormID varchar(20) NOT NULL,[ItemName] varchar(60), [ItemGrpName] varchar(60), [MCName] varchar(60),[SrNo] float ,[SeriesCode] Long,[TranType] Long,[ItemCode] float,[ItemAlias] varchar(100),[MainQty] float,[VchType] float ,[VchDate] Datetime,[VchDualDate] datetime,[VchCode] float,[FreeMU] float,[ListPriceMU] float,[ConFAU] float,[ConFTypeAU] float,[FreeAU] float,[ListPriceAU] float,"
        ' The previous piece ends with a comma, so this one begins directly with a column. The
        ' same holds at each join until the last piece, which supplies its own leading comma.
        TmpStringKP = TmpStringKP & " [ConFSU] float ,[ConFTypeSU] float ,[FreeSU] float ,[ListPriceSU] float ,[ListPriceAllUnit] float  ,[UnitSelection] float ,[Salesman] float ,[BCN] varchar(100) ,[Vchno] varchar(100) ,[MatCentCode] float ,[MainUnit] float ,[Price] float ,[Amount] float ,[AddFld1] varchar(100) ,[AddFld2] varchar(100),[AddFld3] varchar(100),[ItemAccountPost] float ,[ItemPriceCategory] varchar(100),[Desc1] varchar(100),[Desc2] varchar(100),[Desc3] varchar(100),[Desc4] varchar(100),[Desc5] varchar(100),[Desc6] varchar(100),[Desc7] varchar(100),[Desc8] varchar(100),[Desc9] varchar(100),[Desc10] varchar(100)  ,[Desc11] varchar(100),[Desc12] varchar(100),[Desc13] varchar(100),[Desc14] varchar(100),[Desc15] varchar(100),[Desc16] varchar(100),[Desc17] varchar(100),[Desc18] varchar(100),[Desc19] varchar(100),[Desc20] varchar(100),[AddFld] varchar(100) ,[AltQty] float ,[SubQty] float ,[Para1] varchar(100),[Para2] varchar(100),[Para3] varchar(100),[Para4] varchar(100),[Para5] varchar(100) ,[ListPrice] float ,[Discount1] float,[Discount2] float,[Discount3] float,[Discount4] float,[Discount5] float ,[Markup1] float,[Markup2] float,[Markup3] float,[Markup4] float,[Markup5] float,[DisAmt1] float,[DisAmt2] float,[DisAmt3] float,[DisAmt4] float,[DisAmt5] float,[Markamt1] float,[Markamt2] float,[Markamt3] float,[Markamt4] float,[Markamt5] float ,[TotalDiscount] float ,[TotalMarkup] Float,[NetPriceAllUnit] Float,"
        ' SpcSalemanApplied1 to SpcSalemanApplied3 are Yes/No fields among otherwise numeric
        ' columns. Code that sums or compares them must allow for True reading back as -1.
        TmpStringKP = TmpStringKP & " [PerUnitSelection] float ,[NetPriceMU] float ,[NetPriceAU] float ,[NetPriceSU] float ,[AfterDiscount] float  ,[TotalDisMark] float ,[AltUnit] float ,[AltPrice] float ,[SubUnit] float ,[SubPrice] float ,[FreeQty] float ,[FreeUnit] float ,[NetAmt] float ,[IGSTPer] float ,[CGSTPer] float,[SGSTPer] float,[IGSTAmt] float ,[CGSTAmt] float,[SGSTAmt] float,[TaxType] float,[TaxAmt] float,[HSNCode] varchar(100),[AccPostName] float,[AccPostTaxableName] float,[AccPostTaxableNameCGST] float,[AccPostTaxableNameSGST] float,[AccPostTaxableNameCess] float,[AccPostTaxableNameACess] float  ,[QCMainQty] float,[QCAltQty] float,[QCSubQty] float,[CalculateMain_Loose] float,[CalculateQCAltQty] float,[CalculateQCSubQty] float,[ItemMaintainStkBalance] float,[T1] varchar(100),[T2] varchar(100),[T3] varchar(100),[T4] varchar(100),[T5] varchar(100) ,[AmtBeforeTax] float ,[GSTIGST] float ,[GSTCGST] float,[GSTSGST] float,[GSTIGST_AMT] float,[GSTCGST_AMT] float,[GSTSGST_AMT] float ,[CessIGSTPer] float ,[CessIGSTAmt] float,[ACessIGSTPer] float,[ACessIGSTAmt] float,[ItemMRP] float,[ItemDisStrature] float ,[ItemMarkStrature] float,[Saleman1] float,[Saleman2] float,[Saleman3] float,[SalemanMode1] float,[SalemanMode2] float,[SalemanMode3] float,[SalemanPer1] float,[SalemanPer2] float,[SalemanPer3] float,[SalemanAmt1] float,[SalemanAmt2] float,[SalemanAmt3] float,[SpcSalemanApplied1] bit,[SpcSalemanApplied2] bit ,[SpcSalemanApplied3] bit ,[AmtBeforTax_MultiCurr] Float,[IGSTAmt_MultiCurr] Float ,"
        ' ItemSrno is varchar(50) in the Tran2 tables but float in most other tables. A join
        ' or comparison between the two needs an explicit conversion, or Jet reports a type
        ' mismatch.
        TmpStringKP = TmpStringKP & " [CessIGSTAmt_MultiCurr] float ,[ACessIGSTAmt_MultiCurr] float ,[CGSTAmt_MultiCurr] float ,[SGSTAmt_MultiCurr] float ,[TaxAmt_MultiCurr] float  ,[NetAmt_MultiCurr] float ,[CurrencyCode] float ,[CurrencyRate] float ,[GrdTag_Unit] float ,[DiscountAccount1] float ,[DiscountAccount2] float ,[DiscountAccount3] float ,[DiscountAccount4] float ,[DiscountAccount5] float ,[MarkupAccount1] float,[MarkupAccount2] float,[MarkupAccount3] float ,[MarkupAccount4] float,[MarkupAccount5] float,[DiscountAmount1] float,[DiscountAmount2] float,[DiscountAmount3] float,[DiscountAmount4] float,[DiscountAmount5] float,[MarkupAmount1] float,[MarkupAmount2] float,[MarkupAmount3] float,[MarkupAmount4] float  ,[MarkupAmount5] float,[ItemOrginalTaxCategory_IGST] float,[ItemOrginalTaxCategory_CGST] float,[ItemOrginalTaxCategory_SGST] float,[AccPostTax_IGST] float,[AccPostTax_CGST] float,[AccPostTax_SGST] float,[NotionalPer] float,[NotionalCalculateOn] float,[NotionalAmt] float,[MainQtyPlusFreeQty] float,[AltQtyPlusFreeQty] float ,[SubQtyPlusFreeQty] float ,[GrdTag_RefGrp] float ,[GrdTag_RefGrpCreditDays] float,[PartyCode] float,[ItemAfterBSundryAdjustment] float,[ItemCostPriceBSundryAdjustment] float,[ItemMultiPriceLst] float ,[ItemAfterBSundryTaxAmtAdjustment] float ,[ItemNoAffectBSundry] float ,[BSunOtherNature] float , [ItemSrno] varchar(50) ,[BillMainQty] float ,[BillAltQty] float,[BillSubQty] float,[BillFreeMU] float,[BillFreeAU] float,[BillFreeSU] float,[BillMainPlusFreeMU] float,[BillAltPlusFreeAU] float,[BillSubPlusFreeSU] float, [TrackID] varchar(60)"
        ' AliasSelected is the last column in Tran2 and in F7_Tran2. Tran2Pack ends at NepaliFY
        ' without it.
        TmpStringKP = TmpStringKP & " ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '',[AliasSelected] varchar(100)) "
        ' If this statement fails, the error leaves the method here, so Tran2Pack, F7_Tran2 and
        ' every other table below are never made.
        KP_DB_TmpConn.Execute(TmpStringKP)

        ' ItemGridSrno sits after MCName, and there is no AliasSelected. Rows copied from
        ' Tran2 must name their columns, because by position they do not line up.
        TmpStringKP = "CREATE TABLE Tran2Pack (FormID varchar(20) NOT NULL,[ItemName] varchar(60), [ItemGrpName] varchar(60), [MCName] varchar(60),ItemGridSrno float,[SrNo] float ,[SeriesCode] Long,[TranType] Long,[ItemCode] float,[ItemAlias] varchar(100),[MainQty] float,[VchType] float ,[VchDate] Datetime,[VchDualDate] datetime,[VchCode] float,[FreeMU] float,[ListPriceMU] float,[ConFAU] float,[ConFTypeAU] float,[FreeAU] float,[ListPriceAU] float,"
        ' The pieces from here on repeat the Tran2 text. The shift caused by ItemGridSrno in the
        ' first piece carries through every column after it.
        TmpStringKP = TmpStringKP & " [ConFSU] float ,[ConFTypeSU] float ,[FreeSU] float ,[ListPriceSU] float ,[ListPriceAllUnit] float  ,[UnitSelection] float ,[Salesman] float ,[BCN] varchar(100) ,[Vchno] varchar(100) ,[MatCentCode] float ,[MainUnit] float ,[Price] float ,[Amount] float ,[AddFld1] varchar(100) ,[AddFld2] varchar(100),[AddFld3] varchar(100),[ItemAccountPost] float ,[ItemPriceCategory] varchar(100),[Desc1] varchar(100),[Desc2] varchar(100),[Desc3] varchar(100),[Desc4] varchar(100),[Desc5] varchar(100),[Desc6] varchar(100),[Desc7] varchar(100),[Desc8] varchar(100),[Desc9] varchar(100),[Desc10] varchar(100)  ,[Desc11] varchar(100),[Desc12] varchar(100),[Desc13] varchar(100),[Desc14] varchar(100),[Desc15] varchar(100),[Desc16] varchar(100),[Desc17] varchar(100),[Desc18] varchar(100),[Desc19] varchar(100),[Desc20] varchar(100),[AddFld] varchar(100) ,[AltQty] float ,[SubQty] float ,[Para1] varchar(100),[Para2] varchar(100),[Para3] varchar(100),[Para4] varchar(100),[Para5] varchar(100) ,[ListPrice] float ,[Discount1] float,[Discount2] float,[Discount3] float,[Discount4] float,[Discount5] float ,[Markup1] float,[Markup2] float,[Markup3] float,[Markup4] float,[Markup5] float,[DisAmt1] float,[DisAmt2] float,[DisAmt3] float,[DisAmt4] float,[DisAmt5] float,[Markamt1] float,[Markamt2] float,[Markamt3] float,[Markamt4] float,[Markamt5] float ,[TotalDiscount] float ,[TotalMarkup] Float,[NetPriceAllUnit] Float,"
        TmpStringKP = TmpStringKP & " [PerUnitSelection] float ,[NetPriceMU] float ,[NetPriceAU] float ,[NetPriceSU] float ,[AfterDiscount] float  ,[TotalDisMark] float ,[AltUnit] float ,[AltPrice] float ,[SubUnit] float ,[SubPrice] float ,[FreeQty] float ,[FreeUnit] float ,[NetAmt] float ,[IGSTPer] float ,[CGSTPer] float,[SGSTPer] float,[IGSTAmt] float ,[CGSTAmt] float,[SGSTAmt] float,[TaxType] float,[TaxAmt] float,[HSNCode] varchar(100),[AccPostName] float,[AccPostTaxableName] float,[AccPostTaxableNameCGST] float,[AccPostTaxableNameSGST] float,[AccPostTaxableNameCess] float,[AccPostTaxableNameACess] float  ,[QCMainQty] float,[QCAltQty] float,[QCSubQty] float,[CalculateMain_Loose] float,[CalculateQCAltQty] float,[CalculateQCSubQty] float,[ItemMaintainStkBalance] float,[T1] varchar(100),[T2] varchar(100),[T3] varchar(100),[T4] varchar(100),[T5] varchar(100) ,[AmtBeforeTax] float ,[GSTIGST] float ,[GSTCGST] float,[GSTSGST] float,[GSTIGST_AMT] float,[GSTCGST_AMT] float,[GSTSGST_AMT] float ,[CessIGSTPer] float ,[CessIGSTAmt] float,[ACessIGSTPer] float,[ACessIGSTAmt] float,[ItemMRP] float,[ItemDisStrature] float ,[ItemMarkStrature] float,[Saleman1] float,[Saleman2] float,[Saleman3] float,[SalemanMode1] float,[SalemanMode2] float,[SalemanMode3] float,[SalemanPer1] float,[SalemanPer2] float,[SalemanPer3] float,[SalemanAmt1] float,[SalemanAmt2] float,[SalemanAmt3] float,[SpcSalemanApplied1] bit,[SpcSalemanApplied2] bit ,[SpcSalemanApplied3] bit ,[AmtBeforTax_MultiCurr] Float,[IGSTAmt_MultiCurr] Float ,"
        TmpStringKP = TmpStringKP & " [CessIGSTAmt_MultiCurr] float ,[ACessIGSTAmt_MultiCurr] float ,[CGSTAmt_MultiCurr] float ,[SGSTAmt_MultiCurr] float ,[TaxAmt_MultiCurr] float  ,[NetAmt_MultiCurr] float ,[CurrencyCode] float ,[CurrencyRate] float ,[GrdTag_Unit] float ,[DiscountAccount1] float ,[DiscountAccount2] float ,[DiscountAccount3] float ,[DiscountAccount4] float ,[DiscountAccount5] float ,[MarkupAccount1] float,[MarkupAccount2] float,[MarkupAccount3] float ,[MarkupAccount4] float,[MarkupAccount5] float,[DiscountAmount1] float,[DiscountAmount2] float,[DiscountAmount3] float,[DiscountAmount4] float,[DiscountAmount5] float,[MarkupAmount1] float,[MarkupAmount2] float,[MarkupAmount3] float,[MarkupAmount4] float  ,[MarkupAmount5] float,[ItemOrginalTaxCategory_IGST] float,[ItemOrginalTaxCategory_CGST] float,[ItemOrginalTaxCategory_SGST] float,[AccPostTax_IGST] float,[AccPostTax_CGST] float,[AccPostTax_SGST] float,[NotionalPer] float,[NotionalCalculateOn] float,[NotionalAmt] float,[MainQtyPlusFreeQty] float,[AltQtyPlusFreeQty] float ,[SubQtyPlusFreeQty] float ,[GrdTag_RefGrp] float ,[GrdTag_RefGrpCreditDays] float,[PartyCode] float,[ItemAfterBSundryAdjustment] float,[ItemCostPriceBSundryAdjustment] float,[ItemMultiPriceLst] float ,[ItemAfterBSundryTaxAmtAdjustment] float ,[ItemNoAffectBSundry] float ,[BSunOtherNature] float , [ItemSrno] varchar(50) ,[BillMainQty] float ,[BillAltQty] float,[BillSubQty] float,[BillFreeMU] float,[BillFreeAU] float,[BillFreeSU] float,[BillMainPlusFreeMU] float,[BillAltPlusFreeAU] float,[BillSubPlusFreeSU] float, [TrackID] varchar(60)"
        ' Tran2Pack closes after NepaliFY. Because it gains ItemGridSrno and lacks AliasSelected,
        ' it has the same number of columns as Tran2, but the columns sit at different positions.
        TmpStringKP = TmpStringKP & " ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '') "
        KP_DB_TmpConn.Execute(TmpStringKP)


        ' Status is a Yes/No field, so it cannot be left Null. JobCardNo is text up to 100
        ' characters, while VchNo is 50.
        KP_DB_TmpConn.Execute("CREATE TABLE JobCard (FormID varchar(20) NOT NULL,[Vchcode] Float, [VchNo] Varchar(50),[ItemSrNo] Float,[ItemCode] Float,[Type] Float,[JobCardType] Float,[JobCardNo] Varchar(100),[Status] Bit,[JobCardProcess] Float )")

        ' tmpVchode and tmpItemsrono are the real column names, so queries must use these
        ' spellings. Every column after FormID is float.
        KP_DB_TmpConn.Execute("CREATE TABLE RefConsolidate (FormID varchar(20) NOT NULL,[RefCode] Float, [V6] Float,[tmpprice] Float,[tmpVchode] Float,[tmpItemsrono] Float,[tmpSrno] Float,[mqty] Float,[aqty] Float,[sqty] Float,[itemcode] float,[mccode] float,[ItemPrice] float )")

        ' EwayRequire, EwayInvRequire, GenEWayEInv and DispatchReq are Yes/No fields. Vechile is
        ' the real column name. EInvIRN is 70 wide, while most text columns here are 40.
        KP_DB_TmpConn.Execute("CREATE TABLE VchTransport (FormID varchar(20) NOT NULL,[Vchcode] float ,[VchType] float,[VchNo] varchar(40),Transport varchar(40),TransportCode float,TransportID varchar(40),GRNo varchar(40),Station varchar(40),Dated datetime,Vechile varchar(40),PinNo varchar(40),EwayRequire bit,EwayInvRequire bit,GenEWayEInv bit,DisInKm float,ModeTransport varchar(40),SubWayType float,TransactionType float,DispatchReq bit,T1 varchar(40),T2 varchar(40),T3 varchar(40),T4 varchar(40),T5 varchar(40),T6 varchar(40),T7 varchar(40),T8 varchar(40),DispatchState float,EWayBillNo varchar(40),EWayBillDate datetime,EInvAckNo varchar(40),EInvAckDate datetime,EInvIRN varchar(70) ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '' )")

        ' TrackFinishGoods2 below is this table with ItemSrNo added after FormID.
        ' tempTrackFinishGood, made earlier, has a different column set.
        TmpStringKP = "Create table TrackFinishGoods (FormID varchar(20) NOT NULL,[Srno] float,[vchcode] float,[JobId] varchar(50),[Method] float,[DueDated] DateTime,[Dated] DateTime,[RecType] float,[AdjRecType] float,[SeriesCode] float,[vchtype] float,[PartyCode] float,[ItemCode] float,[ProcessCode] float,v1 float,v2 float, v3 float, v4 float, v5 float, v6 float, v7 float, v8 float, v9 float, v10 float, v11 float, v12 float ,[Par1] varchar(50),[Par2] varchar(50),[Par3] varchar(50),[Par4] varchar(50),[Par5] varchar(50), RefCode float,[LotNo] varchar(50),[TrackID] varchar(50),[MCCode] Float,[TrackJobCard] varchar(100),[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        ' TrackFinishGoods names its parameter columns Par1 to Par5, not Para1 to Para5. Its
        ' TrackID is 50 wide, against 60 in Tran2, so a longer value copied from there does not
        ' fit.
        KP_DB_TmpConn.Execute(TmpStringKP)

        TmpStringKP = "Create table TrackFinishGoods2 (FormID varchar(20) NOT NULL,[ItemSrNo] float,[Srno] float,[vchcode] float,[JobId] varchar(50),[Method] float,[DueDated] DateTime,[Dated] DateTime,[RecType] float,[AdjRecType] float,[SeriesCode] float,[vchtype] float,[PartyCode] float,[ItemCode] float,[ProcessCode] float,v1 float,v2 float, v3 float, v4 float, v5 float, v6 float, v7 float, v8 float, v9 float, v10 float, v11 float, v12 float ,[Par1] varchar(50),[Par2] varchar(50),[Par3] varchar(50),[Par4] varchar(50),[Par5] varchar(50), RefCode float,[LotNo] varchar(50),[TrackID] varchar(50),[MCCode] Float,[TrackJobCard] varchar(100),[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        ' With ItemSrNo in second place, every column after FormID sits one position later than in
        ' TrackFinishGoods. Copies from that table into this one must name their columns.
        KP_DB_TmpConn.Execute(TmpStringKP)

        ' Notification has no FormID. UserName is float, so it stores a number, not a name.
        ' Message holds at most 100 characters.
        TmpStringKP = "Create table Notification ([Dated] DateTime,[UserName] float,[Message] varchar(100),[Pending] float,[v1] float,[v2] float,[v3] float,[v4] float,v5 float,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"
        KP_DB_TmpConn.Execute(TmpStringKP)

        ' The numbered columns run v1, v2, v3, then v5 to v8. There is no v4 in this table.
        TmpStringKP = "Create table VchAccountCheck (FormID varchar(20) NOT NULL,GrdType float ,[Srno] float,[SeriesCode] float,[vchtype] float,[mastercode1] float,v1 float,v2 float, v3 float, v5 float, v6 float, v7 float, v8 float, PartySettlement float)"
        ' A query that names v4 in this table fails. Through the Jet OLE DB provider, an unknown
        ' column name is taken as a parameter with no value, and Execute raises.
        KP_DB_TmpConn.Execute(TmpStringKP)

        ' VchCode, PartyCode and PartyStateCode are Long (whole numbers from -2,147,483,648 to
        ' 2,147,483,647), while the same codes are float elsewhere. A value copied in must be
        ' a whole number inside that range. F7_GSTSummary has exactly these columns.
        TmpStringKP = "CREATE TABLE GSTSummary (FormID varchar(20) NOT NULL,[VchCode] long ,[Dated] DateTime,[SeriesCode] float,[VchType] float,[RecType] float,[SrNo] float,[VchNo] varchar(20),[ItemCode] float,[HSNCode] varchar(20),[SENo] varchar(20),[TaxCat] float,[STPTCode] float,[TaxOnMrp] float,[ItmMainQty] float,[ItmAltQty] float,[ItmSubQty] float,"
        ' PartyCode and PartyStateCode are Long, but CompStateCode and PartyState stay float.
        ' Values copied between the party and company state columns change type.
        TmpStringKP = TmpStringKP & " [PartyCode] long ,[PartyState] float ,[PartyStateCode] long ,[LocalInterstate] float ,[ZeroTaxType] float  ,[CompState] float ,[CompStateCode] float ,[GSTRepBasis] float ,[TypeOfDealear] float ,[ActualAmt] float ,[TaxAmt] float ,[TaxRate] float ,[RefNo] Varchar(50) ,[IGSTPer] float ,[CGSTPer] float ,[SGSTPer] float ,[IGSTAmt] float ,[CGSTAmt] float ,[SGSTAmt] float ,[Surcharge] float ,[SurchargeAmt] float ,[ACessRate] float ,[ACessAmt] float ,[CM1] Float,[CM2] Float,[ItemIGSTPer] float ,[ItemCGSTPer] float ,[ItemSGSTPer] float"
        TmpStringKP = TmpStringKP & " ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '') "
        KP_DB_TmpConn.Execute(TmpStringKP)

        ' GrdTag_BSPerRs is varchar(5) here, while BSPerRs is float in BSunInfo. A value moved
        ' between them changes type.
        TmpStringKP = "Create table tmpBillSundryF4Setting  (Srno float,BSCode float,BSAppliedOn float , BSNature float ,[GrdTag_BSName] varchar(50),[GrdTag_BSAtRate] float,[GrdTag_BSPerRs] varchar(5), [GrdTag_BSAmount] float, [GrdTag_BSCalculateOn] float, [GrdTag_BSAccountPost] float, [GrdTag_BSType] float, [GrdTag_AccountPartyPost] float, [GrdTag_BSAmount_MultiCurr] float, [GrdTag_BSAmount_CurrCode] float, [GrdTag_BSAmount_CurrRate] float, [GrdTag_AfterBSundryAdjustment] float "
        ' The closing parenthesis is appended alone. The last column before it ends with no
        ' trailing comma.
        TmpStringKP = TmpStringKP & ")"
        KP_DB_TmpConn.Execute(TmpStringKP)


        ' Every column except Dated has a default, so a row inserted with only Dated set reads
        ' back with 0 and '' elsewhere instead of Null.
        TmpStringKP = "CREATE TABLE  OpenJobCardOpnParam  ([Dated] DateTime,[VchType] Float DEFAULT 0,[VchCode] Float DEFAULT 0,[ItemSrno] Float DEFAULT 0,[Srno] Float DEFAULT 0"
        ' Each piece from here on starts with a comma, so the pieces join into one column list.
        ' VchNo is 40 wide in this table.
        TmpStringKP = TmpStringKP & ",[VchNo] Varchar(40)  DEFAULT '',[ItemCode] Float DEFAULT 0,[MCCode] Float DEFAULT 0,[PartyCode] Float DEFAULT 0,[Bincode] Float DEFAULT 0"
        TmpStringKP = TmpStringKP & ",[RecType] Float DEFAULT 0,[AdjRectype] Float DEFAULT 0,[MainQty] Float DEFAULT 0,[MainUnit] Float DEFAULT 0"
        TmpStringKP = TmpStringKP & ",[AltQty] Float DEFAULT 0,[AltUnit] Float DEFAULT 0,[SubQty] Float DEFAULT 0,[SubUnit] Float DEFAULT 0,[MRP] Float DEFAULT 0,[SP1] Float DEFAULT 0"
        ' Narr and Para1 to Para5 are 100 wide, and each defaults to ''.
        TmpStringKP = TmpStringKP & ",[SP2] Float DEFAULT 0,[SP3] Float DEFAULT 0,[Price] Float DEFAULT 0,[Amount] Float DEFAULT 0,[Narr] Varchar(100)  DEFAULT '',[Para1] Varchar(100)  DEFAULT '',[Para2] Varchar(100)  DEFAULT ''"
        TmpStringKP = TmpStringKP & ",[Para3] Varchar(100)  DEFAULT '',[Para4] Varchar(100)  DEFAULT '',[Para5] Varchar(100)  DEFAULT '',[BCN] Varchar(100)  DEFAULT '',[LotNo] Varchar(100)  DEFAULT '',[TrackId] Varchar(100)  DEFAULT '',[HSNNo] Varchar(100)  DEFAULT ''"
        ' The last piece closes the list after NepaliFY. Any column added must go before the
        ' closing parenthesis in this piece.
        TmpStringKP = TmpStringKP & ",[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')"

        ' OpenJobCardOpnParam has no FormID, so rows from different callers cannot be told apart
        ' by it.
        KP_DB_TmpConn.Execute(TmpStringKP)

        ' Most columns default to 0. Dated, VchNo and BS_CurrCode have no default and stay
        ' Null when omitted. BS_CurrCode is Long while the other codes are float.
        TmpStringKP = "CREATE TABLE BSunInfo (FormID varchar(20) NOT NULL,[Dated] DateTime,[SeriesCode] float DEFAULT 0 ,[VchType] float DEFAULT 0 "
        ' The first piece ends at VchType with no comma, so this piece must start with one. The
        ' pieces below follow the same rule.
        TmpStringKP = TmpStringKP & ",[TranType] float DEFAULT 0 ,[SrNo] float DEFAULT 0 ,[VchCode] float DEFAULT 0 ,[VchNo] varchar(20),[BSCode] float DEFAULT 0 ,[Nature] float DEFAULT 0 "
        TmpStringKP = TmpStringKP & ",[AppliedOn] float DEFAULT 0 ,[Calculateon] float DEFAULT 0 ,[Percentage] float DEFAULT 0 ,[Amount] float DEFAULT 0 ,[BSNetAmount] float DEFAULT 0 ,[TaxAmount] float DEFAULT 0 ,[ZeroTax] float DEFAULT 0 ,[AccountPost] float DEFAULT 0 ,[AccountPartyPost] float DEFAULT 0 "
        TmpStringKP = TmpStringKP & ",[BSType] float DEFAULT 0 ,[BSPerRs] float DEFAULT 0 ,[BS_MultiCurrency] float DEFAULT 0 "
        ' BS_CurrCode takes only whole numbers inside the Long range. A value copied from
        ' GrdTag_BSAmount_CurrCode, which is float in tmpBillSundryF4Setting, must fit that range,
        ' or the insert fails.
        TmpStringKP = TmpStringKP & ", [BS_CurrCode] long ,[BS_CurrRate] float DEFAULT 0  ,[AffectGoodsInSale] float DEFAULT 0 ,[AffectAccounting] float DEFAULT 0  ,[BS_Adjustment] float DEFAULT 0 ,[AdjustInSaleAmt] float DEFAULT 0 ,[RecIssStk_AffectAcc] float DEFAULT 0 ,[RecIssStk_OtherSideHere] float DEFAULT 0 ,[RecIssStk_AffectHeadPost] float DEFAULT 0 ,[RecIssStk_AffectAmount] float DEFAULT 0 ,[RecIssStk_AdjustParty] float DEFAULT 0 ,[RecIssStk_AdjustHere] float DEFAULT 0 ,[RecIssStk_AdjustHeadPost] float DEFAULT 0 ,[RecIssStk_AdjustAmount] float DEFAULT 0 ,[Adjust_Costing] float DEFAULT 0  "
        ' The closing parenthesis comes in its own piece, after Adjust_Costing.
        TmpStringKP = TmpStringKP & " ) "
        ' BSunInfo has no NepaliDate or NepaliFY columns, unlike most voucher tables here.
        KP_DB_TmpConn.Execute(TmpStringKP)

        ' F7_AddFldInfo below has exactly these columns.
        TmpStringKP = "Create table AddFldInfo (FormID varchar(20) NOT NULL,[Code] float,[GridRowIndex] float,[Srno] float, [AddFld1] varchar(50), [AddFld2] varchar(50), [AddFld3] varchar(50),[CopyToResult] varchar(50) "
        ' CopyToResult is text up to 50 characters, like AddFld1 to AddFld3. The AddFld columns
        ' are 100 wide in Tran2, so longer values from there do not fit here.
        TmpStringKP = TmpStringKP & ")"
        KP_DB_TmpConn.Execute(TmpStringKP)

        ' TargetBin and V1 to V6 are float with no defaults, so any of them left out of an insert
        ' reads back as Null.
        KP_DB_TmpConn.Execute("CREATE TABLE F7_vchbinitem (FormID varchar(20) NOT NULL, [GridSrNo] float,[SrNo] float,[ItemCode] float,[MasterCode1] float,[MasterCode2] float,[TargetBin] float,[V1] float,[V2] float,[V3] float,[V4] float,[V5] float,[V6] float,[BranchCode] float,[Rectype] float)")

        ' Same columns as VchItemSerialNumer, so rows copy between the two by SELECT *.
        KP_DB_TmpConn.Execute("CREATE TABLE F7_VchItemSerialNumer (FormID varchar(20) NOT NULL,VchCode float, VchType float, VchNo Varchar(50),VchItemSN float ,[Dated] datetime , ItemCode float,MCCode float,BinCode float, GridSN float, SerialNo Varchar(50), AutoSrNo float, MonthVal float,WarrantyMonth float, MainQty float,MainPrice Float, AltQty float,AltPrice Float ,SubQty float,SubPrice float, MRP float, SalePrice1 float, SalePrice2 float,SalePrice3 float, Des1 Varchar(50), Des2 Varchar(50), Des3 Varchar(50), Des4 Varchar(50), Des5 Varchar(50), Des6 Varchar(50), Des7 Varchar(50), Des8 Varchar(50), Des9 Varchar(50), Des10 Varchar(50), Des11 Varchar(50), Des12 Varchar(50), Des13 Varchar(50), Des14 Varchar(50), Des15 Varchar(50), Des16 Varchar(50), Des17 Varchar(50), Des18 Varchar(50), Des19 Varchar(50), Des20 Varchar(50), V1 float, V2 float, V3 float, v4 float, v5 float,[Supplier] float,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        ' VchNo is 30 wide here, against 50 in VchItemRef, so longer voucher numbers from there do
        ' not fit.
        KP_DB_TmpConn.Execute("CREATE TABLE F7_VchItemMRPWiseDetails (FormID varchar(20) NOT NULL,Vchcode float, Vchtype float,Rectype float,VchNo Varchar(30),VchDate Datetime , Dated  Datetime , ItemCode float , MasterCode1 float,BinCode float,ItemSrno float,Srno float, MainQty float, MainPrice float,AltQty float, AltPrice float,SubQty float, SubPrice float,MRP float, SalePrice1 float, SalePrice2 float, SalePrice3 float , V1 float ,V2 float , V3 float, V4 float, V5 float)")

        ' Same columns as VchBatchDetails. BatchDetails is this list without FormID.
        KP_DB_TmpConn.Execute("CREATE TABLE F7_VchBatchDetails (FormID varchar(20) NOT NULL,Vchcode float, Vchtype float, Method Varchar(30),VchNo Varchar(30), Dated  Datetime , ExpDated  Datetime, MfgDated Datetime , BatchNo Varchar(30),MasterCode1 float,MasterCode2 float,BinCode float,ItemSrno float,Srno float, MainQty float,MainPrice float,AltQty float,AltPrice float,SubQty float,SubPrice float,MRP float, SalePrice1 float, SalePrice2 float, SalePrice3 float, Narration Varchar(30), DrugLic1  Varchar(30), DrugLic2  Varchar(30),ManufactureName float,SupplierName Float , Desc1  Varchar(50), Desc2  Varchar(50), Desc3  Varchar(50), Desc4  Varchar(50), Desc5  Varchar(50), Desc6  Varchar(50), Desc7  Varchar(50), Desc8  Varchar(50), Desc9  Varchar(50), Desc10  Varchar(50), Desc11  Varchar(50), Desc12  Varchar(50), Desc13  Varchar(50), Desc14  Varchar(50), Desc15  Varchar(50), Desc16  Varchar(50), Desc17  Varchar(50), Desc18  Varchar(50), Desc19  Varchar(50), Desc20  Varchar(50) ,V1 float,V2 float,V3 float,V4 float,V5 float ,ListPrice float,Discount float,Markup float,GrdPrice float,GrdAmount float ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '',AutoNo float)")

        ' The F7_AddFldInfo text is the same as the AddFldInfo text and is split the same way. A
        ' change to one must be copied to the other.
        TmpStringKP = "Create table F7_AddFldInfo (FormID varchar(20) NOT NULL,[Code] float,[GridRowIndex] float,[Srno] float, [AddFld1] varchar(50), [AddFld2] varchar(50), [AddFld3] varchar(50),[CopyToResult] varchar(50) "
        TmpStringKP = TmpStringKP & ")"
        ' If this statement fails, the F7 tables below it are never made.
        KP_DB_TmpConn.Execute(TmpStringKP)

        ' Same columns and order as VchItemParameterDetails.
        KP_DB_TmpConn.Execute("CREATE TABLE F7_VchItemParameterDetails (FormID varchar(20) NOT NULL,Vchcode float, Vchtype float,Rectype float,AdjRecType float,VchNo Varchar(30),VchDate Datetime , Dated  Datetime , ItemCode float , MasterCode1 float,MasterCode2 float,BinCode float,ItemSrno float,Srno float, MainQty float,MainPrice float,AltQty float,AltPrice float,SubQty float,SubPrice float,MRP float, SalePrice1 float, SalePrice2 float, SalePrice3 float, Narration Varchar(30), Para1  Varchar(30),  Para2  Varchar(30), Para3  Varchar(30), Para4  Varchar(30)  , Para5  Varchar(30), ListPrice  float, Discount  Float, Markup  Float, Amount float, BCN  Varchar(50), AutoBCN float , LotNo Varchar(50) , Supplier float,V1 float,V2 float,V3 float,V4 float,V5 float, ExpDated  Datetime, MfgDated Datetime , BatchNo Varchar(30),[ProcessCode] float  ,[WorkingArea] float ,[ModeType] float,[TargetMC] float ,[TargetBin] float,TrackingID varchar(50),[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '',HSNNo Varchar(50) DEFAULT '')")

        ' Same columns as VchJobDetails.
        KP_DB_TmpConn.Execute("CREATE TABLE F7_VchJobDetails (FormID varchar(20) NOT NULL,[RefCode] float,[VchCode] float,VchType float, VchNo Varchar(50),[Dated] datetime,[DueDated] datetime,[ProcessID] float,[MasterCode] float,[ItemSrNo] float ,[Method] float, [JobID] Varchar(50),[SrNo] float,[MasterCode1] float,[MasterCode2] float,[MasterCode3] float,[V1] float,[V2] float,[V3] float,[V4] float,[V5] float,[V6] float,[V7] float,[V8] float,[V9] float,[V10] float,[V11] float,[V12] float,[V13] float,[V14] float,[V15] float,[V16] float,[V17] float,[V18] float,[V19] float,[V20] float, Remarks Varchar(80), RecType float, EnableParaBom bit,Para1 Varchar(30),Para2 Varchar(30),Para3 Varchar(30),Para4 Varchar(30),Para5 Varchar(30),[GridSrNo] float,TrackingID varchar(50),OpnJobID varchar(50))")

        ' Must stay column-for-column with VchItemRef.
        KP_DB_TmpConn.Execute(" CREATE TABLE F7_VchItemRef (FormID varchar(20) NOT NULL,[RefCode] float	,[RecType] float ,[AdjRecType] float,	ItemSrNo float,	[Method] float,	[VchCode] float,[VchNo] varchar(50),	[VchType] float, [PartyCode] float , [ItemCode] float , [MCCode] float, [BinCode] float,	[RefGrp] float,	[SrNo] float,	[Dated] DateTime,	[DueDate] DateTime, 	[RefNo] varchar(50) ,[Para1] varchar(50)  ,[Para2] varchar(50) ,[Para3] varchar(50) ,[Para4] varchar(50) ,[Para5] varchar(50), MainQty float, AltQty float, SubQty float, [Amount] float,	MfgDate	datetime ,	Narration varchar(50) , OpenVch float  , MinMainQty float, MaxMainQty float, MinAltQty float, MaxAltQty float, MinSubQty float, MaxSubQty float, OpenPartyType float, OpenPartyAppOn float, OpenPartyGrp float, OpenItemType float, OpenItemAppOn float, OpenItemGrp float, MinMainPrice float, MaxMainPrice float, MinAltPrice float, MaxAltPrice float, MinSubPrice float, MaxSubPrice float,[OpnDated] DateTime,ParaItemSrno float,MarkupPrice float,QtyType float,AppliedOn float,PercentValue float,V1 float,v2 float,v3 float,v4 float, v5 float, v6 float,	T1 varchar(150),T2 varchar(150),T3 varchar(150),T4 varchar(150),T5 varchar(150),[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        TmpStringKP = "CREATE TABLE F7_Tran2 (FormID varchar(20) NOT NULL,[ItemName] varchar(60), [ItemGrpName] varchar(60), [MCName] varchar(60),[SrNo] float ,[SeriesCode] Long,[TranType] Long,[ItemCode] float,[ItemAlias] varchar(100),[MainQty] float,[VchType] float ,[VchDate] Datetime,[VchDualDate] datetime,[VchCode] float,[FreeMU] float,[ListPriceMU] float,[ConFAU] float,[ConFTypeAU] float,[FreeAU] float,[ListPriceAU] float,"
        TmpStringKP = TmpStringKP & " [ConFSU] float ,[ConFTypeSU] float ,[FreeSU] float ,[ListPriceSU] float ,[ListPriceAllUnit] float  ,[UnitSelection] float ,[Salesman] float ,[BCN] varchar(100) ,[Vchno] varchar(100) ,[MatCentCode] float ,[MainUnit] float ,[Price] float ,[Amount] float ,[AddFld1] varchar(100) ,[AddFld2] varchar(100),[AddFld3] varchar(100),[ItemAccountPost] float ,[ItemPriceCategory] varchar(100),[Desc1] varchar(100),[Desc2] varchar(100),[Desc3] varchar(100),[Desc4] varchar(100),[Desc5] varchar(100),[Desc6] varchar(100),[Desc7] varchar(100),[Desc8] varchar(100),[Desc9] varchar(100),[Desc10] varchar(100)  ,[Desc11] varchar(100),[Desc12] varchar(100),[Desc13] varchar(100),[Desc14] varchar(100),[Desc15] varchar(100),[Desc16] varchar(100),[Desc17] varchar(100),[Desc18] varchar(100),[Desc19] varchar(100),[Desc20] varchar(100),[AddFld] varchar(100) ,[AltQty] float ,[SubQty] float ,[Para1] varchar(100),[Para2] varchar(100),[Para3] varchar(100),[Para4] varchar(100),[Para5] varchar(100) ,[ListPrice] float ,[Discount1] float,[Discount2] float,[Discount3] float,[Discount4] float,[Discount5] float ,[Markup1] float,[Markup2] float,[Markup3] float,[Markup4] float,[Markup5] float,[DisAmt1] float,[DisAmt2] float,[DisAmt3] float,[DisAmt4] float,[DisAmt5] float,[Markamt1] float,[Markamt2] float,[Markamt3] float,[Markamt4] float,[Markamt5] float ,[TotalDiscount] float ,[TotalMarkup] Float,[NetPriceAllUnit] Float,"
        TmpStringKP = TmpStringKP & " [PerUnitSelection] float ,[NetPriceMU] float ,[NetPriceAU] float ,[NetPriceSU] float ,[AfterDiscount] float  ,[TotalDisMark] float ,[AltUnit] float ,[AltPrice] float ,[SubUnit] float ,[SubPrice] float ,[FreeQty] float ,[FreeUnit] float ,[NetAmt] float ,[IGSTPer] float ,[CGSTPer] float,[SGSTPer] float,[IGSTAmt] float ,[CGSTAmt] float,[SGSTAmt] float,[TaxType] float,[TaxAmt] float,[HSNCode] varchar(100),[AccPostName] float,[AccPostTaxableName] float,[AccPostTaxableNameCGST] float,[AccPostTaxableNameSGST] float,[AccPostTaxableNameCess] float,[AccPostTaxableNameACess] float  ,[QCMainQty] float,[QCAltQty] float,[QCSubQty] float,[CalculateMain_Loose] float,[CalculateQCAltQty] float,[CalculateQCSubQty] float,[ItemMaintainStkBalance] float,[T1] varchar(100),[T2] varchar(100),[T3] varchar(100),[T4] varchar(100),[T5] varchar(100) ,[AmtBeforeTax] float ,[GSTIGST] float ,[GSTCGST] float,[GSTSGST] float,[GSTIGST_AMT] float,[GSTCGST_AMT] float,[GSTSGST_AMT] float ,[CessIGSTPer] float ,[CessIGSTAmt] float,[ACessIGSTPer] float,[ACessIGSTAmt] float,[ItemMRP] float,[ItemDisStrature] float ,[ItemMarkStrature] float,[Saleman1] float,[Saleman2] float,[Saleman3] float,[SalemanMode1] float,[SalemanMode2] float,[SalemanMode3] float,[SalemanPer1] float,[SalemanPer2] float,[SalemanPer3] float,[SalemanAmt1] float,[SalemanAmt2] float,[SalemanAmt3] float,[SpcSalemanApplied1] bit,[SpcSalemanApplied2] bit ,[SpcSalemanApplied3] bit ,[AmtBeforTax_MultiCurr] Float,[IGSTAmt_MultiCurr] Float ,"
        TmpStringKP = TmpStringKP & " [CessIGSTAmt_MultiCurr] float ,[ACessIGSTAmt_MultiCurr] float ,[CGSTAmt_MultiCurr] float ,[SGSTAmt_MultiCurr] float ,[TaxAmt_MultiCurr] float  ,[NetAmt_MultiCurr] float ,[CurrencyCode] float ,[CurrencyRate] float ,[GrdTag_Unit] float ,[DiscountAccount1] float ,[DiscountAccount2] float ,[DiscountAccount3] float ,[DiscountAccount4] float ,[DiscountAccount5] float ,[MarkupAccount1] float,[MarkupAccount2] float,[MarkupAccount3] float ,[MarkupAccount4] float,[MarkupAccount5] float,[DiscountAmount1] float,[DiscountAmount2] float,[DiscountAmount3] float,[DiscountAmount4] float,[DiscountAmount5] float,[MarkupAmount1] float,[MarkupAmount2] float,[MarkupAmount3] float,[MarkupAmount4] float  ,[MarkupAmount5] float,[ItemOrginalTaxCategory_IGST] float,[ItemOrginalTaxCategory_CGST] float,[ItemOrginalTaxCategory_SGST] float,[AccPostTax_IGST] float,[AccPostTax_CGST] float,[AccPostTax_SGST] float,[NotionalPer] float,[NotionalCalculateOn] float,[NotionalAmt] float,[MainQtyPlusFreeQty] float,[AltQtyPlusFreeQty] float ,[SubQtyPlusFreeQty] float ,[GrdTag_RefGrp] float ,[GrdTag_RefGrpCreditDays] float,[PartyCode] float,[ItemAfterBSundryAdjustment] float,[ItemCostPriceBSundryAdjustment] float,[ItemMultiPriceLst] float ,[ItemAfterBSundryTaxAmtAdjustment] float ,[ItemNoAffectBSundry] float ,[BSunOtherNature] float , [ItemSrno] varchar(50) ,[BillMainQty] float ,[BillAltQty] float,[BillSubQty] float,[BillFreeMU] float,[BillFreeAU] float,[BillFreeSU] float,[BillMainPlusFreeMU] float,[BillAltPlusFreeAU] float,[BillSubPlusFreeSU] float, [TrackID] varchar(60)"
        TmpStringKP = TmpStringKP & " ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '',[AliasSelected] varchar(100)) "
        ' F7_Tran2 runs the same four pieces as Tran2. Nothing checks that the two copies stay
        ' alike, so an edit to one that is not made to the other leaves the tables different.
        KP_DB_TmpConn.Execute(TmpStringKP)

        TmpStringKP = "CREATE TABLE F7_GSTSummary (FormID varchar(20) NOT NULL,[VchCode] long ,[Dated] DateTime,[SeriesCode] float,[VchType] float,[RecType] float,[SrNo] float,[VchNo] varchar(20),[ItemCode] float,[HSNCode] varchar(20),[SENo] varchar(20),[TaxCat] float,[STPTCode] float,[TaxOnMrp] float,[ItmMainQty] float,[ItmAltQty] float,[ItmSubQty] float,"
        TmpStringKP = TmpStringKP & " [PartyCode] long ,[PartyState] float ,[PartyStateCode] long ,[LocalInterstate] float ,[ZeroTaxType] float  ,[CompState] float ,[CompStateCode] float ,[GSTRepBasis] float ,[TypeOfDealear] float ,[ActualAmt] float ,[TaxAmt] float ,[TaxRate] float ,[RefNo] Varchar(50) ,[IGSTPer] float ,[CGSTPer] float ,[SGSTPer] float ,[IGSTAmt] float ,[CGSTAmt] float ,[SGSTAmt] float ,[Surcharge] float ,[SurchargeAmt] float ,[ACessRate] float ,[ACessAmt] float ,[CM1] Float,[CM2] Float,[ItemIGSTPer] float ,[ItemCGSTPer] float ,[ItemSGSTPer] float"
        TmpStringKP = TmpStringKP & " ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '') "
        ' F7_GSTSummary keeps the Long types for VchCode, PartyCode and PartyStateCode, so the
        ' same range rule applies to values copied into it.
        KP_DB_TmpConn.Execute(TmpStringKP)

        ' VchCode is Long here, as in GSTSummary, while ItemSrno, SrNo and v1 to v15 are float.
        ' Remarks holds up to 100 characters and TrackingID up to 50.
        KP_DB_TmpConn.Execute("CREATE TABLE LabourCharges (FormID varchar(20) NOT NULL,[VchCode] long,[VchType] float,[VchNo] varchar(20),[RecType] float,[AdjRecType] float,[ItemSrno] FLOAT,[SrNo] FLOAT,[MasterCode] FLOAT, [Dated] DateTime ,[v1] FLOAT, [v2] FLOAT ,[v3] FLOAT,[v4] FLOAT,[v5] FLOAT,[v6] FLOAT,[v7] FLOAT,[v8] FLOAT,[v9] FLOAT,[v10] FLOAT,[v11] FLOAT,[v12] FLOAT,[v13] FLOAT,[v14] FLOAT,[v15] FLOAT ,TrackingID varchar(50),Remarks varchar(100),[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '') ")

        ' Price, MRP, CompDis, CompMark and Notional are Varchar(50). Their values come back
        ' as text and sort as text, for example "100" before "20", unless they are converted.
        ' MutiPriceList is the real table name.
        KP_DB_TmpConn.Execute("CREATE TABLE MutiPriceList ([GrdID] FLOAT,[MasterCode] FLOAT, [AppDate] DateTime ,[SalePurType] FLOAT, [PriceListCode] Varchar(50) ,[Price] Varchar(50),[MRP] Varchar(50),[CompDis] Varchar(50),[CompMark] Varchar(50),[Notional] Varchar(50)) ")

        ' MasterMCItem has no FormID. EnableBin is a Yes/No field, so it reads back as 0 or -1,
        ' never Null.
        KP_DB_TmpConn.Execute("CREATE TABLE MasterMCItem ([SrNo] float,[MasterCode1] float,[V1] float,[V2] float,[V3] float,[V4] float,[BranchCode] float,[Rectype] float,[EnableBin] bit)")

        ' Unlike VchBinItem, this table carries voucher fields (VchCode, VchType, VchNo,
        ' Dated) and MCSrNo, but no ItemCode or GridSrNo.
        KP_DB_TmpConn.Execute("CREATE TABLE MasterBinItem ([VchCode] float,VchType float, VchNo Varchar(50),[Dated] datetime,[MasterCode] float,[MCSrNo] float,[SrNo] float,[MasterCode1] float,[MasterCode2] float,[TargetBin] float,[V1] float,[V2] float,[V3] float,[V4] float,[V5] float,[V6] float,[BranchCode] float,[Rectype] float,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        ' Same columns as F7_vchbinitem. VchBinItem2 is this list without FormID.
        ' PendingConsolidateVchBinItem drops FormID and puts Vchcode first, so copies into it
        ' must name their columns.
        KP_DB_TmpConn.Execute("CREATE TABLE VchBinItem (FormID varchar(20) NOT NULL, [GridSrNo] float,[SrNo] float,[ItemCode] float,[MasterCode1] float,[MasterCode2] float,[TargetBin] float,[V1] float,[V2] float,[V3] float,[V4] float,[V5] float,[V6] float,[BranchCode] float,[Rectype] float)")

        ' The columns here run in the same order as VchBinItem from GridSrNo on. A copy from
        ' VchBinItem must leave FormID out and name the rest.
        KP_DB_TmpConn.Execute("CREATE TABLE VchBinItem2 ([GridSrNo] float,[SrNo] float,[ItemCode] float,[MasterCode1] float,[MasterCode2] float,[TargetBin] float,[V1] float,[V2] float,[V3] float,[V4] float,[V5] float,[V6] float,[BranchCode] float,[Rectype] float)")

        ' Para1 to Para5 are only 30 wide here, against 50 in VchItemRef and 100 in Tran2. Method
        ' is float, while it is text in VchBatchDetails. JobID and TrackingID are 50 wide.
        KP_DB_TmpConn.Execute("CREATE TABLE VchJobDetails (FormID varchar(20) NOT NULL,[RefCode] float,[VchCode] float,VchType float, VchNo Varchar(50),[Dated] datetime,[DueDated] datetime,[ProcessID] float,[MasterCode] float,[ItemSrNo] float ,[Method] float, [JobID] Varchar(50),[SrNo] float,[MasterCode1] float,[MasterCode2] float,[MasterCode3] float,[V1] float,[V2] float,[V3] float,[V4] float,[V5] float,[V6] float,[V7] float,[V8] float,[V9] float,[V10] float,[V11] float,[V12] float,[V13] float,[V14] float,[V15] float,[V16] float,[V17] float,[V18] float,[V19] float,[V20] float, Remarks Varchar(80), RecType float, EnableParaBom bit,Para1 Varchar(30),Para2 Varchar(30),Para3 Varchar(30),Para4 Varchar(30),Para5 Varchar(30),[GridSrNo] float,TrackingID varchar(50),OpnJobID varchar(50))")

        ' This table has no FormID, so rows for different vouchers are told apart only by the
        ' Vchcode values written into them.
        KP_DB_TmpConn.Execute("CREATE TABLE PendingConsolidateVchBinItem ([Vchcode] float,[GridSrNo] float,[SrNo] float,[ItemCode] float,[MasterCode1] float,[MasterCode2] float,[TargetBin] float,[V1] float,[V2] float,[V3] float,[V4] float,[V5] float,[V6] float,[BranchCode] float,[Rectype] float)")

        ' TrackPurchase, TrackSale and TrackInstallation are Yes/No fields. They cannot hold
        ' Null, and True reads as -1.
        KP_DB_TmpConn.Execute("CREATE TABLE MasterSerialNumer (FormID varchar(20) NOT NULL,ItemCode float, ItemSerialType float , startingNumber float,RenumberFrequency float, structureName float, PurchaseMonth float,SaleMonth float,InstallationMonth float, TrackPurchase bit, TrackSale bit,TrackInstallation bit)")

        ' MasterBatch has the same five columns as MasterSerialNumer after FormID, with
        ' ItemBatchType in place of ItemSerialType. It has none of the month or tracking columns.
        KP_DB_TmpConn.Execute("CREATE TABLE MasterBatch (FormID varchar(20) NOT NULL,ItemCode float, ItemBatchType float , startingNumber float,RenumberFrequency float, structureName float)")

        ' PadChr holds exactly one character. BatchStructure below has the same columns.
        KP_DB_TmpConn.Execute("CREATE TABLE SerialNumerStructure (ItemCode float,Srno float, Component Varchar(50) , ChrWidth float,PadChr Varchar(1), Alignment Varchar(10))")

        ' Component is text up to 50 characters, and Alignment up to 10.
        KP_DB_TmpConn.Execute("CREATE TABLE BatchStructure (ItemCode float,Srno float, Component Varchar(50) , ChrWidth float,PadChr Varchar(1), Alignment Varchar(10))")

        ' Same as VchItemSerialNumer without FormID, NepaliDate and NepaliFY.
        KP_DB_TmpConn.Execute("CREATE TABLE ItemSerialNumer (VchCode float, VchType float, VchNo Varchar(50),VchItemSN float ,[Dated] datetime , ItemCode float,MCCode float,BinCode float, GridSN float, SerialNo Varchar(50), AutoSrNo float, MonthVal float,WarrantyMonth float, MainQty float,MainPrice Float, AltQty float ,AltPrice Float,SubQty float,SubPrice float, MRP float, SalePrice1 float, SalePrice2 float,SalePrice3 float, Des1 Varchar(50), Des2 Varchar(50), Des3 Varchar(50), Des4 Varchar(50), Des5 Varchar(50), Des6 Varchar(50), Des7 Varchar(50), Des8 Varchar(50), Des9 Varchar(50), Des10 Varchar(50), Des11 Varchar(50), Des12 Varchar(50), Des13 Varchar(50), Des14 Varchar(50), Des15 Varchar(50), Des16 Varchar(50), Des17 Varchar(50), Des18 Varchar(50), Des19 Varchar(50), Des20 Varchar(50), V1 float, V2 float, V3 float, v4 float, v5 float,[Supplier] float)")

        ' SerialNo and Des1 to Des20 are 50 wide, half the 100 of Desc1 to Desc20 in Tran2. The
        ' table ends with Supplier, NepaliDate and NepaliFY.
        KP_DB_TmpConn.Execute("CREATE TABLE VchItemSerialNumer (FormID varchar(20) NOT NULL,VchCode float, VchType float, VchNo Varchar(50),VchItemSN float ,[Dated] datetime , ItemCode float,MCCode float,BinCode float, GridSN float, SerialNo Varchar(50), AutoSrNo float, MonthVal float,WarrantyMonth float, MainQty float,MainPrice Float, AltQty float,AltPrice Float ,SubQty float,SubPrice float, MRP float, SalePrice1 float, SalePrice2 float,SalePrice3 float, Des1 Varchar(50), Des2 Varchar(50), Des3 Varchar(50), Des4 Varchar(50), Des5 Varchar(50), Des6 Varchar(50), Des7 Varchar(50), Des8 Varchar(50), Des9 Varchar(50), Des10 Varchar(50), Des11 Varchar(50), Des12 Varchar(50), Des13 Varchar(50), Des14 Varchar(50), Des15 Varchar(50), Des16 Varchar(50), Des17 Varchar(50), Des18 Varchar(50), Des19 Varchar(50), Des20 Varchar(50), V1 float, V2 float, V3 float, v4 float, v5 float,[Supplier] float,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        ' GridSN comes before ItemCode here, and the row number is held in ItemGrdSrno. There is
        ' no FormID.
        KP_DB_TmpConn.Execute("CREATE TABLE TmpCheckItemSerialNumer ( SerialNo Varchar(50), GridSN float, ItemCode float, ItemGrdSrno float)")

        ' LotUID is 50 wide here but only 30 in BundleUID, so a value longer than 30 characters
        ' copied from here into BundleUID does not fit.
        KP_DB_TmpConn.Execute("CREATE TABLE MasterBundle (FormID varchar(20) NOT NULL,VchCode float, VchType float, VchNo Varchar(50),VchItemSrno float ,GridSN float ,[Dated] datetime , ItemCode float,MCCode float,BinCode float, SrNo float,GridItemCode float,GrdTag_MRP float, MainQty float, AltQty float ,SubQty float, MainUnit float, AltUnit float, SubUnit float, MainPrice float,AltPrice float,SubPrice float, ConFAU float, ConFSU float, ConFTypeAU float, ConFTypeSU float, ListPriceMU float, ListPriceAU float, ListPriceSU float , Discount float , Markup float , LotUID Varchar(50) , NotionalPer float , NotionalAmt float , GrdTag_GrdPrice float , GrdTag_GrdAmount float , v1 float, V2 float, V3 float,  GrdTag_Narration Varchar(50),[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        ' SpcAltConFac and SpcSubConFac are Yes/No fields, each next to a float factor, AltConFac
        ' and SubConFac. HSNCode is 50 wide here, against 100 in Tran2.
        KP_DB_TmpConn.Execute("CREATE TABLE PreDefineParameter (FormID varchar(20) NOT NULL,MasterCode float, ParameterSrno float, ItemGrpCode float,Name Varchar(50) ,[Alias] Varchar(50) , SpcAltConFac bit,AltConFac float, SpcSubConFac bit, SubConFac float,[HSNCode] Varchar(50))")

        ' ParameterConfig has no FormID. B1 to B15 are Yes/No fields that never hold Null, while
        ' V1 to V15 are float without defaults and read back as Null when left out.
        KP_DB_TmpConn.Execute("CREATE TABLE ParameterConfig (ItemGrpCode float, NumberOfParameter float, P1 Varchar(50), P2 Varchar(50), P3 Varchar(50), P4 Varchar(50), P5 Varchar(50) ,V1 float,V2 float,V3 float,V4 float,V5 float ,V6 float,V7 float,V8 float,V9 float,V10 float,V11 float,V12 float,V13 float,V14 float,V15 float,B1 Bit,B2 Bit,B3 Bit,B4 Bit,B5 Bit,B6 Bit,B7 Bit,B8 Bit,B9 Bit,B10 Bit,B11 Bit,B12 Bit,B13 Bit,B14 Bit,B15 Bit)")

        ' Same as VchBatchDetails without FormID. The columns after FormID are in the same
        ' order, so copies can name FormID apart from the rest.
        KP_DB_TmpConn.Execute("CREATE TABLE BatchDetails (Vchcode float, Vchtype float, Method Varchar(30),VchNo Varchar(30), Dated  Datetime , ExpDated  Datetime, MfgDated Datetime , BatchNo Varchar(30),MasterCode1 float,MasterCode2 float,BinCode float,ItemSrno float,Srno float, MainQty float,MainPrice float,AltQty float,AltPrice float,SubQty float,SubPrice float,MRP float, SalePrice1 float, SalePrice2 float, SalePrice3 float, Narration Varchar(30), DrugLic1  Varchar(30), DrugLic2  Varchar(30),ManufactureName float,SupplierName Float , Desc1  Varchar(50), Desc2  Varchar(50), Desc3  Varchar(50), Desc4  Varchar(50), Desc5  Varchar(50), Desc6  Varchar(50), Desc7  Varchar(50), Desc8  Varchar(50), Desc9  Varchar(50), Desc10  Varchar(50), Desc11  Varchar(50), Desc12  Varchar(50), Desc13  Varchar(50), Desc14  Varchar(50), Desc15  Varchar(50), Desc16  Varchar(50), Desc17  Varchar(50), Desc18  Varchar(50), Desc19  Varchar(50), Desc20  Varchar(50) ,V1 float,V2 float,V3 float,V4 float,V5 float,ListPrice float,Discount float,Markup float,GrdPrice float,GrdAmount float ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '',AutoNo float)")

        ' Method is text up to 30 characters here, while it is float in VchItemRef and
        ' VchJobDetails. Values moved between them change type. AutoNo comes after NepaliFY, as in
        ' BatchDetails and F7_VchBatchDetails.
        KP_DB_TmpConn.Execute("CREATE TABLE VchBatchDetails (FormID varchar(20) NOT NULL,Vchcode float, Vchtype float, Method Varchar(30),VchNo Varchar(30), Dated  Datetime , ExpDated  Datetime, MfgDated Datetime , BatchNo Varchar(30),MasterCode1 float,MasterCode2 float,BinCode float,ItemSrno float,Srno float, MainQty float,MainPrice float,AltQty float,AltPrice float,SubQty float,SubPrice float,MRP float, SalePrice1 float, SalePrice2 float, SalePrice3 float, Narration Varchar(30), DrugLic1  Varchar(30), DrugLic2  Varchar(30),ManufactureName float,SupplierName Float , Desc1  Varchar(50), Desc2  Varchar(50), Desc3  Varchar(50), Desc4  Varchar(50), Desc5  Varchar(50), Desc6  Varchar(50), Desc7  Varchar(50), Desc8  Varchar(50), Desc9  Varchar(50), Desc10  Varchar(50), Desc11  Varchar(50), Desc12  Varchar(50), Desc13  Varchar(50), Desc14  Varchar(50), Desc15  Varchar(50), Desc16  Varchar(50), Desc17  Varchar(50), Desc18  Varchar(50), Desc19  Varchar(50), Desc20  Varchar(50) ,V1 float,V2 float,V3 float,V4 float,V5 float ,ListPrice float,Discount float,Markup float,GrdPrice float,GrdAmount float ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '',AutoNo float)")

        ' This table has no FormID. Its last columns also run in a different order from
        ' VchItemParameterDetails: HSNNo comes before TrackingID here but after it there. A
        ' copy by position would swap these two, so copies between the tables must name their
        ' columns.
        KP_DB_TmpConn.Execute("CREATE TABLE ItemParameterDetails (Vchcode float, Vchtype float,Rectype float,AdjRecType float,VchNo Varchar(30),VchDate Datetime , Dated  Datetime , ItemCode float , MasterCode1 float,MasterCode2 float,BinCode float,ItemSrno float,Srno float, MainQty float,MainPrice float,AltQty float,AltPrice float,SubQty float,SubPrice float,MRP float, SalePrice1 float, SalePrice2 float, SalePrice3 float, Narration Varchar(30), Para1  Varchar(30),  Para2  Varchar(30), Para3  Varchar(30), Para4  Varchar(30)  , Para5  Varchar(30), ListPrice  float, Discount  Float, Markup  Float, Amount float, BCN  Varchar(50), AutoBCN float , LotNo Varchar(50) , Supplier float,V1 float,V2 float,V3 float,V4 float,V5 float , ExpDated  Datetime, MfgDated Datetime , BatchNo Varchar(30),[ProcessCode] float  ,[WorkingArea] float ,[ModeType] float ,[TargetMC] float ,[TargetBin] float ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '',HSNNo Varchar(50) DEFAULT '',TrackingID varchar(50) )")

        ' Every column except Supplier and AutoNo has a default. Those two stay Null when an
        ' insert leaves them out.
        KP_DB_TmpConn.Execute("CREATE TABLE FGParameterDetails (FormID varchar(20) NOT NULL,Vchcode float DEFAULT 0,Vchtype float DEFAULT 0,ItemCode float DEFAULT 0 ,ItemSrno float DEFAULT 0,Srno float DEFAULT 0,MainQty float DEFAULT 0,AltQty float DEFAULT 0,SubQty float DEFAULT 0,MRP float DEFAULT 0,SalePrice1 float DEFAULT 0, SalePrice2 float DEFAULT 0,SalePrice3 float DEFAULT 0,Narration Varchar(30) DEFAULT '',Para1  Varchar(30) DEFAULT '',Para2  Varchar(30) DEFAULT '',Para3  Varchar(30) DEFAULT '',Para4  Varchar(30)  DEFAULT '' ,Para5  Varchar(30) DEFAULT '',TrackingID  Varchar(50) DEFAULT '',LotNo Varchar(50) DEFAULT '', Supplier float, AutoNo float )")

        ' Narration, Para1 to Para5 and BatchNo are 30 wide here. A value longer than that copied
        ' from Tran2, where the Para columns are 100, does not fit.
        KP_DB_TmpConn.Execute("CREATE TABLE VchItemParameterDetails (FormID varchar(20) NOT NULL,Vchcode float, Vchtype float,Rectype float,AdjRecType float,VchNo Varchar(30),VchDate Datetime , Dated  Datetime , ItemCode float , MasterCode1 float,MasterCode2 float,BinCode float,ItemSrno float,Srno float, MainQty float,MainPrice float,AltQty float,AltPrice float,SubQty float,SubPrice float,MRP float, SalePrice1 float, SalePrice2 float, SalePrice3 float, Narration Varchar(30), Para1  Varchar(30),  Para2  Varchar(30), Para3  Varchar(30), Para4  Varchar(30)  , Para5  Varchar(30), ListPrice  float, Discount  Float, Markup  Float, Amount float, BCN  Varchar(50), AutoBCN float , LotNo Varchar(50) , Supplier float,V1 float,V2 float,V3 float,V4 float,V5 float, ExpDated  Datetime, MfgDated Datetime , BatchNo Varchar(30),[ProcessCode] float  ,[WorkingArea] float ,[ModeType] float,[TargetMC] float ,[TargetBin] float,TrackingID varchar(50),[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '',HSNNo Varchar(50) DEFAULT '')")

        ' LotGridSrno comes where the other parameter tables have ProcessCode and the columns
        ' after it, so this table does not line up with them by position.
        KP_DB_TmpConn.Execute("CREATE TABLE VchBundleParameterDetails (FormID varchar(20) NOT NULL,Vchcode float, Vchtype float,Rectype float,VchNo Varchar(30),VchDate Datetime , Dated  Datetime , ItemCode float , MasterCode1 float,MasterCode2 float,BinCode float,ItemSrno float,Srno float, MainQty float,MainPrice float,AltQty float,AltPrice float,SubQty float,SubPrice float,MRP float, SalePrice1 float, SalePrice2 float, SalePrice3 float, Narration Varchar(30), Para1  Varchar(30),  Para2  Varchar(30), Para3  Varchar(30), Para4  Varchar(30)  , Para5  Varchar(30), ListPrice  float, Discount  Float, Markup  Float, Amount float, BCN  Varchar(50), AutoBCN float , LotNo Varchar(50) , Supplier float,V1 float,V2 float,V3 float,V4 float,V5 float, ExpDated  Datetime, MfgDated Datetime , BatchNo Varchar(30), LotGridSrno float,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        ' P1 to P5 are text up to 50 characters, and V1 and V2 are float.
        KP_DB_TmpConn.Execute("CREATE TABLE ProcessBomParameter (FormID varchar(20) NOT NULL,Mastercode float,GridSrNo float,ProcessCode float,ItemCode float,MCCode float,BinCode float,SrNo float,P1 Varchar(50), P2 Varchar(50), P3 Varchar(50), P4 Varchar(50), P5 Varchar(50) ,V1 float,V2 float)")

        ' Compared with ProcessBomParameter, LotNo is inserted after P5 and TrackingID is added at
        ' the end. V1 and V2 therefore sit one place later, and copies between the two must name
        ' their columns.
        KP_DB_TmpConn.Execute("CREATE TABLE WorkOrderProcessParameter (FormID varchar(20) NOT NULL,Mastercode float,GridSrNo float,ProcessCode float,ItemCode float,MCCode float,BinCode float,SrNo float,P1 Varchar(50), P2 Varchar(50), P3 Varchar(50), P4 Varchar(50), P5 Varchar(50),LotNo Varchar(50),V1 float,V2 float,TrackingID varchar(50))")

        ' This table has NepaliDate and NepaliFY. VchItemMRPWiseDetails and
        ' F7_VchItemMRPWiseDetails do not, so copies from here must name their columns.
        KP_DB_TmpConn.Execute("CREATE TABLE ItemMRPWiseDetails (Vchcode float, Vchtype float,Rectype float,VchNo Varchar(30),VchDate Datetime , Dated  Datetime , ItemCode float , MasterCode1 float,BinCode float,ItemSrno float,Srno float, MainQty float, MainPrice float,AltQty float, AltPrice float,SubQty float, SubPrice float,MRP float, SalePrice1 float, SalePrice2 float, SalePrice3 float , V1 float ,V2 float , V3 float, V4 float, V5 float,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        ' VchItemMRPWiseDetails repeats the F7_VchItemMRPWiseDetails column list exactly, FormID
        ' included.
        KP_DB_TmpConn.Execute("CREATE TABLE VchItemMRPWiseDetails (FormID varchar(20) NOT NULL,Vchcode float, Vchtype float,Rectype float,VchNo Varchar(30),VchDate Datetime , Dated  Datetime , ItemCode float , MasterCode1 float,BinCode float,ItemSrno float,Srno float, MainQty float, MainPrice float,AltQty float, AltPrice float,SubQty float, SubPrice float,MRP float, SalePrice1 float, SalePrice2 float, SalePrice3 float , V1 float ,V2 float , V3 float, V4 float, V5 float)")

        ' Method is text up to 30 characters, as in VchBatchDetails. AmountMU, AmountAU and
        ' AmountSU close the numeric set before NepaliDate and NepaliFY.
        KP_DB_TmpConn.Execute("CREATE TABLE BundleUID (FormID varchar(20) NOT NULL,Vchcode float, Vchtype float, Method Varchar(30),VchNo Varchar(30), Dated  Datetime ,MasterCode1 float,MasterCode2 float,BinCode float,ItemSrno float,Srno float, MainQty float,AltQty float,SubQty float,MRP float, SalePrice1 float, SalePrice2 float, SalePrice3 float, Narration Varchar(30), LotUID  Varchar(30), LotAutoNo  float ,ConFAU float ,ConFSU float,ConFTypeAU float ,ConFTypeSU float,ListPriceMU float, ListPriceAU float,ListPriceSU float,AmountMU float, AmountAU float,AmountSU float ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        ' ConfigDescription has no FormID. DecimalPlaces is float, and MaintainDatabase is a
        ' Yes/No field.
        KP_DB_TmpConn.Execute("CREATE TABLE ConfigDescription (ConfigDesType float,Srno float ,Caption Varchar(50), DesType float ,DecimalPlaces Float ,MaintainDatabase bit)")

        ' CurrecyCode is the real column name, so queries must use this spelling.
        KP_DB_TmpConn.Execute("CREATE TABLE MasterMultiCurrOpn ([Srno] float, [CurrecyCode] float,[OpnBal] float,[DCType] float,[OpnBalRs] float)")

        ' EnableSaleman1 to EnableSaleman3 are float here, not Yes/No, so they can hold Null or
        ' any number. Narration is 80 wide and Ref is 50.
        KP_DB_TmpConn.Execute("CREATE TABLE MasterMultiCurrOpnRef ([Srno] float,[GrdSrno] float, [Ref] Varchar(50),[Dated] datetime,[PendingAmt] float,[OrgBillAmt] float, DCType float, DueDate datetime, MultiCurr float, MultiCurrAmt float, GroupCode float, Narration varchar(80), SaleMan1 float, SaleMan2 float, SaleMan3 float, EnableSaleman1 float, EnableSaleman2 float, EnableSaleman3 float, ConvRate float, AmountRs float)")

        ' TDS and TCS spell matching columns differently (DateOfCr/DateOfCredit,
        ' Quater/Quarter, ChalanNo/ChallanNo, SurRate/SurchargeRate, Rectype/RecType), so they
        ' cannot share one column list. TDS text columns are 80 wide. In TCS, Reason,
        ' ChallanNo and ChequeNo are only 20 wide.
        KP_DB_TmpConn.Execute("CREATE TABLE TDS (FormID varchar(20) NOT NULL,[Method] float,[RefNo] varchar(80),[RefCode] float,[SrNo] float,[VchCode] float,[VchType] float,[MasterCode1] float,[Mastercode2] float,[EntryDate] datetime,[DateOfCr] datetime,[VchAmt] float,[TDSRate] float,[TDSAmt] float,[SurRate] float,[SurAmt] float,[CessRate] float,[CessAmt] float,[SHECessRate] float,[SHECessAmt] float,[Interest] float,[OtherAmt] float,[LowerRate] bit,[Reason] varchar(80),[CertificateNo] varchar(80),[ChalanNo] varchar(80),[ChequeNo] varchar(80),[ChequeDate] datetime,[Quater] float,[Rectype] float)")

        ' BSRCode varchar(255) is the widest a Jet Text column can be. Anything longer would
        ' need MEMO.
        KP_DB_TmpConn.Execute("CREATE TABLE TCS (FormID varchar(20) NOT NULL,[Method] float,[RefNo] Varchar (25) ,[RefCode] float,[SrNo] float, [VchCode] float,[VchType] float,[MasterCode1] float,[MasterCode2] float,[EntryDate] datetime ,[DateOfCredit] datetime,[VchAmt] float ,[TCSRate] float,[TCSAmt] float ,[SurchargeRate] float ,[SurchargeAmt] float ,[Interest] float,[OtherAmt] float,[LowerRate] bit ,[Reason] varchar(20) ,[ChallanNo] varchar(20) ,[ChequeNo] varchar(20) ,[ChequeDate] datetime,[Quarter] float,[RecType] float ,[CategoryCode] varchar(20) , [SubCategoryCode] varchar(20) , [BSRCode] varchar (255) )")

        ' Vchno is only 20 wide and Narration 40. Longer values from Tran2, where Vchno is 100, do
        ' not fit.
        KP_DB_TmpConn.Execute("CREATE TABLE TranCostCenter (FormID varchar(20) NOT NULL,[VchCode] float,[MasterCode1] float,[MasterCode2] float,[SrNo] float, [VchType] float,[Vchno] Varchar(20),[Dated] DateTime,[SeriesCode] float,[Value1] float,[Narration] varchar(40) ,[NepaliDate] varchar(50) DEFAULT '',[NepaliFY] varchar(50) DEFAULT '')")

        ' ReportData and ReportData2 have identical columns F1..F20, all text up to 100
        ' characters. Numbers and dates stored here compare as text.
        KP_DB_TmpConn.Execute("CREATE TABLE ReportData ([F1] varchar(100),[F2] varchar(100),[F3] varchar(100),[F4] varchar(100),[F5] varchar(100),[F6] varchar(100),[F7] varchar(100),[F8] varchar(100),[F9] varchar(100),[F10] varchar(100),[F11] varchar(100),[F12] varchar(100),[F13] varchar(100),[F14] varchar(100),[F15] varchar(100),[F16] varchar(100),[F17] varchar(100),[F18] varchar(100),[F19] varchar(100),[F20] varchar(100) )")

        ' Every F column is 100 wide. Text copied in from the T columns of ReportLoadData, which
        ' are 255 wide, fits only while it is no longer than 100 characters.
        KP_DB_TmpConn.Execute("CREATE TABLE ReportData2 ([F1] varchar(100),[F2] varchar(100),[F3] varchar(100),[F4] varchar(100),[F5] varchar(100),[F6] varchar(100),[F7] varchar(100),[F8] varchar(100),[F9] varchar(100),[F10] varchar(100),[F11] varchar(100),[F12] varchar(100),[F13] varchar(100),[F14] varchar(100),[F15] varchar(100),[F16] varchar(100),[F17] varchar(100),[F18] varchar(100),[F19] varchar(100),[F20] varchar(100) )")

        ' Column count: 4 dates + 150 V + 100 T = 254, one below Jet's 255-field limit, so
        ' only one more column fits. DATE is Jet's DateTime type. Varchar(255) is the widest a
        ' Jet Text column can be.
        TmpStringKP = "CREATE TABLE ReportLoadData (Dated1 date,Dated2 date,Dated3 date,Dated4 date "
        ' Adds V1 to V150, one float column for each pass. For example, loopkp = 150 appends "
        ' ,[V150] FLOAT ".
        For loopkp As Integer = 1 To 150
            TmpStringKP = TmpStringKP & " ,[V" & loopkp & "] FLOAT "
        Next
        ' Adds T1 to T100, each text up to 255 characters, after all the V columns.
        For loopkp As Integer = 1 To 100
            TmpStringKP = TmpStringKP & " ,[T" & loopkp & "] Varchar(255) "
        Next
        ' The closing parenthesis is appended only after both loops, so T100 is the last column.
        TmpStringKP = TmpStringKP & ") "
        ' If this statement fails, RCMVchPost, RCMGSTPost and AdvanceGSTSummary are never made.
        KP_DB_TmpConn.Execute(TmpStringKP)

        ' RCMVchPost has no FormID. Debit and credit amounts sit in separate columns, DrAmt and
        ' CrAmt, and drcr is float.
        KP_DB_TmpConn.Execute("CREATE TABLE RCMVchPost (VchDate date,SeriesCode float,drcr float,SrNo float,AccountCode float,DrAmt float,CrAmt float,Narr1 varchar(100),Narr2 varchar(100))")

        ' VchDate is varchar(100) here, so it compares and sorts as text, not by date.
        ' RCMVchPost above keeps VchDate as a real date.
        KP_DB_TmpConn.Execute("CREATE TABLE RCMGSTPost (SrNo float,RCMNature varchar(100),PartyName varchar(100),AccName varchar(100),VchNo varchar(100),VchDate varchar(100),HSNCode varchar(100),ITCElibility varchar(100),TaxRate float,TaxableAmt float,IGSTPer float,IGSTAmt float,CGSTPer float,CGSTAmt float,SGSTPer float,SGSTAmt float,CessPer float,CessAmt float,AcessPer float,AcessAmt float,StateCode float,UnitCode float)")


        ' Same as GSTSummary without ItemIGSTPer, ItemCGSTPer, ItemSGSTPer, NepaliDate and
        ' NepaliFY. Rows copied from GSTSummary must name their columns.
        TmpStringKP = "CREATE TABLE AdvanceGSTSummary (FormID varchar(20) NOT NULL,[VchCode] long ,[Dated] DateTime,[SeriesCode] float,[VchType] float,[RecType] float,[SrNo] float,[VchNo] varchar(20),[ItemCode] float,[HSNCode] varchar(20),[SENo] varchar(20),[TaxCat] float,[STPTCode] float,[TaxOnMrp] float,[ItmMainQty] float,[ItmAltQty] float,[ItmSubQty] float,"
        ' The column list ends with CM1 and CM2. PartyCode and PartyStateCode are Long here, as in
        ' GSTSummary.
        TmpStringKP = TmpStringKP & " [PartyCode] long ,[PartyState] float ,[PartyStateCode] long ,[LocalInterstate] float ,[ZeroTaxType] float  ,[CompState] float ,[CompStateCode] float ,[GSTRepBasis] float ,[TypeOfDealear] float ,[ActualAmt] float ,[TaxAmt] float ,[TaxRate] float ,[RefNo] Varchar(50) ,[IGSTPer] float ,[CGSTPer] float ,[SGSTPer] float ,[IGSTAmt] float ,[CGSTAmt] float ,[SGSTAmt] float ,[Surcharge] float ,[SurchargeAmt] float ,[ACessRate] float ,[ACessAmt] float ,[CM1] Float,[CM2] Float"
        TmpStringKP = TmpStringKP & " ) "
        ' This is the last statement. On return, KP_DB_NepaliConn stays open on NepaliDate.dds and
        ' KP_DB_TmpConn stays open on the new file, and closing them is left to the caller.
        KP_DB_TmpConn.Execute(TmpStringKP)
    End Sub

End Class
