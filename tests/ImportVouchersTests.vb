Imports System.IO
Imports BusyToDollar
Imports Xunit

''' <summary>
''' Importing vouchers, vouchers with masters and the configuration mismatch list on the sample companies
''' (stubs/Sample): FrmImportOption signs in to both, its Import opens FrmImportVouchers, whose Import checks series
''' and configuration and saves through GALRAZO, as the program joins them.
''' </summary>
Public Class ImportVouchersTests
    ''' <summary>
    ''' Signs in to both sample companies and presses Import on FrmImportOption (ImportType 2 vouchers, 3 with
    ''' masters); Choose ticks types and dates on FrmImportVouchers before its Import. FrmAskYesNo is answered with
    ''' Yes when Agree, FrmConfigNotMatch's lines and the run's log rows (type | number | status, from DollarTBSummary
    ''' while FrmErrorList shows) are returned.
    ''' </summary>
    Private Shared Function Run(ByVal ImportType As Integer, ByVal Choose As Action(Of FrmImportVouchers), Optional ByVal Agree As Boolean = True) As List(Of String)
        Dim Seen As New List(Of String)
        Using Opt As New FrmImportOption With {.P_ImportType = ImportType}
            Opt.Show()
            SignInTests.Answering(Sub() Opt.CmdSelect.PerformClick(), SignInTests.SignIn(SampleData.SourceUser, SampleData.SourcePassword, New List(Of String)))
            SignInTests.Answering(Sub() Opt.CmdSelect2.PerformClick(), SignInTests.SignIn(SampleData.TargetUser, SampleData.TargetPassword, New List(Of String)))
            SignInTests.Answering(Sub() Opt.CmdSave.PerformClick(),
                Function(F As Form) As Action
                    Dim Vch = TryCast(F, FrmImportVouchers), Ask = TryCast(F, FrmAskYesNo), Cfg = TryCast(F, FrmConfigNotMatch), Log = TryCast(F, FrmErrorList)
                    If Vch IsNot Nothing AndAlso Vch.Visible Then Return Sub()
                                                                             Choose(Vch)
                                                                             Vch.CmdSave.PerformClick()
                                                                         End Sub
                    If Ask IsNot Nothing Then Return Sub() Call If(Agree, Ask.CmdYes, Ask.CmdNo).PerformClick()
                    If Cfg IsNot Nothing AndAlso Cfg.Visible Then Return Sub()
                                                                             Seen.AddRange(Cfg.ListBox1.Items.Cast(Of String)().Skip(2).Select(Function(s) System.Text.RegularExpressions.Regex.Replace(s, " +", " ").Trim()))
                                                                             Cfg.CmdQuit.PerformClick()
                                                                         End Sub
                    If Log IsNot Nothing AndAlso Log.Visible Then Return Sub()
                                                                             Dim Rs = MyAtConn.Execute("Select C1, C3, CStatus From DollarTBSummary Where RecType=2 And C1<>'Voucher' And FormID='" & FormID & "'")
                                                                             While Not Rs.EOF
                                                                                 Seen.Add(Rs.Fields(0).Value & " | " & Rs.Fields(1).Value & " | " & Rs.Fields(2).Value)
                                                                                 Rs.MoveNext()
                                                                             End While
                                                                             Log.CmdQuit.PerformClick()
                                                                         End Sub
                    Return Nothing
                End Function)
            Assert.True(Opt.Enabled)
        End Using
        Return Seen
    End Function

    ''' <summary>Rows of SQL on the target's year database, each row's fields joined by " | ".</summary>
    Private Shared Function Target(ByVal Sql As String) As List(Of String)
        Dim Cn As New ADODB.Connection, Rows As New List(Of String)
        Cn.Open(DollarConn_ConnectionString)
        Dim Rs = Cn.Execute(Sql)
        While Not Rs.EOF
            Rows.Add(String.Join(" | ", Enumerable.Range(0, Rs.Fields.Count).Select(Function(i) Trim(Rs.Fields(i).Value.ToString()))))
            Rs.MoveNext()
        End While
        Cn.Close()
        Return Rows
    End Function

    ''' <summary>The target's bill references of its vouchers (MasterOpening rows with the voucher's VchCode).</summary>
    Private Const BillRefs As String = "Select T.VchNo, M.Name, O.Method, O.Refno, O.Amount, O.DC From MasterOpening O, Master1 M, Tran1 T Where M.Code=O.MasterCode And T.VchCode=O.VchCode Order By T.Dated"

    ''' <summary>Only the ticked types dated within the range (both ends kept) land, with their amounts and signs.</summary>
    <Fact>
    Public Sub ImportsTheChosenTypesWithinTheDates()
        SignInTests.NewSample(False)
        Dim Log = Run(2, Sub(F)
                             F.CheckBoxAcc1.Checked = True : F.CheckBoxAcc3.Checked = True
                             F.txtStartDate.Text = "01-06-2024" : F.txtEndDate.Text = "30-06-2024"
                         End Sub)
        Assert.Equal({"Journal | J-1 | Voucher Save Successfully !", "Receipt | R-1 | Voucher Save Successfully !"}, Log)
        Assert.Equal({"R-1 | 14 | 1280", "J-1 | 16 | 5000"}, Target("Select VchNo, VchType, Amount From Tran1 Order By Dated"))
        ' Value1 above 0 in the source is a credit (V2, V3 positive), below 0 a debit (V1, V3 negative).
        Assert.Equal({"R-1 | Alpha Traders | 0 | 1280 | 1280", "R-1 | State Bank | 1280 | 0 | -1280", "J-1 | Rent | 5000 | 0 | -5000", "J-1 | Cash | 0 | 5000 | 5000"},
                     Target("Select T.VchNo, M.Name, T.V1, T.V2, T.V3 From Tran2 T, Master1 M Where M.Code=T.Mastercode1 Order By T.Dated, T.SrNo"))
        ' The receipt's bill reference (against the sale's bill 1, a credit) lands, Alpha Traders being under the party group 117.
        Assert.Equal({"R-1 | Alpha Traders | Adj. Ref. | 1 | -1280 | 2"}, Target(BillRefs))
    End Sub

    ''' <summary>Vouchers dated before the start or after the end stay out, on files and on the server alike.</summary>
    <Theory, InlineData(False), InlineData(True)>
    Public Sub TheDateRangeLeavesOutVouchersOutsideIt(ByVal Server As Boolean)
        SignInTests.NewSample(Server)
        Dim Log = Run(2, Sub(F)
                             F.CmdSelectAcc.Checked = True
                             F.txtStartDate.Text = "02-06-2024" : F.txtEndDate.Text = "29-06-2024"
                         End Sub)
        Assert.Equal({"Payment | PY-1 | Voucher Save Successfully !"}, Log)
        Assert.Equal({"PY-1"}, Target("Select VchNo From Tran1"))
    End Sub

    ''' <summary>Vouchers with masters creates the party, material centre, purchase type and item the purchase uses.</summary>
    <Fact>
    Public Sub CreatesTheMastersTheVouchersUse()
        SignInTests.NewSample(False)
        Dim Log = Run(3, Sub(F) F.CheckBoxInv2.Checked = True)
        Assert.Equal({"Purchase | P-1 | Voucher Save Successfully !"}, Log)
        Assert.Equal({"Beta Supplies | 2", "Widget | 6", "Main Store | 11", "GST Local Purchase | 14"},
                     Target("Select Name, MasterType From Master1 Where Name In ('Beta Supplies', 'Widget', 'Main Store', 'GST Local Purchase') And MasterType In (2, 6, 11, 14) Order By MasterType"))
        ' Twenty widgets at 80: 1600 before tax (V3), 1888 with it (V11), into stock (V1 positive).
        Assert.Equal({"P-1 | 1888 | Widget | Main Store | 20 | 1600 | 1888"},
                     Target("Select T1.VchNo, T1.Amount, I.Name, C.Name, T2.V1, T2.V3, T2.V11 From Tran1 T1, Tran2 T2, Master1 I, Master1 C Where T2.vchcode=T1.vchcode And I.Code=T2.Mastercode1 And C.Code=T2.Mastercode2"))
        ' The supplier's new bill B-77, a credit, under the party group 116.
        Assert.Equal({"P-1 | Beta Supplies | New Ref. | B-77 | -1888 | 2"}, Target(BillRefs))
    End Sub

    ''' <summary>An item whose group is missing is not created, so the purchase is logged, not saved against the master made last.</summary>
    <Fact>
    Public Sub AVoucherWhoseItemCannotBeCreatedIsLoggedNotSaved()
        Dim Dir As String = SignInTests.NewSample(False)
        Execute(Dir, True, "Update Master1 Set ParentGrp=999 Where Name='Widget'")
        Assert.Equal({"Purchase | P-1 | Item Master Not Found At SrNo 1 (Name : Widget)"}, Run(3, Sub(F) F.CheckBoxInv2.Checked = True))
        Assert.Empty(Target("Select VchNo From Tran1"))
    End Sub

    ''' <summary>Runs SQL on the source's year database or the target's (files in Dir).</summary>
    Private Shared Sub Execute(ByVal Dir As String, ByVal Source As Boolean, ByVal Sql As String)
        Dim Cn As New ADODB.Connection
        Cn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & If(Source, Path.Combine(Dir, "Busy", SampleData.CompanyCode, "db1" & SampleData.FinYear & ".bds"), Path.Combine(Dir, "Dollar", SampleData.CompanyCode, "db" & SampleData.FinYear & ".dds")))
        Cn.Execute(Sql)
        Cn.Close()
    End Sub

    ''' <summary>A freight of 100 on the purchase is posted to the bill sundry's purchase account (V10), not its sale account.</summary>
    <Fact>
    Public Sub APurchaseBillSundryPostsToItsPurchaseAccount()
        Dim Dir As String = SignInTests.NewSample(False)
        Execute(Dir, True, "INSERT INTO Tran2 (VchCode, RecType, SrNo, MasterCode1, Value3) VALUES (2, 3, 1, 901, 100)")
        Execute(Dir, True, "Update Tran1 Set VchAmtBaseCur=1988 Where VchCode=2")
        Execute(Dir, False, "INSERT INTO Master1 (Code, MasterType, Name, PrintName) VALUES (990, 2, 'Freight Outward', 'Freight Outward'), (991, 2, 'Freight Inward', 'Freight Inward')")
        Execute(Dir, False, "INSERT INTO Master1 (Code, MasterType, Name, PrintName, V5, V6, B2, B9, B14) VALUES (992, 9, 'Freight', 'Freight', 990, 991, True, True, True)")
        Assert.Equal({"Purchase | P-1 | Voucher Save Successfully !"}, Run(3, Sub(F) F.CheckBoxInv2.Checked = True))
        Assert.Equal({"P-1 | Freight | 100 | Freight Inward"},
                     Target("Select T.VchNo, B.Name, T.V3, A.Name From Tran2 T, Master1 B, Master1 A Where T.TranType=2 And B.Code=T.Mastercode1 And A.Code=T.V10"))
    End Sub

    ''' <summary>A settlement row (PosDet) lands with its cash and cheque parts, under the voucher's party with no party part.</summary>
    <Fact>
    Public Sub ASettlementKeepsItsPartsAndNoPartyPart()
        Dim Dir As String = SignInTests.NewSample(False)
        Execute(Dir, True, "INSERT INTO PosDet (VchCode, CashAccCode, ChequeAccCode, CashAmt, ChequeAmt) VALUES (2, 201, 202, 1000, 888)")
        Execute(Dir, False, "INSERT INTO Master1 (Code, MasterType, Name, PrintName) VALUES (990, 2, 'Cash', 'Cash'), (991, 2, 'State Bank', 'State Bank')")
        Assert.Equal({"Purchase | P-1 | Voucher Save Successfully !"}, Run(3, Sub(F) F.CheckBoxInv2.Checked = True))
        Assert.Equal({"Cash | State Bank | Beta Supplies | 1000 | 888 | 0"},
                     Target("Select C.Name, Q.Name, P.Name, S.CashAmt, S.ChequeAmt, S.PartyAmt From Settlement S, Master1 C, Master1 Q, Master1 P Where C.Code=S.CashAcc And Q.Code=S.ChequeAcc And P.Code=S.PartyAcc"))
    End Sub

    ''' <summary>Bill references without a narration (null in the source) land, on a receipt and on a purchase alike.</summary>
    <Fact>
    Public Sub BillReferencesWithoutANarrationAreImported()
        Dim Dir As String = SignInTests.NewSample(False)
        Execute(Dir, True, "Update Tran3 Set Narration=Null")
        Dim Log = Run(3, Sub(F)
                             F.CheckBoxAcc1.Checked = True : F.CheckBoxInv2.Checked = True
                         End Sub)
        Assert.Equal({"Purchase | P-1 | Voucher Save Successfully !", "Receipt | R-1 | Voucher Save Successfully !"}, Log.OrderBy(Function(s) s))
        Assert.Equal({"P-1 | Beta Supplies | New Ref. | B-77 | -1888 | 2", "R-1 | Alpha Traders | Adj. Ref. | 1 | -1280 | 2"}, Target(BillRefs))
    End Sub

    ''' <summary>The source's year 2025 keeps item-level material centres and the target does not: listed, nothing saved.</summary>
    <Fact>
    Public Sub ListsTheConfigurationMismatch()
        Dim Dir As String = SignInTests.NewSample(False)
        SampleData.Configure(Path.Combine(Dir, "BusyToDollar.mdb"), Path.Combine(Dir, "Busy"), Path.Combine(Dir, "Dollar"), "", SampleData.MismatchYear)
        Dim Log = Run(2, Sub(F) F.CmdSelectAll.Checked = True)
        Assert.Equal({"Item Level Material Centre ! True ! False"}, Log)
        Assert.Empty(Target("Select VchNo From Tran1"))
    End Sub

    ''' <summary>A series query that fails (the source has no Tran1) ends the check rather than looping: nothing is saved.</summary>
    <Fact>
    Public Sub AFailingSeriesQueryEndsTheRun()
        Dim Dir As String = SignInTests.NewSample(False)
        Execute(Dir, True, "DROP TABLE Tran1")
        Assert.Empty(Run(2, Sub(F) F.CheckBoxAcc1.Checked = True))
        Assert.Empty(Target("Select VchNo From Tran1"))
    End Sub

    ''' <summary>A source series with no series of that name and type in the target stops the whole import.</summary>
    <Fact>
    Public Sub ASeriesMissingInTheTargetIsListedAndNothingImported()
        Dim Dir As String = SignInTests.NewSample(False), Cn As New ADODB.Connection
        Cn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Dir, "Dollar", SampleData.CompanyCode, "db" & SampleData.FinYear & ".dds"))
        Cn.Execute("Delete From Master1 Where MasterType=21 And V1=14")
        Cn.Close()
        Dim Log = Run(2, Sub(F) F.CmdSelectAcc.Checked = True)
        Assert.Equal({"Receipt Series 'Main' Not Exist ! True ! False"}, Log)
        Assert.Empty(Target("Select VchNo From Tran1"))
    End Sub

    ''' <summary>A series the target numbers by itself is imported only when the user agrees to drop the source's numbers.</summary>
    <Theory, InlineData(True), InlineData(False)>
    Public Sub AnAutomaticallyNumberedSeriesIsImportedOnlyWhenTheUserAgrees(ByVal Agree As Boolean)
        Dim Dir As String = SignInTests.NewSample(False), Cn As New ADODB.Connection
        Cn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Dir, "Dollar", SampleData.CompanyCode, "db" & SampleData.FinYear & ".dds"))
        Cn.Execute("Update Master1 Set V3=0 Where MasterType=21 And V1=16")
        Cn.Close()
        Dim Log = Run(2, Sub(F) F.CheckBoxAcc3.Checked = True, Agree)
        Assert.Equal(If(Agree, {"Journal | J-1 | Voucher Save Successfully !"}, New String() {}), Log)
        Assert.Equal(If(Agree, 1, 0), Target("Select VchNo From Tran1 Where VchType=16").Count)
    End Sub

    ''' <summary>Vouchers without masters saves no voucher whose material centre, party or item the target lacks.</summary>
    <Fact>
    Public Sub AVoucherWhoseMasterIsMissingIsLoggedNotSaved()
        SignInTests.NewSample(False)
        Dim Log = Run(2, Sub(F) F.CheckBoxInv2.Checked = True)
        Assert.Equal({"Purchase | P-1 | Material Center Not Found  (Name : Main Store)"}, Log)
        Assert.Empty(Target("Select VchNo From Tran1"))
    End Sub

    ''' <summary>An incremental run takes only vouchers not imported since their last change (D1 differs from Stamp).</summary>
    <Fact>
    Public Sub AnIncrementalRunSkipsVouchersAlreadyImported()
        Dim Dir As String = SignInTests.NewSample(False)
        Assert.Equal(3, Run(2, Sub(F) F.CmdSelectAcc.Checked = True).Count)
        Dim Cn As New ADODB.Connection
        Cn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Dir, "Busy", SampleData.CompanyCode, "db1" & SampleData.FinYear & ".bds"))
        Cn.Execute("Update Tran1 Set Stamp=Stamp+1 Where VchNo='PY-1'")
        Cn.Close()
        Dim Log = Run(2, Sub(F)
                             F.CmdSelectAcc.Checked = True : F.RadioButton2.Checked = True
                         End Sub)
        Assert.Equal({"Payment | PY-1 | Voucher Save Successfully !"}, Log)
    End Sub
End Class
