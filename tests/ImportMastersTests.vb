Imports System.IO
Imports System.Reflection
Imports BusyToDollar
Imports Xunit

''' <summary>
''' Importing masters and the import summary on the sample companies (stubs/Sample): FrmImportOption signs in to both,
''' FrmImportMasters imports the ticked kinds through MasterCreateModule and GALRAZO's MasterConfig, and FrmErrorList
''' lists the run from DollarTBSummary, as the program joins them.
''' </summary>
Public Class ImportMastersTests
    Private Target As String, Source As String, Mdb As String
    ''' <summary>What each FrmErrorList showed (P_Type 1 the summary, 11 a kind's detail) and the run's log rows.</summary>
    Private Lists As New List(Of String()), Logged As New List(Of String), Enabled As New List(Of Boolean)

    Public Sub New()
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "masters-" & Guid.NewGuid().ToString("N"))
        Source = SampleData.MakeSource(Path.Combine(Dir, "Busy")) : Target = SampleData.MakeTarget(Path.Combine(Dir, "Dollar"))
        Environment.SetEnvironmentVariable("ADODB_SQLSERVER_DIR", Nothing)
        Mdb = Path.Combine(Dir, "BusyToDollar.mdb")
        SampleData.Configure(Mdb, Path.Combine(Dir, "Busy"), Path.Combine(Dir, "Dollar"))
        MyAtConn = New ADODB.Connection
        MyAtConn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Mdb)
        Busy_Comp_Dets = Nothing : Dollar_Comp_Dets = Nothing
    End Sub

    ''' <summary>Runs Sql on the database file Db; the rows as "a|b|…".</summary>
    Private Shared Function Rows(ByVal Db As String, ByVal Sql As String) As List(Of String)
        Dim Cn As New ADODB.Connection, Rs As ADODB.Recordset, R As New List(Of String)
        Cn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Db)
        Rs = Cn.Execute(Sql)
        Do While Rs.State = 1 AndAlso Not Rs.EOF
            R.Add(String.Join("|", Enumerable.Range(0, Rs.Fields.Count).Select(Function(i) Convert.ToString(Rs.Fields(i).Value))))
            Rs.MoveNext()
        Loop
        Cn.Close()
        Return R
    End Function

    Private Function Target1(ByVal Sql As String) As List(Of String)
        Return Rows(Path.Combine(Target, "db" & SampleData.FinYear & ".dds"), Sql)
    End Function

    Private Function Source1(ByVal Sql As String) As List(Of String)
        Return Rows(Path.Combine(Source, "db1" & SampleData.FinYear & ".bds"), Sql)
    End Function

    ''' <summary>
    ''' Runs Act while a timer answers the forms it opens, each form once, the answer posted (see SignInTests). After a
    ''' minute the forms left open are disposed, so a run stuck on a form fails rather than hangs.
    ''' </summary>
    Private Shared Sub Answering(ByVal Act As Action, ByVal Reply As Func(Of Form, Action))
        Dim Done As New HashSet(Of Form), T As New Timer With {.Interval = 50}, Until As Date = Now.AddMinutes(1)
        AddHandler T.Tick, Sub()
                               Dim F As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault()
                               If F IsNot Nothing AndAlso Now > Until Then F.Dispose() : Return
                               Dim Answer As Action = If(F Is Nothing OrElse Done.Contains(F), Nothing, Reply(F))
                               If Answer IsNot Nothing Then Done.Add(F) : F.BeginInvoke(Answer)
                           End Sub
        T.Start()
        Try
            Act()
        Finally
            T.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' From FrmImportOption: signs in to both sample companies, imports the kinds Ticked (FrmImportMasters' rows), the
    ''' first narrowed in FrmSelectedMaster to the names Pick when given (listed under the group option's Group when not
    ''' ""), and on the summary presses Enter on its rows Open (see Listing).
    ''' </summary>
    Private Sub Import(ByVal Ticked As Integer(), Optional ByVal Pick As String() = Nothing, Optional ByVal Open As Integer() = Nothing, Optional ByVal Group As String = "")
        Using Opt As New FrmImportOption With {.P_ImportType = 1}
            Opt.Show()
            Answering(Sub()
                          Opt.CmdSelect.PerformClick() : Opt.CmdSelect2.PerformClick() : Opt.CmdSave.PerformClick()
                      End Sub,
                      Function(F As Form) As Action
                          If TypeOf F Is FrmLoadCompany Then
                              Dim L = DirectCast(F, FrmLoadCompany)
                              If L.ListView1.Visible AndAlso L.ListView1.Items.Count > 0 Then Return Sub()
                                                                                                     L.ListView1.Items(0).Focused = True
                                                                                                     L.CmdSelect.PerformClick()
                                                                                                 End Sub
                          ElseIf TypeOf F Is FrmLogin Then
                              Dim L = DirectCast(F, FrmLogin)
                              Return Sub()
                                         L.txtUserName.Text = If(SoftwareID = 1, SampleData.SourceUser, SampleData.TargetUser)
                                         L.txtPassword.Text = If(SoftwareID = 1, SampleData.SourcePassword, SampleData.TargetPassword)
                                         L.CmdSelect.PerformClick()
                                     End Sub
                          ElseIf TypeOf F Is FrmImportMasters Then
                              Dim M = DirectCast(F, FrmImportMasters)
                              Return Sub()
                                         For Each i In Ticked : M.ListKinds.SetItemChecked(i, True) : Next
                                         If Pick IsNot Nothing Then M.ListKinds.SelectedIndex = Ticked(0) : M.CmdSelectMaster.PerformClick()
                                         M.CmdSave.PerformClick()
                                     End Sub
                          ElseIf TypeOf F Is FrmSelectedMaster Then
                              Dim S = DirectCast(F, FrmSelectedMaster)
                              Return Sub()
                                         If Group <> "" Then S.RadioButton2.Checked = True : S.ListAGrp.Text = Group
                                         S.Button1.PerformClick()
                                         For Each It As ListViewItem In S.ListView1.Items : It.Checked = Pick.Contains(It.Text) : Next
                                         S.CmdSelect.PerformClick()
                                     End Sub
                          End If
                          Return Listing(Open)(F)
                      End Function)
            Assert.True(Opt.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Notes what each FrmErrorList shows (and, on a masters summary, the run's log rows); on a summary, presses Enter on
    ''' its rows Open, each opening that kind's detail list, then quits it.
    ''' </summary>
    Private Function Listing(ByVal Open As Integer()) As Func(Of Form, Action)
        Return Function(F As Form) As Action
                   Dim E = TryCast(F, FrmErrorList)
                   If E Is Nothing Then Return Nothing
                   Return Sub()
                              Lists.Add(E.ListBox1.Items.Cast(Of Object)().Select(Function(x) String.Join("|", CStr(x).Split("|"c).Select(Function(c) c.Trim()))).ToArray())
                              If E.P_Type = 1 Then Logged.AddRange(Rows(Mdb, "Select C1,C2,CStatus From DollarTBSummary Where RecType=1 and C1<>'Master' and FormID='" & FormID & "' Order By C1,C2"))
                              For Each r In If(E.P_Type < 10 AndAlso Open IsNot Nothing, Open, {})
                                  E.ListBox1.SelectedIndex = r
                                  GetType(FrmErrorList).GetMethod("ListBox1_KeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(E, {E.ListBox1, New KeyEventArgs(Keys.Enter)})
                                  Enabled.Add(E.Enabled)
                              Next
                              E.CmdQuit.PerformClick()
                          End Sub
               End Function
    End Function

    ''' <summary>"Name|parent's name" of the target's masters of type MasterType.</summary>
    Private Function Masters(ByVal MasterType As Integer) As List(Of String)
        Return Target1("Select M.Name, P.Name From Master1 M Left Join Master1 P On P.Code=M.ParentGrp Where M.MasterType=" & MasterType & " Order By M.Name")
    End Function

    <Fact>
    Public Sub ImportsEveryKindOfMaster()
        Import(Enumerable.Range(0, 13).ToArray())
        ' Each source master once, under its parent, and nothing else but the bin of the material centre; the party groups the
        ' target holds from the start (116, 117) are used as they stand, not made again nor logged.
        Assert.Equal({"Bank Accounts|Current Assets", "Cash-in-hand|Current Assets", "Current Assets|", "Duties & Taxes|", "Expenses (Indirect)|", "Purchase Accounts|", "Sales Accounts|", "Sundry Creditors|", "Sundry Debtors|"}, Masters(1))
        Assert.Equal({"116|Sundry Creditors", "117|Sundry Debtors"}, Target1("Select Code, Name From Master1 Where Name Like 'Sundry%' Order By Code"))
        Assert.DoesNotContain(Logged, Function(r) r.StartsWith("Account Group|Sundry"))
        Assert.Equal({"Alpha Traders|Sundry Debtors", "Beta Supplies|Sundry Creditors", "Cash|Cash-in-hand", "CGST|Duties & Taxes", "Freight Charges|Expenses (Indirect)", "IGST|Duties & Taxes", "Purchase|Purchase Accounts", "Rent|Expenses (Indirect)", "Sales|Sales Accounts", "SGST|Duties & Taxes", "State Bank|Bank Accounts"}, Masters(2))
        Assert.Equal({"Gadget|General Goods", "Widget|General Goods"}, Masters(6))
        Assert.Equal({"Main Store|Stores"}, Masters(11))
        Dim Kinds = Source1("Select Count(*) From Master1 Where MasterType In (1,2,5,6,8,9,10,11,13,14,15,19,25)")(0)
        Assert.Equal(CInt(Kinds) + 2, CInt(Target1("Select Count(*) From Master1 Where MasterType<>21")(0)))    ' + the bin and the transport
        Assert.Empty(Target1("Select Name From Master1 Where MasterType<>21 Group By Name, MasterType Having Count(*) > 1"))
        ' Links are the target's codes: party's sale type, salesman and opening balance (debit negative), the item's units, tax
        ' category and opening stock (value with its paise) in Main Store's bin, the bill of material's produce and consumption,
        ' the tax rates, and the parties' opening bills, as their groups are party groups.
        Assert.Equal({"GST Local Sale|Ravi Kumar|-5000|City Transport"}, Target1("Select S.Name, R.Name, A.V12, A.T16 From (Master1 A Inner Join Master1 S On S.Code=A.V5) Inner Join Master1 R On R.Code=A.V38 Where A.Name='Alpha Traders'"))
        Assert.Equal({"Pcs|Box|GST 18%|Main Store|50|1962.5|Main Store|1962.5|1962.5"}, Target1("Select U.Name, A.Name, T.Name, C.Name, O.V1, O.V4, B.Name, X.V4, X.V6 From Master1 I, Master1 U, Master1 A, Master1 T, MasterOpnItem O, Master1 C, MasterBinItem X, Master1 B Where I.Name='Widget' And U.Code=I.V1 And A.Code=I.V4 And T.Code=I.V40 And O.MasterCode1=I.Code And C.Code=O.MasterCode2 And X.MasterCode=I.Code And B.Code=X.MasterCode2"))
        Assert.Equal({"Gadget|Widget|2|Pcs"}, Target1("Select P.Name, I.Name, B.Qty, U.Name From BomMaster B, Master1 P, Master1 I, Master1 U Where P.Code=B.ItemProduce And I.Code=B.MasterCode And U.Code=B.Unit"))
        Assert.Equal({"18|9|9"}, Target1("Select IGSTTax, CGSTTax, SGSTTax From TaxCateChangeTax"))
        Assert.Equal({"Alpha Traders|OB-1|5000|1", "Beta Supplies|OB-2|-3000|2"}, Target1("Select M.Name, O.Refno, O.Amount, O.DC From MasterOpening O Inner Join Master1 M On M.Code=O.MasterCode Order By M.Name"))
        ' Each saved once in the log, parents made on the way under their own kind, and so in the summary.
        Assert.Equal(Logged.Count, Logged.Distinct().Count())
        Assert.All(Logged, Sub(r) Assert.EndsWith("|Saved", r))
        Assert.Equal(32, Logged.Count)
        Assert.Contains("Account|11|11|0", Lists(0))
        Assert.Contains("Transport|1|1|0", Lists(0))
    End Sub

    <Theory>
    <InlineData("Cash,Rent", "", "Account|Cash|Saved,Account|Rent|Saved,Account Group|Cash-in-hand|Saved,Account Group|Current Assets|Saved,Account Group|Expenses (Indirect)|Saved")>
    <InlineData("", "", "")>
    <InlineData("Cash,Rent", "Expenses (Indirect)", "Account|Rent|Saved,Account Group|Expenses (Indirect)|Saved")>   ' Cash is not listed under that group
    Public Sub ImportsTheMastersPickedInFrmSelectedMaster(ByVal Picked As String, ByVal Group As String, ByVal Expected As String)
        Import({1}, Picked.Split({","c}, StringSplitOptions.RemoveEmptyEntries), Group:=Group)
        If Expected = "" Then   ' ticking none keeps the whole kind
            Assert.Equal(11, Masters(2).Count)
        Else
            Assert.Equal(Expected.Split(","c), Logged)
            Assert.Equal(If(Group = "", {"Cash|Cash-in-hand", "Rent|Expenses (Indirect)"}, {"Rent|Expenses (Indirect)"}), Masters(2))
        End If
    End Sub

    ''' <summary>An item with no compound markup text takes its plain sale markup (D11), as its discount takes D16.</summary>
    <Fact>
    Public Sub AnItemWithoutCompoundMarkupTakesItsPlainMarkup()
        Source1("Update Master1 Set D11=12.5, D16=5 Where Name='Widget'")
        Import({4})
        Assert.Equal({"5|12.5"}, Target1("Select T6, T8 From Master1 Where Name='Widget'"))
    End Sub

    ''' <summary>A kind whose source query fails (no Master1) is passed over rather than looped on: the summary lists nothing.</summary>
    <Fact>
    Public Sub AFailingMasterQueryEndsTheRun()
        Source1("DROP TABLE Master1")
        Import({0})
        Assert.Contains("No Record Found", Lists(0))
    End Sub

    <Fact>
    Public Sub ListsSavedAndFailedPerKindAndEachKindsRows()
        ' Rent's group is missing in the source, so Rent fails; Enter on the summary's rows lists Account, then Account Group.
        Source1("Update Master1 Set ParentGrp=999 Where Name='Rent'")
        Import({1}, Open:={2, 3})
        Dim Dashes As New String("-"c, 211)
        Assert.Equal({"Master Name|Total Count|Imported|Failed", Dashes, "Account|11|10|1", "Account Group|7|7|0", "Purc. Type|1|1|0",
                      "Sale Type|1|1|0", "Sales Man|1|1|0", "Transport|1|1|0", Dashes}, Lists(0))
        Assert.Equal({"Account|Status", Dashes, "Rent|Account Group Not Found", "Alpha Traders|Saved", "Beta Supplies|Saved", "Cash|Saved", "CGST|Saved",
                      "Freight Charges|Saved", "IGST|Saved", "Purchase|Saved", "Sales|Saved", "SGST|Saved", "State Bank|Saved", Dashes}, Lists(1))
        Assert.Equal(10, Lists(2).Length)
        Assert.Equal({"Account Group|Status", Dashes, "Bank Accounts|Saved"}, Lists(2).Take(3))
        Assert.Equal({True, True}, Enabled)   ' the summary is enabled again after each detail list
    End Sub

    ''' <summary>The voucher summary (P_Type 2) and a voucher type's list, from the rows FrmImportVouchers.SaveLog writes.</summary>
    <Fact>
    Public Sub ListsSavedAndFailedPerVoucherTypeAndItsVouchers()
        FormID = "VTEST"
        Using V As New FrmImportVouchers
            Dim Log As MethodInfo = GetType(FrmImportVouchers).GetMethod("SaveLog", BindingFlags.NonPublic Or BindingFlags.Instance)
            Log.Invoke(V, {"Voucher", "Date", "Vchno", "Status"})
            Log.Invoke(V, {"Sales", #5/10/2024#, "1", "Voucher Save Successfully !"})
            Log.Invoke(V, {"Sales", #5/11/2024#, "2", "Party Not Found"})
            Log.Invoke(V, {"Receipt", #6/1/2024#, "R-1", "Voucher Save Successfully !"})
        End Using
        Using E As New FrmErrorList With {.P_Type = 2}
            Answering(Sub() E.ShowDialog(), Listing({3}))
        End Using
        Dim Dashes As New String("-"c, 211)
        Assert.Equal({"Voucher|Total Count|Imported|Failed", Dashes, "Receipt|1|1|0", "Sales|2|1|1", Dashes}, Lists(0))
        Assert.Equal({"Date  (Sales)|VchNo|Status", Dashes, "11-05-2024|2|Party Not Found", "10-05-2024|1|Voucher Save Successfully !", Dashes}, Lists(1))
    End Sub
End Class
