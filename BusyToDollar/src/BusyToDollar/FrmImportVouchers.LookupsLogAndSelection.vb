' Provides lookups against the target database through DollarConn, a logger that records each
' processed voucher in DollarTBSummary and echoes it to ListBox1, date conversion for Nepali
' companies, and the checkbox handlers that pick which inventory and accounting voucher groups are
' selected. The lookup and logging methods run under On Error Resume Next, so a failing query or a
' missing row leaves the default result instead of raising. While ProgressBar1 is visible, the
' quit button only sets M_Quit and does not close the form.
Namespace BusyToDollar
Partial Public Class FrmImportVouchers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Matches RefNo after a left trim and doubles single quotes in the reference number, while Val
    ''' turns a non-numeric master code into 0. If no row matches, the field read fails and is
    ''' skipped, so the function returns 0.
    ''' </summary>
    Private Function getRefCode(ByVal P_MasterCode, ByVal P_refNo) As Long
        On Error Resume Next

        Dim RDollarMaster As ADODB.Recordset
        RDollarMaster = New ADODB.Recordset
        RDollarMaster.Open("Select RefCode From MasterOpening Where    Ltrim(RefNo)='" & Replace(CStr(P_refNo), "'", "''") & "' and MasterCode=" & Val(P_MasterCode) & "", DollarConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        getRefCode = RDollarMaster.Fields("RefCode").Value.ToString
        RDollarMaster.Close()

    End Function
    ''' <summary>
    ''' The B1 text is converted to Boolean on return. When no row matches or the text does not
    ''' convert, the error is skipped and the result stays False.
    ''' </summary>
    Private Function IsBillByBillEnable(ByVal P_MasterCode) As Boolean
        On Error Resume Next

        Dim RDollarMaster As ADODB.Recordset
        RDollarMaster = New ADODB.Recordset
        RDollarMaster.Open("Select B1 From Master1 Where Code=" & Val(P_MasterCode) & "", DollarConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        IsBillByBillEnable = RDollarMaster.Fields("B1").Value.ToString
        RDollarMaster.Close()

    End Function
    ''' <summary>
    ''' The database row stores the raw values with the date formatted as dd-MM-yyyy, and RecType is
    ''' 2. The 20-character LSet copies only feed the ListBox line, where LSet pads or truncates
    ''' each field. For example, "Sales" becomes "Sales" plus 15 spaces before the " ! " separator.
    ''' </summary>
    Private Sub SaveLog(ByVal VchType, ByVal StrDate, ByVal VoucherNo, ByVal Status)
        On Error Resume Next
        Dim DollarDate, DollarVoucher_No, Dollar_VchType As String
        Dollar_VchType = LSet(Trim(CStr(VchType)), 20)
        DollarDate = LSet(Trim(CStr(StrDate)), 20)
        DollarVoucher_No = LSet(Trim(CStr(VoucherNo)), 20)

        MyAtConn.Execute("Insert Into DollarTBSummary  (FormID,RecType,C1,C2,C3,CStatus) Values  ('" & FormID & "',2,'" & Replace(CStr(VchType), "'", "''") & "','" & Format(StrDate, "dd-MM-yyyy") & "','" & VoucherNo.ToString.Trim.Replace("'", "''") & "','" & Status.ToString.Replace("'", "''") & "')")
        ListBox1.Items.Add(Dollar_VchType & " ! " & DollarDate & " ! " & DollarVoucher_No & " ! " & Status)
    End Sub
    ''' <summary>
    ''' Closing happens only after FrmAskYesNo sets YesNoID to 1, and the form is then also
    ''' disposed.
    ''' </summary>
    Private Sub CmdQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdQuit.Click
        If ProgressBar1.Visible = True Then
            M_Quit = True
        Else
            FrmAskYesNo.Caption = "Quit"
            FrmAskYesNo.MSG = "Do you want to quit ?"
            FrmAskYesNo.ShowDialog()
            If YesNoID = 1 Then Me.Close() : Me.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Returns a String. It is the NepaliDate column when the company is Nepali and the Nepalidate
    ''' table has a row, and otherwise the date part of RomanDate converted to text. A system
    ''' DateString longer than 10 characters skips the lookup entirely.
    ''' </summary>
    Public Function SetRomanDate_2_NepaliDate(ByVal RomanDate As Date) As String
        Dim RNepali As ADODB.Recordset
        RNepali = New ADODB.Recordset
        Dim DollarDate, TStr As String
        TStr = ""
        If Len(Trim(DateString)) > 10 Then
        Else
            If CompInfo.NepaliCompany Then
                ' The # delimiters take an invariant MM/dd/yyyy date, so 15 March 2024 is sent as
                ' #03/15/2024#.
                RNepali = C_EQ.RunNepaliSqlQueryReturn("SELECT * FROM Nepalidate where RomanDate = #" & RomanDate.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#  ", 1)
                If RNepali.RecordCount > 0 Then
                    DollarDate = RNepali.Fields("NepaliDate").Value
                Else
                    DollarDate = New Date(RomanDate.Year, RomanDate.Month, RomanDate.Day)
                End If
            Else
                DollarDate = New Date(RomanDate.Year, RomanDate.Month, RomanDate.Day)
            End If
            Return DollarDate
        End If
        DollarDate = New Date(RomanDate.Year, RomanDate.Month, RomanDate.Day)
        Return DollarDate
    End Function
    ''' <summary>
    ''' Only an exact uppercase "D" gives 1. Any other value, including "d" or an empty string,
    ''' gives 2.
    ''' </summary>
    Public Function MasterDrCr2Code(ByVal DRCR As String) As Long
        If DRCR = "D" Then
            Return 1
        Else
            Return 2
        End If
    End Function
    ''' <summary>
    ''' Sets all eight inventory and six accounting boxes directly, without changing CmdSelectInv or
    ''' CmdSelectAcc.
    ''' </summary>
    Private Sub CmdSelectAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSelectAll.CheckedChanged
        On Error Resume Next
        CheckBoxInv1.Checked = CmdSelectAll.Checked
        CheckBoxInv2.Checked = CmdSelectAll.Checked
        CheckBoxInv3.Checked = CmdSelectAll.Checked
        CheckBoxInv4.Checked = CmdSelectAll.Checked
        CheckBoxInv5.Checked = CmdSelectAll.Checked
        CheckBoxInv6.Checked = CmdSelectAll.Checked
        CheckBoxInv7.Checked = CmdSelectAll.Checked
        CheckBoxInv8.Checked = CmdSelectAll.Checked
        CheckBoxAcc1.Checked = CmdSelectAll.Checked
        CheckBoxAcc2.Checked = CmdSelectAll.Checked
        CheckBoxAcc3.Checked = CmdSelectAll.Checked
        CheckBoxAcc4.Checked = CmdSelectAll.Checked
        CheckBoxAcc5.Checked = CmdSelectAll.Checked
        CheckBoxAcc6.Checked = CmdSelectAll.Checked
    End Sub

    Private Sub lblStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblStatus.Click

    End Sub

    ''' <summary>
    ''' Codes 1 to 3 map to themselves, while 7→4, 8→5, 5→6, 4→7 and 6→8. For example, 5 returns 6,
    ''' and any value outside 1 to 8 returns 0.
    ''' </summary>
    Private Function GetInstNo(ByVal P_InstStr As Integer) As Long
        GetInstNo = 0
        Select Case P_InstStr
            Case 1
                GetInstNo = 1
            Case 2
                GetInstNo = 2
            Case 3
                GetInstNo = 3
            Case 7
                GetInstNo = 4
            Case 8
                GetInstNo = 5
            Case 5
                GetInstNo = 6
            Case 4
                GetInstNo = 7
            Case 6
                GetInstNo = 8
            Case Else
                GetInstNo = 0
        End Select

    End Function
    ''' <summary>
    ''' Affects only the eight inventory boxes.
    ''' </summary>
    Private Sub CmdSelectInv_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSelectInv.CheckedChanged
        On Error Resume Next
        CheckBoxInv1.Checked = CmdSelectInv.Checked
        CheckBoxInv2.Checked = CmdSelectInv.Checked
        CheckBoxInv3.Checked = CmdSelectInv.Checked
        CheckBoxInv4.Checked = CmdSelectInv.Checked
        CheckBoxInv5.Checked = CmdSelectInv.Checked
        CheckBoxInv6.Checked = CmdSelectInv.Checked
        CheckBoxInv7.Checked = CmdSelectInv.Checked
        CheckBoxInv8.Checked = CmdSelectInv.Checked

    End Sub
    ''' <summary>
    ''' Affects only the six accounting boxes.
    ''' </summary>
    Private Sub CmdSelectAcc_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSelectAcc.CheckedChanged
        On Error Resume Next
        CheckBoxAcc1.Checked = CmdSelectAcc.Checked
        CheckBoxAcc2.Checked = CmdSelectAcc.Checked
        CheckBoxAcc3.Checked = CmdSelectAcc.Checked
        CheckBoxAcc4.Checked = CmdSelectAcc.Checked
        CheckBoxAcc5.Checked = CmdSelectAcc.Checked
        CheckBoxAcc6.Checked = CmdSelectAcc.Checked

    End Sub
End Class
End Namespace
