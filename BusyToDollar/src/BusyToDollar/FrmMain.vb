Imports System.IO

Namespace BusyToDollar
Public Class FrmMain

    ''' <summary>
    ''' Opens MyAtConn on the tool's own database beside the exe. A new file gets the tables and the
    ''' two DollarCompConfig rows of Schema.sql, which the user then edits to point at the data.
    ''' </summary>
    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo L0
        Dim DbFile As String = Path.Combine(My.Application.Info.DirectoryPath, "BusyToDollar.mdb")
        Dim IsNew As Boolean = Not File.Exists(DbFile)
        TopPicture.Width = Me.Width
        MyAtConn_ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" & DbFile & ";"
        If IsNew Then
            Dim Cat As New ADOX.Catalog
            Cat.Create(MyAtConn_ConnectionString)
            Cat.ActiveConnection.Close()
        End If
        MyAtConn = New ADODB.Connection
        MyAtConn.Open(MyAtConn_ConnectionString)
        If IsNew Then
            For Each SQLText As String In Split(File.ReadAllText(Path.Combine(My.Application.Info.DirectoryPath, "Schema.sql")), ";")
                If SQLText.Trim() <> "" Then MyAtConn.Execute(SQLText)
            Next
        End If
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Unable to open " & MyAtConn_ConnectionString)
        Me.Close()
    End Sub

    Private Sub FrmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrmAskYesNo.Caption = "Quit"
            FrmAskYesNo.MSG = "Do you want to quit ?"
            FrmAskYesNo.ShowDialog()
            If YesNoID = 1 Then Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' P_ImportType 1 imports masters, 2 vouchers and 3 vouchers with masters.
    ''' </summary>
    Private Sub ShowImport(ByVal ImportType As Integer)
        FrmImportOption.P_ImportType = ImportType
        FrmImportOption.ShowDialog(Me)
    End Sub

    Private Sub CmdMasters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMasters.Click
        ShowImport(1)
    End Sub

    Private Sub CmdVouchers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdVouchers.Click
        ShowImport(2)
    End Sub

    Private Sub CmdVouchersMasters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdVouchersMasters.Click
        ShowImport(3)
    End Sub

    ''' <summary>
    ''' The testing screen reads the companies chosen in the last import.
    ''' </summary>
    Private Sub CmdTesting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTesting.Click
        FrmTesting.ShowDialog(Me)
    End Sub

    Private Sub CmdQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdQuit.Click
        Me.Close()
    End Sub
End Class
End Namespace
