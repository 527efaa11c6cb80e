' Lets the user pick a source Busy company and a target Dollar company, then opens either the
' masters or the vouchers import dialog on live connections to both. On load, it reads each
' program's connection settings from DollarCompConfig and restores any earlier selection kept in
' Busy_Comp_Dets and Dollar_Comp_Dets. The two select buttons pass those settings to
' FrmLoadCompany and record a successful pick back into the shared login objects. CmdSave_Click
' checks that both companies are chosen, opens both connections, and brackets the import dialog
' with a clean-up of DollarTBSummary rows under a random form ID.
Namespace BusyToDollar
Public Class FrmImportOption
    ''' <summary>
    ''' The caller sets this before showing the form. Load uses it only for the title and the notes
    ''' label. CmdSave_Click sends 1 to FrmImportMasters and passes any other value on to
    ''' FrmImportVouchers.
    ''' </summary>
    Public P_ImportType As Integer : ' 1=MASTER 2= VOUCHER 3=VOC+MASTER

    ''' <summary>
    ''' These untyped fields hold the Busy settings from the DollarCompConfig row with SoftwareID 1.
    ''' The Dollar fields below come from the row with SoftwareID 2. Columns C1, C2, C3, C4, C7 and
    ''' C8 map in that order to data folder, server, user, password, financial year and program
    ''' path.
    ''' </summary>
    Dim DbType
    Dim ExePath
    Dim FinYr
    Dim DataDir
    Dim ServerName
    Dim Username
    Dim Password
    Dim DollarDbType
    Dim DollarExePath
    Dim DollarFinYr
    Dim DollarDataDir
    Dim DollarServerName
    Dim DollarUsername
    Dim DollarPassword

    ''' <summary>
    ''' YesNoID is a shared value that FrmAskYesNo leaves behind, and 1 is the only answer that
    ''' closes the form.
    ''' </summary>
    Private Sub FrmImportOption_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrmAskYesNo.Caption = "Quit"
            FrmAskYesNo.MSG = "Do you want to quit ?"
            FrmAskYesNo.ShowDialog()
            If YesNoID = 1 Then Me.Close() : Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Because of On Error Resume Next, a missing config row or field leaves the matching variable
    ''' unset instead of stopping the load.
    ''' </summary>
    Private Sub FrmCompanySettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        On Error Resume Next

        TopPicture.Width = Me.Width
        lblCompCode.Text = "No Company Selected"
        lblCompName.Text = ""
        lblCompCode1.Text = "No Company Selected"
        lblCompName1.Text = ""
        If P_ImportType = 1 Then
            lblTitle.Text = "Import Masters From Busy"
        ElseIf P_ImportType = 2 Then
            lblTitle.Text = "Import Vouchers From Busy"
        ElseIf P_ImportType = 3 Then
            lblTitle.Text = "Import Vouchers With Masters From Busy"
            lblNotes.Visible = True
        End If

        Dim RsTemp As ADODB.Recordset
        RsTemp = New ADODB.Recordset
        RsTemp.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' A client-side cursor is used, and the recordset is closed before it is reopened for
        ' SoftwareID 2, since an open recordset cannot be opened again.
        RsTemp.Open("Select * From DollarCompConfig Where SoftwareID=" & 1, MyAtConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        DbType = RsTemp.Fields("DbType").Value
        DataDir = RsTemp.Fields("C1").Value
        ServerName = RsTemp.Fields("C2").Value
        Username = RsTemp.Fields("C3").Value
        Password = RsTemp.Fields("C4").Value
        FinYr = RsTemp.Fields("C7").Value
        ExePath = RsTemp.Fields("C8").Value
        If RsTemp.State = 1 Then RsTemp.Close()
        RsTemp.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RsTemp.Open("Select * From DollarCompConfig Where SoftwareID=" & 2, MyAtConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        DollarDbType = RsTemp.Fields("DbType").Value
        DollarDataDir = RsTemp.Fields("C1").Value
        DollarServerName = RsTemp.Fields("C2").Value
        DollarUsername = RsTemp.Fields("C3").Value
        DollarPassword = RsTemp.Fields("C4").Value
        DollarFinYr = RsTemp.Fields("C7").Value
        DollarExePath = RsTemp.Fields("C8").Value
        If RsTemp.State = 1 Then RsTemp.Close()

        ' Restores an earlier selection, so reopening the form keeps the companies already chosen.
        If Busy_Comp_Dets.IsLogin = True Then
            BusyConn_ConnectionString = Busy_Comp_Dets.MainConnectionString
            ' The Dollar block below also sets DollarDBConn_ConnectionString and runs second, so
            ' when both are logged in the Dollar value is the one kept.
            DollarDBConn_ConnectionString = Busy_Comp_Dets.DbConnectionString
            lblCompCode.Text = Busy_Comp_Dets.LoginCompanyCode
            lblCompName.Text = Busy_Comp_Dets.LoginCompanyName
            BusyUserName = Busy_Comp_Dets.LoginUserName
        End If
        If Dollar_Comp_Dets.IsLogin = True Then
            DollarConn_ConnectionString = Dollar_Comp_Dets.MainConnectionString
            DollarDBConn_ConnectionString = Dollar_Comp_Dets.DbConnectionString
            ' A saved Dollar login's financial year overrides the value read from the config row.
            DollarFinYr = Dollar_Comp_Dets.FinYr
            lblCompCode1.Text = Dollar_Comp_Dets.LoginCompanyCode
            lblCompName1.Text = Dollar_Comp_Dets.LoginCompanyName
            DollarUsername = Dollar_Comp_Dets.LoginUserName
        End If
    End Sub

    Private Sub CmdSelect_Click(sender As Object, e As EventArgs) Handles CmdSelect.Click
        On Error Resume Next
        ' These shared Software values are set before the dialog opens so FrmLoadCompany sees the
        ' Busy settings. CmdSelect2_Click sets the Dollar ones instead.
        SoftwareID = 1
        SoftwarePassword = "BUSY_DB_PASSWORD"
        SoftwareDbExt = "BDS"
        SoftwareCompanyInfo = "Company"
        FrmLoadCompany.DbType = DbType
        SoftwareAppPath = ExePath
        FrmLoadCompany.FinYr = FinYr
        FrmLoadCompany.DataDirectory = DataDir
        FrmLoadCompany.SQlServerName = ServerName
        FrmLoadCompany.SQLServerUser = Username
        FrmLoadCompany.SQLServerPWD = Password
        ' IsSaved is reset first so that a dialog closed without choosing cannot be read as an
        ' earlier success.
        FrmLoadCompany.IsSaved = False
        FrmLoadCompany.ShowDialog(Me)
        If FrmLoadCompany.IsSaved = True Then
            lblCompCode.Text = FrmLoadCompany.RetCompanyCode
            lblCompName.Text = FrmLoadCompany.RetCompanyName
            Busy_Comp_Dets.DbType = DbType
            Busy_Comp_Dets.IsLogin = True
            ' Stores whatever BusyConn_ConnectionString holds once the dialog has returned.
            Busy_Comp_Dets.MainConnectionString = BusyConn_ConnectionString
            Busy_Comp_Dets.FinYr = FinYr
            Busy_Comp_Dets.LoginCompanyCode = lblCompCode.Text
            Busy_Comp_Dets.LoginCompanyName = lblCompName.Text
            Busy_Comp_Dets.LoginUserName = BusyUserName
            CmdSelect2.Focus()
        End If
    End Sub

    Private Sub CmdQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdQuit.Click
        ' Closed before disposed: Mono enables again the forms a dialog disabled only when it closes.
        Me.Close() : Me.Dispose()
    End Sub

    ''' <summary>
    ''' Mirrors CmdSelect_Click for the Dollar side, and also records the separate DB connection
    ''' string.
    ''' </summary>
    Private Sub CmdSelect2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSelect2.Click
        On Error Resume Next
        SoftwareID = 2
        SoftwarePassword = "DOLLAR_DB_PASSWORD"
        SoftwareDbExt = "DDS"
        SoftwareCompanyInfo = "CompanyInfo"
        FrmLoadCompany.DbType = DollarDbType
        SoftwareAppPath = DollarExePath
        FrmLoadCompany.FinYr = DollarFinYr
        FrmLoadCompany.DataDirectory = DollarDataDir
        FrmLoadCompany.SQlServerName = DollarServerName
        FrmLoadCompany.SQLServerUser = DollarUsername
        FrmLoadCompany.SQLServerPWD = DollarPassword
        FrmLoadCompany.IsSaved = False
        FrmLoadCompany.ShowDialog(Me)
        If FrmLoadCompany.IsSaved = True Then
            lblCompCode1.Text = FrmLoadCompany.RetCompanyCode
            lblCompName1.Text = FrmLoadCompany.RetCompanyName
            Dollar_Comp_Dets.IsLogin = True
            Dollar_Comp_Dets.MainConnectionString = DollarConn_ConnectionString
            Dollar_Comp_Dets.DbConnectionString = DollarDBConn_ConnectionString
            Dollar_Comp_Dets.FinYr = DollarFinYr
            Dollar_Comp_Dets.DbType = DollarDbType
            Dollar_Comp_Dets.LoginCompanyCode = lblCompCode1.Text
            Dollar_Comp_Dets.LoginCompanyName = lblCompName1.Text
            Dollar_Comp_Dets.LoginUserName = DollarUsername
            CmdSave.Focus()
        End If
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        On Error Resume Next

        ' If the folder already exists, MkDir raises an error, and On Error Resume Next skips past
        ' it.
        MkDir(My.Application.Info.DirectoryPath & "\Import Log File")
        ErrorLogFileName = My.Application.Info.DirectoryPath & "\Import Log File\" & Format(Now, "dd_MM_yyyy     hh_mm_ss") & ".txt"
        DierectTranssfer = False
        Dim fso
        fso = CreateObject("scripting.filesystemobject")
        ' When the C drive serial number, written in hex, equals this fixed value, fixed company
        ' codes, year and file paths replace the user's selections, and the check for chosen
        ' companies is skipped.
        If Hex(fso.GetDrive("c").SerialNumber) = "E28F0A05" Then
            Dollar_Comp_Dets.DbType = 1
            Busy_Comp_Dets.DbType = 1
            DierectTranssfer = True
            BusyCompanyCode = "COMP0013Busy"
            DollarCompanyCode = "COMP0501"
            DollarFinYr = "2023"
            Busy_Comp_Dets.FinYrStartDate = "01-Apr-2023"
            GSTMasterType = 1
            BusyConn_ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;" & "Data Source=D:\BusyWin\Busy21\" & BusyCompanyCode & "\db1" & DollarFinYr & ".bds;" & "Jet OLEDB:Database Password=BUSY_DB_PASSWORD;"
            DollarUsername = "demo"
            DollarDBConn_ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;" & "Data Source=E:\DollarERP\Data\" & DollarCompanyCode & "\db.dds;" & "Jet OLEDB:Database Password=DOLLAR_DB_PASSWORD;"
            DollarConn_ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;" & "Data Source=E:\DollarERP\Data\" & DollarCompanyCode & "\db" & DollarFinYr & ".dds;" & "Jet OLEDB:Database Password=DOLLAR_DB_PASSWORD;"
        Else
            ' "No Company Selected" is the placeholder Load puts in the labels, so matching it
            ' means no company was picked on that side.
            If lblCompCode.Text = "No Company Selected" Then
                MsgBox("Please Select A Valid Busy Company For Data Import !", vbCritical, "")
                CmdSelect.Focus()
                Exit Sub
            ElseIf lblCompCode1.Text = "No Company Selected" Then
                MsgBox("Please Select A Valid Dollar Company For Data Import !", vbCritical, "")
                CmdSelect2.Focus()
                Exit Sub
            End If
        End If

        If BusyConn.State = 1 Then BusyConn.Close()
        BusyConn = New ADODB.Connection
        BusyConn.Open(BusyConn_ConnectionString)
        ' State 0 means Open failed. Since errors are resumed, Err.Description still holds the
        ' reason.
        If BusyConn.State = 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Unable to open busy company")
            Exit Sub
        End If

        If DollarConn.State = 1 Then DollarConn.Close()
        DollarConn = New ADODB.Connection
        DollarConn.Open(DollarConn_ConnectionString)
        If DollarConn.State = 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Unable to open Dollar company")
            Exit Sub
        End If

        ' The random ID keys this run's rows in DollarTBSummary. Deleting them both before and
        ' after the import dialog means each run starts and ends with none under that ID.
        FormID = FormUniqueID()
        MyAtConn.Execute("Delete From DollarTBSummary Where   FormID='" & FormID & "'  ")

        BusyCompanyCode = lblCompCode.Text
        BusyCompanyName = lblCompName.Text
        DollarCompanyCode = lblCompCode1.Text
        DollarCompanyName = lblCompName1.Text
        ' ShowDialog blocks here, so the clean-up and the closing of the connections below run
        ' only after the import form closes.
        If P_ImportType = 1 Then
            FrmImportMasters.ShowDialog(Me)
        Else
            FrmImportVouchers.P_ImportType = P_ImportType
            FrmImportVouchers.ShowDialog(Me)
        End If

        MyAtConn.Execute("Delete From DollarTBSummary Where   FormID='" & FormID & "'  ")
        BusyConn.Close()
        DollarConn.Close()
    End Sub
    ''' <summary>
    ''' Builds five random capital letters. Random.Next excludes its upper bound, so each character
    ''' code falls between 65 and 89, which gives A to Y. For example, the draws 66, 67, 65, 89, 70
    ''' produce "BCAYF".
    ''' </summary>
    Function FormUniqueID() As String

        Dim RetVal As String
        Dim RandomClass As New Random
        Dim I As Integer
        RetVal = ""
        For I = 1 To 5
            RetVal = RetVal + ChrW(RandomClass.Next(65, 90))
        Next
        FormUniqueID = RetVal

    End Function
    ''' <summary>
    ''' A one-shot timer: it turns itself off on the first tick and then moves focus to the Busy
    ''' select button.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        CmdSelect.Focus()

    End Sub


End Class
End Namespace
