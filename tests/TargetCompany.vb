Imports GALRAZO

''' <summary>
''' Makes a new target company with GALRAZO's own CreateCompDB in a fresh data folder, as the target
''' program does, and leaves its company and year databases open on KP_DB_Conn and KP_DBFY_Conn.
''' </summary>
Public Module TargetCompany
    Public Function Create(Optional ByVal FinYear As Integer = 2024) As String
        Dim DataDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "target-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(DataDir)
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\DollarERP\", "SetDataDir", DataDir)
        Dim Db As New CreateCompDB
        Xunit.Assert.True(Db.ACCDatabase("01/04/" & FinYear))
        Return IO.Path.Combine(DataDir, Db.CompanyCode)
    End Function
End Module
