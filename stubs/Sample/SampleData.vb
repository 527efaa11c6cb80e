' Sample data for the start command and the tests (host data, not part of the product): the source company from
' Source.sql in the source program's layout, the target company through GALRAZO's own CreateCompDB, and the
' import tool's settings rows (DollarCompConfig) pointing at both.
Imports System.IO
Imports Mono.Data.Sqlite

Public Module SampleData
    Public Const CompanyCode As String = "COMP0001"
    ''' <summary>The year both companies keep; the source's later year MismatchYear differs from the target's configuration.</summary>
    Public Const FinYear As Integer = 2024, MismatchYear As Integer = 2025
    Public Const SourceUser As String = "Admin", SourcePassword As String = "busy"
    Public Const TargetUser As String = "admin", TargetPassword As String = "1234"
    ''' <summary>The server of the SQL Server mode and the stem of the companies' database names on it.</summary>
    Public Const ServerName As String = "SAMPLESQL", ServerCode As String = "Comp0001"

    ''' <summary>
    ''' Sample.exe &lt;folder&gt; [&lt;App folder&gt;] [--server] [--mismatch]: makes &lt;folder&gt;/Busy and &lt;folder&gt;/Dollar anew
    ''' and points BusyToDollar.mdb in the App folder (default: the current one) at them. --server also lays both out
    ''' in the ADODB stand-in's server folder ($ADODB_SQLSERVER_DIR, default SqlServer in the App folder) and selects
    ''' that mode; --mismatch selects the source's year MismatchYear.
    ''' </summary>
    Public Sub Main(ByVal Args As String())
        Dim Server As Boolean = Args.Contains("--server"), Rest = Args.Where(Function(a) Not a.StartsWith("--")).ToArray()
        Dim SourceYear As Integer = If(Args.Contains("--mismatch"), MismatchYear, FinYear)
        If Rest.Length = 0 Then Console.Error.WriteLine("Usage: Sample.exe <folder> [<App folder>] [--server] [--mismatch]") : Environment.Exit(2)
        Dim Root As String = Path.GetFullPath(Rest(0)), AppDir As String = Path.GetFullPath(If(Rest.Length > 1, Rest(1), "."))
        Dim SourceDir As String = Path.Combine(Root, "Busy"), TargetDir As String = Path.Combine(Root, "Dollar")
        For Each d In {SourceDir, TargetDir}
            If Directory.Exists(d) Then Directory.Delete(d, True)
        Next
        Dim Source As String = MakeSource(SourceDir), Target As String = MakeTarget(TargetDir)
        If Server Then
            Dim SqlDir As String = Environment.GetEnvironmentVariable("ADODB_SQLSERVER_DIR")
            If String.IsNullOrEmpty(SqlDir) Then SqlDir = Path.Combine(AppDir, "SqlServer")
            LayOnServer(SqlDir, Source, Target)
        End If
        Configure(Path.Combine(AppDir, "BusyToDollar.mdb"), SourceDir, TargetDir, If(Server, ServerName, ""), SourceYear)
        Console.WriteLine("Source " & Source & " (user " & SourceUser & "/" & SourcePassword & ", year " & SourceYear & "), target " & Target & " (user " & TargetUser & "/" & TargetPassword & ", year " & FinYear & ")" & If(Server, ", on server " & ServerName, ""))
    End Sub

    ''' <summary>Makes DataDir/COMP0001 with db.BDS, db12024.bds and db12025.bds from Source.sql; returns that folder.</summary>
    Public Function MakeSource(ByVal DataDir As String) As String
        Dim Folder As String = Path.Combine(DataDir, CompanyCode)
        Directory.CreateDirectory(Folder)
        Using Cn As New SqliteConnection("Data Source=:memory:")
            Cn.Open()
            Dim Files(,) As String = {{"comp", "db.BDS"}, {"y" & FinYear, "db1" & FinYear & ".bds"}, {"y" & MismatchYear, "db1" & MismatchYear & ".bds"}}
            For i As Integer = 0 To Files.GetUpperBound(0)
                File.Delete(Path.Combine(Folder, Files(i, 1)))
                Run(Cn, "ATTACH DATABASE @File AS " & Files(i, 0), Path.Combine(Folder, Files(i, 1)))
            Next
            Using Sql As New StreamReader(GetType(SampleData).Assembly.GetManifestResourceStream("Source.sql"))
                Run(Cn, Sql.ReadToEnd())
            End Using
        End Using
        Return Folder
    End Function

    Private Sub Run(ByVal Cn As SqliteConnection, ByVal Sql As String, Optional ByVal FileName As String = Nothing)
        Using Cmd As SqliteCommand = Cn.CreateCommand()
            Cmd.CommandText = Sql
            If FileName IsNot Nothing Then Cmd.Parameters.AddWithValue("@File", FileName)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Makes a target company with GALRAZO's CreateCompDB in DataDir (registry HKCU\DollarERP\SetDataDir set to it,
    ''' so DataDir must hold no company yet), then adds the company's year to CompanyInfo, the user TargetUser, the
    ''' series 'Main' of the sample's voucher types and the built-in party groups 116 Sundry Creditors and 117 Sundry
    ''' Debtors. Returns the company folder (db.dds, db2024.dds).
    ''' </summary>
    Public Function MakeTarget(ByVal DataDir As String) As String
        Directory.CreateDirectory(DataDir)
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\DollarERP\", "SetDataDir", DataDir)
        Dim Db As New GALRAZO.CreateCompDB
        If Not Db.ACCDatabase("01/04/" & FinYear) Then Throw New IOException("A company already stands in " & DataDir)
        Dim Folder As String = Path.Combine(DataDir, Db.CompanyCode), Cn As New ADODB.Connection
        Cn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Folder, "db.dds"))
        Cn.Execute("INSERT INTO CompanyInfo (Name, PrintName, FYBegin, BooksFrom, FyNo, EnableGST) VALUES ('Sample Dollar Co', 'Sample Dollar Co', #01-Apr-" & FinYear & "#, #01-Apr-" & FinYear & "#, '" & FinYear & "-" & FinYear + 1 & "', True)")
        Cn.Execute("INSERT INTO UserControl (Name, SuperUser, Password) VALUES ('" & TargetUser & "', True, '" & EncodePassword(TargetPassword) & "')")
        Cn.Close()
        ' A series is a Master1 row of type 21 with its voucher type in V1; V3 1 keeps the source's voucher numbers.
        Cn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Folder, "db" & FinYear & ".dds"))
        Dim VchTypes() As Integer = {9, 2, 14, 19, 16}
        For i As Integer = 0 To VchTypes.Length - 1
            Cn.Execute("INSERT INTO Master1 (Code, MasterType, Name, PrintName, V1, V3) VALUES (" & 251 + i & ", 21, 'Main', 'Main', " & VchTypes(i) & ", 1)")
        Next
        ' A company of the target holds its party groups from the start; IsDebtorCredtor knows them by these codes.
        Cn.Execute("INSERT INTO Master1 (Code, MasterType, Name, PrintName) VALUES (116, 1, 'Sundry Creditors', 'Sundry Creditors')")
        Cn.Execute("INSERT INTO Master1 (Code, MasterType, Name, PrintName) VALUES (117, 1, 'Sundry Debtors', 'Sundry Debtors')")
        Cn.Close()
        Return Folder
    End Function

    ''' <summary>A password as UserControl keeps it for FrmLogin.DecryptPassword: each character 60 codes up, then five characters it drops.</summary>
    Public Function EncodePassword(ByVal Password As String) As String
        EncodePassword = ""
        For Each c As Char In Password
            EncodePassword &= Chr(Asc(c) + 60)
        Next
        Return EncodePassword & "00000"
    End Function

    ''' <summary>
    ''' Lays the two company folders out as the ADODB stand-in's SQL Server databases: ServerRoot/SAMPLESQL/
    ''' BusyComp0001_db.mdf and BusyComp0001_db1&lt;year&gt;.mdf (source), DollarComp0001_db.mdf and
    ''' DollarComp0001_db&lt;year&gt;.mdf (target), the names FrmLoadCompany and FrmLogin look for.
    ''' </summary>
    Public Sub LayOnServer(ByVal ServerRoot As String, ByVal SourceFolder As String, ByVal TargetFolder As String)
        Dim Dir As String = Path.Combine(ServerRoot, ServerName)
        Directory.CreateDirectory(Dir)
        File.Copy(Path.Combine(SourceFolder, "db.BDS"), Path.Combine(Dir, "Busy" & ServerCode & "_db.mdf"), True)
        For Each y In {FinYear, MismatchYear}
            File.Copy(Path.Combine(SourceFolder, "db1" & y & ".bds"), Path.Combine(Dir, "Busy" & ServerCode & "_db1" & y & ".mdf"), True)
        Next
        File.Copy(Path.Combine(TargetFolder, "db.dds"), Path.Combine(Dir, "Dollar" & ServerCode & "_db.mdf"), True)
        File.Copy(Path.Combine(TargetFolder, "db" & FinYear & ".dds"), Path.Combine(Dir, "Dollar" & ServerCode & "_db" & FinYear & ".mdf"), True)
    End Sub

    ''' <summary>
    ''' Points the tool's settings at the sample: DollarCompConfig row 1 at the source data folder SourceDir (year
    ''' SourceYear), row 2 at TargetDir (year FinYear), files mode, or server mode on Server when one is given.
    ''' MdbPath is made when missing, as FrmMain does, from the Schema.sql beside it or else beside this program.
    ''' </summary>
    Public Sub Configure(ByVal MdbPath As String, ByVal SourceDir As String, ByVal TargetDir As String, Optional ByVal Server As String = "", Optional ByVal SourceYear As Integer = FinYear)
        Dim ConnStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MdbPath & ";", IsNew As Boolean = Not File.Exists(MdbPath)
        If IsNew Then
            Dim Cat As New ADOX.Catalog
            Cat.Create(ConnStr)
            Cat.ActiveConnection.Close()
        End If
        Dim Cn As New ADODB.Connection
        Cn.Open(ConnStr)
        If IsNew Then
            Dim Schema As String = Path.Combine(Path.GetDirectoryName(MdbPath), "Schema.sql")
            If Not File.Exists(Schema) Then Schema = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Schema.sql")
            For Each SQLText As String In Split(File.ReadAllText(Schema), ";")
                If SQLText.Trim() <> "" Then Cn.Execute(SQLText)
            Next
        End If
        Dim Rows(,) As Object = {{1, SourceDir, SourceYear}, {2, TargetDir, FinYear}}
        For i As Integer = 0 To 1
            Cn.Execute("UPDATE DollarCompConfig SET DbType=" & If(Server = "", 1, 2) & ", C1='" & Replace(Rows(i, 1), "'", "''") & "', C2='" & Replace(Server, "'", "''") & "', C3='sa', C4='', C7='" & Rows(i, 2) & "', C8='' WHERE SoftwareID=" & Rows(i, 0))
        Next
        Cn.Close()
    End Sub
End Module
