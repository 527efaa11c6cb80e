Option Explicit On

Partial Public Class UpdateRelease

    ''' <summary>
    ''' Value type: assignment copies both fields; unset Message stays Nothing.
    ''' </summary>
    Structure udtUpdateRelease
        Dim ErrorNo As Double
        Dim Message As String
    End Structure

End Class
