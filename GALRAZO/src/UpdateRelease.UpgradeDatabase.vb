Option Explicit On

Partial Public Class UpdateRelease

    ''' <summary>
    ''' Value type: assignment copies both fields; unset Message stays Nothing.
    ''' </summary>
    Structure udtUpdateRelease
        Dim ErrorNo As Double
        Dim Message As String
    End Structure

    ''' <summary>
    ''' Brings the open company (KP_DB_Conn, KP_DBFY_Conn) up to the running release. When its Release
    ''' row is missing or older than CurrentMajorVer.CurrentMinnorVer.CurrentBuildVer.CurrentRevisionVer,
    ''' the upgrade steps run (a step that adds rows only while its table is empty) and the running
    ''' release is recorded. A failing step stops there: ErrorNo and Message carry its error, and Release
    ''' stays as it was.
    ''' </summary>
    Public Function UpgradeDatabase() As udtUpdateRelease
        On Error GoTo ErrHandle
        Dim Current As New Version(CurrentMajorVer, CurrentMinnorVer, CurrentBuildVer, CurrentRevisionVer)
        Dim RS As ADODB.Recordset = KP_DB_Conn.Execute("select top 1 * from Release")
        If Not RS.EOF AndAlso New Version(RS.Fields("CurrentMajor").Value, RS.Fields("CurrentMinnor").Value, RS.Fields("CurrentBuild").Value, RS.Fields("CurrentRevision").Value) >= Current Then
            UpgradeDatabase.Message = "Release " & Current.ToString() & " is up to date."
            Exit Function
        End If
        UpgradeCheckList()
        UpgradeUserSrNo()
        If NoRows("MasterVchApproval") Then MasterVoucherApproval()
        If NoRows("VchMasterCaption") Then InsertDefaultVchMastCaption()
        If NoRows("AccItemMultiConfig") Then InsertAccItemListMultiConfig()
        Save_Sql_Access_Table("delete from Release", MyGlobal.DataBaseType.Common)
        Save_Sql_Access_Table("insert into Release ([CurrentMajor],[CurrentMinnor],[CurrentBuild],[CurrentRevision]) values (" & Current.Major & "," & Current.Minor & "," & Current.Build & "," & Current.Revision & ")", MyGlobal.DataBaseType.Common)
        UpgradeDatabase.Message = "Updated to release " & Current.ToString() & "."
        Exit Function
ErrHandle:
        UpgradeDatabase.ErrorNo = Err.Number
        UpgradeDatabase.Message = Err.Description
    End Function

    Private Function NoRows(ByVal Table As String) As Boolean
        Return KP_DBFY_Conn.Execute("select count(*) from " & Table).Fields(0).Value = 0
    End Function

End Class
