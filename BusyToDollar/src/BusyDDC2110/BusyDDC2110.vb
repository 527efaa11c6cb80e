' Declares two COM user-defined types as .NET structures so they can be marshaled to and from the
' COM library. Sequential layout with Pack 4 fixes field order and alignment, so fields must keep
' the exact order and types of the COM definition. udtServerInfo embeds udtDHSUSersInfo by value
' as its last field.
Imports System.Runtime.InteropServices
Namespace BusyDDC2110
''' <summary>
''' Pack 4 aligns each field on at most a 4-byte boundary. Reordering or retyping a field shifts
''' every later offset.
''' </summary>
<StructLayout(LayoutKind.Sequential, Pack:=4), Guid("C4044DD3-ABC1-4F86-BD47-C7A8E14C372F"), TypeIdentifier("f0fc83bf-4993-403b-ae42-fbf7f4af58da", "BusyDDC2110.udtDHSUSersInfo")> _
Public Structure udtDHSUSersInfo
    <MarshalAsAttribute(UnmanagedType.Interface)> _
    Public Companies As VBA.Collection
    <MarshalAsAttribute(UnmanagedType.Interface)> _
    Public CompDataSizes As VBA.Collection
    <MarshalAsAttribute(UnmanagedType.Interface)> _
    Public CompUsersReq As VBA.Collection
    ''' <summary>
    ''' Short is a 16-bit integer, matching the COM type's field width.
    ''' </summary>
    Public TotalUserReq As Short
End Structure
<StructLayout(LayoutKind.Sequential, Pack:=4), Guid("B22628BB-CE73-483F-B57C-8B604EC31F33"), TypeIdentifier("f0fc83bf-4993-403b-ae42-fbf7f4af58da", "BusyDDC2110.udtServerInfo")> _
Public Structure udtServerInfo
    <MarshalAsAttribute(UnmanagedType.BStr)> _
    Public ServerType As String
    <MarshalAsAttribute(UnmanagedType.BStr)> _
    Public ServerName As String
    <MarshalAsAttribute(UnmanagedType.BStr)> _
    Public UserName As String
    <MarshalAsAttribute(UnmanagedType.BStr)> _
    Public Password As String
    Public IfBDNS As Short
    <MarshalAsAttribute(UnmanagedType.BStr)> _
    Public OrgServerName As String
    <MarshalAsAttribute(UnmanagedType.BStr)> _
    Public CompCodeStr As String
    Public Mode As Short
    <MarshalAsAttribute(UnmanagedType.BStr)> _
    Public FTPInformation As String
    Public SecurityChecked As Short
    <MarshalAsAttribute(UnmanagedType.BStr)> _
    Public SerialNo As String
    <MarshalAsAttribute(UnmanagedType.BStr)> _
    Public AllowedDonglesSrNo As String
    <MarshalAsAttribute(UnmanagedType.BStr)> _
    Public AllowedHDDSrNo As String
    ''' <summary>
    ''' Held inline by value, so its three collection pointers and short lie inside udtServerInfo's
    ''' own layout.
    ''' </summary>
    Public DHSUsers As udtDHSUSersInfo
End Structure
End Namespace
