' Imports Busy vouchers of the ticked types into the Dollar company for a chosen date range. The
' save handler activates the Dollar add-on and turns the ticked boxes into a list of voucher type
' codes. It then checks each Busy series those types use against Dollar series and collects the
' usable series codes in SeriesCodeAllowed. If a series is missing or the XML configuration check
' reports mismatches, it shows the mismatch form and closes. Otherwise it calls
' LoadVouchersFromBusy once per ticked type; that method reads matching Tran1 rows and passes each
' one to the inventory or accounting save routine. Whether the run finishes or is stopped through
' QuitProcess, the handler compacts, closes both connections, deactivates the add-on and shows the
' error list.
Imports ADODB
Imports System.IO
Imports GALRAZO
Namespace BusyToDollar
Partial Public Class FrmImportVouchers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created fresh on each save click, then used in turn to activate the add-on, run CheckConfig,
    ''' compact the database and deactivate.
    ''' </summary>
    Dim C_MC As MasterConfig
    Dim InValMSG As String
    Dim C_MS As New MasterService

    ''' <summary>
    ''' Comma list of Busy series codes that LoadVouchersFromBusy puts inside an IN clause; it is
    ''' seeded with -11 so the clause is never empty.
    ''' </summary>
    Dim SeriesCodeAllowed As String
    Dim CompInfo As CompanyInfo.udtCompanyInfo
    Dim C_CI As New CompanyInfo

    ''' <summary>
    ''' Both flags are reset to False at the start of each save run.
    ''' </summary>
    Dim M_Quit As Boolean
    Dim M_DirectQuit As Boolean
    ''' <summary>
    ''' Runs under On Error Resume Next, so a failing statement does not stop the handler; execution
    ''' continues with the next line.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        On Error Resume Next

        Dim l_ConfInfo As ConfigurationInfo
        Dim strDBType As String
        Dim l_Recordset As ADODB.Recordset
        Dim i_Counter As Integer
        Dim str_Part As String
        Dim ValidOperation As Boolean = True

        Dim IsVoucherSelected As Boolean = True
        ' The run is refused only when no inventory box and no accounting box is ticked; either
        ' group alone is enough.
        If CheckBoxInv1.Checked = False And CheckBoxInv2.Checked = False And CheckBoxInv3.Checked = False And CheckBoxInv4.Checked = False And CheckBoxInv5.Checked = False And CheckBoxInv6.Checked = False And CheckBoxInv7.Checked = False And CheckBoxInv8.Checked = False Then
            IsVoucherSelected = False
        End If
        If CheckBoxAcc1.Checked = False And CheckBoxAcc2.Checked = False And CheckBoxAcc3.Checked = False And CheckBoxAcc4.Checked = False And CheckBoxAcc5.Checked = False And CheckBoxAcc6.Checked = False Then
            ValidOperation = False
        End If

        If IsVoucherSelected = False And ValidOperation = False Then
            MsgBox("Please Select Any Voucher To Import !", MsgBoxStyle.Critical, "")
            Exit Sub
        End If
        ' Reset before work starts; the Save button stays disabled from here unless the add-on
        ' fails to open.
        M_Quit = False
        M_DirectQuit = False
        CmdSave.Enabled = False
        lblVchDetails.Visible = True
        lblStatus.Visible = True
        lblStatus.Text = "Please Wait While Checking Vouchers"
        lblVchDetails.Text = ""
        ' Lets the form repaint the status labels before the slow checks that follow.
        Application.DoEvents()
        Dim l_BusyRS As New ADODB.Recordset

        C_MC = New MasterConfig
        ' A DbType of 1 selects the Acc_Model model string, and any other value selects SQL_Model.
        If Dollar_Comp_Dets.DbType = 1 Then
            strDBType = "Acc_Model"
        Else
            strDBType = "SQL_Model"
        End If
        InValMSG = C_MC.ActivateAddOn(DollarConn_ConnectionString, DollarDBConn_ConnectionString, strDBType)
        ' Only that exact return text counts as success; any other text is shown to the user, and
        ' the button is re-enabled before exiting.
        If InValMSG <> "Sucess" Then

            CmdSave.Enabled = True
            lblStatus.Visible = False
            MsgBox(InValMSG, MsgBoxStyle.Critical, "Can't Open Dollar Company")
            Exit Sub
        End If
        CompInfo = C_CI.LoadCompanyInfo("")

        l_ConfInfo = New ConfigurationInfo
        UdtActConfig = l_ConfInfo.LoadConfigAccount
        UdtGStConfig = l_ConfInfo.LoadConfigGSTInfo
        UdtInvConfig = l_ConfInfo.LoadConfigInventory

        ' The -1 seed keeps the IN list valid when no box adds a code; for example, ticking Sales
        ' and Receipt gives "-1,9,14".
        SeriesCodeAllowed = "-11"
        str_Part = "-1"
        If CheckBoxInv5.Checked = True Then
            str_Part = str_Part & ",11"
        End If
        If CheckBoxInv6.Checked = True Then
            str_Part = str_Part & ",4"
        End If
        If CheckBoxInv7.Checked = True Then
            str_Part = str_Part & ",8"
        End If
        If CheckBoxInv8.Checked = True Then
            str_Part = str_Part & ",5"
        End If
        If CheckBoxInv1.Checked = True Then
            str_Part = str_Part & ",9"
        End If
        If CheckBoxInv2.Checked = True Then
            str_Part = str_Part & ",2"
        End If
        If CheckBoxInv3.Checked = True Then
            str_Part = str_Part & ",3"
        End If
        If CheckBoxInv4.Checked = True Then
            str_Part = str_Part & ",10"
        End If

        If CheckBoxAcc1.Checked = True Then
            str_Part = str_Part & ",14"
        End If
        If CheckBoxAcc2.Checked = True Then
            str_Part = str_Part & ",19"
        End If
        If CheckBoxAcc3.Checked = True Then
            str_Part = str_Part & ",16"
        End If
        If CheckBoxAcc4.Checked = True Then
            str_Part = str_Part & ",15"
        End If
        If CheckBoxAcc5.Checked = True Then
            str_Part = str_Part & ",17"
        End If
        If CheckBoxAcc6.Checked = True Then
            str_Part = str_Part & ",18"
        End If
        Dim l_LongVar As Long
        Dim i_Var As Boolean
        i_Counter = 1
        l_LongVar = 0
        Dim AryMst(999) As String

        l_Recordset = New ADODB.Recordset
        l_Recordset.CursorLocation = CursorLocationEnum.adUseClient
        ' Returns one row per distinct series and type pair among the chosen types, so each series
        ' is checked once per voucher type.
        l_Recordset.Open("Select VchSeriesCode,VchType From Tran1 Where VchType In (" & str_Part & ") Group BY VchSeriesCode,VchType Order By VchType,VchSeriesCode", BusyConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        Dim l_SrrName As String

        ' A failed Open leaves the recordset closed, and reading its EOF then raises; Resume Next
        ' would enter the loop on every check, so State ends it first.
        While l_Recordset.State = ObjectStateEnum.adStateOpen AndAlso Not l_Recordset.EOF
            l_LongVar = 0
            l_SrrName = BusyMasterCode2Name(l_Recordset.Fields("VchSeriesCode").Value)
            ' Drops the first two characters of the resolved name; a 7-character name keeps its
            ' last 5.
            l_SrrName = Microsoft.VisualBasic.Right(l_SrrName, Len(l_SrrName) - 2)

            ' Looks up the Dollar series code by trimmed name and voucher type; the code below
            ' treats a result of 0 as no such series.
            l_LongVar = C_MS.MasterSeriesName2Code(l_SrrName, l_Recordset.Fields("VchType").Value)

            ' Each missing series adds a "!"-separated entry starting at index 1, so after the
            ' loop i_Counter exceeds 1 exactly when some series was missing.
            If l_LongVar = 0 Then
                AryMst(i_Counter) = GetVchType2Name(l_Recordset.Fields("VchType").Value) & " Series '" & l_SrrName & "' Not Exist!True!False"
                i_Counter = i_Counter + 1
            Else
                ' A V3 value of 0 leads to the automatic-numbering prompt; a series the user
                ' declines is left out of SeriesCodeAllowed, so its vouchers are never loaded.
                If GetNumbType(l_LongVar) = 0 Then
                    FrmAskYesNo.Caption = "Series - " & l_SrrName & " ( " & GetVchType2Name(l_Recordset.Fields("VchType").Value) & ")"
                    FrmAskYesNo.MSG = "In Dollar voucher number is set automatic  , this will ignore Busy's voucher number , Do you want to continue ?   "
                    FrmAskYesNo.ShowDialog()
                    If YesNoID = 1 Then ''yes
                        SeriesCodeAllowed = SeriesCodeAllowed & "," & l_Recordset.Fields("VchSeriesCode").Value

                    End If
                Else
                    SeriesCodeAllowed = SeriesCodeAllowed & "," & l_Recordset.Fields("VchSeriesCode").Value
                End If
            End If
            l_Recordset.MoveNext()
        End While
        i_Var = True
        ' i_Var stays True unless DierectTranssfer is set and the hex serial number of drive C
        ' equals the fixed value; when i_Var is False, both mismatch dialogs below are skipped.
        If DierectTranssfer = True And Hex(CreateObject("scripting.filesystemobject").GetDrive("c").SerialNumber) = "E28F0A05" Then
            i_Var = False
        End If

        ' Any missing series ends the whole run: the mismatch list is shown and the form closes
        ' without importing anything.
        If i_Counter > 1 And i_Var = True Then
            FrmConfigNotMatch.P_UDTCount = i_Counter
            FrmConfigNotMatch.Udt_MistMatch = AryMst
            FrmConfigNotMatch.ShowDialog()
            Me.Close() : Me.Dispose()
            Exit Sub
        End If

        ' The count is zeroed first because CheckConfig sets it, and the test below reads it to
        ' decide whether to stop.
        C_MC.UDT_COunt = 0
        C_MC.CheckConfig(Path.GetDirectoryName(Application.ExecutablePath) & "\Comfig XML\BusyConfig.xml")


        ' A count above 1 triggers the same stop-and-show path as missing series, using
        ' CheckConfig's mismatch array.
        If C_MC.UDT_COunt > 1 And i_Var = True Then
            FrmConfigNotMatch.P_UDTCount = C_MC.UDT_COunt
            FrmConfigNotMatch.Udt_MistMatch = C_MC.UDT_MismatchConfig
            FrmConfigNotMatch.ShowDialog()
            Me.Close() : Me.Dispose()
            Exit Sub
        End If
        ProgressBar1.Visible = True
        Application.DoEvents()
        ListBox1.Items.Clear()
        ' Writes the column titles as the first log row before any voucher is saved.
        SaveLog("Voucher", "Date", "Vchno", "Status")
        ListBox1.Items.Add("--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------")

        ' Types are imported in this fixed order, not in checkbox order: 4, 2, 5, 8, 10, 11, 9, 3,
        ' then 16, 17, 18, 14, 19, 15. A QuitProcess result of True after any type skips all later
        ' types.
        If CheckBoxInv6.Checked = True Then
            LoadVouchersFromBusy(4, "Material Received From Party", "")
            If QuitProcess() = True Then
                GoTo ExitLine
            End If
        End If

        If CheckBoxInv2.Checked = True Then
            LoadVouchersFromBusy(2, "Purchase", "")
            If QuitProcess() = True Then
                GoTo ExitLine
            End If
        End If

        If CheckBoxInv8.Checked = True Then
            LoadVouchersFromBusy(5, "Stock Transfer", "")
            If QuitProcess() = True Then
                GoTo ExitLine
            End If
        End If

        If CheckBoxInv7.Checked = True Then
            LoadVouchersFromBusy(8, "Stock Journal", "")
            If QuitProcess() = True Then
                GoTo ExitLine
            End If
        End If

        If CheckBoxInv4.Checked = True Then
            LoadVouchersFromBusy(10, "Purchase Return", "")
            If QuitProcess() = True Then
                GoTo ExitLine
            End If
        End If
        If CheckBoxInv5.Checked = True Then
            LoadVouchersFromBusy(11, "Material Issue To Party", "")
            If QuitProcess() = True Then
                GoTo ExitLine
            End If
        End If
        If CheckBoxInv1.Checked = True Then
            LoadVouchersFromBusy(9, "Sales", "")
            If QuitProcess() = True Then
                GoTo ExitLine
            End If
        End If
        If CheckBoxInv3.Checked = True Then
            LoadVouchersFromBusy(3, "Sales Return", "")
            If QuitProcess() = True Then
                GoTo ExitLine
            End If
        End If

        'Voucher Import

        If CheckBoxAcc3.Checked = True Then
            LoadVouchersFromBusy(16, "Journal", "")
            If QuitProcess() = True Then
                GoTo ExitLine
            End If
        End If

        If CheckBoxAcc5.Checked = True Then
            LoadVouchersFromBusy(17, "Debit Note", "")
            If QuitProcess() = True Then
                GoTo ExitLine
            End If
        End If
        If CheckBoxAcc6.Checked = True Then
            LoadVouchersFromBusy(18, "Credit Note", "")
            If QuitProcess() = True Then
                GoTo ExitLine
            End If
        End If
        If CheckBoxAcc1.Checked = True Then
            LoadVouchersFromBusy(14, "Receipt", "")
            If QuitProcess() = True Then
                GoTo ExitLine
            End If
        End If
        If CheckBoxAcc2.Checked = True Then
            LoadVouchersFromBusy(19, "Payment", "")
            If QuitProcess() = True Then
                GoTo ExitLine
            End If
        End If
        If CheckBoxAcc4.Checked = True Then
            LoadVouchersFromBusy(15, "Contra", "")
            If QuitProcess() = True Then
                GoTo ExitLine
            End If
        End If
' Both normal completion and an early quit arrive here, so compaction, closing the connections and
' deactivation always run after the checks have passed.
ExitLine:
        CompactDataBase(C_MC)

        ListBox1.Items.Add("--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------")
        BusyConn.Close()
        DollarConn.Close()
        C_MC.DeActivateAddOn()

        ' The error list is shown modally over this form before the form closes and disposes
        ' itself.
        FrmErrorList.P_Type = 2
        FrmErrorList.ShowDialog(Me)
        Me.Close() : Me.Dispose()

    End Sub

    ''' <summary>
    ''' Opens a recordset on the Dollar connection and returns field V3 of the Master1 row whose
    ''' Code equals the series code.
    ''' </summary>
    Private Function GetNumbType(ByVal SeriesCode) As Object
        Dim l_Recordset As New ADODB.Recordset
        l_Recordset.Open("Select V3 From Master1  Where Code=" & SeriesCode, DollarConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)
        GetNumbType = l_Recordset.Fields("V3").Value
    End Function

    ''' <summary>
    ''' Maps a numeric voucher type to the name used in logs and passed to the save routines;
    ''' unknown codes fall through to "Others".
    ''' </summary>
    Private Function GetVchType2Name(ByVal P_VchType As Object) As Object
        Select Case P_VchType
            Case 2
                GetVchType2Name = "Purchase"
                Exit Function
            Case 3
                GetVchType2Name = "Sales Return"
                Exit Function
            Case 4
                GetVchType2Name = "Material Received From Party"
                Exit Function
            Case 5
                GetVchType2Name = "Stock Transfer"
                Exit Function
            Case 8
                GetVchType2Name = "Stock Journal"
                Exit Function
            Case 9
                GetVchType2Name = "Sale"
                Exit Function
            Case 10
                GetVchType2Name = "Purchase Return"
                Exit Function
            Case 11
                ' Status text and logs can differ: for type 11 the caller shows "Material Issue To
                ' Party" while the log records this name, and type 9 logs "Sale" while the status
                ' shows "Sales".
                GetVchType2Name = "Delivery Note"
                Exit Function
            Case 14
                GetVchType2Name = "Receipt"
                Exit Function
            Case 15
                GetVchType2Name = "Contra"
                Exit Function
            Case 16
                GetVchType2Name = "Journal"
                Exit Function
            Case 17
                GetVchType2Name = "Debit Note"
                Exit Function
            Case 18
                GetVchType2Name = "Credit Note"
                Exit Function
            Case 19
                GetVchType2Name = "Payment"
                Exit Function
        End Select

        GetVchType2Name = "Others"
    End Function
    ''' <summary>
    ''' The second argument is only used in the status text. When SelectedOnly is empty or omitted
    ''' it becomes -1, and no VchCode filter is applied.
    ''' </summary>
    Private Sub LoadVouchersFromBusy(ByVal P_MasterType As Integer, ByVal P_VoucherNo As String, Optional ByVal SelectedOnly As String = "-1")
        On Error Resume Next

        Dim l_OpeningRS As ADODB.Recordset
        l_OpeningRS = New ADODB.Recordset
        Dim l_RecordCount As Integer
        l_RecordCount = 1
        Dim l_ChkMerge As String = ""
        l_OpeningRS.CursorLocation = CursorLocationEnum.adUseClient
        If SelectedOnly = "" Then
            SelectedOnly = "-1"
        End If
        ' Any other value must be a comma list of VchCode values, and it restricts the query to
        ' those vouchers.
        If SelectedOnly <> "-1" Then
            l_ChkMerge = " and VchCode In (" & SelectedOnly & ")"
        End If
        Dim StartDate As String = ""
        Dim EndDate As String = ""
        Dim l_VchImported As String = ""
        StartDate = GetDateString(txtStartDate.Text)
        EndDate = GetDateString(txtEndDate.Text)
        ' With RadioButton2 ticked, only rows whose D1 is null or differs from Stamp are read.
        ' Otherwise D1 is set to 0 for every row of this type and allowed series, across all
        ' dates, and no D1 filter is applied.
        If RadioButton2.Checked = True Then
            l_VchImported = "  and  (D1 Is Null Or D1<>Stamp )   "
        Else
            BusyConn.Execute("Update Tran1  Set D1=0 Where VchSeriesCode In (" & SeriesCodeAllowed & ")    and    VchType=" & P_MasterType)
        End If

        ' The client-side cursor set above is what makes RecordCount available for the empty check
        ' and the progress percentage.
        l_OpeningRS.Open("Select   * From Tran1  Where   VchSeriesCode In (" & SeriesCodeAllowed & ")    and    VchType=" & P_MasterType & l_ChkMerge & l_VchImported & " and Date>=" & StartDate & "   and Date<=" & EndDate & "    Order By VchCode ", BusyConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic)

        Call SaveErrorToErrorLogFile("=======================================================", "", "", "", "")
        Call SaveErrorToErrorLogFile("Voucher", GetVchType2Name(P_MasterType), "Total Records", l_OpeningRS.RecordCount, "")
        ' A type with no rows is still logged with its total of 0 before returning.
        If l_OpeningRS.RecordCount = 0 Then
            Exit Sub
        End If
        Do While l_OpeningRS.EOF = False
            If QuitProcess() = True Then
                Exit Sub
            End If
            ' The counter starts at 1, so the 3rd of 12 rows shows 25 and the last row shows 100.
            ProgressBar1.Value = (l_RecordCount / l_OpeningRS.RecordCount) * 100
            lblStatus.Text = "Please Wait While Saving " & P_VoucherNo & " Voucher   (" & l_RecordCount & " Out Of " & l_OpeningRS.RecordCount & ")"
            lblVchDetails.Text = "VchNo :  " & l_OpeningRS.Fields("VchNo").Value.ToString.Trim & "    ,   Date   : " & Format(l_OpeningRS.Fields("Date").Value, "dd-MM-yyy")
            lblVchDetails.Tag = lblVchDetails.Text
            CurrentRunningPosition = l_RecordCount
            Application.DoEvents()
            ' Clearing here means Err.Description after the save reflects only this voucher; an
            ' error the save routine does not handle resumes execution after the Select.
            Err.Clear()
            ' Types 5 and 8 use the same inventory routine as the other inventory types, and codes
            ' outside these lists save nothing.
            Select Case P_MasterType
                Case 2, 3, 4, 9, 10, 11
                    SaveInventoryVoucher(l_OpeningRS, GetVchType2Name(P_MasterType))
                Case 5, 8
                    SaveInventoryVoucher(l_OpeningRS, GetVchType2Name(P_MasterType))
                Case 14, 15, 16, 17, 18, 19
                    SaveAccountingVoucher(l_OpeningRS, GetVchType2Name(P_MasterType))
            End Select
            ' Runs for every record, so the Error file also gets a line reading "Saving Error "
            ' with an empty description when the save succeeded.
            SaveTextFile("Error", "Saving Error " & Err.Description)
            l_RecordCount = l_RecordCount + 1
            l_OpeningRS.MoveNext()
        Loop
    End Sub
    ''' <summary>
    ''' Appends one line to a .txt file named by P_FileName in the application folder, creating the
    ''' file if needed; any failure is silently ignored.
    ''' </summary>
    Private Sub SaveTextFile(ByVal P_FileName, ByVal P_Text)
        On Error Resume Next
        Dim objWriter As System.IO.StreamWriter
        objWriter = My.Computer.FileSystem.OpenTextFileWriter(My.Application.Info.DirectoryPath & "\" & P_FileName & ".txt", True)
        objWriter.WriteLine(P_Text)
        objWriter.Close()
    End Sub

End Class
End Namespace
