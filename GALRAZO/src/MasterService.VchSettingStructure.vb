' Declares a nested value type that pairs an Int64 with a String, and assignment copies both
' fields.
Imports System.Data.SqlClient
Partial Public Class MasterService

#Region "Voucher Setting Related"

    Public Structure udtVchSetting
#Disable Warning IDE1006 ' Naming Styles
        ''' <summary>
        ''' Dim inside a Structure declares public fields, so callers read and set both directly.
        ''' </summary>
        Dim AutoVchNo As Int64
        Dim VchNo As String
#Enable Warning IDE1006 ' Naming Styles
    End Structure


#End Region

End Class
