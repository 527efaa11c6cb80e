' Keeps the shared database handles, session values and print counters as public module fields, so
' every form and class reads and writes one copy of each. Two data-access stacks sit side by side:
' ADODB connection and recordset pairs, created as empty objects when the module is first used,
' and SqlClient objects that start as Nothing.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Module GlobalConntion


    Public KP_Format_Conn As New ADODB.Connection
    Public KP_Format_Rs As New ADODB.Recordset
    Public KP_DB_Conn As New ADODB.Connection
    Public KP_DB_Rs As New ADODB.Recordset
    Public KP_DB_TmpConn As New ADODB.Connection
    Public KP_DB_TmpRs As New ADODB.Recordset
    Public KP_DB_NepaliConn As New ADODB.Connection
    Public KP_DB_NepaliRs As New ADODB.Recordset
    Public KP_DB_TmpLicenseConn As New ADODB.Connection
    Public KP_DB_TmpLicenseRS As New ADODB.Recordset

    Public KP_Sys_Conn As New ADODB.Connection 'System Database Connection String Variable
    Public KP_Sys_Rs As New ADODB.Recordset  'System Database RecordSet Variables
    Public KP_DBFY_Conn As New ADODB.Connection 'Finacial Year Database Connection String Variable
    Public KP_DBFY_Rs As New ADODB.Recordset  'Finacial Year Database Recordset
    Public KP_DBFY_Rs2 As New ADODB.Recordset  'Finacial Year Database Recordset

    Public ACC_DataPathFY As String
    Public SQL_ServerNameFY As String

    Public CurrentUser As String
    Public CurrentCompCode As String
    Public CurrentName As String
    Public CurrentState As String
    Public CurrentCountry As String
    ''' <summary>
    ''' State and country are kept twice: as text in CurrentState and CurrentCountry, and as numeric
    ''' codes here.
    ''' </summary>
    Public CurrentStateCode As Long
    Public CurrentCountryCode As Long
    Public CurrentFinYear As String
    Public CompanyBFYear As Date
    Public KP_Model As String
    Public KP_tmpdate As Date

    Public SqlDBConString As String
    Public SqlDBFYConString As String
    ''' <summary>
    ''' These hold Nothing until assigned, so each must be created and opened before a command or
    ''' reader uses it.
    ''' </summary>
    Public SqlDBCon As SqlConnection
    Public SqlDBFYCon As SqlConnection
    Public SqlComand As SqlCommand
    Public sqlReader As SqlDataReader
    Public SqlLicenceConString As String
    Public SqlLicenceCon As SqlConnection
    Public SqlLicenceComand As SqlCommand
    Public sqlLicenceReader As SqlDataReader

    Public PrintCopyNumber As Long
    Public PrintFormatCode As Long
    Public PrintCurrentPageNumber As Long
    Public PrintPageNo As Long
    Public PrintTotalPages As Long


End Module
