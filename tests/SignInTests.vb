Imports System.IO
Imports System.Reflection
Imports BusyToDollar
Imports Xunit

''' <summary>
''' Signing in to the source and the target company on the sample companies (stubs/Sample), through FrmImportOption,
''' FrmLoadCompany and FrmLogin as the program joins them, and the rules and refusals the sign-in rests on.
''' </summary>
Public Class SignInTests
    ''' <summary>Makes the sample in a fresh folder, points a settings database at it and opens it as MyAtConn.</summary>
    Friend Shared Function NewSample(ByVal Server As Boolean) As String
        ' A GUID-named folder under the temp path gives each call its own copy of the sample, so
        ' no two tests share company files.
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "sample-" & Guid.NewGuid().ToString("N"))
        Dim Source As String = SampleData.MakeSource(Path.Combine(Dir, "Busy")), Target As String = SampleData.MakeTarget(Path.Combine(Dir, "Dollar"))
        If Server Then SampleData.LayOnServer(Path.Combine(Dir, "Sql"), Source, Target)
        ' Setting the variable to Nothing removes it, so a server run's folder does not carry over
        ' into a later file-based run.
        Environment.SetEnvironmentVariable("ADODB_SQLSERVER_DIR", If(Server, Path.Combine(Dir, "Sql"), Nothing))
        SampleData.Configure(Path.Combine(Dir, "BusyToDollar.mdb"), Path.Combine(Dir, "Busy"), Path.Combine(Dir, "Dollar"), If(Server, SampleData.ServerName, ""))
        ' MyAtConn is replaced on every call and points at this run's settings database.
        MyAtConn = New ADODB.Connection
        MyAtConn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Dir, "BusyToDollar.mdb"))
        ' Clearing both company details, the saved flag and both connection strings wipes what an
        ' earlier sign-in left in shared state, so the asserts see only this test's result.
        Busy_Comp_Dets = Nothing : Dollar_Comp_Dets = Nothing : FrmLogin.IsSaved = False
        BusyConn_ConnectionString = "" : DollarConn_ConnectionString = ""
        Return Dir
    End Function

    ''' <summary>
    ''' Runs Act while a timer answers the dialogs it opens, as a user would: Reply gives what to do with the
    ''' topmost form once it is ready (Nothing to wait), and each form is answered once. The answer is posted, not
    ''' run in the tick, as Mono fires no tick while one runs and an answer may open the next dialog.
    ''' </summary>
    Friend Shared Sub Answering(ByVal Act As Action, ByVal Reply As Func(Of Form, Action))
        ' Done holds the forms already answered, so a form still open on a later tick, 50 ms
        ' apart, is never answered twice.
        Dim Done As New HashSet(Of Form), T As New Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               ' The last form in Application.OpenForms is taken as the topmost
                               ' one.
                               Dim F As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault()
                               ' A Nothing reply leaves the form out of Done, so the form is
                               ' offered to Reply again on the next tick, for example a company
                               ' list that is not yet filled.
                               Dim Answer As Action = If(F Is Nothing OrElse Done.Contains(F), Nothing, Reply(F))
                               ' The form is marked before the answer is posted, so a tick that
                               ' fires before the answer runs skips it.
                               If Answer IsNot Nothing Then Done.Add(F) : F.BeginInvoke(Answer)
                           End Sub
        T.Start()
        Try
            Act()
        Finally
            ' Disposing the timer in Finally stops further answers even when Act throws.
            T.Dispose()
        End Try
    End Sub

    ''' <summary>Picks the first company FrmLoadCompany lists (noting each as "name;code") and signs in with User and Password.</summary>
    Friend Shared Function SignIn(ByVal User As String, ByVal Password As String, ByVal Listed As List(Of String)) As Func(Of Form, Action)
        Return Function(F As Form) As Action
                   Dim List = TryCast(F, FrmLoadCompany), Login = TryCast(F, FrmLogin)
                   ' Until the ListView is visible and has items the function returns Nothing, and
                   ' Answering retries on a later tick.
                   If List IsNot Nothing AndAlso List.ListView1.Visible AndAlso List.ListView1.Items.Count > 0 Then
                       Return Sub()
                                  ' Each company is noted as its first and second sub-items joined
                                  ' by a semicolon, such as the sample's name, ";" and its code.
                                  Listed.AddRange(List.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(0).Text & ";" & i.SubItems(1).Text))
                                  ' Focusing item 0 is how the first company is picked before
                                  ' CmdSelect is clicked.
                                  List.ListView1.Items(0).Focused = True
                                  List.CmdSelect.PerformClick()
                              End Sub
                   ElseIf Login IsNot Nothing Then
                       Return Sub()
                                  Login.txtUserName.Text = User : Login.txtPassword.Text = Password
                                  Login.CmdSelect.PerformClick()
                              End Sub
                   End If
                   ' Any other form, a message box among them, gets no answer.
                   Return Nothing
               End Function
    End Function

    ''' <summary>Closes each message box, noting its caption.</summary>
    Private Shared Function MessageBoxes(ByVal Captions As List(Of String)) As Func(Of Form, Action)
        ' Message boxes are told apart by their type name, MessageBoxForm; each is closed after
        ' its caption is noted, and other forms get Nothing.
        Return Function(F As Form) If(F.GetType().Name = "MessageBoxForm", Sub()
                                                                               Captions.Add(F.Text)
                                                                               F.Close()
                                                                           End Sub, Nothing)
    End Function

    ''' <summary>
    ''' Each sign-in test runs once on the file-based sample (False) and once on the server sample
    ''' (True).
    ''' </summary>
    <Theory, InlineData(False), InlineData(True)>
    Public Sub SignsInToTheSourceCompany(ByVal Server As Boolean)
        NewSample(Server)
        Dim Code As String = If(Server, SampleData.ServerCode, SampleData.CompanyCode), Listed As New List(Of String)
        Dim XmlDir As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "Comfig XML")
        ' Deleting the Comfig XML folder first means the two XML files read below must have been
        ' written by this sign-in.
        If Directory.Exists(XmlDir) Then Directory.Delete(XmlDir, True)
        Using Opt As New FrmImportOption With {.P_ImportType = 2}
            Opt.Show()
            ' CmdSelect starts the source sign-in; the reply picks the listed company and then
            ' fills and submits the login.
            Answering(Sub() Opt.CmdSelect.PerformClick(), SignIn(SampleData.SourceUser, SampleData.SourcePassword, Listed))
            ' Exactly one company is listed: the sample source, with the code of the chosen
            ' storage kind.
            Assert.Equal({"Sample Busy Co;" & Code}, Listed)
            Assert.Equal(Code, Opt.lblCompCode.Text)
            Assert.True(Opt.Enabled)
        End Using
        ' After the form is disposed the shared Busy_Comp_Dets still carries the sign-in,
        ' including a financial year starting 1 April 2024.
        Assert.True(Busy_Comp_Dets.IsLogin)
        Assert.Equal(BusyConn_ConnectionString, Busy_Comp_Dets.MainConnectionString)
        ' The connection names the year's database: a catalog on the server, a .bds file under
        ' COMP0001 otherwise.
        Assert.Contains(If(Server, "Initial Catalog=BusyComp0001_db12024;", "COMP0001\db12024.bds;"), BusyConn_ConnectionString)
        Assert.Equal(#4/1/2024#, Busy_Comp_Dets.FinYrStartDate)
        Assert.Equal("true", XElement.Load(Path.Combine(XmlDir, "BusyConfig.xml")).Element("EnableGST").Value)
        Assert.Equal(5, XElement.Load(Path.Combine(XmlDir, "BusyConfigSeries.xml")).Elements("Series").Count())
        Dim Cn As New ADODB.Connection
        Cn.Open(BusyConn_ConnectionString)
        ' Opening the global connection string reaches the sample data, whose Tran1 holds five
        ' rows.
        Assert.Equal(5, Cn.Execute("Select Count(*) From Tran1").Fields(0).Value)
        Cn.Close()
    End Sub

    <Theory, InlineData(False), InlineData(True)>
    Public Sub SignsInToTheTargetCompany(ByVal Server As Boolean)
        NewSample(Server)
        Dim Code As String = If(Server, SampleData.ServerCode, SampleData.CompanyCode), Listed As New List(Of String)
        Using Opt As New FrmImportOption With {.P_ImportType = 2}
            Opt.Show()
            ' CmdSelect2 starts the target sign-in, answered by the same list-then-login reply.
            Answering(Sub() Opt.CmdSelect2.PerformClick(), SignIn(SampleData.TargetUser, SampleData.TargetPassword, Listed))
            Assert.Equal({"Sample Dollar Co;" & Code}, Listed)
            Assert.Equal(Code, Opt.lblCompCode1.Text)
            Assert.True(Opt.Enabled)
        End Using
        Assert.True(Dollar_Comp_Dets.IsLogin)
        Assert.Equal(SampleData.TargetUser, DollarUserName)
        Assert.Equal(DollarConn_ConnectionString, Dollar_Comp_Dets.MainConnectionString)
        ' The expected server text keeps the space after the equals sign, and Contains matches it
        ' exactly.
        Assert.Contains(If(Server, "Initial Catalog= DollarComp0001_db;", "COMP0001\db.DDS;"), Dollar_Comp_Dets.DbConnectionString)
        Dim Cn As New ADODB.Connection
        Cn.Open(DollarConn_ConnectionString)
        Assert.Equal(5, Cn.Execute("Select Count(*) From Master1 Where MasterType=21").Fields(0).Value)
        Cn.Close()
    End Sub

    ''' <summary>
    ''' Each storage kind is tried once with a wrong password and once with a year the company
    ''' lacks.
    ''' </summary>
    <Theory>
    <InlineData(False, "9999", 2024, "Please Enter valid username & Password")>
    <InlineData(False, "1234", 2025, "Fin. Year 2025 Not Exist In Selected Company")>
    <InlineData(True, "9999", 2024, "Please Enter valid username & Password")>
    <InlineData(True, "1234", 2025, "Fin. Year 2025 Not Exist In Selected Company")>
    Public Sub TargetSignInRefusesAWrongPasswordOrAMissingYear(ByVal Server As Boolean, ByVal Password As String, ByVal Year As Integer, ByVal Message As String)
        Dim Dir As String = NewSample(Server)
        ' These shared globals select the target company's kind, whose files carry the DDS
        ' extension.
        SoftwareID = 2 : SoftwareDbExt = "DDS"
        Using Login As New FrmLogin With {.DbType = If(Server, 2, 1), .DataDirectory = Path.Combine(Dir, "Dollar"), .SQlServerName = SampleData.ServerName, .FinYr = Year}
            ' LoginCompanyCode is shared, so it is set on the type rather than on the form.
            FrmLogin.LoginCompanyCode = If(Server, SampleData.ServerCode, SampleData.CompanyCode)
            Login.txtUserName.Text = SampleData.TargetUser : Login.txtPassword.Text = Password
            ' The validation method is called directly, without showing the form; the storage kind
            ' decides whether the SQL or the Access one runs.
            Assert.False(If(Server, Login.IsValidatedSQL(), Login.IsValidatedAccess()))
            ' LoginError is a private instance field, so it is read through reflection.
            Assert.Equal(Message, GetType(FrmLogin).GetField("LoginError", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Login))
        End Using
    End Sub

    ''' <summary>With a blank user and password IsValidatedAccess would let anyone in, so Ok must stop first.</summary>
    <Fact>
    Public Sub SignInRefusesABlankUserName()
        Dim Dir As String = NewSample(False), Captions As New List(Of String)
        SoftwareID = 2 : SoftwareDbExt = "DDS"
        Using Login As New FrmLogin With {.DbType = 1, .DataDirectory = Path.Combine(Dir, "Dollar"), .FinYr = SampleData.FinYear}
            FrmLogin.LoginCompanyCode = SampleData.CompanyCode
            Login.Show()
            ' No user name or password is typed, so both fields stay blank when Ok is clicked.
            Answering(Sub() Login.CmdSelect.PerformClick(), MessageBoxes(Captions))
        End Using
        ' Exactly one message box appears, and nothing is saved or connected.
        Assert.Equal({"Blank Field Data"}, Captions)
        Assert.False(FrmLogin.IsSaved)
        Assert.Equal("", DollarConn_ConnectionString)
    End Sub

    <Fact>
    Public Sub SourceSignInRefusesAWrongPassword()
        Dim Dir As String = NewSample(False), Captions As New List(Of String)
        ' SoftwareID 1 selects the source company's kind, with its data in the Busy folder.
        SoftwareID = 1
        Using Login As New FrmLogin With {.DbType = 1, .DataDirectory = Path.Combine(Dir, "Busy"), .FinYr = SampleData.FinYear}
            FrmLogin.LoginCompanyCode = SampleData.CompanyCode
            Login.Show()
            Login.txtUserName.Text = SampleData.SourceUser : Login.txtPassword.Text = "wrong"
            Answering(Sub() Login.CmdSelect.PerformClick(), MessageBoxes(Captions))
        End Using
        ' The wrong password ends in a single Login Error box, and the source connection string
        ' stays empty.
        Assert.Equal({"Login Error"}, Captions)
        Assert.False(FrmLogin.IsSaved)
        Assert.Equal("", BusyConn_ConnectionString)
    End Sub

    ''' <summary>
    ''' Per the cases, nine stored characters give four plain ones, seven give two, and three give
    ''' none.
    ''' </summary>
    <Theory, InlineData("mnop00000", "1234"), InlineData("}~12345", "AB"), InlineData("abc", "")>
    Public Sub DecryptPasswordShiftsBackAndDropsFiveCharacters(ByVal Stored As String, ByVal Plain As String)
        Using Login As New FrmLogin
            Assert.Equal(Plain, Login.DecryptPassword(Stored))
        End Using
    End Sub
End Class

''' <summary>The date rules of the voucher screen (private, reached by reflection): typed dates and the SQL date literal.</summary>
Public Class VoucherDateTests
    ''' <summary>
    ''' Each call builds a throwaway FrmImportVouchers, invokes the named private instance method by
    ''' reflection and disposes the form; the Object result is converted to String on return.
    ''' </summary>
    Private Shared Function Call1(ByVal Name As String, ParamArray Args() As Object) As String
        Using Frm As New FrmImportVouchers
            Return GetType(FrmImportVouchers).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Frm, Args)
        End Using
    End Function

    ''' <summary>
    ''' The default date is 01-04-2024: "5.6" takes its year from the default, "0-0-0" falls back to
    ''' the default entirely, backslashes work as separators, and day 45 and month 13 are capped to
    ''' 30 and 12.
    ''' </summary>
    <Theory>
    <InlineData("5.6", "05-06-2024")>
    <InlineData("0-0-0", "01-04-2024")>
    <InlineData("15\08\2025", "15-08-2025")>
    <InlineData("45/13/2025", "30-12-2025")>
    Public Sub GetDefDateFillsMissingPartsFromTheDefaultAndCapsTheRest(ByVal Typed As String, ByVal Expected As String)
        ' The default date is passed first and the typed text second.
        Assert.Equal(Expected, Call1("getDefDate", "01-04-2024", Typed))
    End Sub

    ''' <summary>
    ''' DbType 1 gives a #dd-MMM-yyyy# literal, and DbType 2 a quoted one with day and month
    ''' swapped, so 05-06-2023 becomes '06-05-2023'.
    ''' </summary>
    <Theory, InlineData(1, "#05-Jun-2023#"), InlineData(2, "'06-05-2023'")>
    Public Sub GetDateStringWritesTheSourceDatabasesDateLiteral(ByVal DbType As Integer, ByVal Expected As String)
        ' GetDateString picks its literal from the shared Busy_Comp_Dets.DbType, so the test sets
        ' it first.
        Busy_Comp_Dets.DbType = DbType
        Assert.Equal(Expected, Call1("GetDateString", "05-06-2023"))
    End Sub
End Class
