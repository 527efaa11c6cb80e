' Converts a Boolean into the single-letter flag "Y" for True, else "N".
Partial Public Class MiscellanInfo

    Public Function MasterTrueFalse2YesNo(ByVal TrueFalse As Boolean) As String
        If TrueFalse = True Then Return "Y" Else Return "N"
    End Function

End Class
