' A Windows Forms dialog for importing vouchers from a source company into a target company over a
' date range entered as dd-MM-yyyy text. On load it fills the company caption and default dates
' and wires shared key and focus handlers to both date boxes. Those handlers snapshot each box's
' text into its Tag on focus and use that snapshot to fill in parts of a partly typed date. Escape
' and QuitProcess share the M_Quit and M_DirectQuit flags so that a running import can be
' cancelled after a yes/no confirmation.
Namespace BusyToDollar
Partial Public Class FrmImportVouchers
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CmdQuit As System.Windows.Forms.Button
    Friend WithEvents TopPicture As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblCompName As System.Windows.Forms.Label
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents CheckBoxInv1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxInv3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxInv4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxInv6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxInv5 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdSelectAll As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxAcc6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAcc5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAcc4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAcc3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAcc2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAcc1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtEndDate As System.Windows.Forms.TextBox
    Friend WithEvents txtStartDate As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmdSelectInv As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxInv7 As System.Windows.Forms.CheckBox
    Friend WithEvents CmdSelectAcc As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxInv8 As System.Windows.Forms.CheckBox
    Friend WithEvents lblVchDetails As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents CheckBoxInv2 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Public P_ImportType As Integer
    ''' <summary>
    ''' Set by txtKeyDown just before it sends a Tab, and read and cleared by txt_GotFocus, so the
    ''' caret is moved to position 0 only when focus arrives by keyboard navigation.
    ''' </summary>
    Private IsFocused As Boolean

    ''' <summary>
    ''' While ProgressBar1 is visible, Escape only raises M_Quit, so the confirmation is left to
    ''' QuitProcess. When the progress bar is hidden, the form closes if the yes/no dialog leaves
    ''' YesNoID at 1.
    ''' </summary>
    Private Sub FrmImportVouchers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            If ProgressBar1.Visible Then
                M_Quit = True
            Else
                FrmAskYesNo.Caption = "Quit"
                FrmAskYesNo.MSG = "Do you want to quit ?"
                FrmAskYesNo.ShowDialog()
                If YesNoID = 1 Then
                    Me.Close() : Me.Dispose()
                End If
            End If
        End If
        ' Alt+A also calls the handler directly, because setting Checked to a value it already has
        ' raises no CheckedChanged event.
        If e.KeyCode = Keys.A And e.Alt = True Then
            CmdSelectAll.Checked = True
            Call CmdSelectAll_CheckedChanged(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Polled during processing. It returns False at once when no quit was requested, and True
    ''' without asking once M_DirectQuit is set. Otherwise it asks: yes sets M_DirectQuit so later
    ''' polls stop without a second prompt, and no clears M_Quit so processing continues.
    ''' </summary>
    Private Function QuitProcess() As Boolean
        If M_Quit = False Then
            QuitProcess = False
            Exit Function
        End If
        If M_DirectQuit Then
            QuitProcess = True
            Exit Function
        End If
        FrmAskYesNo.Caption = "Quit"
        FrmAskYesNo.MSG = "Do you want to quit ?"
        FrmAskYesNo.ShowDialog()
        If YesNoID = 1 Then
            QuitProcess = True
            M_DirectQuit = True
        Else
            M_Quit = False
            QuitProcess = False
        End If
    End Function
    ''' <summary>
    ''' Because of On Error Resume Next, any failing step is skipped silently and its control keeps
    ''' its designer value.
    ''' </summary>
    Private Sub FrmImportVouchers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        TopPicture.Width = Me.Width
        lblCompName.Width = Me.Width
        lblCompName.Text = "Source Busy Company :  " & BusyCompanyCode & " (" & BusyCompanyName & ")" & _
                           "      ,  Target Dollar Company  : " & DollarCompanyCode & " (" & DollarCompanyName & ") "
        ' The start date defaults to the financial-year start and the end date to today, both in
        ' the dd-MM-yyyy layout that getDefDate and GetDateString split on "-".
        txtStartDate.Text = Format(Busy_Comp_Dets.FinYrStartDate, "dd-MM-yyyy")
        txtEndDate.Text = Format(Now, "dd-MM-yyyy")
        AddHandler txtStartDate.KeyDown, AddressOf txtKeyDown
        AddHandler txtEndDate.KeyDown, AddressOf txtKeyDown
        AddHandler txtStartDate.GotFocus, AddressOf txt_GotFocus
        AddHandler txtEndDate.GotFocus, AddressOf txt_GotFocus
        txtStartDate.Focus()
        ' Clears the selection so the focused date is not fully highlighted.
        txtStartDate.SelectionLength = 0
    End Sub
    ''' <summary>
    ''' Builds a dd-MM-yyyy string from P_NewDate, taking any part that is zero, missing or
    ''' non-numeric from P_DefDate (the box's Tag). A missing or unconvertible part raises an error
    ''' that Resume Next skips, so the integer stays 0 and is then defaulted. For example, typing
    ''' "15" keeps the month and year of the previous value, and "5.6" gives "05-06-" followed by
    ''' the previous year.
    ''' </summary>
    Private Function getDefDate(ByVal P_DefDate As String, ByVal P_NewDate As String) As String
        On Error Resume Next
        Dim RetStr As String = ""
        Dim StDate, StMonth, StYear As Integer
        Dim NwDate, NwMonth, NwYear As Integer
        Dim dates As Object = Split(P_DefDate, "-")
        StDate = dates(0)
        StMonth = dates(1)
        StYear = dates(2)
        ' Dots and both kinds of slash are mapped to "-" so that any of these separators splits
        ' the same way.
        P_NewDate = Replace(P_NewDate, ".", "-")
        P_NewDate = Replace(P_NewDate, "/", "-")
        P_NewDate = Replace(P_NewDate, "\", "-")
        dates = Split(P_NewDate, "-")
        NwDate = dates(0)
        NwMonth = dates(1)
        NwYear = dates(2)
        If NwDate = 0 Then NwDate = StDate
        If NwMonth = 0 Then NwMonth = StMonth
        If NwYear = 0 Then NwYear = StYear
        ' Out-of-range parts are clamped rather than rejected. A day of 45 becomes 30, a month of
        ' 14 becomes 12, and any year below 2000, such as a two-digit 24, becomes the current
        ' year.
        If NwDate > 31 Then NwDate = 30
        If NwMonth > 12 Then NwMonth = 12
        If NwYear < 2000 Then NwYear = Year(Now)
        RetStr = Format(NwDate, "00") & "-" & Format(NwMonth, "00") & "-" & Format(NwYear, "0000")
        Return RetStr
    End Function
    ''' <summary>
    ''' Turns a dd-MM-yyyy string into a query date literal. When DbType is 1 it returns a
    ''' hash-delimited day-monthname-year, otherwise a single-quoted month-day-year. For example,
    ''' "05-06-yyyy" gives #05-Jun-yyyy# under an English culture, since MonthName follows the
    ''' current culture, and '06-05-yyyy' otherwise.
    ''' </summary>
    Private Function GetDateString(ByVal P_Date As String) As String
        On Error Resume Next
        Dim Month1, Day1, Year1 As Integer
        Dim ResT As String = ""
        Dim SrtDate As Object = Split(P_Date, "-")
        Day1 = SrtDate(0)
        Month1 = SrtDate(1)
        Year1 = SrtDate(2)
        If Busy_Comp_Dets.DbType = 1 Then
            ResT = Format(Day1, "00") & "-" & Strings.Left(MonthName(Month1), 3) & "-" & Format(Year1, "0000")
            Return "#" & ResT & "#"
        Else
            ResT = Format(Month1, "00") & "-" & Format(Day1, "00") & "-" & Format(Year1, "0000")
            Return "'" & ResT & "'"
        End If
    End Function
    Private Sub txtKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        ' Enter, Up and Down normalise the date and then move focus, with Up going
        ' backwards. IsFocused tells the next box's GotFocus to put the caret at the start.
        If e.KeyValue = Keys.Enter Then CType(sender, TextBox).Text = getDefDate(CType(sender, TextBox).Tag, CType(sender, TextBox).Text) : IsFocused = True : SendKeys.Send("{TAB}") : Exit Sub
        If e.KeyValue = Keys.Up Then CType(sender, TextBox).Text = getDefDate(CType(sender, TextBox).Tag, CType(sender, TextBox).Text) : IsFocused = True : SendKeys.Send("+{TAB}") : Exit Sub
        If e.KeyValue = Keys.Down Then CType(sender, TextBox).Text = getDefDate(CType(sender, TextBox).Tag, CType(sender, TextBox).Text) : IsFocused = True : SendKeys.Send("{TAB}") : Exit Sub
        ' Modifier, lock and navigation keys leave early so that they never reach the clearing
        ' step at the end.
        If e.KeyValue = Keys.ShiftKey Then Exit Sub
        If e.KeyValue = Keys.Menu Then Exit Sub
        If e.KeyValue = Keys.Pause Then Exit Sub
        If e.KeyValue = Keys.CapsLock Then Exit Sub
        If e.KeyValue = Keys.Right Then Exit Sub
        If e.KeyValue = Keys.Home Then Exit Sub
        If e.KeyValue = Keys.LWin Then Exit Sub
        If e.KeyValue = Keys.Insert Then Exit Sub
        If e.KeyValue = Keys.PageDown Then Exit Sub
        If e.KeyValue = Keys.PageUp Then Exit Sub
        If e.KeyValue = Keys.Apps Then Exit Sub
        If e.KeyValue = Keys.RWin Then Exit Sub
        If e.KeyValue = Keys.Scroll Then Exit Sub
        If e.KeyValue = Keys.CapsLock Then Exit Sub
        If e.KeyValue = Keys.Left Then Exit Sub
        If e.KeyValue = Keys.NumLock Then Exit Sub
        If e.KeyValue = Keys.End Then Exit Sub
        If e.Alt = True Then Exit Sub
        If e.Control = True Then Exit Sub
        ' Any other key pressed while the caret is at position 0 of a non-empty box wipes the text
        ' before the character is inserted. Combined with txt_GotFocus placing the caret at 0,
        ' typing after Tab or Enter replaces the whole date, and the old value survives only in
        ' Tag for getDefDate.
        If CType(sender, TextBox).SelectionStart = 0 And CType(sender, TextBox).Text.Length > 0 Then CType(sender, TextBox).Text = ""
    End Sub
    ''' <summary>
    ''' Saves the text as it was on entry into Tag, so edits made in the box fall back to the value
    ''' that was there on focus.
    ''' </summary>
    Private Sub txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If IsFocused Then
            IsFocused = False
            CType(sender, TextBox).SelectionStart = 0
        End If
        CType(sender, TextBox).Tag = CType(sender, TextBox).Text
    End Sub
End Class
End Namespace
