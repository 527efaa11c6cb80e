' Shows a table of configuration features whose enabled state differs between Busy and Dollar.
' Before showing the form, the caller fills Udt_MistMatch with "feature!busy!dollar" strings and
' sets P_UDTCount. On load, each entry is split on "!" and padded into columns. Escape asks
' through FrmAskYesNo and closes only when YesNoID is 1.
Namespace BusyToDollar
Public Class FrmConfigNotMatch
    ''' <summary>
    ''' Load reads only indexes 1 to P_UDTCount - 1, so index 0 is never shown.
    ''' </summary>
    Public Udt_MistMatch(999) As String
    Public P_UDTCount As Long

    Private Sub CmdQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdQuit.Click
        Me.Close() : Me.Dispose()
    End Sub

    Private Sub FrmConfigNotMatch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            My.Forms.FrmAskYesNo.Caption = "Quit"
            My.Forms.FrmAskYesNo.MSG = "Do you want to quit ?"
            My.Forms.FrmAskYesNo.ShowDialog()
            If YesNoID = 1 Then
                Me.Close() : Me.Dispose()
                Exit Sub
            End If
        End If
    End Sub

    Private Sub FrmConfigNotMatch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TopPicture.Width = Me.Width
        ' An entry with too few "!" parts fails on indexing, and the later parts stay empty
        ' instead of raising.
        On Error Resume Next
        Dim Udt_Splited As Object
        Dim Str_ConfigItem As Object
        Dim Str_Busy As Object
        Dim Str_Dollar As Object

        ListBox1.Items.Add(String.Concat(New String() {"Feature".ToString.PadRight(40), " ! ", "Enabled in Busy".ToString.PadRight(15), " ! ", "Enabled in Dollar".ToString.PadRight(15)}))
        ListBox1.Items.Add("---------------------------------------------------------------------------------------------------------------------------------------------")

        ' For example, a P_UDTCount of 3 lists entries 1 and 2.
        For L_Counter As Long = 1 To P_UDTCount - 1


            Udt_Splited = Split(Udt_MistMatch(L_Counter), "!")

            Str_ConfigItem = ""
            Str_Busy = ""
            Str_Dollar = ""
            Str_ConfigItem = Udt_Splited(0)
            Str_Busy = Udt_Splited(1)
            Str_Dollar = Udt_Splited(2)
            ListBox1.Items.Add(String.Concat(New String() {Str_ConfigItem.ToString.PadRight(40), " ! ", Str_Busy.ToString.PadRight(15), " ! ", Str_Dollar.ToString.PadRight(25)}))


        Next

        ' Index 2 is the first data row after the header and the separator line.
        ListBox1.SelectedIndex = 2
        ListBox1.Focus()

    End Sub

End Class
End Namespace
