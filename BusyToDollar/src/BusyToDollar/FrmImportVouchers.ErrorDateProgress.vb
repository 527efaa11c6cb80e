Namespace BusyToDollar
Partial Public Class FrmImportVouchers
    Inherits System.Windows.Forms.Form


    Private Function GetErrorDetails(ByVal ex As Exception)
        On Error Resume Next

        Dim stackTrace As String = ex.StackTrace
        Dim lineNumber As String = ""
        If Not String.IsNullOrEmpty(stackTrace) Then
            ' The first match is the innermost frame; traces without line info leave the number
            ' empty.
            Dim match As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(stackTrace, "line (\d+)")
            If match.Success Then
                lineNumber = match.Groups(1).Value
            End If
        End If

        Return "Error at line no. " & lineNumber & " , Error : " & ex.Message
    End Function


    Private Function ConvertStrToDate(ByVal P_Str) As Date
        ' An empty or null date (none given in the source) gives the current date; a date that
        ' CDate cannot read raises the error to the caller.
        Dim date1 As Date = Now
        If Trim(P_Str & "") = "" Then Return date1
        date1 = CDate(P_Str)
        Return date1
    End Function

    ''' <summary>
    ''' Shows the progress SaveInvVoucher reports while it saves the current voucher.
    ''' </summary>
    Private Sub UpdateProgress(ByVal P_Value As Integer)
        lblVchDetails.Text = lblVchDetails.Tag & " Saving Voucher " & P_Value
    End Sub

End Class
End Namespace
