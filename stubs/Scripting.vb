' Stand-in for Microsoft's Scripting Runtime (Scripting.FileSystemObject, a COM library): GetDrive and the
' drive's SerialNumber, a number derived from this machine.
Namespace Scripting
    Public Class FileSystemObject
        Public Function GetDrive(ByVal DriveSpec As String) As Drive
            Return New Drive(DriveSpec)
        End Function
    End Class

    Public Class Drive
        Public ReadOnly SerialNumber As Integer
        ''' <summary>
        ''' Hashes the machine id (or name) with the drive letter; the developer machine's fixed serial is
        ''' never given.
        ''' </summary>
        Friend Sub New(ByVal DriveSpec As String)
            Dim Id As String = If(IO.File.Exists("/etc/machine-id"), IO.File.ReadAllText("/etc/machine-id"), Environment.MachineName)
            Using H = System.Security.Cryptography.MD5.Create()
                SerialNumber = BitConverter.ToInt32(H.ComputeHash(Text.Encoding.UTF8.GetBytes(Trim(Id) & UCase(Left(DriveSpec, 1)))), 0)
            End Using
            If Hex(SerialNumber) = "E28F0A05" Then SerialNumber = SerialNumber Xor 1
        End Sub
    End Class
End Namespace
