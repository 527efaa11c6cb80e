' Replaces the contents of a fixed set of master and configuration tables in the database behind
' GlobalConntion.KP_DBFY_Conn with the rows of the same tables in another Access file, whose path
' the caller supplies. Each table goes through three steps. First its source rows are read into a
' DataTable over a Jet OleDb connection. Then every row of the target table is deleted through the
' shared connection. Finally an OleDbCommandBuilder-generated INSERT writes the DataTable into the
' target. Tables are handled strictly one after another with no enclosing transaction, so an
' exception stops the copy with earlier tables already replaced and later ones unchanged.
Imports System.Data.OleDb

Partial Public Class CreateCompDB


    ''' <summary>
    ''' DBConn is a file path, not a connection string. It is spliced both into the Jet
    ''' external-database clause and into each source Data Source entry. A path containing ']' or
    ''' ';' would end the bracketed clause or the connection-string entry early. Nothing is
    ''' returned; failures reach the caller only as exceptions from the Jet provider or the shared
    ''' connection.
    ''' </summary>
    Public Sub CopyMasterFromAnotherDB(ByVal DBConn As String)
        '****************Master
        GlobalConntion.KP_DBFY_Conn.Execute("delete from Master1")
        ' Jet treats the bracketed prefix as an external Access database opened with that password
        ' at the DBConn path. This one statement therefore copies every Master1 row across without
        ' a DataTable, provided the source columns fit the target's.
        GlobalConntion.KP_DBFY_Conn.Execute("insert into Master1 select * from  [MS Access;PWD=<DB_PASSWORD>;DATABASE=" & DBConn & "].master1 ")
        '**************** MastermiscInfo
        Dim dtMaster1 As New DataTable
        Dim dtMastermiscInfo As New DataTable
        Dim dtGridSetting As New DataTable
        Dim dtSeriesConfig As New DataTable
        Dim dtSeriesConfig2 As New DataTable
        Dim dtAccBudgetTarget As New DataTable
        Dim dtMasterHelp As New DataTable
        Dim dtParameterConfig As New DataTable
        Dim dtPreDefineParameter As New DataTable
        Dim dtMasterOpening As New DataTable
        Dim dtMultiCurrency As New DataTable

        Dim dtItemCriticalLevel As New DataTable
        Dim dtDisStructure As New DataTable
        Dim dtMasterOptional As New DataTable
        Dim dtMasterSTPTMultiTax As New DataTable
        Dim dtTaxCateChangeTax As New DataTable
        Dim dtMasterOpnItem As New DataTable
        Dim dtMasterBinItem As New DataTable
        Dim dtItemSerialNumer As New DataTable
        Dim dtBatchDetails As New DataTable
        Dim dtItemMRPWiseDetails As New DataTable
        Dim dtItemParameterDetails As New DataTable
        Dim dtMasterMultiAlias As New DataTable
        Dim dtMasterCategory As New DataTable
        Dim dtCostCenterDetails As New DataTable
        Dim dtBankRCOpn As New DataTable
        Dim dtMutiPriceList As New DataTable
        Dim dtMasterSerialNumer As New DataTable
        Dim dtSerialNumerStructure As New DataTable
        Dim dtMasterTDSConfig As New DataTable
        Dim dtConfig As New DataTable


        ' Master1 is read from the source again, this time into dtMaster1, and goes through the
        ' same adapter route as every other table. Because the target is cleared once more before
        ' the insert, the target ends holding exactly the rows read here.
        Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' SELECT * takes whatever columns the source table has, and Fill creates dtMaster1's
            ' columns from that result.
            Dim cmd As New OleDbCommand("Select * From master1")
            cmd.Connection = cn
            Dim adp As New OleDbDataAdapter(cmd)
            ' With AcceptChangesDuringFill set to False, each filled row keeps the Added state,
            ' and that state is what makes the later Update issue an INSERT for it. Left True, the
            ' rows would be Unchanged, and Update would write nothing after the target had already
            ' been emptied.
            adp.AcceptChangesDuringFill = False
            ' Fill opens and closes cn itself. An empty source table yields an empty DataTable,
            ' and the target then ends empty.
            adp.Fill(dtMaster1)
        End Using

        ' The delete runs only after the source read has succeeded, so a Fill that throws leaves
        ' this table's target rows in place.
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From Master1")
        ' A separate OleDb connection is built from the shared connection's string, so that string
        ' must also be valid for OleDbConnection. The Using block disposes it once the insert is
        ' done.
        Using cn2 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            ' This SELECT returns no data to the copy. The command builder asks it only for the
            ' target table's schema, from which it builds the INSERT.
            Dim cmd2 As New OleDbCommand("Select * From master1")
            cmd2.Connection = cn2
            Dim adp2 As New OleDbDataAdapter(cmd2)
            ' The builder derives the INSERT from the target table, not the source, which is why
            ' its SELECT runs over the target connection.
            Dim cb2 As New OleDbCommandBuilder(adp2)
            ' GetInsertCommand produces one parameterized INSERT whose parameters draw their
            ' values from DataTable columns of the same names. Source and target tables therefore
            ' need matching column names for the values to land in the right fields.
            Dim inscmd2 As OleDbCommand = cb2.GetInsertCommand
            ' The generated command is tied explicitly to cn2 and installed as the adapter's
            ' InsertCommand. Only inserts are configured, which suffices because every row in the
            ' DataTable is in the Added state.
            inscmd2.Connection = cn2
            adp2.InsertCommand = inscmd2
            ' Update opens cn2, runs the INSERT once per Added row in dtMaster1 and closes the
            ' connection. An error on any row throws and leaves the target with only the rows
            ' inserted before it.
            adp2.Update(dtMaster1)
        End Using

        ' MasterMiscInfo follows the same read, delete, insert sequence with no filter, so every
        ' source row replaces every target row.
        Using cn3 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            Dim cmd3 As New OleDbCommand("Select * From MasterMiscInfo")
            cmd3.Connection = cn3
            Dim adp3 As New OleDbDataAdapter(cmd3)
            ' The same Added-state requirement holds here; without it, the insert below would
            ' write nothing into the freshly emptied table.
            adp3.AcceptChangesDuringFill = False
            adp3.Fill(dtMastermiscInfo)
        End Using

        ' From here on, every target table is emptied only after its own source rows are already
        ' held in memory.
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From MasterMiscInfo")
        Using cn2 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd2 As New OleDbCommand("Select * From MasterMiscInfo")
            cmd2.Connection = cn2
            Dim adp2 As New OleDbDataAdapter(cmd2)
            Dim cb2 As New OleDbCommandBuilder(adp2)
            Dim inscmd2 As OleDbCommand = cb2.GetInsertCommand
            inscmd2.Connection = cn2
            adp2.InsertCommand = inscmd2
            ' Each insert runs on its own short-lived connection, so the rows written here stay in
            ' the target even if a later table's copy throws.
            adp2.Update(dtMastermiscInfo)
        End Using


        Using cn3 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' Only these ten columns are read, so any other GridSetting columns in the source are
            ' not carried over.
            Dim cmd3 As New OleDbCommand("Select [SrNo],[Caption] ,[width] ,[GridID] ,[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq From GridSetting")
            cmd3.Connection = cn3
            Dim adp3 As New OleDbDataAdapter(cmd3)
            adp3.AcceptChangesDuringFill = False
            adp3.Fill(dtGridSetting)
        End Using

        ' The delete clears whole GridSetting rows, including the columns the copy does not write
        ' back.
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From GridSetting")
        Using cn2 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            ' The target SELECT names the same ten columns, so the generated INSERT writes only
            ' those and leaves any other target column to its table default. Both column lists
            ' must stay identical for each parameter to find its DataTable column.
            Dim cmd2 As New OleDbCommand("Select [SrNo],[Caption] ,[width] ,[GridID] ,[SeriesCode],[Visible],[DefaultValue],Defwidth,FldType,DefSeq From GridSetting")
            cmd2.Connection = cn2
            Dim adp2 As New OleDbDataAdapter(cmd2)
            Dim cb2 As New OleDbCommandBuilder(adp2)
            Dim inscmd2 As OleDbCommand = cb2.GetInsertCommand
            inscmd2.Connection = cn2
            adp2.InsertCommand = inscmd2
            adp2.Update(dtGridSetting)
        End Using

        ' SeriesConfig and then SeriesConfig2 are copied whole. Each target table is cleared only
        ' after its own source read has finished.
        Using cn4 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            Dim cmd4 As New OleDbCommand("Select * From SeriesConfig")
            cmd4.Connection = cn4
            Dim adp4 As New OleDbDataAdapter(cmd4)
            adp4.AcceptChangesDuringFill = False
            adp4.Fill(dtSeriesConfig)
        End Using


        'SERIES CONFIG
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From SeriesConfig")
        Using cn5 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd5 As New OleDbCommand("Select * From SeriesConfig")
            cmd5.Connection = cn5
            Dim adp5 As New OleDbDataAdapter(cmd5)
            Dim cb5 As New OleDbCommandBuilder(adp5)
            Dim inscmd5 As OleDbCommand = cb5.GetInsertCommand
            inscmd5.Connection = cn5
            adp5.InsertCommand = inscmd5
            ' If the source SeriesConfig is empty, the target ends empty, since the delete above
            ' has already run.
            adp5.Update(dtSeriesConfig)
        End Using

        ' The name cn5 appears in three separate Using blocks. Each block declares and disposes
        ' its own connection, so they share no state.
        Using cn5 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            Dim cmd5 As New OleDbCommand("Select * From SeriesConfig2")
            cmd5.Connection = cn5
            Dim adp5 As New OleDbDataAdapter(cmd5)
            adp5.AcceptChangesDuringFill = False
            adp5.Fill(dtSeriesConfig2)
        End Using

        'SERIES CONFIG2
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From SeriesConfig2")
        Using cn5 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd5 As New OleDbCommand("Select * From SeriesConfig2")
            cmd5.Connection = cn5
            Dim adp5 As New OleDbDataAdapter(cmd5)
            Dim cb5 As New OleDbCommandBuilder(adp5)
            Dim inscmd5 As OleDbCommand = cb5.GetInsertCommand
            inscmd5.Connection = cn5
            adp5.InsertCommand = inscmd5
            adp5.Update(dtSeriesConfig2)
        End Using


        ' AccBudgetTarget is copied with no filter. If the source file lacks this table, Fill
        ' throws before the target delete, leaving this and every later table untouched while all
        ' earlier ones are already replaced.
        Using cn6 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            Dim cmd6 As New OleDbCommand("Select * From AccBudgetTarget")
            cmd6.Connection = cn6
            Dim adp6 As New OleDbDataAdapter(cmd6)
            adp6.AcceptChangesDuringFill = False
            adp6.Fill(dtAccBudgetTarget)
        End Using
        'Acc
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From AccBudgetTarget")
        Using cn7 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd7 As New OleDbCommand("Select * From AccBudgetTarget")
            cmd7.Connection = cn7
            Dim adp7 As New OleDbDataAdapter(cmd7)
            Dim cb7 As New OleDbCommandBuilder(adp7)
            Dim inscmd7 As OleDbCommand = cb7.GetInsertCommand
            inscmd7.Connection = cn7
            adp7.InsertCommand = inscmd7
            adp7.Update(dtAccBudgetTarget)
        End Using

        Using cn8 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' MasterHelp is read in full; every source row replaces every target row.
            Dim cmd8 As New OleDbCommand("Select * From MasterHelp")
            cmd8.Connection = cn8
            Dim adp8 As New OleDbDataAdapter(cmd8)
            adp8.AcceptChangesDuringFill = False
            adp8.Fill(dtMasterHelp)
        End Using
        ' master help
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From MasterHelp")
        Using cn9 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd9 As New OleDbCommand("Select * From MasterHelp")

            cmd9.Connection = cn9
            Dim adp9 As New OleDbDataAdapter(cmd9)
            Dim cb9 As New OleDbCommandBuilder(adp9)
            Dim inscmd9 As OleDbCommand = cb9.GetInsertCommand

            inscmd9.Connection = cn9
            adp9.InsertCommand = inscmd9
            ' Update returns the number of rows inserted, and that count is discarded. Nothing
            ' compares the source and target row counts.
            adp9.Update(dtMasterHelp)
        End Using
        'Master Parameter
        Using cn10 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' Only source rows with ItemGrpCode 0 are read, while the delete below is unfiltered.
            Dim cmd10 As New OleDbCommand("Select * From ParameterConfig where ItemGrpCode=0")
            cmd10.Connection = cn10
            Dim adp10 As New OleDbDataAdapter(cmd10)
            adp10.AcceptChangesDuringFill = False
            adp10.Fill(dtParameterConfig)
        End Using
        ' Removes ParameterConfig rows of every ItemGrpCode. For example, target rows with
        ' ItemGrpCode 0 and 5 both vanish, and only the source's group-0 rows come back, so
        ' non-zero groups end absent from the target.
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From ParameterConfig")
        Using cn11 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            ' The WHERE clause here only shapes the schema request for the command builder; it
            ' does not restrict what the generated INSERT writes.
            Dim cmd11 As New OleDbCommand("Select * From ParameterConfig where ItemGrpCode=0")

            cmd11.Connection = cn11
            Dim adp11 As New OleDbDataAdapter(cmd11)
            Dim cb11 As New OleDbCommandBuilder(adp11)
            Dim inscmd11 As OleDbCommand = cb11.GetInsertCommand

            inscmd11.Connection = cn11
            adp11.InsertCommand = inscmd11
            adp11.Update(dtParameterConfig)
        End Using
        'Master PreDefineParameter

        Using cn12 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' PreDefineParameter uses the same ItemGrpCode 0 filter on the read side.
            Dim cmd12 As New OleDbCommand("Select * From PreDefineParameter where ItemGrpCode=0")
            cmd12.Connection = cn12
            Dim adp12 As New OleDbDataAdapter(cmd12)
            adp12.AcceptChangesDuringFill = False
            adp12.Fill(dtPreDefineParameter)
        End Using

        ' As with ParameterConfig, this unfiltered delete removes rows of every ItemGrpCode,
        ' although only group-0 rows are written back.
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From PreDefineParameter")
        Using cn13 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd13 As New OleDbCommand("Select * From PreDefineParameter where ItemGrpCode=0")

            cmd13.Connection = cn13
            Dim adp13 As New OleDbDataAdapter(cmd13)
            Dim cb13 As New OleDbCommandBuilder(adp13)
            Dim inscmd13 As OleDbCommand = cb13.GetInsertCommand

            inscmd13.Connection = cn13
            adp13.InsertCommand = inscmd13
            adp13.Update(dtPreDefineParameter)
        End Using


        Using cn14 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' Only source rows whose vchcode is 0 are read into dtMasterOpening.
            Dim cmd14 As New OleDbCommand("Select * From MasterOpening where vchcode = 0")
            cmd14.Connection = cn14
            Dim adp14 As New OleDbDataAdapter(cmd14)
            adp14.AcceptChangesDuringFill = False
            adp14.Fill(dtMasterOpening)
        End Using

        ' The delete has no vchcode condition, so target MasterOpening rows with a non-zero
        ' vchcode are removed and not replaced.
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From MasterOpening")
        Using cn15 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd15 As New OleDbCommand("Select * From MasterOpening where vchcode = 0")
            cmd15.Connection = cn15
            Dim adp15 As New OleDbDataAdapter(cmd15)
            Dim cb15 As New OleDbCommandBuilder(adp15)
            Dim inscmd15 As OleDbCommand = cb15.GetInsertCommand
            inscmd15.Connection = cn15
            adp15.InsertCommand = inscmd15
            adp15.Update(dtMasterOpening)
        End Using

        Using cn16 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' MultiCurrency is copied whole with no filter.
            Dim cmd16 As New OleDbCommand("Select * From MultiCurrency")
            cmd16.Connection = cn16
            Dim adp16 As New OleDbDataAdapter(cmd16)
            adp16.AcceptChangesDuringFill = False
            adp16.Fill(dtMultiCurrency)
        End Using

        'Multi Currncy
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From MultiCurrency")
        Using cn17 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd17 As New OleDbCommand("Select * From MultiCurrency")

            cmd17.Connection = cn17
            Dim adp17 As New OleDbDataAdapter(cmd17)
            Dim cb17 As New OleDbCommandBuilder(adp17)
            Dim inscmd17 As OleDbCommand = cb17.GetInsertCommand

            inscmd17.Connection = cn17
            adp17.InsertCommand = inscmd17
            adp17.Update(dtMultiCurrency)
        End Using

        Using cn18 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' ItemCriticalLevel is copied whole; an empty source table leaves the target table
            ' empty.
            Dim cmd18 As New OleDbCommand("Select * From ItemCriticalLevel")
            cmd18.Connection = cn18
            Dim adp18 As New OleDbDataAdapter(cmd18)
            adp18.AcceptChangesDuringFill = False
            adp18.Fill(dtItemCriticalLevel)
        End Using

        GlobalConntion.KP_DBFY_Conn.Execute("Delete From ItemCriticalLevel")
        Using cn19 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd19 As New OleDbCommand("Select * From ItemCriticalLevel")

            cmd19.Connection = cn19
            Dim adp19 As New OleDbDataAdapter(cmd19)
            Dim cb19 As New OleDbCommandBuilder(adp19)
            Dim inscmd19 As OleDbCommand = cb19.GetInsertCommand

            inscmd19.Connection = cn19
            adp19.InsertCommand = inscmd19
            adp19.Update(dtItemCriticalLevel)
        End Using

        Using cn20 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' DisStructure is copied whole, read fully before its target rows are cleared.
            Dim cmd20 As New OleDbCommand("Select * From DisStructure")
            cmd20.Connection = cn20
            Dim adp20 As New OleDbDataAdapter(cmd20)
            adp20.AcceptChangesDuringFill = False
            adp20.Fill(dtDisStructure)
        End Using

        GlobalConntion.KP_DBFY_Conn.Execute("Delete From DisStructure")
        Using cn21 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd21 As New OleDbCommand("Select * From DisStructure")

            cmd21.Connection = cn21
            Dim adp21 As New OleDbDataAdapter(cmd21)
            Dim cb21 As New OleDbCommandBuilder(adp21)
            Dim inscmd21 As OleDbCommand = cb21.GetInsertCommand

            inscmd21.Connection = cn21
            adp21.InsertCommand = inscmd21
            adp21.Update(dtDisStructure)
        End Using

        Using cn22 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' MasterOptional is copied whole using the same unfiltered read and delete.
            Dim cmd22 As New OleDbCommand("Select * From MasterOptional")
            cmd22.Connection = cn22
            Dim adp22 As New OleDbDataAdapter(cmd22)
            adp22.AcceptChangesDuringFill = False
            adp22.Fill(dtMasterOptional)
        End Using

        'Master Optional

        GlobalConntion.KP_DBFY_Conn.Execute("Delete From MasterOptional")
        Using cn23 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd23 As New OleDbCommand("Select * From MasterOptional")

            cmd23.Connection = cn23
            Dim adp23 As New OleDbDataAdapter(cmd23)
            Dim cb23 As New OleDbCommandBuilder(adp23)
            Dim inscmd23 As OleDbCommand = cb23.GetInsertCommand

            inscmd23.Connection = cn23
            adp23.InsertCommand = inscmd23
            adp23.Update(dtMasterOptional)
        End Using

        Using cn24 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' MasterSTPTMultiTax is copied whole. Its target rows are deleted only after this read
            ' returns.
            Dim cmd24 As New OleDbCommand("Select * From MasterSTPTMultiTax")
            cmd24.Connection = cn24
            Dim adp24 As New OleDbDataAdapter(cmd24)
            adp24.AcceptChangesDuringFill = False
            adp24.Fill(dtMasterSTPTMultiTax)
        End Using

        'Master STPT Multi Tax

        GlobalConntion.KP_DBFY_Conn.Execute("Delete From MasterSTPTMultiTax")
        Using cn25 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd25 As New OleDbCommand("Select * From MasterSTPTMultiTax")

            cmd25.Connection = cn25
            Dim adp25 As New OleDbDataAdapter(cmd25)
            Dim cb25 As New OleDbCommandBuilder(adp25)
            Dim inscmd25 As OleDbCommand = cb25.GetInsertCommand

            inscmd25.Connection = cn25
            adp25.InsertCommand = inscmd25
            adp25.Update(dtMasterSTPTMultiTax)
        End Using

        'TaxCateChangeTax
        Using cn26 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' TaxCateChangeTax is copied whole with no filter.
            Dim cmd26 As New OleDbCommand("Select * From TaxCateChangeTax")
            cmd26.Connection = cn26
            Dim adp26 As New OleDbDataAdapter(cmd26)
            adp26.AcceptChangesDuringFill = False
            adp26.Fill(dtTaxCateChangeTax)
        End Using


        'TaxCateChangeTax
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From TaxCateChangeTax")
        Using cn27 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd27 As New OleDbCommand("Select * From TaxCateChangeTax")

            cmd27.Connection = cn27
            Dim adp27 As New OleDbDataAdapter(cmd27)
            Dim cb27 As New OleDbCommandBuilder(adp27)
            Dim inscmd27 As OleDbCommand = cb27.GetInsertCommand

            inscmd27.Connection = cn27
            adp27.InsertCommand = inscmd27
            adp27.Update(dtTaxCateChangeTax)
        End Using

        Using cn28 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' Unlike MasterOpening, MasterOpnItem is read with no vchcode condition, so all of its
            ' source rows arrive in the target.
            Dim cmd28 As New OleDbCommand("Select * From MasterOpnItem")
            cmd28.Connection = cn28
            Dim adp28 As New OleDbDataAdapter(cmd28)
            adp28.AcceptChangesDuringFill = False
            adp28.Fill(dtMasterOpnItem)
        End Using

        GlobalConntion.KP_DBFY_Conn.Execute("Delete From MasterOpnItem")
        Using cn29 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd29 As New OleDbCommand("Select * From MasterOpnItem")
            cmd29.Connection = cn29
            Dim adp29 As New OleDbDataAdapter(cmd29)
            Dim cb29 As New OleDbCommandBuilder(adp29)
            Dim inscmd29 As OleDbCommand = cb29.GetInsertCommand
            inscmd29.Connection = cn29
            adp29.InsertCommand = inscmd29
            adp29.Update(dtMasterOpnItem)
        End Using


        'MasterBinItem
        Using cn30 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' MasterBinItem is copied whole with no filter.
            Dim cmd30 As New OleDbCommand("Select * From MasterBinItem")
            cmd30.Connection = cn30
            Dim adp30 As New OleDbDataAdapter(cmd30)
            adp30.AcceptChangesDuringFill = False
            adp30.Fill(dtMasterBinItem)
        End Using


        'MasterBinItem
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From MasterBinItem")
        Using cn31 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd31 As New OleDbCommand("Select * From MasterBinItem")
            cmd31.Connection = cn31
            Dim adp31 As New OleDbDataAdapter(cmd31)
            Dim cb31 As New OleDbCommandBuilder(adp31)
            Dim inscmd31 As OleDbCommand = cb31.GetInsertCommand
            inscmd31.Connection = cn31
            adp31.InsertCommand = inscmd31
            adp31.Update(dtMasterBinItem)
        End Using

        Using cn32 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' Only ItemSerialNumer rows with Vchcode 0 are read from the source.
            Dim cmd32 As New OleDbCommand("Select * From ItemSerialNumer where Vchcode=0")
            cmd32.Connection = cn32
            Dim adp32 As New OleDbDataAdapter(cmd32)
            adp32.AcceptChangesDuringFill = False
            adp32.Fill(dtItemSerialNumer)
        End Using

        'ItemSerialNumer
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From ItemSerialNumer")
        Using cn33 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd33 As New OleDbCommand("Select * From ItemSerialNumer where Vchcode=0")
            cmd33.Connection = cn33
            Dim adp33 As New OleDbDataAdapter(cmd33)
            Dim cb33 As New OleDbCommandBuilder(adp33)
            Dim inscmd33 As OleDbCommand = cb33.GetInsertCommand
            inscmd33.Connection = cn33
            adp33.InsertCommand = inscmd33
            adp33.Update(dtItemSerialNumer)
        End Using

        Using cn34 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' BatchDetails is limited to Vchcode 0 on the read, and, like the other filtered
            ' tables, its target delete is unfiltered.
            Dim cmd34 As New OleDbCommand("Select * From BatchDetails where Vchcode=0")
            cmd34.Connection = cn34
            Dim adp34 As New OleDbDataAdapter(cmd34)
            adp34.AcceptChangesDuringFill = False
            adp34.Fill(dtBatchDetails)
        End Using

        'BatchDetails
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From BatchDetails")
        Using cn35 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd35 As New OleDbCommand("Select * From BatchDetails where Vchcode=0")
            cmd35.Connection = cn35
            Dim adp35 As New OleDbDataAdapter(cmd35)
            Dim cb35 As New OleDbCommandBuilder(adp35)
            Dim inscmd35 As OleDbCommand = cb35.GetInsertCommand
            inscmd35.Connection = cn35
            adp35.InsertCommand = inscmd35
            adp35.Update(dtBatchDetails)
        End Using
        Using cn36 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' ItemMRPWiseDetails keeps only Vchcode-0 rows from the source. Any non-zero Vchcode
            ' rows in the target are removed by the delete below and not restored.
            Dim cmd36 As New OleDbCommand("Select * From ItemMRPWiseDetails where Vchcode=0")
            cmd36.Connection = cn36
            Dim adp36 As New OleDbDataAdapter(cmd36)
            adp36.AcceptChangesDuringFill = False
            adp36.Fill(dtItemMRPWiseDetails)
        End Using

        GlobalConntion.KP_DBFY_Conn.Execute("Delete From ItemMRPWiseDetails")
        Using cn38 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd38 As New OleDbCommand("Select * From ItemMRPWiseDetails where Vchcode=0")
            cmd38.Connection = cn38
            Dim adp38 As New OleDbDataAdapter(cmd38)
            Dim cb38 As New OleDbCommandBuilder(adp38)
            Dim inscmd38 As OleDbCommand = cb38.GetInsertCommand
            inscmd38.Connection = cn38
            adp38.InsertCommand = inscmd38
            adp38.Update(dtItemMRPWiseDetails)
        End Using

        Using cn37 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' ItemParameterDetails uses the same Vchcode-0 read against an unfiltered delete, so
            ' the target ends with the source's Vchcode-0 rows only.
            Dim cmd37 As New OleDbCommand("Select * From ItemParameterDetails where Vchcode=0")
            cmd37.Connection = cn37
            Dim adp37 As New OleDbDataAdapter(cmd37)
            adp37.AcceptChangesDuringFill = False
            adp37.Fill(dtItemParameterDetails)
        End Using

        GlobalConntion.KP_DBFY_Conn.Execute("Delete From ItemParameterDetails")
        Using cn39 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd39 As New OleDbCommand("Select * From ItemParameterDetails where Vchcode=0")
            cmd39.Connection = cn39
            Dim adp39 As New OleDbDataAdapter(cmd39)
            Dim cb39 As New OleDbCommandBuilder(adp39)
            Dim inscmd39 As OleDbCommand = cb39.GetInsertCommand
            inscmd39.Connection = cn39
            adp39.InsertCommand = inscmd39
            adp39.Update(dtItemParameterDetails)
        End Using

        Using cn40 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' MasterMultiAlias is copied whole with no filter.
            Dim cmd40 As New OleDbCommand("Select * From MasterMultiAlias")
            cmd40.Connection = cn40
            Dim adp40 As New OleDbDataAdapter(cmd40)
            adp40.AcceptChangesDuringFill = False
            adp40.Fill(dtMasterMultiAlias)
        End Using

        'MasterMultiAlias
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From MasterMultiAlias")
        Using cn41 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd41 As New OleDbCommand("Select * From MasterMultiAlias")
            cmd41.Connection = cn41
            Dim adp41 As New OleDbDataAdapter(cmd41)
            Dim cb41 As New OleDbCommandBuilder(adp41)
            Dim inscmd41 As OleDbCommand = cb41.GetInsertCommand
            inscmd41.Connection = cn41
            adp41.InsertCommand = inscmd41
            adp41.Update(dtMasterMultiAlias)
        End Using


        Using cn42 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' MasterCategory is copied whole; its source and target must share column names for
            ' the generated INSERT to bind.
            Dim cmd42 As New OleDbCommand("Select * From MasterCategory")
            cmd42.Connection = cn42
            Dim adp42 As New OleDbDataAdapter(cmd42)
            adp42.AcceptChangesDuringFill = False
            adp42.Fill(dtMasterCategory)
        End Using

        GlobalConntion.KP_DBFY_Conn.Execute("Delete From MasterCategory")
        Using cn43 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd43 As New OleDbCommand("Select * From MasterCategory")
            cmd43.Connection = cn43
            Dim adp43 As New OleDbDataAdapter(cmd43)
            Dim cb43 As New OleDbCommandBuilder(adp43)
            Dim inscmd43 As OleDbCommand = cb43.GetInsertCommand
            inscmd43.Connection = cn43
            adp43.InsertCommand = inscmd43
            adp43.Update(dtMasterCategory)
        End Using


        Using cn44 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' CostCenterDetails is copied whole with no filter.
            Dim cmd44 As New OleDbCommand("Select * From CostCenterDetails")
            cmd44.Connection = cn44
            Dim adp44 As New OleDbDataAdapter(cmd44)
            adp44.AcceptChangesDuringFill = False
            adp44.Fill(dtCostCenterDetails)
        End Using


        GlobalConntion.KP_DBFY_Conn.Execute("Delete From CostCenterDetails")
        Using cn45 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd45 As New OleDbCommand("Select * From CostCenterDetails")
            cmd45.Connection = cn45
            Dim adp45 As New OleDbDataAdapter(cmd45)
            Dim cb45 As New OleDbCommandBuilder(adp45)
            Dim inscmd45 As OleDbCommand = cb45.GetInsertCommand
            inscmd45.Connection = cn45
            adp45.InsertCommand = inscmd45
            adp45.Update(dtCostCenterDetails)
        End Using

        Using cn46 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' BankRCOpn is copied whole; every target row is replaced by the source's rows.
            Dim cmd46 As New OleDbCommand("Select * From BankRCOpn")
            cmd46.Connection = cn46
            Dim adp46 As New OleDbDataAdapter(cmd46)
            adp46.AcceptChangesDuringFill = False
            adp46.Fill(dtBankRCOpn)
        End Using

        GlobalConntion.KP_DBFY_Conn.Execute("Delete From BankRCOpn")
        Using cn47 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd47 As New OleDbCommand("Select * From BankRCOpn")
            cmd47.Connection = cn47
            Dim adp47 As New OleDbDataAdapter(cmd47)
            Dim cb47 As New OleDbCommandBuilder(adp47)
            Dim inscmd47 As OleDbCommand = cb47.GetInsertCommand
            inscmd47.Connection = cn47
            adp47.InsertCommand = inscmd47
            adp47.Update(dtBankRCOpn)
        End Using

        Using cn48 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' MutiPriceList is copied whole. The same table name is used on both sides, so both
            ' databases must hold it under that exact name.
            Dim cmd48 As New OleDbCommand("Select * From MutiPriceList")
            cmd48.Connection = cn48
            Dim adp48 As New OleDbDataAdapter(cmd48)
            adp48.AcceptChangesDuringFill = False
            adp48.Fill(dtMutiPriceList)
        End Using

        GlobalConntion.KP_DBFY_Conn.Execute("Delete From MutiPriceList")
        Using cn49 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd49 As New OleDbCommand("Select * From MutiPriceList")
            cmd49.Connection = cn49
            Dim adp49 As New OleDbDataAdapter(cmd49)
            Dim cb49 As New OleDbCommandBuilder(adp49)
            Dim inscmd49 As OleDbCommand = cb49.GetInsertCommand
            inscmd49.Connection = cn49
            adp49.InsertCommand = inscmd49
            adp49.Update(dtMutiPriceList)
        End Using

        Using cn50 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' MasterSerialNumer is copied whole with no filter.
            Dim cmd50 As New OleDbCommand("Select * From MasterSerialNumer")
            cmd50.Connection = cn50
            Dim adp50 As New OleDbDataAdapter(cmd50)
            adp50.AcceptChangesDuringFill = False
            adp50.Fill(dtMasterSerialNumer)
        End Using

        'MasterSerialNumer
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From MasterSerialNumer")
        Using cn51 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd51 As New OleDbCommand("Select * From MasterSerialNumer")
            cmd51.Connection = cn51
            Dim adp51 As New OleDbDataAdapter(cmd51)
            Dim cb51 As New OleDbCommandBuilder(adp51)
            Dim inscmd51 As OleDbCommand = cb51.GetInsertCommand
            inscmd51.Connection = cn51
            adp51.InsertCommand = inscmd51
            adp51.Update(dtMasterSerialNumer)
        End Using

        Using cn52 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' SerialNumerStructure is copied whole, read before its target rows are cleared.
            Dim cmd52 As New OleDbCommand("Select * From SerialNumerStructure")
            cmd52.Connection = cn52
            Dim adp52 As New OleDbDataAdapter(cmd52)
            adp52.AcceptChangesDuringFill = False
            adp52.Fill(dtSerialNumerStructure)
        End Using

        'SerialNumerStructure
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From SerialNumerStructure")
        Using cn53 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd53 As New OleDbCommand("Select * From SerialNumerStructure")
            cmd53.Connection = cn53
            Dim adp53 As New OleDbDataAdapter(cmd53)
            Dim cb53 As New OleDbCommandBuilder(adp53)
            Dim inscmd53 As OleDbCommand = cb53.GetInsertCommand
            inscmd53.Connection = cn53
            adp53.InsertCommand = inscmd53
            adp53.Update(dtSerialNumerStructure)
        End Using


        Using cn54 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' MasterTDSConfig is copied whole with no filter.
            Dim cmd54 As New OleDbCommand("Select * From MasterTDSConfig")
            cmd54.Connection = cn54
            Dim adp54 As New OleDbDataAdapter(cmd54)
            adp54.AcceptChangesDuringFill = False
            adp54.Fill(dtMasterTDSConfig)
        End Using

        'MasterTDSConfig
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From MasterTDSConfig")
        Using cn55 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd55 As New OleDbCommand("Select * From MasterTDSConfig")
            cmd55.Connection = cn55
            Dim adp55 As New OleDbDataAdapter(cmd55)
            Dim cb55 As New OleDbCommandBuilder(adp55)
            Dim inscmd55 As OleDbCommand = cb55.GetInsertCommand
            inscmd55.Connection = cn55
            adp55.InsertCommand = inscmd55
            adp55.Update(dtMasterTDSConfig)
        End Using

        Using cn56 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & DBConn & ";")
            ' Config is the last table copied, read whole from the source.
            Dim cmd56 As New OleDbCommand("Select * From Config")
            cmd56.Connection = cn56
            Dim adp56 As New OleDbDataAdapter(cmd56)
            adp56.AcceptChangesDuringFill = False
            adp56.Fill(dtConfig)
        End Using

        'Config
        GlobalConntion.KP_DBFY_Conn.Execute("Delete From Config")
        Using cn57 As New OleDbConnection(GlobalConntion.KP_DBFY_Conn.ConnectionString)
            Dim cmd57 As New OleDbCommand("Select * From Config")
            cmd57.Connection = cn57
            Dim adp57 As New OleDbDataAdapter(cmd57)
            Dim cb57 As New OleDbCommandBuilder(adp57)
            Dim inscmd57 As OleDbCommand = cb57.GetInsertCommand
            inscmd57.Connection = cn57
            adp57.InsertCommand = inscmd57
            ' Once this Update returns, each listed table in the target reflects the source. The
            ' seven filtered tables hold only their zero-code rows, and GridSetting carries only
            ' the ten listed columns.
            adp57.Update(dtConfig)
        End Using
    End Sub

End Class
