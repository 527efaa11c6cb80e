Namespace BusyToDollar
Public Class FrmAskYesNo
    ''' <summary>
    ''' Set these before showing the form; an empty YesCaption or NoCaption keeps the button's own
    ''' text.
    ''' </summary>
    Public Caption, MSG, YesCaption, NoCaption

    Private Sub FrmAskYesNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' YesNoID codes: 0 for Escape or no choice, 1 for Yes (button or F2), 2 for No.
            YesNoID = 0
            ' Closed before disposed: Mono enables again the forms a dialog disabled only when it closes.
            Me.Close() : Me.Dispose()
        End If
        If e.KeyCode = Keys.F2 Then
            YesNoID = 1
            Me.Close() : Me.Dispose()
        End If

    End Sub

    Private Sub FrmAskYesNo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Reset first so closing the window any other way leaves 0, not the previous answer.
        YesNoID = 0
        Capti.Text = Caption
        lblTitle.Text = MSG

        If YesCaption <> "" Then CmdYes.Text = YesCaption
        If NoCaption <> "" Then CmdNo.Text = NoCaption

    End Sub

    Private Sub CmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdYes.Click
        YesNoID = 1
        ' The form is disposed here, so only YesNoID carries the answer back.
        Me.Close() : Me.Dispose()
    End Sub

    Private Sub CmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNo.Click
        YesNoID = 2
        Me.Close() : Me.Dispose()
    End Sub
End Class
End Namespace
