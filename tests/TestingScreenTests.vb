Imports BusyToDollar
Imports Xunit

''' <summary>
''' The testing screen, opened from the main window, lists the source company's Master1 and the target company's Tran2.
''' </summary>
Public Class TestingScreenTests
    <Fact>
    Public Sub ButtonsFillTheGridFromBothCompanies()
        ' Create returns the new company's folder, and that folder holds the year database
        ' db2024.DDS.
        Dim Target = TargetCompany.Create(2024)
        ' The connection string is set before the main window opens, since the testing screen
        ' reads the target company through it.
        DollarConn_ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" & Target & "\db2024.DDS;Jet OLEDB:Database Password=DOLLAR_DB_PASSWORD;"
        Dim Conn As New ADODB.Connection
        Conn.Open(DollarConn_ConnectionString)
        ' The single Tran2 row gives VchNo 'S-1', the value the grid's first row must show.
        Conn.Execute("INSERT INTO Tran2 (Dated, VchType, vchcode, SrNo, VchNo, Mastercode1, RecType) VALUES (#05-Apr-2024#, 9, 1, 1, 'S-1', 101, 1)")
        Conn.Close()
        Dim Source = IO.Path.Combine(IO.Path.GetTempPath(), "busy-" & Guid.NewGuid().ToString("N"))
        ' The COMP0001 folder has to exist before a database file can be created inside it.
        IO.Directory.CreateDirectory(IO.Path.Combine(Source, "COMP0001"))
        BusyConn_ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" & Source & "\COMP0001\db12024.bds;Jet OLEDB:Database Password=<BUSY_DB_PASSWORD>;"
        Dim Cat As New ADOX.Catalog
        ' Catalog.Create makes an empty Jet database at the path named in the connection string
        ' and leaves ActiveConnection open on it.
        Cat.Create(BusyConn_ConnectionString)
        Cat.ActiveConnection.Execute("CREATE TABLE Master1 (Code Long, MasterType Long, Name Text(40), Alias Text(40), PrintName Text(40))")
        Cat.ActiveConnection.Execute("INSERT INTO Master1 VALUES (1, 2, 'Cash', 'CASH', 'Cash A/c')")
        Cat.ActiveConnection.Execute("INSERT INTO Master1 VALUES (2, 2, 'Sales', '', 'Sales A/c')")
        Cat.ActiveConnection.Close()

        Dim Main = StartTests.ShowMain(), Masters = "", Name = "", Tran = "", VchNo = ""
        StartTests.ClickToDialog(Of FrmTesting)(Main, Main.CmdTesting, Sub(F)
                                                                           ' Both buttons refill the same Label1 and grid, so
                                                                           ' each value is read right after its own click,
                                                                           ' before the next click replaces it.
                                                                           F.Button1.PerformClick()
                                                                           Masters = F.Label1.Text : Name = F.DataGridView1.Rows(0).Cells("Name").Value
                                                                           F.Button2.PerformClick()
                                                                           Tran = F.Label1.Text : VchNo = F.DataGridView1.Rows(0).Cells("VchNo").Value
                                                                           ' Closing the dialog lets PerformClick in
                                                                           ' ClickToDialog return.
                                                                           F.Close()
                                                                       End Sub)
        Main.Close()
        ' Master1 has two rows, so Label1 reads "Total Records : 2"; Tran2 has one row, so it
        ' reads "Total Records : 1".
        Assert.Equal({"Total Records : 2", "Cash", "Total Records : 1", "S-1"}, {Masters, Name, Tran, VchNo})
    End Sub
End Class
