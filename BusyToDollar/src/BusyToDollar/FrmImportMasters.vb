Namespace BusyToDollar
Public Class FrmImportMasters
    ''' <summary>
    ''' The kinds of master offered, in import order: master type, the name SaveLog records them under, and
    ''' the type of their parent group for FrmSelectedMaster (0 = none).
    ''' </summary>
    Private ReadOnly Kinds(,) As Object = {{1, "Account Group", 0}, {2, "Account", 1}, {5, "Item Group", 0}, {8, "Item Unit", 0}, {6, "Item Master", 5}, {10, "MC Group", 0}, {11, "Material Centre", 10}, {9, "Bill Sundry", 0}, {25, "Tax Category", 0}, {13, "Sale Type", 0}, {14, "Purc. Type", 0}, {19, "Sales Man", 0}, {15, "Bill of Material", 0}}
    ''' <summary>
    ''' The codes FrmSelectedMaster narrowed each kind to, as a list for an In clause; "" imports every master
    ''' of the kind.
    ''' </summary>
    Private Selected(12) As String
    Dim M_Quit As Boolean
    Dim M_DirectQuit As Boolean

    Private Sub FrmImportMasters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TopPicture.Width = Me.Width
        lblCompName.Width = Me.Width
        lblCompName.Text = "Source Busy Company :  " & BusyCompanyCode & " (" & BusyCompanyName & ")" & _
                           "      ,  Target Dollar Company  : " & DollarCompanyCode & " (" & DollarCompanyName & ") "
        For i As Integer = 0 To Kinds.GetUpperBound(0)
            ListKinds.Items.Add(Kinds(i, 1))
            Selected(i) = ""
        Next
    End Sub

    ''' <summary>
    ''' Escape (or Quit) while masters are saved only raises M_Quit, which QuitProcess asks about before the
    ''' next master; otherwise the user confirms before the form is disposed.
    ''' </summary>
    Private Sub FrmImportMasters_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then CmdQuit_Click(sender, e)
    End Sub

    Private Sub CmdQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdQuit.Click
        If ProgressBar1.Visible Then M_Quit = True : Exit Sub
        FrmAskYesNo.Caption = "Quit"
        FrmAskYesNo.MSG = "Do you want to quit ?"
        FrmAskYesNo.ShowDialog()
        If YesNoID = 1 Then Me.Close() : Me.Dispose()
    End Sub

    ''' <summary>
    ''' False unless Escape raised M_Quit; once the user confirms, every later call is True without asking.
    ''' </summary>
    Private Function QuitProcess() As Boolean
        If M_Quit = False Or M_DirectQuit Then Return M_DirectQuit
        FrmAskYesNo.Caption = "Quit"
        FrmAskYesNo.MSG = "Do you want to quit ?"
        FrmAskYesNo.ShowDialog()
        M_DirectQuit = (YesNoID = 1)
        M_Quit = M_DirectQuit
        Return M_DirectQuit
    End Function

    ''' <summary>
    ''' Narrows the highlighted kind to the masters ticked in FrmSelectedMaster; ticking none (or quitting)
    ''' keeps the whole kind.
    ''' </summary>
    Private Sub CmdSelectMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSelectMaster.Click
        Dim i As Integer = ListKinds.SelectedIndex
        If i < 0 Then MsgBox("Please Select A Master Type !", MsgBoxStyle.Critical, "") : Exit Sub
        SelectedMasterCodes = ""
        FrmSelectedMaster.MasterType = Kinds(i, 0)
        FrmSelectedMaster.ParentMasterType = Kinds(i, 2)
        FrmSelectedMaster.Mastername = Kinds(i, 1)
        FrmSelectedMaster.ShowDialog(Me)
        Selected(i) = IIf(SelectedMasterCodes = "-1", "", SelectedMasterCodes)
        If Selected(i) <> "" Then ListKinds.SetItemChecked(i, True)
    End Sub

    ''' <summary>
    ''' Lists the lines SaveLog put in UDT_LogArray since the last call.
    ''' </summary>
    Private Sub ShowLog()
        For r As Integer = 0 To UDT_Row - 1
            ListBox1.Items.Add(UDT_LogArray(r))
        Next
        UDT_Row = 0
        ListBox1.TopIndex = ListBox1.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Sends each chosen source master through CreateMasterAuto, which creates it (and the parents it
    ''' needs) in the Dollar company and logs each through SaveLog; one already there (made before the run,
    ''' or earlier in it as a parent and logged then) is not logged, and one it neither creates nor logs is
    ''' logged here as Not Created. Because of Resume Next, a failing step does not stop the run.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        On Error Resume Next
        If ListKinds.CheckedIndices.Count = 0 Then MsgBox("Please Select Any Master To Import !", MsgBoxStyle.Critical, "") : Exit Sub
        CmdSave.Enabled = False
        Dim C_MC As New GALRAZO.MasterConfig
        Dim InValMSG As String = C_MC.ActivateAddOn(DollarConn_ConnectionString, DollarDBConn_ConnectionString, IIf(Dollar_Comp_Dets.DbType = 1, "Acc_Model", "SQL_Model"))
        If InValMSG <> "Sucess" Then
            CmdSave.Enabled = True
            MsgBox(InValMSG, MsgBoxStyle.Critical, "Can't Open Dollar Company")
            Exit Sub
        End If
        Dim l_ConfInfo As New GALRAZO.ConfigurationInfo
        UdtActConfig = l_ConfInfo.LoadConfigAccount
        UdtGStConfig = l_ConfInfo.LoadConfigGSTInfo
        UdtInvConfig = l_ConfInfo.LoadConfigInventory

        M_Quit = False
        M_DirectQuit = False
        ReDim UDT_LogArray(999)
        UDT_Row = 0
        ListBox1.Items.Clear()
        SaveLog("Master", "Name", "Status")
        ShowLog()
        ListBox1.Items.Add(New String("-"c, 200))
        lblStatus.Visible = True
        ProgressBar1.Visible = True
        For Each i As Integer In ListKinds.CheckedIndices
            Dim Rs As New ADODB.Recordset, n As Integer = 0
            Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Rs.Open("Select Code,Name From Master1 Where MasterType=" & Kinds(i, 0) & IIf(Selected(i) = "", "", " and Code In (" & Selected(i) & ")") & " Order By Code", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            ' A failed Open leaves Rs closed; its EOF would raise and Resume Next loop forever.
            Do While Rs.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Not Rs.EOF
                If QuitProcess() Then GoTo ExitLine
                n = n + 1
                ProgressBar1.Value = n / Rs.RecordCount * 100
                lblStatus.Text = "Please Wait While Saving " & Kinds(i, 1) & "   (" & n & " Out Of " & Rs.RecordCount & ")"
                Application.DoEvents()
                Dim NewCode As Long = CreateMasterAuto(Rs.Fields("Code").Value, Kinds(i, 0))
                If UDT_Row = 0 And NewCode = 0 Then SaveLog(Kinds(i, 1), Rs.Fields("Name").Value, "Not Created")
                ShowLog()
                Rs.MoveNext()
            Loop
        Next
ExitLine:
        ListBox1.Items.Add(New String("-"c, 200))
        CompactDataBase(C_MC)
        C_MC.DeActivateAddOn()

        FrmErrorList.P_Type = 1
        FrmErrorList.ShowDialog(Me)
        Me.Close() : Me.Dispose()
    End Sub
End Class
End Namespace
