Imports GALRAZO

''' <summary>
''' Makes a new target company with GALRAZO's own CreateCompDB in a fresh data folder, as the target
''' program does, and leaves its company and year databases open on KP_DB_Conn and KP_DBFY_Conn.
''' </summary>
Public Module TargetCompany
    Public Function Create(Optional ByVal FinYear As Integer = 2024) As String
        Dim DataDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "target-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(DataDir)
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\DollarERP\", "SetDataDir", DataDir)
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\DollarERP\", "StringModel", "Acc_Model")
        Dim Db As New CreateCompDB
        Xunit.Assert.True(Db.ACCDatabase("01/04/" & FinYear))
        ' The default settings CreateCompDB writes into a new company.
        Dim FYBegin As String = KP_DateQry(New Date(FinYear, 4, 1))
        Db.InsertAccItemListConfig() : Db.InsertDefaultTDS_Config(FYBegin) : Db.InsertDefaultMaster_Edition()
        Db.InsertDefaultMaster_SeriesSideWays() : Db.InsertDefaultMaster_DisStructure() : Db.InsertDefaultMasterSTPTMultiTax()
        Db.InsertDefaultColumnConfig() : Db.InsertDefaultMasterHelp() : Db.InsertDefaultMasterAddFldDesc()
        ' What the company's setup writes: its first year (GST on) and a super user Admin with no password.
        KP_DB_Conn.Execute("INSERT INTO CompanyInfo ([Name],[Country],[State],[FYBegin],[BooksFrom],[EnableGST],[SrNo]) VALUES ('Target Company','India','Delhi'," & FYBegin & "," & FYBegin & ",True,1)")
        KP_DB_Conn.Execute("INSERT INTO UserControl ([Name],[SuperUser]) VALUES ('Admin',True)")
        Return IO.Path.Combine(DataDir, Db.CompanyCode)
    End Function
End Module
