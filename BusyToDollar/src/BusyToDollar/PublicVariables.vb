' Shared global state for moving data between a Busy database and a Dollar database: provider
' choice, connections, connection strings, logged-in company details, and small SQL and logging
' helpers. The date helpers build SQL date literals according to g_Provider. The two lookup
' functions query Master1 through DollarConn or BusyConn, so those connections must be open before
' they are called. Errors are appended to the file named in ErrorLogFileName, which must be set
' before logging.
Option Explicit On
Option Strict Off

Namespace BusyToDollar
Module Publicvariables
    'Decides the Type of Provider - Jet 4.0 or Sql Server or ODBC
    Public g_Provider As Integer
    'Jet Constant
    Public Const DB_JET As Integer = 1

    Public SoftwareID As Integer
    Public SoftwarePassword As String
    Public SoftwareDbExt As String
    Public SoftwareCompanyInfo As String
    Public SoftwareAppPath As String

    'Database Type Constants
    Public Const Busy As Integer = 1
    Public Const Dollar As Integer = 2

    'Global Connection Variables
    Public MyAtConn As ADODB.Connection
    Public DollarConn, BusyConn As ADODB.Connection

    Public MyAtConn_ConnectionString As String
    Public DollarDBConn_ConnectionString As String, DollarConn_ConnectionString As String

    Public BusyConn_ConnectionString As String
    Public BusyUserName As String, DollarUserName As String
    Public BusyCompanyName As String, BusyCompanyCode As String
    Public DierectTranssfer As Boolean
    Public DollarCompanyName As String, DollarCompanyCode As String

    Public FormID As String = ""

    Public ErrorLogFileName As String = ""

    ''' <summary>
    ''' Jet wraps the date in #, every other provider in single quotes, so 5 March 2021 becomes
    ''' #05-Mar-2021# under Jet and '05-Mar-2021' otherwise.
    ''' </summary>
    Public Function GetDateQrySTr(ByVal P_Date) As String
        On Error Resume Next

        If g_Provider = DB_JET Then
            GetDateQrySTr = "#" & Format(P_Date, "dd-MMM-yyyy") & "#"
        Else
            GetDateQrySTr = "'" & Format(P_Date, "dd-MMM-yyyy") & "'"
        End If
    End Function


    ''' <summary>
    ''' Uses the same rule as GetDateQrySTr, also keyed on the single g_Provider value.
    ''' </summary>
    Public Function GetDateQrySTrDollar(ByVal P_Date) As String
        On Error Resume Next

        If g_Provider = DB_JET Then
            GetDateQrySTrDollar = "#" & Format(P_Date, "dd-MMM-yyyy") & "#"
        Else
            GetDateQrySTrDollar = "'" & Format(P_Date, "dd-MMM-yyyy") & "'"
        End If
    End Function


    'Added to get the date for From Date and To Date where there are combos as Month,Year etc.

    Public Function GetDateString(ByVal P_Date)
        ' Accepts "/" or "-" separators and expects day, numeric month, year, so "07/3/2021" gives
        ' MonthName(3) = "March", trimmed to "Mar", giving "07-Mar-2021". There is no error trap
        ' here, so input with fewer than three parts raises an error to the caller.
        P_Date = Replace(P_Date, "/", "-")
        Dim mDate, mMonth, mYear
        Dim TmpArr
        TmpArr = Split(P_Date, "-")
        mDate = TmpArr(0)
        mMonth = Left(MonthName(TmpArr(1)), 3)
        mYear = TmpArr(2)
        GetDateString = mDate & "-" & mMonth & "-" & mYear
    End Function

    ''' <summary>
    ''' Holds one company's login snapshot, and one copy is kept for each side in Busy_Comp_Dets and
    ''' Dollar_Comp_Dets.
    ''' </summary>
    Public Structure TmpCompDets
        Public IsLogin As Boolean
        Public MainConnectionString As String
        Public DbConnectionString As String
        Public FinYr As String
        Public DbType As Integer
        Public LoginCompanyName As String
        Public LoginCompanyCode As String
        Public LoginUserName As String
        Public FinYrStartDate As Date
    End Structure

    ''' <summary>
    ''' FrmImportOption.P_ImportType: 1 masters, 2 vouchers, 3 vouchers with masters (Data).
    ''' </summary>
    Public Enum enum_ImportType
        Master = 1
        Voucher = 2
        Data = 3
    End Enum

    Public YesNoID As Integer
    Public SelectedMasterCodes As String

    Public GSTMasterType As Integer

    Public Busy_Comp_Dets As TmpCompDets
    Public Dollar_Comp_Dets As TmpCompDets

    Public Function DollarMasterName2Code(ByVal P_Name, ByVal MasterType) As String
        On Error Resume Next
        Dim rsTmp As New ADODB.Recordset
        ' Apostrophes in the name are doubled so that names containing ' still match. If no row is
        ' found, reading Code fails under Resume Next and the result is left unset.
        rsTmp.Open("Select Code From Master1  Where MasterType=" & CLng(MasterType) & " and Name='" & Replace(CStr(P_Name), "'", "''") & "'", DollarConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        DollarMasterName2Code = rsTmp.Fields("Code").Value
        rsTmp.Close()
    End Function

    Public Function BusyMasterCode2Name(ByVal P_Code) As String
        On Error Resume Next
        Dim rsTmp As New ADODB.Recordset
        ' If no row matches the code, the result is left unset, because the failed field read is
        ' skipped.
        rsTmp.Open("Select Name From Master1  Where Code=" & CLng(P_Code), BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        BusyMasterCode2Name = rsTmp.Fields("Name").Value
        rsTmp.Close()
    End Function

    'This function is used to Save Error To Error Log File
    Public Sub SaveErrorToErrorLogFile(ByVal P_Error1 As String, Optional ByVal P_Error2 As String = "", Optional ByVal P_Error3 As String = "", Optional ByVal P_Error4 As String = "", Optional ByVal P_Error5 As String = "")
        On Error Resume Next
        Dim TmpStream As IO.StreamWriter
        ' Opens the file in append mode, so each call adds one tab-separated line that starts with
        ' the current time.
        TmpStream = My.Computer.FileSystem.OpenTextFileWriter(ErrorLogFileName, True)

        TmpStream.WriteLine(Now & vbTab & P_Error1 & vbTab & P_Error2 & vbTab & P_Error3 & vbTab & P_Error4 & vbTab & P_Error5)
        TmpStream.Close()
    End Sub
End Module
End Namespace
