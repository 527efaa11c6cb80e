' Lists the company databases that can be opened and passes the chosen one to FrmLogin. When
' DbType is 1 it scans the subfolders of DataDirectory for Jet database files; for any other value
' it scans the databases on SQL Server. SoftwareID 1 or 2 picks which name prefix and company
' table count as a match. The load handler only prepares the lists, and Timer1_Tick runs the scan
' into ListView1 after the form is shown. On a successful login the shared Ret fields and IsSaved
' carry the result back to the caller after the form is disposed.
Imports System.IO
Imports ADODB

Namespace BusyToDollar
Public Class FrmLoadCompany


    ''' <summary>
    ''' 1 selects the data directory scan; any other value selects SQL Server.
    ''' </summary>
    Public DbType As Integer
    Public DataDirectory
    Public SQlServerName
    Public SQLServerUser
    Public SQLServerPWD
    Public FinYr
    ''' <summary>
    ''' Shared, so the caller can still read these after this instance is closed and disposed; they
    ''' are set only after FrmLogin reports a save.
    ''' </summary>
    Public Shared RetCompanyName As String
    Public Shared RetCompanyCode As String
    Public Shared IsSaved As Boolean


    Private Sub FrmLoadCompany_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' While the progress bar is visible a scan is still running, so Escape is ignored.
            ' Otherwise quitting needs a YesNoID of 1 from the confirmation dialog.
            If e.KeyCode = Keys.Escape Then
                If ProgressBar1.Visible = True Then Exit Sub
                FrmAskYesNo.Caption = "Quit"
                FrmAskYesNo.MSG = "Do you want to quit ?"
                FrmAskYesNo.ShowDialog()
                If YesNoID = 1 Then CmdQuit.PerformClick()
            End If
        End If

        ' F2 works the same as the Select button.
        If e.KeyCode = Keys.F2 Then CmdSelect_Click(sender, e)
    End Sub

    Private Sub FrmLoadCompany_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TopPicture.Width = Me.Width
        If SoftwareID = 1 Then lblTitle.Text = "Select Busy Company" Else lblTitle.Text = "Select Dollar Company"
        If DbType = 1 Then
            lbldir.Text = "Data Directory : " & DataDirectory
        Else
            lbldir.Text = "Server Name : " & SQlServerName
        End If

        ' ListView2 stays on screen as an empty placeholder while ListView1 stays hidden until
        ' Timer1_Tick has filled it.
        ListView1.Visible = False
        ListView2.Visible = True
        ListView2.Items.Clear()
        ListView2.Columns.Clear()
        ListView2.Refresh()
        ListView2.Columns.Add("Company Name", 400, HorizontalAlignment.Left)
        ListView2.Columns.Add("Company Code", 200, HorizontalAlignment.Left)
        ListView2.CheckBoxes = False
        ListView2.View = View.Details
        ListView2.GridLines = True
        ListView2.FullRowSelect = True

        ListView1.Items.Clear()
        ListView1.Columns.Clear()
        ListView1.Refresh()
        ListView1.Columns.Add("Company Name", 400, HorizontalAlignment.Left)
        ListView1.Columns.Add("Company Code", 200, HorizontalAlignment.Left)
        ListView1.CheckBoxes = False
        ListView1.View = View.Details
        ListView1.GridLines = True
        ListView1.FullRowSelect = True

        ListView1.Focus()
    End Sub


    Private Sub CmdQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdQuit.Click
        ' Closed before disposed: Mono enables again the forms a dialog disabled only when it closes.
        Me.Close() : Me.Dispose()
    End Sub

    ''' <summary>
    ''' The handler disables its own timer first, so the scan runs only once. If no company is
    ''' found, Items(0) raises an error that On Error Resume Next passes over.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        Timer1.Enabled = False
        CmdSelect.Visible = False
        CmdQuit.Visible = False
        ProgressBar1.Visible = True
        Me.Cursor = Cursors.WaitCursor
        PictureBox1.Enabled = False
        ' DoEvents lets the hidden buttons and the progress bar repaint before the blocking scan
        ' begins.
        Application.DoEvents()
        If DbType = 1 Then
            Call LoadAccessCompany()
        Else
            Call LoadSQlCompany()
        End If
        Me.Cursor = Cursors.Default
        PictureBox1.Enabled = True
        Application.DoEvents()
        If ListView1.Items.Count = 0 Then MsgBox("No Company Found", MsgBoxStyle.Critical, "")
        ListView1.Visible = True
        ListView2.Visible = False
        CmdQuit.Visible = True
        CmdSelect.Visible = True
        ProgressBar1.Visible = False
        ListView1.Select()
        ListView1.Items(0).Selected = True
        ListView1.Focus()
    End Sub
    ''' <summary>
    ''' Connects to master and reads sysdatabases. It keeps only names with the right prefix that
    ''' end in "db", then opens each kept database to read its company name.
    ''' </summary>
    Private Sub LoadSQlCompany()
        On Error Resume Next
        Dim CN As ADODB.Connection
        Dim RS As ADODB.Recordset
        Dim SQL As String
        Dim CompanyCode As Object
        Dim CompanyName As Object
        CN = New ADODB.Connection
        RS = New ADODB.Recordset
        CN.Open("Provider = SQLOLEDB.1;Data Source=" & SQlServerName & ";" & "Initial Catalog=master;" & "User ID=" & SQLServerUser & ";" & "Password=" & SQLServerPWD & ";")
        SQL = "select * from Sysdatabases  "
        ' A client-side cursor is needed for RecordCount to hold the real row count, which the
        ' empty check and the progress bar both use.
        RS.CursorLocation = CursorLocationEnum.adUseClient
        RS.Open(SQL, CN, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
        If RS.RecordCount = 0 Then
            CN.Close()
            Exit Sub
        End If
        Dim Count As Integer = 1
        Do While RS.EOF = False

            ' Gives a percentage of the rows read so far; for example, the 3rd of 12 rows gives 3
            ' / 12 * 100 = 25.
            ProgressBar1.Value = Count / RS.RecordCount * 100
            Application.DoEvents()
            CompanyName = ""
            CompanyCode = ""
            ' The prefix is compared in upper case: 8 characters for SoftwareID 1 and 10 for
            ' SoftwareID 2. The "db" suffix test below is case-sensitive.
            If (UCase(Strings.Left(RS.Fields("Name").Value, 8)) = "BUSYCOMP" And SoftwareID = 1) Or (UCase(Strings.Left(RS.Fields("Name").Value, 10)) = "DOLLARCOMP" And SoftwareID = 2) Then
                If Strings.Right(RS.Fields("Name").Value, 2) = "db" Then
                    If SoftwareID = 1 Then
                        If IsBusySQlCompany(RS.Fields("Name").Value, CompanyName, CompanyCode) Then
                            Dim ss(4) As String 'See to it that this array has more elements than the # of subitems
                            ss(0) = CompanyName
                            ss(1) = CompanyCode
                            Dim Title As New ListViewItem(ss)
                            Title.Tag = ss(0) & ";" & ss(1)
                            ListView1.Items.Add(Title)
                        End If
                    End If
                    If SoftwareID = 2 Then
                        If IsDollarSQlCompany(RS.Fields("Name").Value, CompanyName, CompanyCode) Then
                            Dim ss(4) As String
                            ss(0) = CompanyName
                            ss(1) = CompanyCode
                            Dim Title As New ListViewItem(ss) : Title.Tag = ss(0) & ";" & ss(1)
                            ListView1.Items.Add(Title)
                        End If
                    End If
                End If
            End If
            RS.MoveNext()
            Count = Count + 1
        Loop
        CN.Close()
    End Sub
    ''' <summary>
    ''' Returns False when the Name field cannot be read, because On Error Resume Next then leaves
    ''' CompanyName as "". Only the first row of Company is used.
    ''' </summary>
    Private Function IsBusySQlCompany(ByVal SQlInstance, ByRef CompanyName, ByRef CompanyCode) As Boolean
        On Error Resume Next
        Dim CN As ADODB.Connection
        Dim RS As ADODB.Recordset
        CompanyName = ""
        CompanyCode = SQlInstance
        CN = New ADODB.Connection
        RS = New ADODB.Recordset
        CN.Open("Provider = SQLOLEDB.1;Data Source=" & SQlServerName & ";" & "Initial Catalog= " & SQlInstance & ";" & "User ID=" & SQLServerUser & ";" & "Password=" & SQLServerPWD & ";")

        RS.Open("Select Name From Company ", CN, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
        CompanyName = RS.Fields("Name").Value
        RS.Close()
        CN.Close()
        ' For example, "BusyComp0001_db" (15 chars) loses its last 3 to give "BusyComp0001", then
        ' keeps all but the first 4 to give "Comp0001".
        CompanyCode = Strings.Left(CompanyCode, Len(CompanyCode) - 3)
        CompanyCode = Strings.Right(CompanyCode, Len(CompanyCode) - 4)
        If CompanyName = "" Then Return False Else Return True
    End Function
    ''' <summary>
    ''' Works like IsBusySQlCompany but reads CompanyInfo, and it strips a 6-character prefix, so
    ''' "DollarComp0001_db" becomes "Comp0001".
    ''' </summary>
    Private Function IsDollarSQlCompany(ByVal SQlInstance, ByRef CompanyName, ByRef CompanyCode) As Boolean
        On Error Resume Next
        Dim CN As ADODB.Connection
        Dim RS As ADODB.Recordset
        CompanyName = ""
        CompanyCode = SQlInstance
        CN = New ADODB.Connection
        RS = New ADODB.Recordset
        CN.Open("Provider = SQLOLEDB.1;Data Source=" & SQlServerName & ";" & "Initial Catalog= " & SQlInstance & ";" & "User ID=" & SQLServerUser & ";" & "Password=" & SQLServerPWD & ";")

        RS.Open("Select Name From CompanyInfo  ", CN, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
        CompanyName = RS.Fields("Name").Value
        RS.Close()
        CN.Close()
        CompanyCode = Strings.Left(CompanyCode, Len(CompanyCode) - 3)
        CompanyCode = Strings.Right(CompanyCode, Len(CompanyCode) - 6)
        If CompanyName = "" Then Return False Else Return True
    End Function
    ''' <summary>
    ''' Both SoftwareID values use this same folder scan; the globals used by IsDollarCompany decide
    ''' which file and table are read.
    ''' </summary>
    Private Sub LoadAccessCompany()
        On Error Resume Next
        Dim CompanyCode
        Dim CompanyName
        Dir1.DataSource = My.Computer.FileSystem.GetDirectories(DataDirectory.ToString)
        Dim j As Integer = 1
        ' The loop counts from 1 so the progress value reaches 100 on the last folder; the items
        ' themselves are indexed from zero with i - 1.
        For i As Integer = j To Dir1.Items.Count
            ProgressBar1.Value = i / Dir1.Items.Count * 100
            Application.DoEvents()
            CompanyName = ""
            CompanyCode = ""

            If IsDollarCompany(Dir1.Items(i - 1), CompanyName, CompanyCode) Then
                Dim ss(4) As String 'See to it that this array has more elements than the # of subitems
                ss(0) = CompanyName
                ss(1) = CompanyCode
                Dim Title As New ListViewItem(ss) : Title.Tag = ss(0) & ";" & ss(1)
                ListView1.Items.Add(Title)
            End If
        Next
    End Sub
    ''' <summary>
    ''' The folder name itself is the company code and must start with "COMP" in any case. Any other
    ''' folder, or a database that fails to open, returns False because CompanyName stays "".
    ''' </summary>
    Private Function IsDollarCompany(ByVal P_Directory, ByRef CompanyName, ByRef CompanyCode) As Boolean
        On Error Resume Next
        CompanyName = "" : CompanyCode = ""
        Dim Pth As String
        Dim RSCompAcc As ADODB.Recordset
        Dim CnCompAcc As ADODB.Connection
        CompanyCode = Path.GetFileName(P_Directory)
        If Strings.Left(UCase(CompanyCode), 4) = "COMP" Then
            CnCompAcc = New ADODB.Connection : RSCompAcc = New ADODB.Recordset
            ' The database file is "db." plus SoftwareDbExt inside the company folder, opened with
            ' the Jet password SoftwarePassword.
            Pth = P_Directory & "\db." & SoftwareDbExt & ";Jet OLEDB:Database Password=" & SoftwarePassword & ";"
            CnCompAcc.Open("PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" & Pth)
            RSCompAcc.Open("Select Name From  " & SoftwareCompanyInfo, CnCompAcc, ADODB.CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
            CompanyName = RSCompAcc.Fields("Name").Value : RSCompAcc.Close() : CnCompAcc.Close()
        End If
        If CompanyName = "" Then Return False Else Return True
    End Function

    ''' <summary>
    ''' If nothing has focus, FocusedItem is Nothing and the read errors are skipped. LoginCName
    ''' then stays Nothing, which VB treats as equal to "", so the "No Company Selected" message is
    ''' shown.
    ''' </summary>
    Private Sub CmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSelect.Click
        On Error Resume Next
        Dim LoginCName, LoginCCode As String
        LoginCName = ListView1.Items(ListView1.FocusedItem.Index).SubItems(0).Text
        LoginCCode = ListView1.Items(ListView1.FocusedItem.Index).SubItems(1).Text
        If LoginCName = "" Then MsgBox("No Company Selected", MsgBoxStyle.Critical, "Invalid Company") : Exit Sub
        ' IsSaved is reset before the dialog so that a True value afterwards can only come from
        ' this login attempt.
        FrmLogin.IsSaved = False
        FrmLogin.FinYr = FinYr
        FrmLogin.DbType = DbType
        FrmLogin.DataDirectory = DataDirectory
        FrmLogin.SQlServerName = SQlServerName
        FrmLogin.SQLServerUser = SQLServerUser
        FrmLogin.SQLServerPWD = SQLServerPWD
        FrmLogin.LoginCompanyName = LoginCName
        FrmLogin.LoginCompanyCode = LoginCCode
        FrmLogin.ShowDialog(Me)
        ' A cancelled or failed login returns to the list with the form left open.
        If FrmLogin.IsSaved = False Then ListView1.Focus() : Exit Sub
        IsSaved = True
        RetCompanyName = LoginCName
        RetCompanyCode = LoginCCode
        Me.Close() : Me.Dispose()
    End Sub

    ''' <summary>
    ''' Double-click and Enter both lead to the same selection path as the Select button.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        CmdSelect_Click(sender, e)
    End Sub

    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
        If e.KeyCode = Keys.Enter Then CmdSelect_Click(sender, e)
    End Sub
End Class
End Namespace
