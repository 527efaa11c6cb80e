Imports System.Data.OleDb
Imports System.IO

Namespace BusyToDollar
''' <summary>
''' Login dialog for a chosen company. It checks a user name and password against the chosen data
''' source, sets shared connection strings for the company and financial year, and reports success
''' through IsSaved before it closes.
''' </summary>
Public Class FrmLogin
    ''' <summary>
    ''' A value of 1 selects the file-based Jet paths. Any other value uses SQL Server built from
    ''' SQlServerName, SQLServerUser and SQLServerPWD.
    ''' </summary>
    Public DbType As Integer
    Public DataDirectory, SQlServerName, SQLServerUser, SQLServerPWD, FinYr As Object
    ''' <summary>
    ''' Shared, so it can still be read after the form is disposed. It is set True only when a login
    ''' succeeds.
    ''' </summary>
    Public Shared IsSaved As Boolean
    Public Shared LoginCompanyCode As Object
    Public Shared LoginCompanyName As String = ""
    ''' <summary>
    ''' Set by txtKeyDown just before it sends a Tab. The next txt_GotFocus then moves the caret to
    ''' the start of the box and clears the flag.
    ''' </summary>
    Private IsFocused As Boolean
    ''' <summary>
    ''' Filled by IsValidatedAccess or IsValidatedSQL on failure. CmdSelect_Click shows it only when
    ''' SoftwareID is 2.
    ''' </summary>
    Private LoginError As String
#Region "Form Events"
    ''' <summary>
    ''' Esc asks for confirmation through FrmAskYesNo and quits only when YesNoID comes back as 1.
    ''' F2 runs the same login as the Select button.
    ''' </summary>
    Private Sub FrmLogin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            If e.KeyCode = Keys.Escape Then
                FrmAskYesNo.Caption = "Quit"
                FrmAskYesNo.MSG = "Do you want to quit ?"
                FrmAskYesNo.ShowDialog()
                If YesNoID = 1 Then
                    CmdQuit_Click(sender, e)
                End If
            End If
        End If
        If e.KeyCode = Keys.F2 Then
            CmdSelect_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Handlers are added here, not declared with Handles. Both text boxes share one key handler
    ''' and one focus handler.
    ''' </summary>
    Private Sub FrmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TopPicture.Width = Me.Width
        lblTitle.Text = "(  " + LoginCompanyName + "  )"
        AddHandler txtUserName.KeyDown, AddressOf txtKeyDown
        AddHandler txtPassword.KeyDown, AddressOf txtKeyDown

        AddHandler txtUserName.GotFocus, AddressOf txt_GotFocus
        AddHandler txtPassword.GotFocus, AddressOf txt_GotFocus
    End Sub
#End Region

#Region "Buttons Click Event"
    Private Sub CmdQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdQuit.Click
        ' Closed before disposed: Mono enables again the forms a dialog disabled only when it closes.
        Me.Close() : Me.Dispose()
    End Sub

    ''' <summary>
    ''' On Error Resume Next is in force, so a runtime error skips its statement and the method goes
    ''' on. If SoftwareID is neither 1 nor 2, IsValidated stays False and the user name box just
    ''' regains focus with no message.
    ''' </summary>
    Private Sub CmdSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSelect.Click
        On Error Resume Next

        Dim IsValidated As Boolean
        If Trim(txtUserName.Text) = "" Then
            MsgBox("Enter a valid username", MsgBoxStyle.Critical, "Blank Field Data")
            txtUserName.Focus()
            Exit Sub
        End If
        If Trim(txtPassword.Text) = "" Then
            MsgBox("Enter a valid Password", MsgBoxStyle.Critical, "Blank Field Data")
            txtPassword.Focus()
            Exit Sub
        End If

        ' The controls are disabled and the wait cursor is set before the blocking check. DoEvents
        ' lets that state paint first, and the block after the check restores it.
        PictureBox1.Enabled = False
        CmdSelect.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        If SoftwareID = 1 Then
            IsValidated = IsBusyCompanyLogin()
        End If

        If SoftwareID = 2 Then
            If DbType = 1 Then
                IsValidated = IsValidatedAccess()
            Else
                IsValidated = IsValidatedSQL()
            End If
        End If

        PictureBox1.Enabled = True
        CmdSelect.Enabled = True
        Me.Cursor = Cursors.Default
        Application.DoEvents()

        If IsValidated = False Then
            ' The SoftwareID 1 path has already shown its own error box in IsBusyCompanyLogin, so
            ' only the SoftwareID 2 path shows LoginError here.
            If SoftwareID = 2 Then
                MsgBox(LoginError, MsgBoxStyle.Critical, "Invalid Data")
            End If

            txtUserName.Focus()
            Exit Sub
        Else
            IsSaved = True
            Me.Close() : Me.Dispose()
        End If
    End Sub
#End Region

   
    ''' <summary>
    ''' Opens the company database through the COM data manager, writes the config XML files, closes
    ''' the database, then sets BusyConn_ConnectionString. Any error jumps to err1, which shows the
    ''' message and closes the database if it is still open. The function then ends without a Return
    ''' and gives False.
    ''' </summary>
    Private Function IsBusyCompanyLogin() As Boolean
        On Error GoTo err1
        Dim objBusyCompany As Busy2110.CCompany
        Dim objBusyDataManager As Busy2110.CDataManager
        Dim g_CF_obj As Busy2110.CFixedInterface
        Dim g_OS_obj As Busy2110.COtherServices
        Dim BusyCompanyCode, uncode As String
        Dim IsDbOpen As Boolean

        objBusyDataManager = New Busy2110.CDataManager
        objBusyCompany = New Busy2110.CCompany
        g_OS_obj = New Busy2110.COtherServices
        g_CF_obj = New Busy2110.CFixedInterface


        objBusyDataManager = CreateObject("Busy2110.CDataManager")

        If DbType = 1 Then
            objBusyDataManager.OpenCompDataBase(SoftwareAppPath, DataDirectory, LoginCompanyCode, txtUserName.Text, txtPassword.Text, Int(FinYr))
        Else
            Dim SelectedServer As BusyDDC2110.udtServerInfo
            SelectedServer.ServerType = "MSSQL"
            SelectedServer.ServerName = SQlServerName
            SelectedServer.UserName = SQLServerUser
            SelectedServer.Password = SQLServerPWD

            objBusyDataManager.OpenCompCSDataBase(SoftwareAppPath, SelectedServer, LoginCompanyCode, txtUserName.Text, txtPassword.Text, Int(FinYr))
        End If
        ' IsDbOpen tracks whether err1 must call CloseCompDataBase. It is cleared just before the
        ' normal close so that call is not repeated.
        IsDbOpen = True
        BusyCompanyCode = ""
        uncode = ""
        objBusyCompany.Load(BusyCompanyCode, 0)
        ' CompCode is read after the open. Later it forms the SQL catalog name.
        uncode = objBusyDataManager.CompCode

        GenerateConfigFile(objBusyCompany, g_OS_obj, g_CF_obj)
        IsDbOpen = False
        objBusyDataManager.CloseCompDataBase()

        ' Example: with DbType 1, company code 0001 and FinYr 2023, the source is
        ' DataDirectory\0001\db12023.bds. With SQL, uncode ABC gives the catalog ABC_db12023.
        If DbType = 1 Then
            BusyConn_ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" & DataDirectory & "\" & LoginCompanyCode & "\db1" & FinYr & ".bds;Jet OLEDB:Database Password=<BUSY_DB_PASSWORD>;"
        Else
            BusyConn_ConnectionString = "Provider = SQLOLEDB.1;Data Source=" & SQlServerName & ";" & "Initial Catalog=" & uncode & "_db1" & FinYr & ";" & "User ID=" & SQLServerUser & ";" & "Password=" & SQLServerPWD & ";"
        End If

        Return True

err1:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Login Error")
        If IsDbOpen Then objBusyDataManager.CloseCompDataBase()

    End Function
    ''' <summary>
    ''' Errors are ignored throughout. MkDir fails quietly when the folder exists, and Kill fails
    ''' quietly when a file is missing.
    ''' </summary>
    Private Sub GenerateConfigFile(ByVal g_CC, ByVal g_OS, ByVal G_fi)
        On Error Resume Next
        MkDir(Path.GetDirectoryName(Application.ExecutablePath) & "\Comfig XML")
        Dim fpath As String = Path.GetDirectoryName(Application.ExecutablePath) & "\Comfig XML\BusyConfig.xml"
        Dim fpath2 As String = Path.GetDirectoryName(Application.ExecutablePath) & "\Comfig XML\BusyConfigSeries.xml"
        Kill(fpath)
        Kill(fpath2)
        ' Sets the shared GSTMasterType to 1 or 0 and FinYrStartDate from the loaded company
        ' before the XML is built.
        If g_CC.ApplicableGSTIndia = True Then
            GSTMasterType = 1
        Else
            GSTMasterType = 0
        End If
        Busy_Comp_Dets.FinYrStartDate = g_CC.curfy
        Dim ss As String = GenerateCompanyConfigXML(g_CC, g_OS)
        If ss = "" Then
            MsgBox("Unable to generate XML File ", MsgBoxStyle.Critical, "")
        End If

        Dim fs, Fs2 As StreamWriter
        ' A file still present here means Kill failed. It is then opened for append and closed
        ' without a write, so its old content stays.
        If Not File.Exists(fpath) Then
            fs = File.CreateText(fpath)
            fs.WriteLine(ss)
        Else
            MsgBox("Unable to replace " & fpath, MsgBoxStyle.Critical, "")
            fs = File.AppendText(fpath)
        End If
        fs.Close()
        Dim SS2 As String = ""
        SS2 = G_fi.GetVchConfigXML(251)
        If Not File.Exists(fpath2) Then
            Fs2 = File.CreateText(fpath2)
            Fs2.WriteLine(SS2)
        Else
            MsgBox("Unable to replace " & fpath2, MsgBoxStyle.Critical, "")
            Fs2 = File.AppendText(fpath2)
        End If
        Fs2.Close()
    End Sub
    ''' <summary>
    ''' Late-binds the ConfigXML.GetXML COM object and returns whatever its GetCompanyConfig gives.
    ''' Errors are ignored, so a failed create or call returns an empty string.
    ''' </summary>
    Private Function GenerateCompanyConfigXML(ByVal g_CC, ByVal g_OS)
        On Error Resume Next
        Dim config_obj
        config_obj = CreateObject("ConfigXML.GetXML")
        Dim ss As String
        ss = config_obj.GetCompanyConfig(g_CC, g_OS)
        GenerateCompanyConfigXML = ss
    End Function
    ''' <summary>
    ''' Enter and Down move forward with Tab and Up moves back with Shift+Tab, each setting
    ''' IsFocused first. Navigation and lock keys listed below do nothing. Any other key pressed
    ''' while the caret is at position 0 in a non-empty box clears it. For example, pressing Enter
    ''' in the user name box puts the caret at 0 in the password box, so the next letter typed
    ''' replaces the whole old password.
    ''' </summary>
    Private Sub txtKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyValue = Keys.Enter Then
            IsFocused = True
            SendKeys.Send("{TAB}")
        ElseIf e.KeyValue = Keys.Up Then
            IsFocused = True
            SendKeys.Send("+{TAB}")
        ElseIf e.KeyValue = Keys.Down Then
            IsFocused = True
            SendKeys.Send("{TAB}")
        ElseIf e.KeyValue = Keys.ShiftKey Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Menu Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Pause Then
            Exit Sub
        ElseIf e.KeyValue = Keys.CapsLock Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Right Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Home Then
            Exit Sub
        ElseIf e.KeyValue = Keys.LWin Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Insert Then
            Exit Sub
        ElseIf e.KeyValue = Keys.PageDown Then
            Exit Sub
        ElseIf e.KeyValue = Keys.PageUp Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Apps Then
            Exit Sub
        ElseIf e.KeyValue = Keys.RWin Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Scroll Then
            Exit Sub
        ElseIf e.KeyValue = Keys.CapsLock Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Left Then
            Exit Sub
        ElseIf e.KeyValue = Keys.NumLock Then
            Exit Sub
        ElseIf CType(sender, TextBox).SelectionStart = 0 And Not CType(sender, TextBox).Text.Length <= 0 Then
            CType(sender, TextBox).Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Runs after focus arrives. It moves the caret to 0 only when the focus change came from
    ''' txtKeyDown, which sets up the clear-on-type rule there.
    ''' </summary>
    Private Sub txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If IsFocused = True Then
            IsFocused = False
            CType(sender, TextBox).SelectionStart = 0
        End If
    End Sub

    ''' <summary>
    ''' Sets two shared Jet connection strings: one for the company file db.&lt;ext&gt; and one for
    ''' the year file db&lt;FinYr&gt;.&lt;ext&gt;. It then opens the company file to check the user
    ''' and the financial year. With Resume Next, a missing user row leaves UserName as Nothing.
    ''' Trim turns that into "", which never equals the non-blank name CmdSelect_Click requires, so
    ''' the result is the invalid-credentials message.
    ''' </summary>
    Public Function IsValidatedAccess() As Boolean
        On Error Resume Next

        Dim Count As Integer
        Dim conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim sConn_str As String
        Dim UserName, Password As Object


        sConn_str = DataDirectory & "\" & LoginCompanyCode & "\db." & SoftwareDbExt & ";Jet OLEDB:Database Password=" & SoftwarePassword & ";"
        DollarDBConn_ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" + sConn_str
        sConn_str = DataDirectory & "\" & LoginCompanyCode & "\db" & FinYr & "." & SoftwareDbExt & ";Jet OLEDB:Database Password=" & SoftwarePassword & ";"
        DollarConn_ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" + sConn_str

        conn.Open(DollarDBConn_ConnectionString)
        If Err.Number <> 0 Then
            LoginError = Err.Description
            Return False
        End If
        ' Single quotes in the typed name are doubled, so O'Neil is sent as O''Neil inside the
        ' literal.
        rs.Open("Select Name,Password From UserControl  Where Name='" & Replace(txtUserName.Text, "'", "''") & "' ", conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

        UserName = rs.Fields("Name").Value
        Password = DecryptPassword(rs.Fields("Password").Value)

        If rs.State = 1 Then rs.Close()
        ' A client-side cursor makes RecordCount give the real row count instead of -1.
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rs.Open("Select FYBegin From CompanyInfo Where Year(FYBegin)=" & FinYr & "  Order By FYBegin ", conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        Count = rs.RecordCount
        rs.Close()
        conn.Close()

        ' User name and password are both compared after Trim and LCase, so "Admin " matches
        ' "admin". The year check applies only after the credentials match.
        If LCase(Trim(UserName)) = LCase(Trim(txtUserName.Text)) And LCase(Trim(Password)) = LCase(Trim(txtPassword.Text)) Then
            If Count = 0 Then
                LoginError = "Fin. Year " & FinYr & " Not Exist In Selected Company"
                Return False
            End If
            DollarUserName = LCase(Trim(txtUserName.Text))
            Return True
        Else
            LoginError = "Please Enter valid username & Password"
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same checks as IsValidatedAccess against SQL Server catalogs. For company code 0001 and
    ''' FinYr 2023, it uses Dollar0001_db for the user and year checks and stores Dollar0001_db2023
    ''' as the year connection.
    ''' </summary>
    Public Function IsValidatedSQL() As Boolean
        On Error Resume Next
        Dim Count As Integer
        Dim conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim Temp As String
        Dim UserName, Password As String


        Temp = "Dollar" & LoginCompanyCode & "_db"

        DollarDBConn_ConnectionString = "Provider = SQLOLEDB.1;Data Source=" & SQlServerName & ";" & "Initial Catalog= " & Temp & ";" & "User ID=" & SQLServerUser & ";" & "Password=" & SQLServerPWD & ";"

        Temp = "Dollar" & LoginCompanyCode & "_db" & FinYr

        DollarConn_ConnectionString = "Provider = SQLOLEDB.1;Data Source=" & SQlServerName & ";" & "Initial Catalog= " & Temp & ";" & "User ID=" & SQLServerUser & ";" & "Password=" & SQLServerPWD & ";"

        conn.Open(DollarDBConn_ConnectionString)
        If Err.Number <> 0 Then
            LoginError = Err.Description
            Return False
        End If
        rs.Open("Select Name,Password From UserControl  Where Name='" & Replace(txtUserName.Text, "'", "''") & "' ", conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

        UserName = rs.Fields("Name").Value
        Password = DecryptPassword(rs.Fields("Password").Value)

        If rs.State = 1 Then rs.Close()
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rs.Open("Select FYBegin From CompanyInfo Where Year(FYBegin)=" & FinYr & "  Order By FYBegin ", conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        Count = rs.RecordCount
        rs.Close()
        conn.Close()

        If LCase(Trim(UserName)) = LCase(Trim(txtUserName.Text)) And LCase(Trim(Password)) = LCase(Trim(txtPassword.Text)) Then
            If Count = 0 Then
                LoginError = "Fin. Year " & FinYr & " Not Exist In Selected Company"
                Return False
            End If
            DollarUserName = LCase(Trim(txtUserName.Text))
            Return True
        Else
            LoginError = "Please Enter valid username & Password"
            Return False
        End If


    End Function
    ''' <summary>
    ''' Drops the last five characters, then subtracts 60 from each remaining character code. For
    ''' example, an 8-character value keeps 3 characters, and code 125 becomes code 65. Input
    ''' shorter than five characters raises an error in Mid, and ErrMsg returns the empty string set
    ''' at the start.
    ''' </summary>
    Public Function DecryptPassword(ByVal tmpString As String) As String
        On Error GoTo ErrMsg
        Dim CharNo As Object
        Dim RSP As Object
        Dim bb As Object
        Dim I As Integer
        Dim aa As Object

        DecryptPassword = ""
        aa = Microsoft.VisualBasic.Mid(tmpString, 1, Microsoft.VisualBasic.Len(tmpString) - 5)
        For I = 1 To Microsoft.VisualBasic.Len(aa)
            bb = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(aa, I), 1)
            DecryptPassword = DecryptPassword & Microsoft.VisualBasic.Chr(Microsoft.VisualBasic.Asc(bb) - 60)
        Next
        Exit Function
ErrMsg:
    End Function

    Private Sub txtUserName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserName.TextChanged

    End Sub
End Class
End Namespace
