Imports BusyToDollar
Imports Xunit

''' <summary>
''' The main window opens the tool's own database, and its import buttons open FrmImportOption.
''' </summary>
Public Class StartTests
    ''' <summary>
    ''' Show returns at once, unlike ShowDialog, so the test keeps running while the window stays
    ''' open; every caller closes the returned window itself.
    ''' </summary>
    Friend Shared Function ShowMain() As FrmMain
        Dim Main As New FrmMain
        Main.Show()
        Return Main
    End Function

    ' Clicks a button of the main window that opens a dialog; Act runs on the dialog once it is open and closes it.
    Friend Shared Sub ClickToDialog(Of T As Form)(ByVal Main As FrmMain, ByVal Button As Button, ByVal Act As Action(Of T))
        ' If the dialog opens modally, PerformClick does not return until it closes, so the dialog
        ' is looked for from this Windows Forms timer instead, whose ticks the dialog's own
        ' message loop still delivers.
        Dim Tm As New Timer With {.Interval = 200}
        AddHandler Tm.Tick, Sub()
                                Dim F = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                ' A tick that comes before the dialog is open returns without
                                ' stopping the timer, so the search repeats every 200 ms.
                                If F Is Nothing Then Return
                                ' Stopping before Act runs keeps later ticks from calling Act a
                                ' second time.
                                Tm.Stop()
                                Act(F)
                            End Sub
        Tm.Start()
        Button.PerformClick()
        Tm.Dispose()
    End Sub

    <Fact>
    Public Sub LoadMakesAndOpensANewSettingsDatabase()
        ' State 1 is ADO's open state; the connection left open by an earlier test is closed so
        ' the database file can be deleted.
        If MyAtConn IsNot Nothing AndAlso MyAtConn.State = 1 Then MyAtConn.Close()
        ' With no file beside the assembly, showing the main window has to create the database
        ' again.
        IO.File.Delete(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(FrmMain).Assembly.Location), "BusyToDollar.mdb"))
        Dim Main = ShowMain()
        Assert.Equal(1, MyAtConn.State)
        Dim Rs = MyAtConn.Execute("Select SoftwareID From DollarCompConfig Order By SoftwareID")
        Dim Ids As New List(Of Integer)
        While Not Rs.EOF
            Ids.Add(Rs.Fields(0).Value) : Rs.MoveNext()
        End While
        ' Order By makes the expected order fixed: exactly two config rows, SoftwareID 1 then 2.
        Assert.Equal({1, 2}, Ids)
        Assert.Equal(0, MyAtConn.Execute("Select Count(*) From DollarTBSummary").Fields(0).Value)
        Main.Close()
    End Sub

    <Theory>
    <InlineData("CmdMasters", "Import Masters From Busy")>
    <InlineData("CmdVouchers", "Import Vouchers From Busy")>
    <InlineData("CmdVouchersMasters", "Import Vouchers With Masters From Busy")>
    Public Sub ImportButtonsOpenTheImportOptionsWithTheirTitle(ByVal Name As String, ByVal Title As String)
        Dim Main = ShowMain(), Seen = ""
        ' Controls.Find searches nested containers, and (0) throws if no control has that name;
        ' CmdQuit closes the dialog so PerformClick returns.
        ClickToDialog(Of FrmImportOption)(Main, Main.Controls.Find(Name, True)(0), Sub(F)
                                                                                    Seen = F.lblTitle.Text
                                                                                    F.CmdQuit.PerformClick()
                                                                                End Sub)
        Main.Close()
        ' Seen is checked only after the main window is closed, so a failed assertion does not
        ' leave it open.
        Assert.Equal(Title, Seen)
    End Sub
End Class
