''' <summary>
''' Yes/No prompt. The answer is left in GlobalConstant.YesNoClick: 1 for Yes, 0 for No and 27
''' for Escape.
''' </summary>
Public Class frmMsgYesNo

    Private Sub CmdYes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdYes.Click
        YesNoClick = 1
        Me.Close()
    End Sub

    Private Sub CmdNo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdNo.Click
        YesNoClick = 0
        Me.Close()
    End Sub

    Private Sub frmMsgYesNo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            YesNoClick = 27
            Me.Close()
        End If
    End Sub
End Class
