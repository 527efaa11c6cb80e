' Lets the user tick records of one MasterType from the Master1 table, optionally only those under
' a chosen parent group, and hands the picked Code values back through the shared
' SelectedMasterCodes string. Load builds identical columns on two list views and fills ListAGrp
' with the parent-type names. Button1 then queries and fills ListView1, with each row's Code kept
' in its Tag. CmdSelect joins the Codes of the checked rows into SelectedMasterCodes and closes
' the form. The caller must set MasterType, ParentMasterType and Mastername before showing the
' form.
Namespace BusyToDollar
Public Class FrmSelectedMaster

    Public MasterType As Integer
    Public ParentMasterType As Integer
    Public Mastername As String

    ''' <summary>
    ''' Escape asks for confirmation through FrmAskYesNo, whose answer comes back in the shared
    ''' YesNoID; only a value of 1 closes the form.
    ''' </summary>
    Private Sub FrmSelectedMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrmAskYesNo.Caption = "Quit"
            FrmAskYesNo.MSG = "Do you want to quit ?"
            FrmAskYesNo.ShowDialog()
            If YesNoID = 1 Then
                CmdQuit_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub FrmSelectedMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        TopPicture.Width = Me.Width

        ' An empty selection is turned into "-1", so the shared string is never empty on entry.
        If SelectedMasterCodes = "" Then SelectedMasterCodes = "-1"

        Me.ListView1.Visible = False
        Me.ListView2.Visible = True

        Me.ListView2.Items.Clear()
        Me.ListView2.Columns.Clear()
        Me.ListView2.Refresh()

        Me.ListView2.Columns.Add("List of " & Mastername, 510, Windows.Forms.HorizontalAlignment.Left)
        Me.ListView2.CheckBoxes = True
        Me.ListView2.View = Windows.Forms.View.Details
        Me.ListView2.GridLines = True
        Me.ListView2.FullRowSelect = True

        Me.ListView1.Items.Clear()
        Me.ListView1.Columns.Clear()
        Me.ListView1.Refresh()

        Me.ListView1.Columns.Add("List of " & Mastername, 510, Windows.Forms.HorizontalAlignment.Left)
        Me.ListView1.CheckBoxes = True
        Me.ListView1.View = Windows.Forms.View.Details
        Me.ListView1.GridLines = True
        Me.ListView1.FullRowSelect = True

        Me.GroupBox1.Text = "Select " & Mastername & "s"

        Me.RadioButton1.Text = "All " & Mastername & "s"

        ' A ParentMasterType of 0 means there is no group level, so the group option is hidden and
        ' only the "All" choice remains.
        If Me.ParentMasterType = 0 Then
            Me.RadioButton2.Visible = False
        Else
            Dim tmpRs As New ADODB.Recordset
            tmpRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            tmpRs.Open("Select Name From Master1 " & _
                             " Where MasterType=" & Me.ParentMasterType & _
                             "  Order By Name", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, _
                             ADODB.LockTypeEnum.adLockBatchOptimistic)
            ' With no parent records the load ends here, leaving ListAGrp unfilled.
            If tmpRs.RecordCount = 0 Then tmpRs.Close() : Exit Sub
            Me.ListAGrp.Items.Clear()

            Do While Not tmpRs.EOF
                ListAGrp.Items.Add(tmpRs.Fields("Name").Value)
                tmpRs.MoveNext()
            Loop
            tmpRs.Close()
        End If

    End Sub

    Private Sub CmdQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdQuit.Click
        Me.Close() : Me.Dispose()
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        SetControl()
    End Sub

    ''' <summary>
    ''' Shows the group list only when the "All" option is not checked, and moves focus there so a
    ''' group can be picked next.
    ''' </summary>
    Private Sub SetControl()
        On Error Resume Next
        If Me.RadioButton1.Checked Then
            Me.ListAGrp.Visible = False
        Else
            Me.ListAGrp.Visible = True

            Me.ListAGrp.Focus()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next

        Dim tmpRs As New ADODB.Recordset
        tmpRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' With the group option, only the masters directly under the group chosen in ListAGrp
        ' (by its name, a master of ParentMasterType) are listed.
        tmpRs.Open("Select Name,Code From Master1 " & _
                         " Where MasterType=" & MasterType & _
                         IIf(Me.RadioButton2.Checked, " And ParentGrp In (Select Code From Master1 Where MasterType=" & Me.ParentMasterType & " And Name='" & Replace(Me.ListAGrp.Text, "'", "''") & "')", "") & _
                         "  Order By Name", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, _
                         ADODB.LockTypeEnum.adLockBatchOptimistic)

        Me.ListView1.Items.Clear()

        ' When nothing matches, ListView1 is left cleared and the views are not swapped, so
        ' ListView2 stays visible.
        If tmpRs.RecordCount = 0 Then tmpRs.Close() : Exit Sub

        Me.ListView2.Visible = True
        Me.ListView1.Visible = False

        ' Only element 0 is filled, so each item's text is the name; the remaining elements stay
        ' empty.
        Dim MyStrA(4) As String
        Dim sp As ListViewItem

        Do While Not tmpRs.EOF
            MyStrA(0) = tmpRs.Fields("Name").Value
            sp = New ListViewItem(MyStrA)
            ' The Code in Tag is what CmdSelect later collects; the shown name is not used for
            ' that.
            sp.Tag = tmpRs.Fields("Code").Value

            Me.ListView1.Items.Add(sp)
            tmpRs.MoveNext()
        Loop
        tmpRs.Close()

        Me.ListView2.Visible = False
        Me.ListView1.Visible = True

        Me.ListView1.Select()
        ' At least one item exists here because the early exit above handles an empty result.
        Me.ListView1.Items.Item(0).Selected = True
        Me.ListView1.Focus()

    End Sub

    ''' <summary>
    ''' Checks or unchecks every listed row to match the box; any error, such as an empty list at
    ''' the item selection, is passed over by On Error Resume Next.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        On Error Resume Next
        Dim i As Integer

        For i = 0 To Me.ListView1.Items.Count - 1
            Me.ListView1.Items.Item(i).Checked = Me.CheckBox1.Checked
        Next

        Me.ListView1.Select()
        Me.ListView1.Items.Item(0).Selected = True
        Me.ListView1.Focus()

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        SetControl()
    End Sub

    Private Sub CmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSelect.Click
        On Error Resume Next
        ' The list is rebuilt from "-1" each time, so earlier picks are dropped. For example, with
        ' rows whose Codes are 12 and 15 checked, the result is "-1,12,15".
        SelectedMasterCodes = "-1"
        Dim i As Integer

        For i = 0 To Me.ListView1.Items.Count - 1
            If Me.ListView1.Items.Item(i).Checked Then _
                SelectedMasterCodes = SelectedMasterCodes & "," & Me.ListView1.Items.Item(i).Tag
        Next

        ' The form closes even when no row is checked, which leaves only "-1".
        Me.Close() : Me.Dispose()
    End Sub
End Class
End Namespace
