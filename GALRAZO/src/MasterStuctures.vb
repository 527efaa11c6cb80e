Option Strict Off
Option Explicit On

Module MasterStuctures

    ''' <summary>
    ''' When True (NewMasterService.TestingQueryActive), ExecuteQuery passes every statement to
    ''' TestingQuery before running it.
    ''' </summary>
    Public QueryTest As Boolean

    ''' <summary>
    ''' Date literal for the open database kind, with surrounding spaces: #dd-MMM-yyyy# under
    ''' Acc_Model (Jet), otherwise quoted ('dd-MMM-yyyy') for SQL Server. Callers pass 0 as
    ''' the second argument.
    ''' </summary>
    Public Function KP_DateQry(ByVal KPDate As Date, Optional ByVal DateMode As Integer = 0) As String
        Dim Txt As String = KPDate.ToString("dd-MMM-yyyy", Globalization.CultureInfo.InvariantCulture)
        If KP_Model = "Acc_Model" Then Return " #" & Txt & "# "
        Return " '" & Txt & "' "
    End Function

    ''' <summary>
    ''' Appends the statement with the time to QueryTest.log in the application folder.
    ''' </summary>
    Public Sub TestingQuery(ByVal SQLQuery As String)
        On Error Resume Next
        IO.File.AppendAllText(IO.Path.Combine(My.Application.Info.DirectoryPath, "QueryTest.log"), Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & SQLQuery & vbCrLf)
    End Sub

End Module
