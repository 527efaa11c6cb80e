' Shows import results from DollarTBSummary for the shared FormID in a fixed-width list box,
' either as one row per group or as the rows of a single group. P_Type picks the view and must be
' set before the form loads. Types 1 and 2 give summaries, counted by the 'Saved' and 'Voucher
' Save Successfully !' statuses. Types 11 and 21 give the matching detail. Pressing Enter on a
' summary row opens another instance of this form modally, passing the row text in
' P_AdditionalText; the detail view cuts the group name back out of that text, so the AddList
' helpers and the Substring calls depend on each other.
Namespace BusyToDollar
Public Class FrmErrorList
    ''' <summary>
    ''' Selects the view in FrmErrorList_Load: 1 and 2 are summaries, and 11 and 21 are their
    ''' details. Any other value leaves the list empty, so only the "No Record Found" block is
    ''' shown.
    ''' </summary>
    Public P_Type As Integer
    ''' <summary>
    ''' Holds the full summary row text for types 11 and 21, including padding and column
    ''' separators; it is set by the parent form before ShowDialog.
    ''' </summary>
    Public P_AdditionalText As String = ""
    ''' <summary>
    ''' Escape asks for confirmation through the modal FrmAskYesNo before closing. Only a result of
    ''' 1 in YesNoID closes this form; a nested detail form closes alone and leaves its parent open.
    ''' </summary>
    Private Sub FrmErrorList_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrmAskYesNo.Caption = "Quit"
            FrmAskYesNo.MSG = "Do you want to quit ?"
            FrmAskYesNo.ShowDialog()
            If YesNoID = 1 Then
                Me.Close() : Me.Dispose()
            End If
        End If
    End Sub
    Private Sub FrmErrorList_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Any failing statement here or in the loaders is skipped silently. A bad query therefore
        ' shows "No Record Found" rather than an error.
        On Error Resume Next
        ' Stretches the controls to the form size. The list is 35 pixels narrower and 120 pixels
        ' shorter than the form, and the quit button sits 10 pixels below the list, centred
        ' horizontally.
        Me.TopPicture.Width = Me.Width
        Me.PictureBox1.Width = Me.Width
        Me.PictureBox1.Height = Me.Height
        Me.ListBox1.Width = Me.Width - 35
        Me.ListBox1.Height = (Me.Height - 120)
        Me.CmdQuit.Top = (Me.ListBox1.Top + Me.ListBox1.Height) + 10
        Me.CmdQuit.Left = (Me.Width - Me.CmdQuit.Width) / 2

        ListBox1.Items.Clear()
        ' At most one loader runs. Each loader writes nothing when its query returns no rows,
        ' which is what the empty check below relies on.
        If P_Type = 1 Then LoadType1()
        If P_Type = 11 Then LoadType11()

        If P_Type = 2 Then LoadType2()
        If P_Type = 21 Then LoadType21()

        ' Three lines are added here so that index 2 exists for the selection below, and so that
        ' the Enter handler's bounds (index 2 is not less than 3 - 1) block opening a detail form.
        If Me.ListBox1.Items.Count = 0 Then
            Me.ListBox1.Items.Add("==================================================================")
            Me.ListBox1.Items.Add("No Record Found")
            Me.ListBox1.Items.Add("==================================================================")
        End If
        Me.ListBox1.SelectedItem = 2
        ' Index 0 is the header and index 1 is the dashed separator, so index 2 is the first data
        ' row.
        Me.ListBox1.SelectedIndex = 2
        Me.ListBox1.Select()
        Me.ListBox1.Focus()

    End Sub
    Private Sub LoadType1()
        On Error Resume Next
        Dim Rs As New ADODB.Recordset
        Dim mq As String
        ' Counts each group's rows with CStatus 'Saved' as Success and all other statuses as
        ' Failed. The counting subqueries match on C1 and FormID only.
        mq = "Select  C1,(Select  Count(*)     From    DollarTBSummary as Dts  Where  Dts.CStatus='Saved'    and Dts.C1=DollarTBSummary.C1   and Dts.FormID=DollarTBSummary.FormID ) as Success"
        mq = mq & " ,(Select  Count(*)     From    DollarTBSummary as Dts  Where  Dts.CStatus<>'Saved'    and Dts.C1=DollarTBSummary.C1   and Dts.FormID=DollarTBSummary.FormID ) as Failed"
        ' Doubling single quotes keeps FormID inside its SQL string literal. The row whose C1 is
        ' 'Master' is left out of the group list.
        mq = mq & " From      DollarTBSummary  Where RecType=1 and     FormID='" & Replace(FormID, "'", "''") & "'   and C1<>'Master'  Group By C1 ,FormID   Order By C1"

        ' A client-side cursor makes RecordCount an actual count, so the zero check below can stop
        ' before writing a header.
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Rs.Open(mq, MyAtConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        ' Exiting before the header keeps the list empty, which lets FrmErrorList_Load show "No
        ' Record Found".
        If Rs.RecordCount = 0 Then Rs.Close() : Exit Sub

        AddList1("Master Name", "Total Count", "Imported", "Failed")
        Me.ListBox1.Items.Add("-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------")
        Do While Not Rs.EOF
            ' Passing an empty total makes AddList1 compute it from the two counts.
            AddList1(Rs.Fields("C1").Value.ToString, "", Rs.Fields("Success").Value.ToString, Rs.Fields("Failed").Value.ToString)
            Rs.MoveNext()
        Loop

        Me.ListBox1.Items.Add("-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------")
        Rs.Close()
    End Sub
    Private Sub LoadType11()
        On Error Resume Next
        Dim Rs As New ADODB.Recordset
        Dim mq As String
        Dim MasterName As String

        ' AddList1 writes the padded name, then three 20-wide columns each after " | " (69
        ' characters), so this recovers the padded group name from the selected row, even one
        ' holding " | ". Change both together.
        MasterName = P_AdditionalText.Substring(0, P_AdditionalText.Length - 69)

        ' Failed rows get RecType 1 and saved rows get RecType 2, so ordering by Rectype lists the
        ' failures first, each part sorted by C2.
        mq = "Select  1 as RecType,  C2,C3,CStatus From DollarTBSummary   Where FormID='" & Replace(FormID, "'", "''") & "' and C1='" & Replace(MasterName, "'", "''") & "' and CStatus<>'Saved'"
        mq = mq & " Union All"
        mq = mq & " Select  2 as RecType,  C2,C3,CStatus From DollarTBSummary   Where FormID='" & Replace(FormID, "'", "''") & "' and C1='" & Replace(MasterName, "'", "''") & "' and CStatus='Saved'  Order by Rectype,C2"


        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Rs.Open(mq, MyAtConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        If Rs.RecordCount = 0 Then Rs.Close() : Exit Sub

        ' The header reuses the padded group name as the first column title.
        AddList11(MasterName, "Status")
        Me.ListBox1.Items.Add("-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------")
        Do While Not Rs.EOF
            AddList11(Rs.Fields("C2").Value.ToString, Rs.Fields("CStatus").Value.ToString)
            Rs.MoveNext()
        Loop

        Me.ListBox1.Items.Add("-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------")
        Rs.Close()
    End Sub
    Private Sub LoadType2()
        On Error Resume Next
        Dim Rs As New ADODB.Recordset
        Dim mq As String
        mq = "Select  C1,(Select  Count(*)     From    DollarTBSummary as Dts  Where  Dts.CStatus='Voucher Save Successfully !'    and Dts.C1=DollarTBSummary.C1   and Dts.FormID=DollarTBSummary.FormID ) as Success"
        mq = mq & " ,(Select  Count(*)     From    DollarTBSummary as Dts  Where  Dts.CStatus<>'Voucher Save Successfully !'    and Dts.C1=DollarTBSummary.C1   and Dts.FormID=DollarTBSummary.FormID ) as Failed"
        ' Same shape as LoadType1, but it uses voucher rows (RecType 2), counts the voucher
        ' success message as imported, and leaves out the row whose C1 is 'Voucher'.
        mq = mq & " From      DollarTBSummary  Where RecType=2 and     FormID='" & Replace(FormID, "'", "''") & "'   and C1<>'Voucher'  Group By C1 ,FormID   Order By C1"

        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Rs.Open(mq, MyAtConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        If Rs.RecordCount = 0 Then Rs.Close() : Exit Sub

        AddList1("Voucher", "Total Count", "Imported", "Failed")
        Me.ListBox1.Items.Add("-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------")
        Do While Not Rs.EOF
            AddList1(Rs.Fields("C1").Value.ToString, "", Rs.Fields("Success").Value.ToString, Rs.Fields("Failed").Value.ToString)
            Rs.MoveNext()
        Loop

        Me.ListBox1.Items.Add("-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------")
        Rs.Close()
    End Sub
    Private Sub LoadType21()
        On Error Resume Next
        Dim Rs As New ADODB.Recordset
        Dim mq As String
        Dim MasterName As String

        ' The 69 matches the three columns after the name in AddList1, because the selected row
        ' comes from a type 2 list.
        MasterName = P_AdditionalText.Substring(0, P_AdditionalText.Length - 69)

        ' Splits failures from successes as in LoadType11, but on the voucher success message.
        mq = "Select  1 as RecType,  C2,C3,CStatus From DollarTBSummary   Where FormID='" & Replace(FormID, "'", "''") & "' and C1='" & Replace(MasterName, "'", "''") & "' and CStatus<>'Voucher Save Successfully !'"
        mq = mq & " Union All"
        mq = mq & " Select  2 as RecType,  C2,C3,CStatus From DollarTBSummary   Where FormID='" & Replace(FormID, "'", "''") & "' and C1='" & Replace(MasterName, "'", "''") & "' and CStatus='Voucher Save Successfully !'  Order by Rectype,C2"


        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Rs.Open(mq, MyAtConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        If Rs.RecordCount = 0 Then Rs.Close() : Exit Sub

        ' The first column header names the group. C2 is listed as the date and C3 as the voucher
        ' number.
        AddList21("Date  (" & MasterName.Trim & ")", "VchNo", "Status")
        Me.ListBox1.Items.Add("-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------")
        Do While Not Rs.EOF
            AddList21(Rs.Fields("C2").Value.ToString, Rs.Fields("C3").Value.ToString, Rs.Fields("CStatus").Value.ToString)
            Rs.MoveNext()
        Loop

        Me.ListBox1.Items.Add("-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------")
        Rs.Close()
    End Sub
    Private Sub AddList1(P_MastName As String, P_Total As String, P_Success As String, P_Failed As String)
        On Error Resume Next

        ' With counts "3" and "2", Val adds them to 5, which is stored back as the string "5".
        If P_Total = "" Then P_Total = Val(P_Success) + Val(P_Failed)

        Dim NameCol, TotalCol, SuccessCol, FailedCol As String
        ' LSet pads or cuts to a fixed width, and the name is padded but kept whole. With the Courier New font this keeps the " | "
        ' columns lined up.
        NameCol = P_MastName.PadRight(40)
        TotalCol = LSet(P_Total, 20)
        SuccessCol = LSet(P_Success, 20)
        FailedCol = LSet(P_Failed, 20)

        Me.ListBox1.Items.Add(NameCol & " | " & TotalCol & " | " & SuccessCol & " | " & FailedCol)

    End Sub
    Private Sub AddList11(P_MastName As String, P_Status As String)
        On Error Resume Next
        Dim NameCol As String
        ' Unlike AddList1, LSet here also cuts a name longer than 40 characters.
        NameCol = LSet(P_MastName, 40)
        Me.ListBox1.Items.Add(NameCol & " | " & P_Status)
    End Sub
    Private Sub AddList21(P_Date As String, P_VchNo As String, P_Status As String)
        On Error Resume Next
        Dim DateCol, VchNoCol As String
        DateCol = LSet(P_Date, 40)
        VchNoCol = LSet(P_VchNo, 20)
        Me.ListBox1.Items.Add(DateCol & " | " & VchNoCol & " | " & P_Status)
    End Sub
    Private Sub CmdQuit_Click(sender As Object, e As EventArgs) Handles CmdQuit.Click
        ' Quit closes without the confirmation that Escape asks for.
        Me.Close() : Me.Dispose()
    End Sub
    Private Sub ListBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListBox1.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then


            ' Index 1 and above skips the header row and the separator, and the upper bound skips
            ' the closing separator. Only data rows open a detail view.
            If P_Type = 1 And Me.ListBox1.SelectedIndex > 1 And Me.ListBox1.SelectedIndex < (Me.ListBox1.Items.Count - 1) Then
                ' Each detail view is a new instance shown modally, so focus returns to this
                ' summary when it closes.
                Dim DetailList As New FrmErrorList
                DetailList.P_AdditionalText = Me.ListBox1.SelectedItem.ToString
                DetailList.P_Type = 11
                DetailList.ShowDialog()
            End If


            If P_Type = 2 And Me.ListBox1.SelectedIndex > 1 And Me.ListBox1.SelectedIndex < (Me.ListBox1.Items.Count - 1) Then
                Dim DetailList As New FrmErrorList
                DetailList.P_AdditionalText = Me.ListBox1.SelectedItem.ToString
                DetailList.P_Type = 21
                DetailList.ShowDialog()
            End If

        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub
End Class
End Namespace
