Imports GALRAZO
Imports Xunit

''' <summary>
''' GALRAZO's company database, release update, company information, users and SQL, each on a company made by
''' CreateCompDB.
''' </summary>
Public Class CompanyTests
    ''' <summary>
    ''' Table is pasted into the SQL as it stands, so a caller can append a where clause, as
    ''' DefaultGridSettingsNameEachColumnOnce does; Db picks which connection RunSqlQueryReturn runs
    ''' on, and the first field of the one row is the count.
    ''' </summary>
    Private Shared Function Count(ByVal Table As String, ByVal Db As Integer) As Integer
        Return C_EQ.RunSqlQueryReturn("select count(*) from " & Table, Db).Fields(0).Value
    End Function

    <Fact>
    Public Sub CreateCompDB_MakesCompanyWithDefaultsAndWorkDatabases()
        ' Create returns the company folder, and the year's file in it is named from the year
        ' passed, here db2024.dds.
        Dim Folder = TargetCompany.Create(2024)
        Assert.True(IO.File.Exists(IO.Path.Combine(Folder, "db2024.dds")))
        Assert.Equal(231, Count("EditionSetting", 0))
        Assert.Equal(266, Count("AccItemListConfig", 1))
        Assert.Equal(New Date(2024, 4, 1), C_EQ.RunSqlQueryReturn("select min(Dated) from MasterTDSConfig").Fields(0).Value)
        ' A GUID in "N" format is 32 hex digits with no hyphens, so each run makes a fresh
        ' temporary database named like a plain identifier.
        Dim Tmp = "Tmp" & Guid.NewGuid().ToString("N")
        C_DB.TmpDatabase(Tmp)
        Try
            Assert.Equal(0, C_EQ.RunTmpSqlQueryReturn("select count(*) from ReportLoadData").Fields(0).Value)
            C_DB.NepaliDatabase("")
            Assert.Equal(0, C_EQ.RunNepaliSqlQueryReturn("select count(*) from Nepalidate").Fields(0).Value)
        Finally
            ' The temporary database is released before its file, beside the test assembly, is
            ' deleted, so the delete does not meet a file still open.
            C_CI.DeActiveTempDatase()
            IO.File.Delete(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(CreateCompDB).Assembly.Location), Tmp & ".dds"))
        End Try
    End Sub

    ' The default grid settings name each column once: the SerialNo Out grid by its own tags,
    ' optional field 13 by its own name.
    <Fact>
    Public Sub DefaultGridSettingsNameEachColumnOnce()
        TargetCompany.Create(2024)
        Assert.Equal(0, Count("ColumnConfig where Type = 'SerialNo_Out' and TagName like 'GrdTag_S_In%'", 1))
        Assert.Equal("Optional_Field_13", C_EQ.RunSqlQueryReturn("select FieldName from AccItemMultiConfig where TagName = 'GrdTag_Acc_OptFld13'").Fields(0).Value)
    End Sub

    <Fact>
    Public Sub UpdateRelease_BringsCompanyToRunningReleaseOnce()
        TargetCompany.Create(2024)
        ' These two rows feed the upgrade: the test expects Clerk numbered SrNo 1 and the
        ' check-list time dropped, so EntryDate1 comes back as 5 Jan 2025.
        KP_DB_Conn.Execute("INSERT INTO UserControl ([Name],[SuperUser]) VALUES ('Clerk',False)")
        KP_DBFY_Conn.Execute("INSERT INTO CheckList ([Vchcode],[EntryDate]) VALUES (7,'05-Jan-2025 10:15:00')")
        Dim Up As New UpdateRelease
        Dim Result = Up.UpgradeDatabase()
        Assert.Equal(0.0, Result.ErrorNo)
        Assert.Equal(CDbl(CurrentMajorVer), C_EQ.RunSqlQueryReturn("select CurrentMajor from Release", 0).Fields(0).Value)
        Assert.Equal(1, C_EQ.RunSqlQueryReturn("select SrNo from UserControl where Name = 'Clerk'", 0).Fields(0).Value)
        Assert.Equal(New Date(2025, 1, 5), C_EQ.RunSqlQueryReturn("select EntryDate1 from CheckList").Fields(0).Value)
        Assert.Equal(32, Count("VchMasterCaption", 1))
        ' A second upgrade reports the company up to date and leaves VchMasterCaption at 32 rows,
        ' so an upgrade that has already run adds nothing.
        Assert.Contains("up to date", Up.UpgradeDatabase().Message)
        Assert.Equal(32, Count("VchMasterCaption", 1))
    End Sub

    <Fact>
    Public Sub NextCompanyTakesTheFirstFreeCodeAndCopiesAnotherCompanysMasters()
        Dim First = TargetCompany.Create(2024)
        KP_DBFY_Conn.Execute("INSERT INTO Master1 ([Code],[MasterType],[Name]) VALUES (201,2,'Ravi Traders')")
        KP_DBFY_Conn.Execute("INSERT INTO MasterMiscInfo ([Code],[Date1]) VALUES (201,#15-May-2024#)")
        ' Taken before the copy, so the next asserts show CopyMasterFromAnotherDB brings exactly
        ' the first company's masters, the inserted 201 among them.
        Dim Masters = Count("Master1", 1)
        Dim Db As New CreateCompDB
        Assert.True(Db.ACCDatabase("01/04/2025"))
        Assert.Equal("COMP0002", Db.CompanyCode)
        Db.CopyMasterFromAnotherDB(First & "\db2024.dds")
        Assert.Equal(Masters, Count("Master1", 1))
        Assert.Equal("Ravi Traders", C_EQ.RunSqlQueryReturn("select Name from Master1 where Code = 201").Fields(0).Value)
        Assert.Equal(New Date(2024, 5, 15), C_EQ.RunSqlQueryReturn("select Date1 from MasterMiscInfo where Code = 201").Fields(0).Value)
        ' With COMP0001 and COMP0002 in use and an empty COMP0004 folder made, the next company
        ' takes COMP0003: the first free code, not one past the highest.
        IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetDirectoryName(First), "COMP0004"))
        Assert.True(Db.ACCDatabase("01/04/2025"))
        Assert.Equal("COMP0003", Db.CompanyCode)
    End Sub

    <Fact>
    Public Sub ActiveDatase_OpensCompanyAndLoadsItsInfo()
        Dim Folder = TargetCompany.Create(2024)
        ' Cs ends in "\db", so Cs & ".dds" is the company file db.dds and Cs & "2024.dds" is the
        ' year's file.
        Dim Cs = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Folder & "\db"
        ' On failure ActiveDatase shows a message box and waits, so it runs on its own thread.
        Dim Opening = Threading.Tasks.Task.Run(Function() C_CI.ActiveDatase(Cs & ".dds", Cs & "2024.dds", "Acc_Model"))
        ' AndAlso reads Result only after Wait returns True within 30 seconds, so a hung open
        ' fails the test rather than blocking on Result.
        Assert.True(Opening.Wait(30000) AndAlso Opening.Result)
        Assert.Equal("2024-25", CurrentFinYear)
        Dim Info = C_CI.LoadCompanyInfo("")
        Assert.Equal("Target Company", Info.Name)
        Assert.Equal(New Date(2024, 4, 1), Info.FYBegin)
        Assert.Equal(New Date(2024, 4, 1), Info.FirstFYDate)
    End Sub

    <Fact>
    Public Sub ConfigurationInfo_ReadsTheSettingsTheCompanyHolds()
        TargetCompany.Create(2024)
        ' Master code 1 with B38 set is the setting this test relies on for
        ' MaintainNonPartyAccBillByBill to come back True.
        KP_DBFY_Conn.Execute("INSERT INTO Configuration2 ([MasterCode],[MasterType],[B38]) VALUES (1,1,True)")
        Dim Conf As New ConfigurationInfo
        Assert.True(Conf.LoadConfigGSTInfo().EnableGST)
        Assert.True(Conf.LoadConfigAccount().udtAccountBillByBillConfigDet.MaintainNonPartyAccBillByBill)
        Dim Inv = Conf.LoadConfigInventory()
        ' Or needs both flags False for the assert to pass.
        Assert.False(Inv.AllocateCostFactors Or Inv.udtInvMultiGodownDet.EnableItemLevelMC)
    End Sub

    <Fact>
    Public Sub UserControl_GivesSuperUserAllRightsAndOthersTheirListedOnes()
        TargetCompany.Create(2024)
        ' C1 holds the user's rights as "; "-separated names: Clerk should get Print_Voucher and
        ' useradd but not UserModify, while an unknown name such as "Nobody" gets no rights.
        KP_DB_Conn.Execute("INSERT INTO UserControl ([Name],[SuperUser],[C1]) VALUES ('Clerk',False,'Print_Voucher; useradd')")
        Assert.True(C_User.loadUserControlSetting("Admin").AdminDetails.UserModify)
        Dim Clerk = C_User.loadUserControlSetting("Clerk")
        Assert.True(Clerk.GeneralDetails.Print_Voucher And Clerk.AdminDetails.UserAdd)
        Assert.False(Clerk.AdminDetails.UserModify)
        Assert.False(C_User.loadUserControlSetting("Nobody").AdminDetails.UserAdd)
    End Sub

    <Fact>
    Public Sub ExecuteQuery_RunsStatementsOnBothConnections()
        TargetCompany.Create(2024)
        Dim ErrNo As Integer
        ' Db 0 and 1 send the two statements to different connections, and ErrNo is read only
        ' after both have run.
        C_EQ.RunSqlQuery("update CompanyInfo set PrintName = 'Target Print', EnableTDS = True", 0, ErrNo)
        C_EQ.RunSqlQuery("insert into LockUser ([UserLock]) values ('Admin')", 1, ErrNo)
        Assert.Equal(0, ErrNo)
        Dim Rs = C_EQ.RunSqlQueryExecute("select PrintName, EnableTDS from CompanyInfo", 0)
        Assert.Equal("Target Print", Rs.Fields("PrintName").Value)
        Assert.Equal(True, Rs.Fields("EnableTDS").Value)
        Assert.Equal(1, Count("LockUser", 1))
    End Sub

    <Fact>
    Public Sub FailedStatement_IsLoggedInErrorsFY()
        TargetCompany.Create(2024)
        Dim ErrNo As Integer
        C_EQ.RunSqlQuery("update NoSuchTable set X = 'a'", 1, ErrNo)
        Assert.NotEqual(0, ErrNo)
        ' A select on a missing table yields Nothing rather than a recordset.
        Assert.Null(C_EQ.RunSqlQueryReturn("select X from NoSuchTable", 0))
        Dim Rs = C_EQ.RunSqlQueryReturn("select * from ErrorsFY")
        Assert.Equal(2, Rs.RecordCount)
        ' Both failed statements are logged, and the logged text drops the single quotes: set X =
        ' 'a' is stored as set X = a.
        Assert.Equal("update NoSuchTable set X = a", Rs.Fields("SqlQuery").Value)
        Assert.Contains("NoSuchTable", Rs.Fields("ErrorDescrption").Value)
        Assert.Equal(Today, Rs.Fields("Dated").Value)
    End Sub
End Class
